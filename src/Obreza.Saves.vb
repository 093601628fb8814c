' Saves the current search and query criteria, and keeps the form's filter state in step with its
' controls. Saving a search takes the last SearchID from SavedSearch, raises its number by one,
' inserts a row describing the criteria, then copies [Search] into a new table of that name in
' SaveSearch.accdb. The list box and mode handlers rebuild the shared _country, _port and TMode
' values that the save-query path stores. The view menu items keep at most one view checked
' through UncheckViews and set field1 and field2 to the grouping columns. FormLoading keeps the
' selection handlers idle while the form fills. Quarterly fills DataGridView1 with one quarter of
' the year on the selected year tab.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as guards, then naming, then a metadata insert, then the table copy. The SavedSearch
    ''' row is written before the copy, so a failed copy leaves that row in place with no table
    ''' behind it. The cursor is set to WaitCursor first, so every early exit below resets it.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click, SaveSearchToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' An empty grid means nothing has been searched, so no name is taken and nothing is
        ' written.
        If DataGridView1.Rows.Count <= 0 Then
            Dim obj As Dialog1 = New Dialog1()
            obj.CheckBox1.Visible = False
            obj.LinkLabel1.Visible = False
            obj.Text = "Missing Search Data"
            obj._message = "No Data has been searched. Please Search data before saving"
            obj.ShowDialog()
            Me.Cursor = Cursors.Default
            Return
        End If
        If DataGridView1.Rows.Count > 0 Then
            Dim r As DialogResult = MessageBox.Show("Do you want to save the current searched data", "Confirm Save Data", MessageBoxButtons.YesNo)
            If r = DialogResult.No Then
                Dim obj1 As Dialog1 = New Dialog1()
                obj1.CheckBox1.Visible = False
                obj1.LinkLabel1.Visible = False
                obj1.Text = ""
                obj1._message = "Your data has not been saved"
                obj1.ShowDialog()
                Me.Cursor = Cursors.Default
                Return
            End If
        End If

        ' Both database files must be in the startup folder. Either one missing stops the save
        ' before any connection is opened.
        If IO.File.Exists(Application.StartupPath + "\Obreza.accdb") = False Then
            Dim obj As Dialog1 = New Dialog1()
            obj.CheckBox1.Visible = False
            obj.LinkLabel1.Visible = False
            obj.Text = "Missing System File (Code 1E)"
            obj._message = "Missing System File (Code_1_OBREZA). Cannot Proceed"
            obj.ShowDialog()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If IO.File.Exists(Application.StartupPath + "\SaveSearch.accdb") = False Then
            Dim obj As Dialog1 = New Dialog1()
            obj.CheckBox1.Visible = False
            obj.LinkLabel1.Visible = False
            obj.Text = "Missing System File (Code 1SS)"
            obj._message = "Missing System File (Code_1_SS). Cannot Proceed"
            obj.ShowDialog()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        Dim dt As New DataTable
        Dim conn As New OleDbConnection(IMSConstring)
        Dim SearchName As String
        Dim da1 As OleDbDataAdapter

        ' Takes the newest row by ID, not the highest SearchID number. Example: the last SearchID
        ' "Search7" gives Substring(6) "7", then 8, so the new name is "Search8". A suffix that is
        ' not a number makes Convert.ToInt32 throw here, which is before either Try block.
        da1 = New OleDbDataAdapter("SELECT top 1 [SearchID] FROM [SavedSearch] order by [ID] desc", conn)
        da1.Fill(dt)
        ' In VB a string compared with Nothing is compared with "", so an empty or null SearchID
        ' falls through to "Search1".
        If dt.Rows.Count > 0 AndAlso (dt.AsEnumerable().ElementAtOrDefault(0)(0).ToString <> Nothing) Then
            SearchName = dt.AsEnumerable().ElementAtOrDefault(0)(0).ToString
            Dim substrIndex As Integer = Convert.ToInt32(SearchName.Substring(6, SearchName.Length - 6)) + 1
            SearchName = "Search" + substrIndex.ToString
        Else
            SearchName = "Search1"
        End If
        Try


            ' Builds a readable summary of the criteria. Every part ends in ", ", and the mode
            ' part is always added, so at least two characters are there to trim later.
            Dim sParam As String = ""
            If RadioButton1.Checked = True Then
                sParam += "Export, "
            End If
            If RadioButton2.Checked = True Then
                sParam += "Import, "
            End If
            If TextBox1.Text <> "" Then
                sParam = sParam + "Chapter - " + TextBox1.Text + ", "
            End If
            If TextBox2.Text <> "" Then
                sParam = sParam + " Item like - " + TextBox2.Text + ", "
            End If

            ' Index 0 of mode stands for all modes.
            If mode.SelectedIndex > 0 Then
                sParam = sParam + "Mode - " + mode.Text + ", "
            Else
                sParam += " Mode - All, "
            End If

            Dim sub_param As String = ""
            If ListBox1.SelectedItems.Count > 0 Then
                For Each obj As Object In ListBox1.SelectedItems
                    sub_param = sub_param + obj.ToString() + ","
                Next
                ' Drops the comma left after the last joined item.
                sub_param = sub_param.Substring(0, sub_param.Length - 1)
                sParam = sParam + " Country - " + sub_param + ", "
            End If


            If ListBox2.SelectedItems.Count > 0 Then
                sub_param = ""
                For Each obj As Object In ListBox2.SelectedItems
                    sub_param = sub_param + obj.ToString() + ","
                Next
                sub_param = sub_param.Substring(0, sub_param.Length - 1)
                sParam = sParam + " Port - " + sub_param + ", "
            End If


            sParam = sParam.Substring(0, sParam.Length - 2)

            sParam += "," + smonth.Text + "," + syear.Text + " to " + emonth.Text + "," + eyear.Text
            sParam = sParam.Trim()

            Dim cmd As New OleDbCommand
            ' OLE DB binds the ? placeholders by position, not by name, so the parameters must
            ' stay in the same order as SearchID, SearchParameters, SearchDate and SearchTime.
            cmd.CommandText = "Insert into [SavedSearch](SearchID, SearchParameters, SearchDate, SearchTime) Values(?,?,?,?)"
            cmd.Parameters.AddWithValue("@SearchID", SearchName)
            cmd.Parameters.AddWithValue("@SearchParameters", sParam)
            ' SearchDate gets only today's date, while SearchTime gets the full current timestamp.
            cmd.Parameters.Add("@SearchDate", OleDbType.Date).Value = DateTime.Now.Date
            cmd.Parameters.Add("@SearchTime", OleDbType.Date).Value = DateTime.Now
            cmd.Connection = conn
            ' Open throws on a connection that is already open, so it is closed first.
            If conn.State.ToString() = "Open" Then
                conn.Close()
            End If
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            conn.Close()
            MessageBox.Show(ex.Message)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        Try
            searchData = New OleDbConnection(searchConstring)
            ' SELECT ... INTO with an IN clause makes a new table named SearchName inside
            ' SaveSearch.accdb, holding the columns listed in query from the [Search] table that
            ' searchConstring points at.
            Dim stat As String = "SELECT " + query + " INTO [" + SearchName + "] IN '" + Application.StartupPath + "\SaveSearch.accdb' from [Search]"
            command1 = New OleDbCommand(stat, searchData)
            searchData.Open()
            command1.ExecuteNonQuery()
            searchData.Close()
            MessageBox.Show("Your search data has been saved." + Environment.NewLine + "Click on View --> Saved Search on the menu to view your saved data.", "", MessageBoxButtons.OK)

            Dim omsg1 As New Dialog1
            omsg1.CheckBox1.Visible = False
            omsg1.LinkLabel1.Visible = False
            omsg1.Text = ""
            omsg1._message = "Your search data has been saved." + Environment.NewLine + "Click on View --> Saved Search on the menu to view your saved data."
            omsg1.ShowDialog()
        Catch ex As Exception
            Dim omsg2 As New Dialog1
            omsg2.CheckBox1.Visible = False
            omsg2.LinkLabel1.Visible = False
            omsg2.Text = "Unknown Error Occurred"
            omsg2._message = "Your Data Cannot be Saved." + Environment.NewLine + "Kindly Restart the Application."
            omsg2.ShowDialog()
        Finally
            ' Runs on both outcomes, so the cursor is always restored once the copy step is
            ' reached.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Saves the query criteria, not the results, as one SavedQuery row. At least one of the four
    ''' criteria must be set. Yes stores the form's current state. No opens frmPrefSearch and
    ''' continues only if PrefSearchOpen is still True afterwards. Cancel stops.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, SaveQueryToolStripMenuItem.Click

        If TextBox1.Text = "" And TextBox2.Text = "" And ListBox1.SelectedItems.Count = 0 And ListBox2.SelectedItems.Count = 0 Then
            MessageBox.Show("Please select atleast one query parameter as mentioned below :" + Environment.NewLine + "1.) ITC HS Code" + Environment.NewLine + "2.) Product Description" + Environment.NewLine + "3.) Country" + Environment.NewLine + "4.) Indian Port")
            Exit Sub
        End If
        Dim q As DialogResult = MessageBox.Show("Click [YES] to save selection from current form" + Environment.NewLine + Environment.NewLine + "Click [NO] to use use advanced settings", "Confirm Selection", MessageBoxButtons.YesNoCancel)
        If q = DialogResult.Cancel Then
            Exit Sub
        End If
        ' Only the Yes path below writes to SavedQuery. After the advanced dialog, this method
        ' continues only while PrefSearchOpen is True, and it inserts nothing itself.
        If q = DialogResult.No Then

            Dim obj As New frmPrefSearch
            obj.ShowDialog()

            If PrefSearchOpen = False Then
                Exit Sub
            End If
        End If
        ' Currency index 0 is stored as an empty string.
        Dim curr As String = ""
        If ComboBox2.SelectedIndex > 0 Then
            curr = ComboBox2.Text

        Else
            curr = ""
        End If
        If q = DialogResult.Yes Then
            Dim itcCode As String = TextBox1.Text
            Dim itemDescription As String = TextBox2.Text
            Try
                connObreza = New OleDbConnection(IMSConstring)
                Dim cmd As OleDbCommand = New OleDbCommand("Insert into [SavedQuery](Type,ITCCode,ItemDescription,Mode,[Currency],Country,Port,[Date Modified]) Values(?,?,?,?,?,?,?,?)", connObreza)
                ' type, TMode, _country and _port are form fields filled by the selection
                ' handlers. If(x, "") stores "" in place of Nothing when a field has never been
                ' set.
                cmd.Parameters.AddWithValue("@Type", If(type, ""))
                cmd.Parameters.AddWithValue("@ITCCode", itcCode)
                cmd.Parameters.AddWithValue("@ItemDescription", itemDescription)
                cmd.Parameters.AddWithValue("@Mode", If(TMode, ""))
                cmd.Parameters.AddWithValue("@Currency", curr)
                cmd.Parameters.AddWithValue("@Country", If(_country, ""))
                cmd.Parameters.AddWithValue("@Port", If(_port, ""))
                cmd.Parameters.Add("@DateModified", OleDbType.Date).Value = Date.Now

                ' connObreza is a form field reused across calls, so it may still be open from
                ' earlier use.
                If connObreza.State.ToString() = "Open" Then
                    connObreza.Close()
                End If
                connObreza.Open()
                cmd.ExecuteNonQuery()
                connObreza.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ' Closes again here in case an exception left the connection open after Open
                ' succeeded.
                If connObreza.State.ToString() = "Open" Then
                    connObreza.Close()
                End If
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Refills ListBox1 with countries. Index 0 lists every Country row. Any other index lists the
    ''' cRegion rows whose RegionName matches. The second column of each row is shown in the list.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' FormLoading suppresses this handler while the form fills its controls.
        If FormLoading = True Then
            Exit Sub
        End If
        Dim cmdCon As OleDbCommand = New OleDbCommand
        ' This local connObreza hides the form field of the same name inside this handler.
        Dim connObreza As OleDbConnection = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=Obreza.accdb")
        cmdCon.Connection = connObreza
        ListBox1.Items.Clear()
        connObreza.Open()
        If ComboBox4.SelectedIndex > 0 Then
            cmdCon.CommandText = "SELECT * FROM cRegion WHERE RegionName=?;"
            cmdCon.Parameters.AddWithValue("@RegionName", CStr(ComboBox4.SelectedItem))
            Dim o As OleDbDataReader = cmdCon.ExecuteReader()
            While (o.Read())

                ListBox1.Items.Add(o.Item(1).ToString())
            End While
            o.Close()


        Else
            cmdCon.CommandText = "SELECT * FROM Country;"
            Dim o As OleDbDataReader = cmdCon.ExecuteReader()
            While (o.Read())

                ListBox1.Items.Add(o.Item(1).ToString())
            End While
            o.Close()
        End If
        connObreza.Close()
        Dim ret As Object = Nothing
        ' Looks up the region ID by name in dtRegion. When no row matches, CRegion keeps its
        ' previous value.
        For Each dr1 As DataRow In dtRegion.Rows
            If (ComboBox4.Text = dr1("RegionName")) Then
                CRegion = dr1("iRegionID")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds _country and its split array from the current selection. Example: "India" and
    ''' "Nepal" selected give "India,Nepal", a two-element Country_Split and Country_len 2.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If FormLoading = True Then
            Exit Sub
        End If
        ' Reset first, so an empty selection leaves an empty array, zero and "".
        Country_Split = New String() {}
        Country_len = 0
        _country = ""
        If ListBox1.SelectedItems.Count > 0 Then
            For Each obj As Object In ListBox1.SelectedItems
                _country = _country + obj.ToString() + ","
            Next
            _country = _country.Substring(0, _country.Length - 1)
            Country_Split = _country.Split(New Char() {","c})
            Country_len = Country_Split.Count()
            Label5.Text = "Selected Countries :: " & ListBox1.SelectedItems.Count
        Else
            Label5.Text = ""

        End If
    End Sub


    ''' <summary>
    ''' Works like the country handler, but for ports: _port, Port_Split, Port_len and Label8.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        If FormLoading = True Then
            Exit Sub
        End If
        Port_Split = New String() {}
        Port_len = 0

        _port = ""
        If ListBox2.SelectedItems.Count > 0 Then
            For Each obj As Object In ListBox2.SelectedItems
                _port = _port + obj.ToString() + ","
            Next
            _port = _port.Substring(0, _port.Length - 1)
            Port_Split = _port.Split(New Char() {","c})
            Port_len = Port_Split.Count()
            Label8.Text = "Selected Port :: " & ListBox2.SelectedItems.Count
        Else
            Label8.Text = ""


        End If

    End Sub

    ''' <summary>
    ''' Flips the button's Checked state on each click. The tooltip handler reads this state.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        If ToolStripButton11.Checked = True Then
            ToolStripButton11.Checked = False
        Else
            If ToolStripButton11.Checked = False Then
                ToolStripButton11.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover styling: leaving the button restores the arrow cursor and the normal colour.
    ''' </summary>
    Private Sub Button6_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.MouseLeave
        Me.Cursor = Cursors.Arrow
        Button6.BackColor = Color.DodgerBlue
    End Sub

    Private Sub Button6_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.MouseEnter
        Me.Cursor = Cursors.Hand
        Button6.BackColor = Color.Firebrick
    End Sub

    ''' <summary>
    ''' Resets the search form to its defaults and clears the results. When an index actually
    ''' changes, setting it runs its handler unless FormLoading is set. ComboBox4 at 0 reloads every
    ''' country, and mode at 0 clears TMode.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        RadioButton1.Checked = True


        TextBox1.Text = ""
        TextBox2.Text = ""

        mode.SelectedIndex = 0
        ComboBox4.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0

        syear.SelectedIndex = 0
        eyear.SelectedIndex = 0

        ListBox1.ClearSelected()
        ListBox2.ClearSelected()

        DataGridView1.DataSource = Nothing
        ' Clears columns as well as rows, so the next fill builds its schema from scratch.
        If dtMain.Rows.Count > 0 Or dtMain.Columns.Count > 0 Then
            dtMain.Rows.Clear()
            dtMain.Columns.Clear()
            dtMain.Clear()
        End If
        If dtSearchMonths.Rows.Count > 0 Or dtSearchMonths.Columns.Count > 0 Then
            dtSearchMonths.Rows.Clear()
            dtSearchMonths.Columns.Clear()
            dtSearchMonths.Clear()
        End If


        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = True

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel4.Text = ""
        FlowLayoutPanel2.Visible = False
        Label3.Text = ""

        ' Value and Value2 are zeroed before Button13_Click runs its own reset.
        Value = 0
        Value2 = 0
        Button13_Click(sender, e)

        SplitContainer2.Panel1MinSize = 125
        ' Panel2MinSize fills the rest of the height, so the splitter can only rest at 125.
        ' Example: height 400 and splitter width 4 give a Panel2MinSize of 271.
        SplitContainer2.Panel2MinSize = SplitContainer2.Height - (SplitContainer2.Panel1MinSize + SplitContainer2.SplitterWidth)
        SplitContainer2.SplitterDistance = SplitContainer2.Panel1MinSize
        FlowLayoutPanel5.Visible = False


        ' Clears the column filters so the next search starts unfiltered.
        chapterFilter = ""
        itchsFilter = ""
        countryFilter = ""
        portFilter = ""
        modeFilter = ""
        unitFilter = ""

    End Sub

    ''' <summary>
    ''' Shows one quarter of one year from [Search]. When addYearTabs is True it first builds one tab for
    ''' each year from fromYear to toYear inclusive and puts the quarter tabs under the first. Otherwise
    ''' it reuses the selected year tab. quarter 1 to 4 picks the quarter.
    ''' </summary>
    Private Sub Quarterly(ByVal fromYear As String, ByVal toYear As String, ByVal quarter As Integer, ByVal addYearTabs As Boolean)

        Dim quarterSql As String = ""
        ' A new connection for each call. OleDbDataAdapter.Fill opens a closed connection and
        ' closes it again itself.
        searchData = New OleDbConnection(searchConstring)
        FlowLayoutPanel2.Visible = False
        If addYearTabs = True Then
            Dim yr As Integer = 0
            Dim yrEnd As Integer = 0
            yr = CInt(fromYear)
            yrEnd = CInt(toYear)
            Dim itr As Integer
            ' When fromYear is greater than toYear, no tabs are added and TabPages(0) below throws.
            For itr = yr To yrEnd
                ' Year pages are appended to any pages already there, so TabPages(0) is whatever
                ' page comes first in the control.
                TabControl1.TabPages.Add(itr.ToString())
            Next
            TabControl1.Dock = DockStyle.Fill
            TabControl1.Visible = True
            TabControl1.SelectedIndex = 0
            TabControl1.TabPages(0).Controls.Clear()
            TabControl1.TabPages(0).Controls.Add(TabControl2)
        Else
            ' A control has only one parent, so adding TabControl2 here moves it from its previous
            ' tab.
            TabControl1.SelectedTab.Controls.Clear()
            TabControl1.SelectedTab.Controls.Add(TabControl2)
        End If

        If quarter = 1 Then
            ' Months and years are matched by prefix with LIKE, so "Jan%" also matches "January".
            ' The year filter is the selected year tab's text. Any quarter outside 1 to 4 leaves
            ' quarterSql empty.
            quarterSql = "Select " + query + " from [Search] where ([Month] like 'Jan%' or [Month] like 'Feb%' or [Month] like 'Mar%') and ([Year] like '" + TabControl1.SelectedTab.Text + "%')"
        ElseIf quarter = 2 Then
            quarterSql = "Select " + query + " from [Search] where ([Month] like 'Apr%' or [Month] like 'Jun%' or [Month] like 'May%') and ([Year] like '" + TabControl1.SelectedTab.Text + "%')"
        ElseIf quarter = 3 Then
            quarterSql = "Select " + query + " from [Search] where ([Month] like 'Jul%' or [Month] like 'Aug%' or [Month] like 'Sep%') and ([Year] like '" + TabControl1.SelectedTab.Text + "%')"
        ElseIf quarter = 4 Then
            quarterSql = "Select " + query + " from [Search] where ([Month] like 'Oct%' or [Month] like 'Nov%' or [Month] like 'Dec%') and ([Year] like '" + TabControl1.SelectedTab.Text + "%')"
        End If
        ' A fresh dtMain for each quarter. The grid is detached before the fill so it does not
        ' show a half-loaded table.
        dtMain = New DataTable
        DataGridView1.DataSource = Nothing
        dadapter = New OleDbDataAdapter(quarterSql, searchData)
        dadapter.Fill(dtMain)
        DataGridView1.DataSource = dtMain

        DataGridView1.Dock = DockStyle.Fill
        ' Moves the grid into the selected quarter tab. TabControl2 needs a selected page, and the
        ' quarterly view menu item creates its four pages.
        TabControl2.SelectedTab.Controls.Add(DataGridView1)
        TabControl2.Visible = True
        ' TabsReady is set only after both the year and quarter tab levels have pages.
        If ((TabControl1.TabPages.Count > 0) And (TabControl2.TabPages.Count > 0)) Then
            TabsReady = True
        End If
    End Sub

    ''' <summary>
    ''' Each view item toggles itself. field1 and field2 name the columns to group by, and "" means
    ''' none. This one groups by Port.
    ''' </summary>
    Private Sub PortWiseViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortWiseViewToolStripMenuItem1.Click
        If PortWiseViewToolStripMenuItem1.Checked = True Then
            ' UncheckViews clears every view check before this one is toggled, so at most one view is
            ' ever checked.
            UncheckViews()
            PortWiseViewToolStripMenuItem1.Checked = False
            field1 = ""
            field2 = ""
        Else
            UncheckViews()
            PortWiseViewToolStripMenuItem1.Checked = True
            field1 = "Port"
            field2 = ""
        End If

    End Sub


    ''' <summary>
    ''' Groups by the CountName column. Unchecking clears both fields.
    ''' </summary>
    Private Sub CountryWiseViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountryWiseViewToolStripMenuItem1.Click
        If CountryWiseViewToolStripMenuItem1.Checked = True Then
            UncheckViews()
            CountryWiseViewToolStripMenuItem1.Checked = False
            field1 = ""
            field2 = ""
        Else
            UncheckViews()
            CountryWiseViewToolStripMenuItem1.Checked = True
            field1 = "CountName"
            field2 = ""
        End If

    End Sub

    ''' <summary>
    ''' Checking this item prepares four quarter pages on TabControl2. field1 and field2 are cleared
    ''' in both branches, because quarters come from Quarterly and not from a grouping column.
    ''' </summary>
    Private Sub QuarterlyViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuarterlyViewToolStripMenuItem1.Click
        If QuarterlyViewToolStripMenuItem1.Checked = True Then
            UncheckViews()
            QuarterlyViewToolStripMenuItem1.Checked = False
        Else
            UncheckViews()
            QuarterlyViewToolStripMenuItem1.Checked = True


            ' Puts the grid back in Panel2 before the quarter pages are rebuilt.
            SplitContainer1.Panel2.Controls.Add(DataGridView1)
            TabControl2.TabPages.Clear()
            TabControl2.TabPages.Add("Jan~Mar")
            TabControl2.TabPages.Add("Apr~Jun")
            TabControl2.TabPages.Add("Jul~Sep")
            TabControl2.TabPages.Add("Oct~Dec")

            TabControl2.Dock = DockStyle.Fill
            TabControl2.Visible = True
            TabControl2.SelectedIndex = 0
            ' TabControl2 is left hidden with page 0 selected. Quarterly shows it once data is
            ' loaded.
            TabControl2.Visible = False
        End If
        field1 = ""
        field2 = ""


    End Sub

    Private Sub YearWiseViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YearWiseViewToolStripMenuItem.Click
        If YearWiseViewToolStripMenuItem.Checked = True Then
            UncheckViews()
            YearWiseViewToolStripMenuItem.Checked = False
            field1 = ""
            field2 = ""
        Else
            UncheckViews()

            YearWiseViewToolStripMenuItem.Checked = True
            field1 = "Year"
            field2 = ""
        End If
    End Sub

    Private Sub MonthlyViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonthlyViewToolStripMenuItem.Click
        If MonthlyViewToolStripMenuItem.Checked = True Then
            UncheckViews()
            MonthlyViewToolStripMenuItem.Checked = False
            field1 = ""
            field2 = ""
        Else
            UncheckViews()

            MonthlyViewToolStripMenuItem.Checked = True
            ' Monthly groups by two columns: Year first, then Month.
            field1 = "Year"
            field2 = "Month"
        End If
    End Sub
    ''' <summary>
    ''' Clears all nine view items, including ones whose handlers are not in this file, before one
    ''' is checked.
    ''' </summary>
    Private Sub UncheckViews()
        MonthlyViewToolStripMenuItem.Checked = False
        YearWiseViewToolStripMenuItem.Checked = False
        QuarterlyViewToolStripMenuItem1.Checked = False
        CountryWiseViewToolStripMenuItem1.Checked = False
        PortWiseViewToolStripMenuItem1.Checked = False
        CountryVsPortToolStripMenuItem.Checked = False
        PortWithCountryToolStripMenuItem.Checked = False
        ITCHSViewToolStripMenuItem.Checked = False
        ChapterViewToolStripMenuItem1.Checked = False
    End Sub

    Private Sub AvailableSubscriptionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AvailableSubscriptionToolStripMenuItem.Click
        Dim n As New Subscribed
        ' ListType is 0 from the Available Subscription item and 1 from the Not Subscribed item.
        n.ListType = 0
        n.ShowDialog()
    End Sub

    Private Sub NotSubscribedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotSubscribedToolStripMenuItem.Click
        Dim n As New Subscribed
        n.ListType = 1
        n.ShowDialog()
    End Sub

    ''' <summary>
    ''' Releases the COM wrapper of obj. obj is ByVal, so setting it to Nothing changes only this
    ''' local copy. GC.Collect runs whether or not the release throws.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try

    End Sub


    ''' <summary>
    ''' Opens the saved-search viewer modally.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim savedSearch As New frmsavesearch()
        savedSearch.ShowDialog()
    End Sub

    Private Sub mode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mode.SelectedIndexChanged
        ' Index 0 (all modes) clears TMode. Any other mode is stored with its spaces removed.
        TMode = ""
        If mode.SelectedIndex > 0 Then
            ' Example: a mode text "A B" is stored as "AB".
            TMode = mode.Text
            If (mode.Text.Contains(" ")) Then
                TMode = TMode.Replace(" ", "")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets the tooltip from the Checked state at the moment the pointer enters.
    ''' </summary>
    Private Sub ToolStripButton11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton11.MouseEnter
        If ToolStripButton11.Checked = True Then
            ToolStripButton11.ToolTipText = "New Window (Selected)"
        ElseIf ToolStripButton11.Checked = False Then
            ToolStripButton11.ToolTipText = "New Window"
        End If
    End Sub
End Class
