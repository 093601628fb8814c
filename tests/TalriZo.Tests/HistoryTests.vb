''' <summary>
''' Drives the main form through UI.Run to check that searches become history entries and that
''' bookmarks keep their criteria, reading imsDB.accdb back through Db and the History folder for
''' per-entry files. Search is the shared path: it resets the form, sets December as both months,
''' applies the caller's criteria, clicks search, and then polls bgw_HistoryUpdate until it is idle,
''' so later database reads see a finished write. LastId is taken before each test and compared with
''' the IDs added afterwards, which separates that test's rows from older ones. Dialogs are answered
''' with UI.Answer and message texts are checked through Shown.
''' </summary>
Public Class HistoryTests
    ''' <summary>Runs a search of December on the criteria that criteria sets, then waits for bgw_HistoryUpdate to record it
    ''' (it shares the program's connection and command fields, so nothing may run beside it).</summary>
    Friend Shared Sub Search(criteria As Action)
        ' Button6 resets the criteria first, so values left by an earlier test cannot leak into
        ' this search.
        UI.Run(Sub()
                   Main.Button6.PerformClick()
                   Main.smonth.Text = "December"
                   Main.emonth.Text = "December"
                   criteria()
                   Main.Button1.PerformClick()
               End Sub)
        ' Sleeps 50 ms before each IsBusy read, and the read goes through UI.Run; the loop fails
        ' after 30 seconds instead of hanging.
        Dim busy = True, deadline = Date.Now.AddSeconds(30)
        While busy
            Assert.True(Date.Now < deadline, "bgw_HistoryUpdate still busy")
            Threading.Thread.Sleep(50)
            UI.Run(Sub() busy = Main.bgw_HistoryUpdate.IsBusy)
        End While
    End Sub

    ''' <summary>
    ''' Only rows with IDs above lastId are returned, in ID order, so row i matches the i-th search
    ''' this test made.
    ''' </summary>
    Private Function NewHistory(lastId As Long) As DataTable
        Return Db("imsDB.accdb", "select [ID], [SearchParameters] from [History] where [ID] > " & lastId & " order by [ID]")
    End Function

    ''' <summary>
    ''' MAX over an empty table gives NULL, which is returned as 0, so every existing ID counts as
    ''' new.
    ''' </summary>
    Private Function LastId(table As String) As Long
        Dim v = Db("imsDB.accdb", "select max([ID]) from [" & table & "]").Rows(0)(0)
        Return If(IsDBNull(v), 0, CLng(v))
    End Function

    ''' <summary>Job 21: each search is a history entry with its own copy of the results; View Data shows that search's rows.</summary>
    <Fact>
    Public Sub ThreeSearchesGiveThreeHistoriesEachViewingItsRows()
        ' Row i of the new history must later match codes(i), because the searches run in this
        ' order.
        Dim codes = {"10063020", "61091000", "30049099"}
        Dim before = LastId("History")
        For Each code In codes
            Search(Sub() Main.TextBox1.Text = code)
        Next
        Dim rows = NewHistory(before)
        Assert.Equal(3, rows.Rows.Count)
        For i = 0 To 2
            Assert.Contains("Chapter - " & codes(i), CStr(rows.Rows(i)("SearchParameters")))
            ' Each entry's copy of its results is a file named after the entry's ID, in History
            ' under the working directory.
            Assert.True(File.Exists(Path.Combine("History", rows.Rows(i)("ID") & ".history")))
        Next
        ' ToolStripButton14 must open the history panel, which shows as Panel1 no longer
        ' collapsed.
        UI.Run(Sub()
                   Main.ToolStripButton14.PerformClick()
                   Assert.False(Main.SplitContainer3.Panel1Collapsed)
                   For i = 0 To 2
                       ' Tree nodes are keyed by the history ID as text, so Nodes(key) finds each
                       ' entry's node.
                       Main.TreeView3.SelectedNode = Main.TreeView3.Nodes(rows.Rows(i)("ID").ToString)
                       Main.ViewDataToolStripMenuItem1.PerformClick()
                       Dim shown = Main.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("ITC HS Code").Value)).ToList
                       Assert.NotEmpty(shown)
                       ' Every shown row must carry this entry's code, so the check fails if
                       ' another entry's results are shown.
                       Assert.All(shown, Sub(c) Assert.Equal(codes(i), c))
                   Next
               End Sub)
    End Sub

    ''' <summary>Job 21: a search started while the last one's history is still being written (held up here by a
    ''' write lock on imsDB.accdb for two seconds) waits for it; both are kept.</summary>
    <Fact>
    Public Sub SearchWhileHistoryIsWrittenKeepsBothHistories()
        Dim before = LastId("History")
        ' A second connection to the same SQLite file runs BEGIN IMMEDIATE to take the write lock,
        ' so the program's history write has to wait.
        Dim cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "imsDB.accdb"))
        cn.Open()
        Using cmd As New Mono.Data.Sqlite.SqliteCommand("BEGIN IMMEDIATE", cn)
            cmd.ExecuteNonQuery()
        End Using
        ' Closing the connection on a thread-pool continuation after two seconds releases the lock
        ' while the searches are still running.
        Threading.Tasks.Task.Delay(2000).ContinueWith(Sub(t) cn.Close())
        ' The criteria action clicks search for the first code itself, then sets the second code,
        ' which Search's own click runs while the first history write is still blocked.
        Search(Sub()
                   Main.TextBox1.Text = "10063020"
                   Main.Button1.PerformClick()
                   Main.TextBox1.Text = "61091000"
               End Sub)
        Dim rows = NewHistory(before)
        Assert.Equal(2, rows.Rows.Count)
        ' Both entries are kept, and they stay in the order the searches were made.
        Assert.Contains("Chapter - 10063020", CStr(rows.Rows(0)("SearchParameters")))
        Assert.Contains("Chapter - 61091000", CStr(rows.Rows(1)("SearchParameters")))
    End Sub

    ''' <summary>Job 21: delete the selected entry, then all (after Yes), rows and files; the list follows; Close hides it.</summary>
    <Fact>
    Public Sub DeleteSelectedAndAllHistoryRemoveRowsAndFiles()
        Dim before = LastId("History")
        Search(Sub() Main.TextBox1.Text = "10063020")
        Search(Sub() Main.TextBox1.Text = "61091000")
        ' ids(0) is the older of the two entries this test added, and ids(1) is the newer.
        Dim ids = NewHistory(before).Rows.Cast(Of DataRow).Select(Function(r) r("ID").ToString).ToList
        UI.Run(Sub()
                   Main.ToolStripButton14.PerformClick()
                   ' Only the newer entry is deleted; the tree must drop its node and keep the
                   ' older one.
                   Main.TreeView3.SelectedNode = Main.TreeView3.Nodes(ids(1))
                   Main.DeleteSelectedToolStripMenuItem.PerformClick()
                   Assert.False(Main.TreeView3.Nodes.ContainsKey(ids(1)))
                   Assert.True(Main.TreeView3.Nodes.ContainsKey(ids(0)))
               End Sub)
        ' Among the rows this test added, only the older entry's row may remain.
        Assert.Equal({ids(0)}, NewHistory(before).Rows.Cast(Of DataRow).Select(Function(r) r("ID").ToString))
        Assert.False(File.Exists(Path.Combine("History", ids(1) & ".history")))
        Assert.True(File.Exists(Path.Combine("History", ids(0) & ".history")))

        ' Yes answers the confirmation that Delete All asks for.
        UI.Answer("Yes")
        UI.Run(Sub()
                   Main.DeleteAllToolStripMenuItem.PerformClick()
                   Assert.Equal(0, Main.TreeView3.Nodes.Count)
                   Main.CloseHistoryToolStripMenuItem.PerformClick()
                   Assert.True(Main.SplitContainer3.Panel1Collapsed)
               End Sub)
        ' Delete All must empty the whole [History] table and History folder, not just this test's
        ' entries.
        Assert.Equal(0, Db("imsDB.accdb", "select * from [History]").Rows.Count)
        Assert.Empty(Directory.GetFiles("History"))
    End Sub

    ''' <summary>Job 22: a bookmark keeps the criteria; the Bookmarks tab lists it; delete one, then all; Close hides the list.</summary>
    <Fact>
    Public Sub BookmarksSaveCriteriaListAndDelete()
        Dim before = LastId("BookMark")
        UI.Run(Sub()
                   Main.Button6.PerformClick()
                   Main.smonth.Text = "December"
                   Main.emonth.Text = "December"
                   Main.TextBox1.Text = "10063020"
                   ' ListBox1 and ListBox2 supply the Country and Port columns, as the stored row
                   ' below shows.
                   Main.ListBox1.SetSelected(Main.ListBox1.Items.IndexOf("United Arab Emirates"), True)
                   Main.ListBox2.SetSelected(Main.ListBox2.Items.IndexOf("Mundra Sea"), True)
                   ' ToolStripButton12 saves the first bookmark; after Button6 the second bookmark
                   ' has only a code, so its Country is blank.
                   Main.ToolStripButton12.PerformClick()
                   Main.Button6.PerformClick()
                   Main.TextBox1.Text = "61091000"
                   Main.ToolStripButton12.PerformClick()
               End Sub)
        Dim rows = Db("imsDB.accdb", "select * from [BookMark] where [ID] > " & before & " order by [ID]")
        Assert.Equal(2, rows.Rows.Count)
        Dim first = rows.Rows(0)
        ' Type and both years are not set here, so Export and 2021 come from the form's state
        ' after Button6.
        Assert.Equal({"Export", "10063020", "United Arab Emirates", "Mundra Sea", "December", "2021", "December", "2021"},
                     {"Type", "ITCCode", "Country", "Port", "MonthFrom", "YearFrom", "MonthTo", "YearTo"}.Select(Function(c) CStr(first(c))))
        Assert.Equal("", CStr(rows.Rows(1)("Country")))
        Dim id1 = first("ID").ToString, id2 = rows.Rows(1)("ID").ToString

        ' Yes answers the confirmation that the delete-all item asks for.
        UI.Answer("Yes")
        UI.Run(Sub()
                   ' Selecting index 0 and then 1 forces a tab change, so the Bookmarks tab (index
                   ' 1) is filled from the table.
                   Main.TabControl3.SelectedIndex = 0
                   Main.TabControl3.SelectedIndex = 1
                   ' Node text joins the fields with commas and ends with the range as Month-Year
                   ' to Month-Year; the middle part is not checked.
                   Assert.StartsWith("Export,10063020,", Main.TreeView2.Nodes(id1).Text)
                   Assert.EndsWith(",United Arab Emirates,Mundra Sea,December-2021 to December-2021", Main.TreeView2.Nodes(id1).Text)
                   Main.TreeView2.SelectedNode = Main.TreeView2.Nodes(id1)
                   ' ToolStripMenuItem10 deletes the selected bookmark, ToolStripMenuItem11
                   ' deletes all of them, and Button15 closes the panel.
                   Main.ToolStripMenuItem10.PerformClick()
                   Assert.False(Main.TreeView2.Nodes.ContainsKey(id1))
                   Assert.True(Main.TreeView2.Nodes.ContainsKey(id2))
                   Main.ToolStripMenuItem11.PerformClick()
                   Assert.Equal(0, Main.TreeView2.Nodes.Count)
                   Main.Button15.PerformClick()
                   Assert.True(Main.SplitContainer3.Panel1Collapsed)
               End Sub)
        Assert.Equal(0, Db("imsDB.accdb", "select * from [BookMark]").Rows.Count)
    End Sub

    ''' <summary>Job 22: a bookmark row with a null column is listed without it; a bookmark the database refuses says why.</summary>
    <Fact>
    Public Sub BookmarkWithNullColumnListedAndRefusedOneSaysSo()
        UI.Run(Sub()
                   Main.Button6.PerformClick()
                   Main.smonth.Text = "December"
                   Main.emonth.Text = "December"
                   Main.TextBox1.Text = "10063020"
                   Main.ToolStripButton12.PerformClick()
               End Sub)
        Dim id = LastId("BookMark")
        ' Mode is set to NULL directly in the database, so the listed text must leave that column
        ' out instead of failing.
        Db("imsDB.accdb", "update [BookMark] set [Mode] = NULL where [ID] = " & id)
        ' This SQLite trigger aborts every insert into [BookMark] with the text write refused,
        ' which the form has to pass on to the user.
        Db("imsDB.accdb", "create trigger refuse before insert on [BookMark] begin select raise(abort, 'write refused'); end")
        Shown.Clear()
        Try
            UI.Run(Sub()
                       ' ToolStripButton19 reloads the bookmark list from the table.
                       Main.ToolStripButton19.PerformClick()
                       ' No country or port was chosen and Mode is NULL, so only type, code and
                       ' range remain.
                       Assert.Equal("Export,10063020,December-2021 to December-2021", Main.TreeView2.Nodes(id.ToString).Text)
                       Main.ToolStripButton12.PerformClick()
                   End Sub)
        Finally
            ' The trigger is dropped in Finally so later tests can save bookmarks again.
            Db("imsDB.accdb", "drop trigger refuse")
        End Try
        Assert.Contains(Shown, Function(s) s.Contains("write refused"))
        ' The newest ID is unchanged, so the refused save added no row.
        Assert.Equal(id, LastId("BookMark"))
    End Sub

    ''' <summary>A bookmark needs a code, words, a country or a port: with none it says so and saves nothing.</summary>
    <Fact>
    Public Sub BookmarkWithoutCriteriaIsRefused()
        Dim before = LastId("BookMark")
        Shown.Clear()
        UI.Run(Sub()
                   Main.Button6.PerformClick()
                   ' After reset no code, words, country or port is set, which is the case the
                   ' refusal covers.
                   Main.ToolStripButton12.PerformClick()
               End Sub)
        Assert.Contains(Shown, Function(s) s.Contains("Please select atleast one query parameter"))
        Assert.Equal(before, LastId("BookMark"))
    End Sub
End Class
