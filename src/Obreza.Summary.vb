' Manages a form's bookmark deletion, Excel export, field summaries and chapter tab views, all
' over OLE DB databases, with most queries run against a table named [Search]. The bookmark
' handlers delete rows from the Bookmark table, then always run ToolStripButton19_Click in
' Finally. exportToExcel writes one worksheet for each pair of distinct values of two fields.
' PopulateSummary turns six columns into "value - (count)" entries in six list boxes. The view
' handlers and Chapter share form-level state: the field1/field2 view fields, searchData,
' dadapter, command1, dtMain and main_query_string. They rebuild TabControl1 with one tab per
' two-character ItemNo prefix, load the first tab's rows into DataGridView1, and then set
' TabsReady.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Data
Imports System.Threading
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel

Partial Public Class Obreza
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Deletes the Bookmark row whose ID equals the selected TreeView2 node's Name. Any exception
    ''' goes to a message box, and ToolStripButton19_Click runs with the same sender and arguments
    ''' whether or not the delete succeeded.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        Try
            If TreeView2.SelectedNode.IsSelected = True Then


                Dim SelectedBookMark As String = TreeView2.SelectedNode.Name
                connIMS = New OleDb.OleDbConnection(IMSConstring)
                command = New OleDb.OleDbCommand("DELETE Bookmark.* FROM Bookmark where [Bookmark].[ID]=?", connIMS)
                ' The node Name must hold the numeric bookmark ID. A non-numeric name, or no
                ' selected node, raises an exception that is shown below.
                command.Parameters.AddWithValue("?", CInt(SelectedBookMark))
                connIMS.Open()
                command.ExecuteNonQuery()
                connIMS.Close()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ToolStripButton19_Click(sender, e)
        End Try
    End Sub

    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        ' Rows are deleted only on Yes. On No, nothing is deleted and ToolStripButton19_Click is
        ' not called.
        Dim Result1 As DialogResult = MessageBox.Show("Do you really want to delete all Bookmark ??", "Confirm Delete", MessageBoxButtons.YesNo)
        If Result1 = DialogResult.Yes Then
            Try
                connIMS = New OleDb.OleDbConnection(IMSConstring)
                command = New OleDb.OleDbCommand("DELETE Bookmark.* FROM Bookmark", connIMS)
                connIMS.Open()
                command.ExecuteNonQuery()
                connIMS.Close()
            Catch ex As Exception
                connIMS.Close()
                MessageBox.Show(ex.Message)
            Finally
                ToolStripButton19_Click(sender, e)

            End Try
        End If
    End Sub

    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        ' Collapsing Panel1 of both split containers hides those panels, so each Panel2 takes its
        ' whole container.
        SplitContainer3.Panel1Collapsed = True
        SplitContainer1.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' _field groups the export and _field2 splits each group. If _field has values A and B, A
    ''' holds items 1 and 2, and B holds item 3, the loops write three sheets: "A-1 ", "A-2 " and
    ''' "B-3 ". Both columns are read with Field(Of String), so a non-text column throws
    ''' InvalidCastException when the list is built, before any sheet is written.
    ''' </summary>
    Public Sub exportToExcel(ByVal _field As String, ByVal _field2 As String)
        Dim countryList As New List(Of String)
        Dim ItemList As New List(Of String)
        Dim dt As New DataTable
        searchData = New OleDb.OleDbConnection(searchConstring)
        adapter = New OleDb.OleDbDataAdapter("select distinct [" & _field & "] from [Search]", searchData)
        adapter.Fill(dt)
        countryList = (From row In dt Select row.Field(Of String)(_field)).ToList
        ListRemoveDups(countryList, False)
        searchData = New OleDb.OleDbConnection(searchConstring)
        Dim failed As Boolean = False
        ' The outer loop walks the grouping values. For each one, the inner query below fetches
        ' only the _field2 values that occur with it.
        For count = 0 To countryList.Count - 1
            dt = New DataTable
            searchData = New OleDb.OleDbConnection(searchConstring)
            ' The whole value is matched, so country "IN" does not take the items of "INDIA".
            adapter = New OleDb.OleDbDataAdapter("select distinct [" & _field2 & "] from [Search] where [" & _field & "] like ?", searchData)
            adapter.SelectCommand.Parameters.AddWithValue("?", countryList(count).ToString())
            adapter.Fill(dt)
            ItemList.Clear()
            ItemList = (From row In dt Select row.Field(Of String)(_field2)).ToList
            For index As Integer = 0 To ItemList.Count - 1
                searchData = New OleDb.OleDbConnection(searchConstring)
                Try
                    searchData = New OleDb.OleDbConnection(searchConstring)
                    ' Jet/ACE SELECT INTO an Excel 12.0 XML target creates one sheet per country
                    ' and item pair, named "country-item " with a trailing space inside the
                    ' brackets. The two ? placeholders are positional, so the AddWithValue calls
                    ' must stay in this order. Both values are matched whole, as in the lists above.
                    command1 = New OleDb.OleDbCommand("SELECT " & query & " INTO [Excel 12.0 XML;DATABASE=" & DefaultExcelPath & ";HDR=Yes;].[" & countryList(count).ToString() & "-" & ItemList(index).ToString() & " ] from [Search] where " & _field & " like ? and " & _field2 & " like ?", searchData)
                    command1.Parameters.AddWithValue("?", countryList(count))
                    command1.Parameters.AddWithValue("?", ItemList(index))
                    searchData.Open()
                    ' Each pair opens its own connection and closes it right after the insert, so
                    ' a failure on one pair leaves no connection open for the next one.
                    command1.ExecuteNonQuery()
                    searchData.Close()
                Catch ex As Exception
                    ' A failed export shows its error, closes the connection and moves on to the
                    ' next pair.
                    MessageBox.Show(ex.Message)
                    failed = True
                    If searchData.State.ToString() = "Open" Then
                        searchData.Close()
                    End If
                    searchData.Dispose()
                    command1.Dispose()
                    GC.Collect()
                Finally
                    ' ExportClick is cleared from inside the last grouping value's item loop. If
                    ' that value has no items, the loop body never runs and ExportClick keeps its
                    ' earlier value.
                    If count = countryList.Count - 1 Then
                        ExportClick = False
                    End If
                End Try
            Next
        Next
        ' DeleteExcelSheet runs once, after every pair has been written, on the same workbook path
        ' used by the inserts.
        DeleteExcelSheet(DefaultExcelPath)
        ' When MsgState is 1 or a pair failed the success dialog is not shown.
        If MsgState <> 1 And Not failed Then
            Dim savedlg As New Dialog1
            ' The visible link label sits beside a message that points the user to the Views menu
            ' for the default Excel folder.
            savedlg.LinkLabel1.Visible = True
            savedlg._message = "File Has Been Saved Successfully" + System.Environment.NewLine + System.Environment.NewLine + "To View Default Excel Folder " + System.Environment.NewLine + " Click on Views Menu, then Excel Data" + System.Environment.NewLine + System.Environment.NewLine + "If The File Has Been Saved in a folder of your Choice :" + System.Environment.NewLine + "You Will Find The Excel File There"
            savedlg.ShowDialog()
        End If
        searchData.Dispose()
        command1.Dispose()
        GC.Collect()

    End Sub

    ''' <summary>
    ''' These four menu items behave like a radio group: clicking this one clears the three mnuCM
    ''' items and checks itself. Clicking it again leaves it checked.
    ''' </summary>
    Private Sub StartingWithToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartingWithToolStripMenuItem.Click

        mnuCMEP.Checked = False
        mnuCMAW.Checked = False
        mnuCMANW.Checked = False
        StartingWithToolStripMenuItem.Checked = True

    End Sub

    Private Sub EndingWithToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        mnuCMEP.Checked = False
        mnuCMAW.Checked = False
        mnuCMANW.Checked = False
        StartingWithToolStripMenuItem.Checked = False

    End Sub

    ''' <summary>
    ''' Clears the six list boxes that PopulateSummary fills, so a rerun replaces the old entries
    ''' instead of appending to them.
    ''' </summary>
    Private Sub listviewClear()
        ListBox3.Items.Clear()
        ListBox5.Items.Clear()
        ListBox6.Items.Clear()
        ListBox7.Items.Clear()
        ListBox8.Items.Clear()
        ListBox9.Items.Clear()
    End Sub

    Private Sub Summary_Filter()

        Dim query_list1, query_list2 As List(Of String)

        query_list1 = New List(Of String)
        query_list2 = New List(Of String)

        Dim totalList As New List(Of String)
        totalList.Add("1")
        totalList.Add("2")
        totalList.Add("3")
        totalList.Add("4")
        totalList.Add("5")

        get_query(ListBox8, query_list1, "ItemNo", query_list2, "1")
        get_query(ListBox3, query_list1, "ItemNo", query_list2, "2")
        get_query(ListBox5, query_list1, "CountName", query_list2, "3")
        get_query(ListBox6, query_list1, "Port", query_list2, "4")
        get_query(ListBox7, query_list1, "Mode", query_list2, "5")

        main_query_string = "Select " & query & " from [Search] where " & String.Join(" and ", query_list1)

        dadapter = New OleDb.OleDbDataAdapter(main_query_string, searchData)

        dadapter.Fill(dtMain)

    End Sub

    Private Sub get_query(ByVal lb As ListBox, ByVal list As List(Of String), ByVal field As String, ByVal fieldtemp As List(Of String), ByVal value As String)

        If lb.SelectedItems.Count = 1 Or lb.Items.Count = 1 Then


            If lb.SelectedItems.Count = 1 And lb.Items.Count > 1 Then
            ElseIf lb.Items.Count = 1 Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads five columns from every Search row and builds six frequency lists, the sixth being
    ''' chapters taken from ItemNo. For example, ItemNo values 8471, 8471 and 8517 give "8471 - (2)"
    ''' and "8517 - (1)", and GroupBox2 is titled "ITC HS Code Summary - (2)". Each count is a full
    ''' scan of the complete list, so the cost grows with distinct values times rows.
    ''' </summary>
    Private Sub PopulateSummary()
        Dim count As Integer
        Dim dt As New DataTable
        Dim p As Integer
        listviewClear()
        Label17.Text = Nothing
        Button16.Visible = False
        Dim countryList As New List(Of String)
        Dim ItemList As New List(Of String)
        Dim pList As New List(Of String)
        Dim mList As New List(Of String)
        Dim cList As New List(Of String)
        Dim uList As New List(Of String)
        Dim _Item, country, _port, _mode, _chapter, _unit As List(Of String)

        list1 = New List(Of String)
        list2 = New List(Of String)
        list3 = New List(Of String)
        list4 = New List(Of String)
        list5 = New List(Of String)
        list6 = New List(Of String)

        count = 0
        ' The connection is disposed at End Using. Fill opens and closes a closed connection by
        ' itself, so no explicit Open is needed.
        Using searchData = New OleDb.OleDbConnection(searchConstring)
            dt = New DataTable
            adapter = New OleDb.OleDbDataAdapter("select [ItemNo],[CountName],[Port],[Mode],[Unit] from [Search]", searchData)
            adapter.Fill(dt)
            ItemList = (From row In dt Select row.Field(Of String)("ItemNo")).ToList
            countryList = (From row In dt Select row.Field(Of String)("CountName")).ToList
            pList = (From row In dt Select row.Field(Of String)("Port")).ToList
            mList = (From row In dt Select row.Field(Of String)("Mode")).ToList
            ' A chapter is the first two characters of ItemNo, as ListBox8 and Chapter take it.
            cList = (From row In dt Select row.Field(Of String)("ItemNo").Substring(0, 2)).ToList
            uList = (From row In dt Select row.Field(Of String)("Unit")).ToList
            dt = Nothing
            adapter = Nothing
        End Using

        ' Sorting happens before the copies are made, so the copies, and the list boxes filled
        ' from them, come out in sorted order.
        ItemList.Sort()
        countryList.Sort()
        pList.Sort()
        mList.Sort()
        cList.Sort()
        uList.Sort()

        ' Copies are needed because the deduplication below acts on them. The originals must keep
        ' every occurrence so the counts stay right.
        _Item = New List(Of String)(ItemList)
        country = New List(Of String)(countryList)
        _port = New List(Of String)(pList)
        _mode = New List(Of String)(mList)
        _chapter = New List(Of String)(cList)
        _unit = New List(Of String)(uList)

        ListRemoveDups(_Item, False)

        p = 0
        For count = 0 To _Item.Count - 1
            ' p is the number of rows carrying this distinct value. It is found by scanning the
            ' full, undeduplicated list.
            p = (From item In ItemList Where item = _Item(count)).Count
            list1.Add(_Item(count) & " - " & "(" & p.ToString & ")")
        Next

        ListRemoveDups(country, False)
        p = 0
        For count = 0 To country.Count - 1
            p = (From item In countryList Where item = country(count)).Count
            list2.Add(country(count) & " - " & "(" & p.ToString & ")")
        Next

        ListRemoveDups(_port, False)
        p = 0
        For count = 0 To _port.Count - 1
            p = (From item In pList Where item = _port(count)).Count
            list3.Add(_port(count) & " - " & "(" & p.ToString & ")")
        Next

        ListRemoveDups(_mode, False)
        p = 0
        For count = 0 To _mode.Count - 1
            p = (From item In mList Where item = _mode(count)).Count
            list4.Add(_mode(count) & " - " & "(" & p.ToString & ")")
        Next


        ListRemoveDups(_chapter, False)
        p = 0
        For count = 0 To _chapter.Count - 1
            p = (From item In cList Where item = _chapter(count)).Count
            list5.Add(_chapter(count) & " - " & "(" & p.ToString & ")")
        Next

        ListRemoveDups(_unit, False)
        p = 0
        For count = 0 To _unit.Count - 1
            p = (From item In uList Where item = _unit(count)).Count
            list6.Add(_unit(count) & " - " & "(" & p.ToString & ")")
        Next

        ' Each group box title shows the number of distinct values, not the number of rows.
        GroupBox2.Text = "ITC HS Code Summary - (" & _Item.Count & ")"
        GroupBox5.Text = "Country Summary - (" & country.Count & ")"
        GroupBox6.Text = "Indian Port Summary - (" & _port.Count & ")"
        GroupBox7.Text = "Mode Summary - (" & _mode.Count & ")"
        GroupBox8.Text = "Chapter Summary - (" & _chapter.Count & ")"
        GroupBox9.Text = "Unit Summary - (" & _unit.Count & ")"
        ''''''''''''' Data Adding In List Boxes as of Count 

        ListBox3.Items.AddRange(list1.ToArray)
        ' The lists map to the boxes as follows: items to ListBox3, countries to ListBox5, ports
        ' to ListBox6, modes to ListBox7, chapters to ListBox8 and units to ListBox9.
        ListBox5.Items.AddRange(list2.ToArray)
        ListBox6.Items.AddRange(list3.ToArray)
        ListBox7.Items.AddRange(list4.ToArray)
        ListBox8.Items.AddRange(list5.ToArray)
        ListBox9.Items.AddRange(list6.ToArray)

        SplitContainer2.Panel1MinSize = 230
        ' Both minimum sizes together pin the splitter at 230. For example, with Height 600 and
        ' SplitterWidth 4, Panel2MinSize becomes 366, and 230 + 4 + 366 fills the height, so the
        ' splitter cannot move.
        SplitContainer2.Panel2MinSize = SplitContainer2.Height - (SplitContainer2.Panel1MinSize + SplitContainer2.SplitterWidth)
        SplitContainer2.SplitterDistance = SplitContainer2.Panel1MinSize
        FlowLayoutPanel5.Visible = True
        _Item.Clear()
        country.Clear()
        _port.Clear()
        _mode.Clear()
        _chapter.Clear()
        _unit.Clear()
        ItemList.Clear()
        countryList.Clear()
        pList.Clear()
        mList.Clear()
        cList.Clear()
        uList.Clear()
    End Sub

    ''' <summary>
    ''' Resets the summary filter. It clears the selection in all six list boxes, calls TabCheck
    ''' with empty fields, and then hides this button and clears Label17, as PopulateSummary does at
    ''' its start.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ListBox7.ClearSelected()
        ListBox5.ClearSelected()
        ListBox6.ClearSelected()
        ListBox3.ClearSelected()
        ListBox8.ClearSelected()
        ListBox9.ClearSelected()
        Call TabCheck("", "")
        Label17.Text = Nothing
        Button16.Visible = False
    End Sub

    ''' <summary>
    ''' Sets the item view fields and times TabCheck. DateDiff with DateInterval.Second yields whole
    ''' seconds, which Sec2Min formats for the status bar.
    ''' </summary>
    Private Sub ITCHSCodeViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ITCHSCodeViewToolStripMenuItem.Click
        UncheckViews()
        TabsReady = False
        TabsReadyCheck = False
        field1 = "ItemNo"
        field2 = ""
        Dim date1 As DateTime
        Dim date2 As DateTime
        date1 = Date.Now
        ' Mono throws when tab pages holding the focus are cleared, so the focus goes to the tabs first.
        TabControl1.Focus()
        TabCheck(field1, field2)
        date2 = Date.Now
        Dim secondsDiff As Long = DateDiff(DateInterval.Second, date1, date2)
        ToolStripStatusLabel4.Text = "Total Searching Time : " & Sec2Min(CInt(secondsDiff))
    End Sub

    ''' <summary>
    ''' Does inline what Chapter("ItemNo") does, and also lowercases the tab names, sets
    ''' TabsReadyCheck, exits early when there are no tabs, and reports the elapsed time.
    ''' </summary>
    Private Sub ChapterViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChapterViewToolStripMenuItem.Click
        UncheckViews()
        TabsReady = False
        TabsReadyCheck = False
        field1 = "ItemNo"
        field2 = ""
        Dim date1 As DateTime
        Dim date2 As DateTime
        date1 = Date.Now
        TabControl1.Focus()
        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        ' field2 was set to empty just above, so this test always takes the first branch and hides
        ' TabControl2.
        If field2 = "" Then
            TabControl2.Visible = False
        Else
            TabControl1.Visible = True
            TabControl2.Visible = True
        End If
        Dim dt As DataTable
        Dim secondsDiff As Long
        Dim CommandString As String = ""
        Dim tabNames As List(Of String) = New List(Of String)
        FlowLayoutPanel2.Visible = False
        searchData = New OleDb.OleDbConnection(searchConstring)
        CommandString = "Select distinct [" & field1 & "] from Search"
        command1 = New OleDb.OleDbCommand(CommandString, searchData)
        dt = New DataTable()
        dadapter = New OleDb.OleDbDataAdapter(CommandString, searchData)
        dadapter.Fill(dt)
        Dim chapterList As New List(Of String)
        Dim row As DataRow
        For Each row In dt.Rows
            ' A chapter is the first two characters of each distinct value. A value shorter than
            ' two characters, including a DBNull (whose ToString gives an empty string), makes
            ' Substring throw, and nothing here catches it.
            chapterList.Add(row(field1).ToString().Substring(0, 2))
        Next
        ListRemoveDups(chapterList, False)
        chapterList.Sort()
        Dim i As Integer
        For i = 0 To chapterList.Count - 1
            Dim z As String = chapterList.Item(i).ToLower
            tabNames.Add(z)
            z = Nothing
        Next

        For th1 = 0 To tabNames.Count - 1
            ' Each tab adds a 10 ms pause on the calling thread, so 50 chapters add about half a
            ' second.
            Thread.Sleep(10)
            TabControl1.TabPages.Add(tabNames.Item(th1))
        Next
        TabControl1.Dock = DockStyle.Fill
        TabControl1.Visible = True
        TabControl1.SelectedIndex = 0
        tabNames.Clear()
        command1.Dispose()
        GC.Collect()
        ''''query secion for the selected page of the tabcontrol
        searchData = New OleDb.OleDbConnection(searchConstring)
        ' A new DataTable is needed because Fill appends to any rows already in a table. Without
        ' it, the previous view's rows would stay in the grid.
        dtMain = New DataTable
        DataGridView1.DataSource = Nothing
        main_query_string = "Select " & query & " from [Search] where [" & field1 & "] like ?"
        dadapter = New OleDb.OleDbDataAdapter(main_query_string, searchData)
        ' Only the first tab's rows are loaded. Its text is used as a prefix, so tab "84" matches
        ' "84%". With an empty Search table there are no tabs, and nothing is loaded.
        If TabControl1.TabPages.Count = 0 Then Exit Sub
        dadapter.SelectCommand.Parameters.AddWithValue("?", TabControl1.TabPages(0).Text & "%")
        dadapter.Fill(dtMain)
        DataGridView1.DataSource = dtMain
        DataGridView1.Dock = DockStyle.Fill
        ' A control has only one parent, so adding the grid to the selected tab removes it from
        ' wherever it was before.
        TabControl1.SelectedTab.Controls.Add(DataGridView1)
        TabControl1.Visible = True
        ' The early exit above means this point is reached only when at least one tab exists, so
        ' TabsReady is always set here.
        If TabControl1.TabPages.Count > 0 Then
            TabsReady = True
        End If
        date2 = Date.Now
        secondsDiff = DateDiff(DateInterval.Second, date1, date2)
        ToolStripStatusLabel4.Text = "Total Searching Time : " & Sec2Min(CInt(secondsDiff))
    End Sub


    Private Sub ITCHSViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ITCHSViewToolStripMenuItem.Click
        ' When this view is already checked, a click unchecks it and clears the view fields.
        If ITCHSViewToolStripMenuItem.Checked = True Then
            UncheckViews()
            ITCHSViewToolStripMenuItem.Checked = False
            field1 = ""
            field2 = ""
        Else
            UncheckViews()
            ITCHSViewToolStripMenuItem.Checked = True
            field1 = "ItemNo"
            field2 = ""
        End If
    End Sub

    Private Sub ChapterViewToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChapterViewToolStripMenuItem1.Click

        ' Checking the view is a toggle. A second click unchecks it and empties field1 and field2.
        ' Jet column names ignore case, so "Itemno" names the same column as "ItemNo".
        If ChapterViewToolStripMenuItem1.Checked = True Then
            UncheckViews()
            ChapterViewToolStripMenuItem1.Checked = False
            field1 = ""
            field2 = ""
        Else
            UncheckViews()
            ChapterViewToolStripMenuItem1.Checked = True
            field1 = "Itemno"
            field2 = ""
        End If
    End Sub

    ''' <summary>
    ''' VB ignores case, so the Field1 parameter hides the form's field1 inside this method, while
    ''' field2 still reads the form's field. Tabs are built only when Field1 is non-empty and field2
    ''' is empty. Otherwise both tab controls are just cleared and TabsReady stays False.
    ''' </summary>
    Public Sub Chapter(ByVal Field1 As String)
        TabsReady = False
        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        If field2 = "" Then
            TabControl2.Visible = False
        Else
            TabControl1.Visible = True
            TabControl2.Visible = True
        End If
        Dim dt As DataTable
        Dim CommandString As String = ""
        Dim tabNames As List(Of String) = New List(Of String)
        searchData = New OleDb.OleDbConnection(searchConstring)
        If Field1 <> "" And field2 = "" Then
            FlowLayoutPanel2.Visible = False
            searchData = New OleDb.OleDbConnection(searchConstring)
            CommandString = "Select distinct [" & Field1 & "] from Search"
            command1 = New OleDb.OleDbCommand(CommandString, searchData)
            dt = New DataTable()
            dadapter = New OleDb.OleDbDataAdapter(CommandString, searchData)
            dadapter.Fill(dt)
            Dim itemCode As String
            Dim chapterCode As String
            For rowIndex As Integer = 0 To dt.Rows.Count - 1
                itemCode = dt(rowIndex)(0).ToString
                ' The tab name is the two-character chapter code. A value shorter than two
                ' characters makes Substring throw to the caller.
                chapterCode = itemCode.Substring(0, 2)
                tabNames.Add(chapterCode)
                chapterCode = Nothing
                itemCode = Nothing
            Next
            ListRemoveDups(tabNames, False)
            tabNames.Sort()
            Dim i As Integer
            For i = 0 To tabNames.Count - 1
                Thread.Sleep(10)
                TabControl1.TabPages.Add(tabNames(i))
            Next
            TabControl1.Dock = DockStyle.Fill
            TabControl1.Visible = True
            TabControl1.SelectedIndex = 0
            tabNames.Clear()
            command1.Dispose()
            GC.Collect()
            searchData = New OleDb.OleDbConnection(searchConstring)
            dtMain = New DataTable
            DataGridView1.DataSource = Nothing
            main_query_string = "Select " & query & " from [Search] where [" & Field1 & "] like ?"
            dadapter = New OleDb.OleDbDataAdapter(main_query_string, searchData)
            ' Only the first tab's rows are loaded, matched by prefix, so tab "84" matches "84%".
            ' With no rows there are no tabs, and TabPages(0) throws ArgumentOutOfRangeException
            ' to the caller.
            dadapter.SelectCommand.Parameters.AddWithValue("?", TabControl1.TabPages(0).Text & "%")
            dadapter.Fill(dtMain)
            DataGridView1.DataSource = dtMain
            DataGridView1.Dock = DockStyle.Fill
            TabControl1.SelectedTab.Controls.Add(DataGridView1)
            TabControl1.Visible = True
            If TabControl1.TabPages.Count > 0 Then
                TabsReady = True
            End If
        End If
    End Sub

End Class
