Public Class ToolsTests
    Private ReadOnly data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data")

    Private Sub Sql(file As String, text As String)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cmd = cn.CreateCommand
                cmd.CommandText = text
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A second month with data, November 2021: December's 10 export rows eight times over.</summary>
    Private Function AddNovember() As String
        Dim file = Path.Combine(data, "ENovember2021.accdb")
        IO.File.Copy(Path.Combine(data, "EDecember2021.accdb"), file, True)
        Sql(file, "alter table [ExportDecember2021] rename to [ExportNovember2021]; update [ExportNovember2021] set [Month] = 'November'; " &
            String.Concat(Enumerable.Repeat("insert into [ExportNovember2021] select * from [ExportNovember2021]; ", 3)))
        Return file
    End Function

    ''' <summary>Raises a control's event as a user's click would, through its protected On... method.</summary>
    Private Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType.GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>Job 23: the month files go to "Obreza Backup" in the chosen folder and come back, a present one after Yes.</summary>
    <Fact>
    Public Sub BackupAndRestoreCopyMonthFilesBothWays()
        Dim chosen = Path.Combine(Path.GetTempPath(), "TalriZo" & Guid.NewGuid.ToString("N"))
        Dim backup = Path.Combine(chosen, "Obreza Backup")
        Directory.CreateDirectory(chosen)
        Dim originals = Directory.GetFiles(data).ToDictionary(Function(f) Path.GetFileName(f), Function(f) File.ReadAllBytes(f))
        Try
            UI.Answer("OK")
            UI.Run(Sub()
                       Main.FolderBrowserDialog1.SelectedPath = chosen
                       Main.BackupDataToolStripMenuItem.PerformClick()
                   End Sub)
            For Each kv In originals
                Assert.Equal(kv.Value, File.ReadAllBytes(Path.Combine(backup, kv.Key)))
            Next

            File.Delete(Path.Combine(data, "EDecember2021.accdb"))
            File.WriteAllText(Path.Combine(data, "IDecember2021.accdb"), "stale")
            Shown.Clear()
            UI.Answer("OK", "Yes")
            UI.Run(Sub()
                       Main.FolderBrowserDialog1.SelectedPath = backup
                       Main.RestoreDataToolStripMenuItem.PerformClick()
                   End Sub)
            Assert.Contains(Shown, Function(s) s.Contains("IDecember2021.accdb exists in destination folder"))
            For Each kv In originals
                Assert.Equal(kv.Value, File.ReadAllBytes(Path.Combine(data, kv.Key)))
            Next
        Finally
            For Each kv In originals
                File.WriteAllBytes(Path.Combine(data, kv.Key), kv.Value)
            Next
            Directory.Delete(chosen, True)
        End Try
    End Sub

    ''' <summary>Job 23: a backup that cannot copy (a file named "Obreza Backup" in the chosen folder) says why, not that the files were copied.</summary>
    <Fact>
    Public Sub BackupThatCannotCopySaysWhy()
        Dim chosen = Path.Combine(Path.GetTempPath(), "TalriZo" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(chosen)
        File.WriteAllText(Path.Combine(chosen, "Obreza Backup"), "")
        Try
            Shown.Clear()
            UI.Answer("OK", "OK")
            UI.Run(Sub()
                       Main.FolderBrowserDialog1.SelectedPath = chosen
                       Main.BackupDataToolStripMenuItem.PerformClick()
                   End Sub)
            Assert.Contains(Shown, Function(s) s.Contains("Files Copy Failed"))
            Assert.DoesNotContain(Shown, Function(s) s.Contains("Files Copied Succesfully"))
        Finally
            Directory.Delete(chosen, True)
        End Try
    End Sub

    ''' <summary>Job 24: Subscribed lists the months that have a data file; Not Subscribed all the others.</summary>
    <Fact>
    Public Sub SubscriptionListsSplitMonthsByDataFiles()
        Dim nov = AddNovember()
        Try
            Dim lists As New List(Of List(Of String))
            Dim read As Action(Of Form) = Sub(f) If TypeOf f Is Subscribed Then lists.Add(CType(f, Subscribed).ListBox1.Items.Cast(Of String).ToList)
            UI.Answer(read)
            UI.Run(Sub() Main.AvailableSubscriptionToolStripMenuItem.PerformClick())
            UI.Answer(read)
            UI.Run(Sub() Main.NotSubscribedToolStripMenuItem.PerformClick())
            Assert.Equal({"November 2021", "December 2021"}, lists(0))
            Dim months = Db("Obreza.accdb", "select [Month] || ' ' || [Year] from [Month] order by [ID]").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)))
            Assert.Equal(months.Except(lists(0)), lists(1))
        Finally
            File.Delete(nov)
        End Try
    End Sub

    ''' <summary>Job 25: the launch count (here 105) in the counter's letters: A-I for 1-9, O for 0.</summary>
    <Fact>
    Public Sub AppCounterShowsLaunchCountInLetters()
        UI.CloseMain()
        Sql(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Obreza.accdb"), "update [Counter] set [AppOTCount] = 104")
        ' The start reads the count into dtstart, which keeps the rows of earlier starts in this process.
        Globals.dtstart.Clear()
        Shown.Clear()
        UI.Run(Sub() Raise(Main.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Main.LinkLabel1.Links(0))))
        Assert.Equal(105L, CLng(Db("Obreza.accdb", "select [AppOTCount] from [Counter]").Rows(0)(0)))
        Assert.Contains(Shown, Function(s) s.Contains("App Counter  :  AOAOE"))
    End Sub

    ''' <summary>Job 26: File > Print Preview shows the grid's 90 rows on 3 pages (some 40 rows a page, headers atop
    ''' pages 2 and 3), and printing again starts again from the first row.</summary>
    <Fact>
    Public Sub PrintPreviewShowsGridOverAsManyPagesAsItNeeds()
        Dim nov = AddNovember()
        Try
            HistoryTests.Search(Sub()
                                    Main.smonth.Text = "November"
                                    For i = 0 To Main.ListBox2.Items.Count - 1
                                        Main.ListBox2.SetSelected(i, True)
                                    Next
                                End Sub)
            Dim previewPages = 0
            UI.Answer(Sub(f)
                          If Not TypeOf f Is PrintPreviewDialog Then Return
                          Dim ppc = CType(f, PrintPreviewDialog).PrintPreviewControl
                          ppc.Refresh()
                          ppc.StartPage = 1000
                          previewPages = ppc.StartPage + ppc.Rows * ppc.Columns
                      End Sub)
            UI.Run(Sub()
                       Assert.Equal(90, Main.DataGridView1.Rows.Count)
                       Main.ToolStripMenuItem7.PerformClick()
                       Dim again As New Drawing.Printing.PreviewPrintController
                       Main.PrintDocument1.PrintController = again
                       Main.PrintDocument1.Print()
                       Assert.Equal(3, again.GetPreviewPageInfo.Length)
                   End Sub)
            Assert.Equal(3, previewPages)
        Finally
            File.Delete(nov)
        End Try
    End Sub

    ''' <summary>Job 27: Label1 goes back to the home page's panel. (Mono has no web engine: the address itself can't be seen here.)</summary>
    <Fact>
    Public Sub Label1GoesBackToHomePage()
        HistoryTests.Search(Sub() Main.TextBox1.Text = "10063020")
        UI.Run(Sub()
                   Assert.True(Main.SplitContainer1.Panel1Collapsed)
                   Raise(Main.Label1, "OnClick", EventArgs.Empty)
                   Assert.False(Main.SplitContainer1.Panel1Collapsed)
                   Assert.True(Main.SplitContainer1.Panel2Collapsed)
               End Sub)
    End Sub
End Class
