''' <summary>
''' Jobs 10 and 11: result views and the summary panel, over a search of six month files (March 2020 and
''' February, May, August, November, December 2021: 4, 3, 5, 7, 9 and 10 rows, the first rows of the seed).
''' </summary>
Public Class ViewTests
    Implements IDisposable

    Private ReadOnly months As String() = {"March 2020 4", "February 2021 3", "May 2021 5", "August 2021 7", "November 2021 9"}
    Private ReadOnly picked As New List(Of ToolStripMenuItem)

    Public Sub New()
        Dim dir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data")
        For Each m In months
            Dim p = m.Split(" "c)
            File.Copy(Path.Combine(dir, "EDecember2021.accdb"), Path.Combine(dir, "E" & p(0) & p(1) & ".accdb"), True)
            Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(dir, "E" & p(0) & p(1) & ".accdb"))
                cn.Open()
                Dim t = "[Export" & p(0) & p(1) & "]"
                Using cmd As New Mono.Data.Sqlite.SqliteCommand("ALTER TABLE [ExportDecember2021] RENAME TO " & t & "; UPDATE " & t & " SET [Month] = @m, [Year] = @y; DELETE FROM " & t & " WHERE rowid > @n", cn)
                    cmd.Parameters.AddWithValue("@m", p(0))
                    cmd.Parameters.AddWithValue("@y", p(1))
                    cmd.Parameters.AddWithValue("@n", CInt(p(2)))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UI.Run(Sub()
                   For Each item In picked.Where(Function(i) i.Checked)
                       item.PerformClick()
                   Next
               End Sub)
        For Each m In months
            File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data", "E" & m.Split(" "c)(0) & m.Split(" "c)(1) & ".accdb"))
        Next
    End Sub

    Private Sub Pick(item As ToolStripMenuItem)
        If Not item.Checked Then item.PerformClick()
        picked.Add(item)
    End Sub

    Private Sub Search()
        Main.Button6.PerformClick()
        Main.TextBox1.Text = "0,1,3,5,6,7,8"
        Main.syear.Text = "2020"
        Main.smonth.Text = "March"
        Main.eyear.Text = "2021"
        Main.emonth.Text = "December"
        Main.Button1.PerformClick()
        ' As HistoryTests.Search, waits for the history worker.
        While Main.bgw_HistoryUpdate.IsBusy
            Application.DoEvents()
        End While
        Assert.Equal(38, Globals.rowcount)
    End Sub

    Private Function Grid() As DataTable
        Return CType(Main.DataGridView1.DataSource, DataTable)
    End Function

    Private Function Titles(tc As TabControl) As String()
        Return tc.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).ToArray
    End Function

    ''' <summary>Each tab shows rows of its value only, and the tabs together show every row.</summary>
    Private Sub EachTabShowsItsRows(column As String, matches As Func(Of String, String, Boolean))
        Dim total = 0
        For i = 0 To Main.TabControl1.TabCount - 1
            Main.TabControl1.SelectedIndex = i
            Assert.Same(Main.TabControl1.SelectedTab, Main.DataGridView1.Parent)
            Assert.NotEmpty(Grid.Rows)
            Assert.All(Grid.AsEnumerable, Sub(r) Assert.True(matches(r(column).ToString, Main.TabControl1.SelectedTab.Text)))
            total += Grid.Rows.Count
        Next
        Assert.Equal(38, total)
    End Sub

    ''' <summary>Job 10: Country vs Port gives a tab per country and, inside each, a tab per port with its rows.</summary>
    <Fact>
    Public Sub CountryVsPortViewShowsEveryCountryAndPortTab()
        UI.Run(Sub()
                   Pick(Main.CountryVsPortToolStripMenuItem)
                   Search()
                   Assert.Equal(7, Main.TabControl1.TabCount)
                   Dim total = 0
                   For i = 0 To Main.TabControl1.TabCount - 1
                       Main.TabControl1.SelectedIndex = i
                       For j = 0 To Main.TabControl2.TabCount - 1
                           Main.TabControl2.SelectedIndex = j
                           Assert.Same(Main.TabControl2.SelectedTab, Main.DataGridView1.Parent)
                           Assert.NotEmpty(Grid.Rows)
                           For Each r As DataRow In Grid.Rows
                               Assert.Equal(Main.TabControl1.SelectedTab.Text, r("Foreign Country").ToString, ignoreCase:=True)
                               Assert.Equal(Main.TabControl2.SelectedTab.Text, r("Indian Port").ToString, ignoreCase:=True)
                           Next
                           total += Grid.Rows.Count
                       Next
                   Next
                   Assert.Equal(38, total)
               End Sub)
    End Sub

    ''' <summary>TabCheck with one field: the ITC HS code view tabs the current results at once, one tab per code,
    ''' also with the focus in a tab (the menu leaves it there).</summary>
    <Fact>
    Public Sub TabCheckGivesOneTabPerCode()
        UI.Run(Sub()
                   Pick(Main.PortWiseViewToolStripMenuItem1)
                   Search()
                   Main.DataGridView1.Focus()
                   Main.ITCHSCodeViewToolStripMenuItem.PerformClick()
                   Assert.Equal(8, Main.TabControl1.TabCount)
                   EachTabShowsItsRows("ITC HS Code", Function(v, t) v = t)
               End Sub)
    End Sub

    ''' <summary>A row with no port gets no tab; the port view tabs the other ports.</summary>
    <Fact>
    Public Sub PortViewLeavesOutRowWithoutPort()
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data", "ENovember2021.accdb")),
              cmd As New Mono.Data.Sqlite.SqliteCommand("UPDATE [ExportNovember2021] SET [Port] = NULL WHERE rowid = 1", cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        UI.Run(Sub()
                   Pick(Main.PortWiseViewToolStripMenuItem1)
                   Search()
                   Assert.Equal({"Mundra sea", "Nhava sheva sea", "Mumbai air", "Chennai sea", "Icd tughlakabad", "Delhi air"}.OrderBy(Function(t) t), Titles(Main.TabControl1).OrderBy(Function(t) t))
               End Sub)
    End Sub

    ''' <summary>The ITC HS code view chosen after Year-wise is checked, and the next search gives one tab per code.</summary>
    <Fact>
    Public Sub HSCodeViewAfterYearWiseTabsByCode()
        UI.Run(Sub()
                   Pick(Main.YearWiseViewToolStripMenuItem)
                   Pick(Main.ITCHSViewToolStripMenuItem)
                   Assert.True(Main.ITCHSViewToolStripMenuItem.Checked)
                   Search()
                   Assert.Equal(8, Main.TabControl1.TabCount)
                   EachTabShowsItsRows("ITC HS Code", Function(v, t) v = t)
               End Sub)
    End Sub

    ''' <summary>Chapter (next search) and the chapter item (at once) give one tab per two-digit chapter; with no
    ''' rows the two "Show Results by" items show no tab.</summary>
    <Fact>
    Public Sub ChapterTabsAreTwoDigitChapters()
        Dim chapters = {"09", "10", "30", "52", "61", "71", "87"}
        UI.Run(Sub()
                   Pick(Main.ChapterViewToolStripMenuItem1)
                   Search()
                   Assert.Equal(chapters, Titles(Main.TabControl1))
                   EachTabShowsItsRows("ITC HS Code", Function(v, t) v.StartsWith(t))
                   Main.DataGridView1.Focus()
                   Main.ChapterViewToolStripMenuItem.PerformClick()
                   Assert.Equal(chapters, Titles(Main.TabControl1))
                   EachTabShowsItsRows("ITC HS Code", Function(v, t) v.StartsWith(t))
               End Sub)
        Db(Path.Combine(Path.GetTempPath(), "tempEI.accdb"), "delete from [Search]")
        UI.Run(Sub()
                   Main.ITCHSCodeViewToolStripMenuItem.PerformClick()
                   Assert.Equal(0, Main.TabControl1.TabCount)
                   Main.ChapterViewToolStripMenuItem.PerformClick()
                   Assert.Equal(0, Main.TabControl1.TabCount)
               End Sub)
    End Sub

    ''' <summary>Quarterly: a tab per year, four quarter tabs each showing its months; a year keeps the chosen quarter;
    ''' a second search with the last quarter tab selected shows the selected quarter's rows;
    ''' "Show Results by ITC HS Code" leaves the view, so the next search shows all rows in one grid.</summary>
    <Fact>
    Public Sub QuarterlyShowsEachQuarterOfEachYear()
        Dim quarters = {"Jan Feb Mar", "Apr May Jun", "Jul Aug Sep", "Oct Nov Dec"}
        UI.Run(Sub()
                   Pick(Main.QuarterlyViewToolStripMenuItem1)
                   Search()
                   Assert.Equal({"2020", "2021"}, Titles(Main.TabControl1))
                   Assert.Equal({"Jan~Mar", "Apr~Jun", "Jul~Sep", "Oct~Dec"}, Titles(Main.TabControl2))
                   Main.TabControl1.SelectedIndex = 1
                   Dim counts As New List(Of Integer)
                   For q = 0 To 3
                       Dim months = quarters(q)
                       Main.TabControl2.SelectedIndex = q
                       Assert.Same(Main.TabControl2.SelectedTab, Main.DataGridView1.Parent)
                       Assert.All(Grid.AsEnumerable, Sub(r) Assert.Contains(r("Month").ToString.Substring(0, 3), months))
                       counts.Add(Grid.Rows.Count)
                   Next
                   Assert.Equal({3, 5, 7, 19}, counts)
                   Main.TabControl1.SelectedIndex = 0
                   Assert.Empty(Grid.Rows)
                   Main.TabControl2.SelectedIndex = 0
                   Assert.Equal(4, Grid.Rows.Count)
                   Main.TabControl2.SelectedIndex = 3
                   Search()
                   Assert.Same(Main.TabControl2.SelectedTab, Main.DataGridView1.Parent)
                   Assert.Equal(4, Grid.Rows.Count)
                   Assert.All(Grid.AsEnumerable, Sub(r) Assert.Contains(r("Month").ToString.Substring(0, 3), quarters(Main.TabControl2.SelectedIndex)))
                   Main.ITCHSCodeViewToolStripMenuItem.PerformClick()
                   Search()
                   Assert.Equal(38, Grid.Rows.Count)
                   Assert.False(Main.QuarterlyViewToolStripMenuItem1.Checked)
               End Sub)
    End Sub

    ''' <summary>Runs action after a search with the summary on (SummaryState 0 read by a new start), then turns it off again.</summary>
    Private Sub WithSummary(action As Action)
        Dim setState = Sub(v As Integer)
                           Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Obreza.accdb"))
                               cn.Open()
                               Using cmd As New Mono.Data.Sqlite.SqliteCommand("UPDATE [SummarySettings] SET [SummaryState] = @s", cn)
                                   cmd.Parameters.AddWithValue("@s", v)
                                   cmd.ExecuteNonQuery()
                               End Using
                           End Using
                           UI.CloseMain()
                       End Sub
        setState(0)
        Try
            UI.Run(Sub()
                       Search()
                       action()
                   End Sub)
        Finally
            setState(1)
        End Try
    End Sub

    ''' <summary>Job 11: the summary panel lists the results; a click shows only that entry's rows; Button16 shows all again; ToolStripButton1 hides and shows it;
    ''' a new search clears the entry's label and Button16. A country entry shows that country only, not a longer name starting with it.</summary>
    <Fact>
    Public Sub SummaryEntryFiltersAndButton16ClearsIt()
        Db(Path.Combine("App_Data", "Data", "EMarch2020.accdb"), "update [ExportMarch2020] set [CountName] = 'United States Minor Outlying Islands' where [CountName] = 'United Kingdom'")
        WithSummary(Sub()
                        Assert.True(Main.FlowLayoutPanel5.Visible)
                        Dim entry = Main.ListBox6.Items.Cast(Of String).First(Function(s) s.StartsWith("Mumbai Air"))
                        Main.ListBox6.SetSelected(Main.ListBox6.Items.IndexOf(entry), True)
                        Assert.Equal(8, Grid.Rows.Count)
                        Assert.All(Grid.AsEnumerable, Sub(r) Assert.Equal("Mumbai Air", r("Indian Port")))
                        Assert.True(Main.Button16.Visible)
                        Main.Button16.PerformClick()
                        Assert.Equal(38, Grid.Rows.Count)
                        Assert.False(Main.Button16.Visible)
                        Main.ToolStripButton1.PerformClick()
                        Assert.True(Main.SplitContainer2.Panel1Collapsed)
                        Main.ToolStripButton1.PerformClick()
                        Assert.False(Main.SplitContainer2.Panel1Collapsed)
                        Dim us = Main.ListBox5.Items.Cast(Of String).First(Function(s) s.StartsWith("United States - "))
                        Main.ListBox5.SetSelected(Main.ListBox5.Items.IndexOf(us), True)
                        Assert.All(Grid.AsEnumerable, Sub(r) Assert.Equal("United States", r("Foreign Country")))
                        Assert.Equal(us, "United States - (" & Grid.Rows.Count & ")")
                        Main.ListBox6.SetSelected(Main.ListBox6.Items.IndexOf(entry), True)
                        Search()
                        Assert.Equal("", Main.Label17.Text)
                        Assert.False(Main.Button16.Visible)
                    End Sub)
    End Sub

    ''' <summary>PopulateSummary: each list counts every result row once per value; a chapter is the first two digits.</summary>
    <Fact>
    Public Sub SummaryCountsEachValueOfTheResults()
        WithSummary(Sub()
                        Dim rows = Db(Path.Combine(Path.GetTempPath(), "tempEI.accdb"), "select * from [Search]").AsEnumerable
                        Dim check = Sub(lb As ListBox, key As Func(Of DataRow, String))
                                        Dim expected = rows.GroupBy(key).Select(Function(g) g.Key & " - (" & g.Count & ")").OrderBy(Function(s) s)
                                        Assert.Equal(expected, lb.Items.Cast(Of String).OrderBy(Function(s) s))
                                    End Sub
                        check(Main.ListBox3, Function(r) r("ItemNo").ToString)
                        check(Main.ListBox5, Function(r) r("CountName").ToString)
                        check(Main.ListBox6, Function(r) r("Port").ToString)
                        check(Main.ListBox7, Function(r) r("Mode").ToString)
                        check(Main.ListBox8, Function(r) r("ItemNo").ToString.Substring(0, 2))
                        check(Main.ListBox9, Function(r) r("Unit").ToString)
                        Assert.Equal("Chapter Summary - (7)", Main.GroupBox8.Text)
                    End Sub)
    End Sub
End Class
