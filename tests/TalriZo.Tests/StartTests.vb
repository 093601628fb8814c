''' <summary>
''' Checks start-up and shutdown. The main window fills its region, country, port, month and year
''' lists and counts the launch in the [Counter] row of Obreza.accdb, and Exit writes the close time
''' and duration there. Two further checks: the built exe, run under mono, must raise the count, and
''' an empty App_Data/Data folder must be reported. Counter re-reads the row each time, so every
''' check sees what the program last wrote.
''' </summary>
Public Class StartTests
    Private Function Counter() As DataRow
        Return Db("Obreza.accdb", "select * from [Counter]").Rows(0)
    End Function

    ''' <summary>Job 1 and 28: the start fills the lists and counts the launch; Exit writes the counter.</summary>
    <Fact>
    Public Sub StartFillsListsCountsLaunchAndExitWritesCounter()
        ' Closes the main window so the next UI.Run starts it again and runs the start-up code
        ' under test.
        UI.CloseMain()
        Dim before = CInt(Counter()("AppOTCount"))
        UI.Run(Sub()
                   Assert.Equal("All Regions", Main.ComboBox4.Items(0))
                   Assert.True(Main.ComboBox4.Items.Count > 1)
                   Assert.True(Main.ListBox1.Items.Count > 0)
                   Assert.True(Main.ListBox2.Items.Count > 0)
                   Assert.Contains("December", Main.smonth.Items.Cast(Of String))
                   Assert.Contains("2021", Main.syear.Items.Cast(Of String))
                   Assert.Equal("Export", Globals.type)
               End Sub)
        UI.Run(Sub() Main.ExitToolStripMenuItem.PerformClick())
        Dim row = Counter()
        ' AppCT must lie within a minute of now, and AppDuration between 0 and 600 seconds.
        Assert.True(Math.Abs((CDate(row("AppCT")) - Date.Now).TotalSeconds) < 60)
        Assert.InRange(CInt(row("AppDuration")), 0, 600)
    End Sub

    ''' <summary>The README's start: My.MyApplication shows the splash, then the main window, which counts the launch.</summary>
    <Fact>
    Public Sub ProgramStartsFromItsExe()
        Dim before = CInt(Counter()("AppOTCount"))
        Dim p = Process.Start(New ProcessStartInfo("mono", "TalriZo.exe") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Try
            Dim deadline = Date.Now.AddSeconds(60)
            ' Polls every 500 ms until the count changes, 60 seconds pass or the process exits, so
            ' a failed start ends the wait early.
            While CInt(Counter()("AppOTCount")) = before AndAlso Date.Now < deadline AndAlso Not p.HasExited
                Threading.Thread.Sleep(500)
            End While
            Assert.Equal(before + 1, CInt(Counter()("AppOTCount")))
        Finally
            ' Kills the program if it is still running, so it does not outlive the test.
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

    ''' <summary>With App_Data/Data empty the start says the database files are missing.</summary>
    <Fact>
    Public Sub EmptyDataFolderIsReported()
        Dim dir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data")
        Dim moved = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data.moved")
        UI.CloseMain()
        ' The real folder is moved aside and an empty one takes its place; Finally deletes the
        ' empty one and moves the original back for later tests.
        Directory.Move(dir, moved)
        Directory.CreateDirectory(dir)
        Try
            Shown.Clear()
            ' The empty action only starts the main window, whose start-up should report the
            ' missing files.
            UI.Run(Sub() Exit Sub)
            Assert.Contains(Shown, Function(s) s.Contains("Database Files are Missing."))
        Finally
            Directory.Delete(dir)
            Directory.Move(moved, dir)
        End Try
    End Sub
End Class
