' Drives the main form's search results: menu items pick one or two grouping fields, TabCheck
' builds outer tabs from the distinct values of the first field and inner tabs from the second,
' and the tab selection handlers requery the [Search] table so the single DataGridView1 moves into
' whichever tab page is selected. Shared fields such as dtMain, field1, field2, query and
' TabsReady carry state between these handlers. TabCheck has to run before tab changes do any
' work, because it is what sets TabsReady. Other handlers page through rows by ID, set and clear
' value and product filters, and print the grid across pages with a header. The rest show an app
' counter and record the session time in [counter] when the form closes.
Imports System.Data.OleDb
Imports System.Threading
Imports TalriZo.Globals
Imports System.Drawing.Printing


Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    Private Sub SearchPreferenceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SearchPreferenceToolStripMenuItem.Click
        ' The dialog is modal, so everything below runs only after it closes and reads whatever
        ' shared state it changed.
        Dim _prefSearch As New frmPrefSearch
        _prefSearch.ShowDialog()

        ' PrefSearchOpen is checked after the dialog closes. When True, the grid keeps its current data.
        If PrefSearchOpen = True Then
            Exit Sub
        End If
        Try
            ' When dtMain is empty nothing is rebound, so the previous layout stays on screen.
            If dtMain.Rows.Count > 0 Then
                ' With ToolStripButton11 checked the rows go to fnw.dgv1 instead, and the main
                ' form layout is left untouched.
                If ToolStripButton11.Checked Then
                    fnw.dgv1.DataSource = dtMain
                    fnw.dgv1.Refresh()
                Else
                    Me.DataGridView1.DataSource = dtMain
                    Me.DataGridView1.Visible = True
                    Me.DataGridView1.Dock = DockStyle.Fill
                    Me.SplitContainer1.Panel1Collapsed = True
                    Me.SplitContainer1.Panel2Collapsed = False
                    Me.SplitContainer1.Visible = True
                    ' Adding DataGridView1 to Panel2 takes it out of any tab page that held it,
                    ' since a control has only one parent.
                    Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
                    Me.FlowLayoutPanel2.Visible = True
                    Me.TextBox3.Text = Low_ID & " — " & High_ID
                    Me.Label3.Visible = True
                    ' Compute sums the column over all rows and Math.Round keeps two decimals, so
                    ' a total of 1234.567 shows as 1234.57. A table without that column throws,
                    ' and the Catch shows the message.
                    Me.Label3.Text = "Total " & QType & " in INR = Rs. " & Math.Round(dtMain.Compute("Sum([Value in Indian Rupees])", ""), 2)
                    Me.TabControl1.Visible = False
                    Me.TabControl2.Visible = False
                    GC.Collect()
                End If
                CheckList()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub ToolStripButton13_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton13.Click
        Dim filter As New Form1
        filter.ShowDialog(Me)

        ' Form1 is modal, and the shared Value, Value2 and ValueFilterType are read after it
        ' closes. The filter counts as set when either bound is non-zero.
        If Value <> 0 Or Value2 <> 0 Then
            ' A ValueFilterType value outside 1 to 3 leaves Label13 unchanged.
            If ValueFilterType = 1 Then
                Me.Label13.Text = "Value Less than Rs. " & Value.ToString
            ElseIf ValueFilterType = 2 Then
                Me.Label13.Text = "Value Greater than " & Value.ToString
            ElseIf ValueFilterType = 3 Then
                Me.Label13.Text = "Value Between Rs. " & Value.ToString & " and Rs. " & Value2.ToString
            End If
            ' Button13 clears this filter; its handler zeroes both bounds and hides it again.
            Me.Button13.Visible = True
        Else
            Me.Button13.Visible = False
            Me.Label13.Text = ""
        End If
    End Sub


    Private Sub DrawFooter(ByVal e As PrintPageEventArgs, ByVal RowsPerPage As Int32)

        ' The total page count rounds up, so 45 rows at 20 per page gives "n of 3". The current
        ' page comes from the nPageNo field and is not counted here.
        Dim sPageNo As String = nPageNo.ToString + " of " + _
          Math.Ceiling(DataGridView1.Rows.Count / RowsPerPage).ToString

        ' Right Align - User Name
        e.Graphics.DrawString(sUserName, DataGridView1.Font, Brushes.Black, _
          e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString _
          (sUserName, DataGridView1.Font, e.MarginBounds.Width).Width), e.MarginBounds.Top + _
               e.MarginBounds.Height + 7)

        ' Left Align - Date/Time
        e.Graphics.DrawString(Now.ToLongDateString + " " + Now.ToShortTimeString, _
          DataGridView1.Font, Brushes.Black, e.MarginBounds.Left, _
          e.MarginBounds.Top + e.MarginBounds.Height + 7)

        ' Center  - Page No. Info
        e.Graphics.DrawString(sPageNo, DataGridView1.Font, Brushes.Black, _
          e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString _
          (sPageNo, DataGridView1.Font, e.MarginBounds.Width).Width) / 2, _
          e.MarginBounds.Top + e.MarginBounds.Height + 31)

    End Sub

    ''' <summary>
    ''' Each call prints one page: a header, then grid rows as boxed cells, stopping when another
    ''' row would not fit and asking for a further page. Column titles are drawn in red on the first
    ''' row of a page that follows a break, and cell values are drawn in blue.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim dgv1 As DataGridView = DataGridView1

        Dim sFormat As New StringFormat(StringFormatFlags.LineLimit)
        sFormat.LineAlignment = StringAlignment.Center
        sFormat.Trimming = StringTrimming.EllipsisCharacter

        Dim h1Font As Font = New System.Drawing.Font("Verdana", 22, GraphicsUnit.Point)
        Dim h2Font As Font = New System.Drawing.Font("Verdana", 9, GraphicsUnit.Point)
        Dim h3Font As Font = New System.Drawing.Font("Verdana", 10, FontStyle.Bold)
        Dim yPos As Single = e.MarginBounds.Top
        Dim s As String

        ' Landscape pages get the logo and the date, and portrait pages get a text title and the
        ' date. Either way yPos is then set to a fixed start, which replaces the top margin.
        Dim bHeader As Boolean = PrintDocument1.DefaultPageSettings.Landscape
        If bHeader = True Then
            Dim logo As Image
            ' Image.FromFile keeps the file open until Dispose, which is why the logo is disposed
            ' right after drawing. A missing file throws here.
            logo = System.Drawing.Image.FromFile(Application.StartupPath & "\123.png")
            Dim target As Rectangle = e.MarginBounds
            ' The logo is placed at the margin's top-left corner at its own pixel size, not scaled
            ' to fit the margins.
            target.Width = logo.Width
            target.Height = logo.Height
            e.Graphics.DrawImage(logo, target)
            logo.Dispose()
            s = DateTime.Now.ToLongDateString & vbTab & vbTab

            e.Graphics.DrawString(s, h2Font, Brushes.Black, 110, 80)
            PrintPreviewDialog1.Document = PrintDocument1
            yPos = 120
        Else
            s = "TradeLens.example: 5" & vbTab & DateTime.Now.ToLongDateString & vbTab & vbTab
            e.Graphics.DrawString(vbTab & "        TradeLens.example: TradeLens.example", h1Font, Brushes.Black, 5, 40)
            e.Graphics.DrawString(s, h2Font, Brushes.Black, 55, 80)
            PrintPreviewDialog1.Document = PrintDocument1
            yPos = 100
        End If
        ' The fonts serve only the header, so they are freed before the row loop.
        h1Font.Dispose()
        h2Font.Dispose()
        h3Font.Dispose()


        ' printRow is a form field, so the row position carries over between PrintPage calls for the
        ' same document. It is only reset to 0 once every row is printed.
        While printRow < dgv1.Rows.Count
            Dim dgvrow1 As DataGridViewRow = dgv1.Rows(printRow)
            Dim leftMargin As Single = e.MarginBounds.Left
            Dim height As Single = 0
            For Each dgvcell1 As DataGridViewCell In dgvrow1.Cells
                ' Each cell gets a rectangle of its on-screen size, placed left to right from the
                ' left margin. The row advances by the height of its tallest cell.
                Dim dgvrect1 As New RectangleF(leftMargin, yPos, dgvcell1.Size.Width, dgvcell1.Size.Height)
                e.Graphics.DrawRectangle(Pens.Black, dgvrect1.Left, dgvrect1.Top, dgvrect1.Width, dgvrect1.Height)
                ' NewPage makes this row's cells show the column header texts in place of their
                ' values.
                If NewPage = True Then

                    e.Graphics.DrawString(dgv1.Columns(dgvcell1.ColumnIndex).HeaderText, DataGridView1.Font, _
                        Brushes.Red, dgvrect1, sFormat)
                Else

                    e.Graphics.DrawString(dgv1.Rows(dgvcell1.RowIndex).Cells(dgvcell1.ColumnIndex).FormattedValue.ToString, DataGridView1.Font, _
                        Brushes.Blue, dgvrect1, sFormat)
                End If
                leftMargin += dgvrect1.Width
                height = Math.Max(height, dgvrect1.Height)
            Next
            NewPage = False
            yPos += height
            printRow += 1
            ' The test asks whether one more row of the same height would fit. With a bottom of
            ' 1000, yPos at 985 and height 22, 1007 is past the bottom, so the page ends. printRow
            ' is stepped back so the next page reuses the last printed row's cell sizes for the
            ' red header line, then carries on with the unprinted rows.
            If (yPos + height > e.MarginBounds.Bottom) Then
                e.HasMorePages = True
                printRow -= 1
                NewPage = True
                Exit Sub
            End If
        End While
        printRow = 0
        dgv1 = Nothing
    End Sub
    ''' <summary>
    ''' The preview dialog drives PrintDocument1, so PrintPage runs once for each previewed page.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem7.Click
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim s As String = ""
        Dim s1 As String = ""
        Dim sh3 As String = ""
        Dim digit As Integer

        digit = CInt(dtstart(0)(3)) + 1
        s = "App Counter  :  AO"
        ' A stored -1 gives 0 and the suffix OO, and a stored 4 gives 5, so the text ends in AOOE.
        If digit = 0 Then
            s &= "OO"
        ElseIf digit > 0 And digit <= 9 Then
            s &= "O" & ChrW(64 + digit)
        ElseIf digit > 9 Then
            sh3 = CStr(digit)
            Dim q1 As Integer
            For q1 = 0 To sh3.Length - 1
                If CInt(sh3.Substring(q1, 1)) = 0 Then
                    s1 &= "O"
                ElseIf CInt(sh3.Substring(q1, 1)) > 0 And CInt(sh3.Substring(q1, 1)) <= 9 Then
                    s1 &= ChrW(64 + CInt(sh3.Substring(q1, 1)))
                End If
            Next
            s &= s1
        End If
        ' The check box and link are hidden so the dialog shows only the message.
        Dim id As New Dialog1
        id.CheckBox1.Visible = False
        id.LinkLabel1.Visible = False
        id._message = s
        id.ShowDialog()
    End Sub

    ''' <summary>
    ''' Records the session on close. The current time goes into AppCT through a parameter. The
    ''' whole seconds since the start time in column 1 of the first dtstart row go into AppDuration
    ''' as text.
    ''' </summary>
    Private Sub Obreza_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        connObreza = New OleDbConnection(obrezaConstring)
        command1 = New OleDbCommand

        Dim dt1 As Date = CDate(dtstart(0)(1))
        Dim dt2 As Date = System.DateTime.Now

        ' The UPDATE has no WHERE clause, so every row of [counter] gets these values. A start at
        ' 10:00:00 and a close at 10:05:30 store "330".
        command1.CommandText = "update [counter] set [AppCT] = ?," & _
        "[AppDuration] = '" & Convert.ToString(DateDiff(DateInterval.Second, dt1, dt2)) & "'"
        command1.Parameters.Add("?", OleDbType.Date).Value = DateTime.Now

        command1.Connection = connObreza

        connObreza.Open()
        command1.ExecuteNonQuery()
        connObreza.Close()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim selectedTabIndex As Integer = 0
        ' CurrentTab1 keeps the outer tab title for the inner-tab queries below. With no pages
        ' SelectedTab would be Nothing, hence the count check.
        If TabControl1.TabPages.Count > 0 Then
            CurrentTab1 = TabControl1.SelectedTab.Text
            selectedTabIndex = TabControl1.SelectedIndex
        End If

        ' TabsReady is False while TabCheck is adding tabs and setting SelectedIndex. That keeps this
        ' handler from running queries against half-built tab sets. It becomes True only once the
        ' tabs exist.
        If TabsReady = True Then
            selectedTabIndex = TabControl1.SelectedIndex
            searchData = New OleDbConnection(searchConstring)
            Dim distinctSql As String = ""
            Dim selectSql As String = ""
            Dim innerTabNames As New List(Of String)

            ' In quarterly view the inner tab control moves into the newly selected outer tab, and
            ' Quarterly gets the 1-based inner tab position. No [Search] query runs here.
            If QuarterlyViewToolStripMenuItem1.Checked Then
                TabControl1.TabPages.Item(selectedTabIndex).Controls.Add(TabControl2)
                Call Quarterly(syear.Text, eyear.Text, TabControl2.SelectedIndex + 1, False)
                Exit Sub
            End If


            ' With one grouping field, the grid holds rows whose field1 value starts with the tab
            ' title, so tab "Delhi" matches "Delhi" and "Delhi Cantt".
            If field1 <> "" And field2 = "" Then
                distinctSql = ""
                selectSql = "Select " & query & " from [Search] where [" & field1 & "] like ?"
                searchData = New OleDbConnection(searchConstring)
                dtMain = New DataTable
                DataGridView1.DataSource = Nothing
                dadapter = New OleDbDataAdapter(selectSql, searchData)
                ' OleDb binds ? markers by position, not by name, so the AddWithValue calls must
                ' follow the order of the ? marks in the SQL.
                dadapter.SelectCommand.Parameters.AddWithValue("?", TabControl1.SelectedTab.Text & "%")
                dadapter.Fill(dtMain)
                Me.DataGridView1.DataSource = dtMain
                Me.DataGridView1.Dock = DockStyle.Fill
                TabControl1.SelectedTab.Controls.Add(DataGridView1)

            ElseIf field1 <> "" And field2 <> "" Then
                ' With two grouping fields, the inner tabs are rebuilt from the distinct field2
                ' values under the selected outer tab. Unlike in TabCheck, these titles are used
                ' as read, without title-casing.
                distinctSql = "Select distinct [" & field2 & "] from [Search] where [" & field1 & "] like ?"
                searchData = New OleDbConnection(searchConstring)
                command1 = New OleDbCommand(distinctSql, searchData)
                command1.Parameters.AddWithValue("?", CurrentTab1 & "%")
                searchData.Open()

                Dim oDataReader As OleDbDataReader = command1.ExecuteReader()
                While oDataReader.Read()
                    innerTabNames.Add(oDataReader(0).ToString())
                End While
                oDataReader.Close()
                searchData.Close()

                TabControl2.TabPages.Clear()
                For i As Integer = 0 To innerTabNames.Count - 1
                    TabControl2.TabPages.Add(innerTabNames(i))
                Next
                innerTabNames.Clear()
                command1.Dispose()
                GC.Collect()

                selectSql = "Select " & query & " from [Search] where [" & field2 & "] like ? and [" & field1 & "] like ?"
                ' Clearing the page removes any control it held, including DataGridView1 from an
                ' earlier one-field load, before the inner tab control goes in.
                TabControl1.SelectedTab.Controls.Clear()
                TabControl1.SelectedTab.Controls.Add(TabControl2)
                TabControl2.Dock = DockStyle.Fill
                TabControl2.Visible = True
                ' After an outer tab change, the grid always starts on the first inner tab.
                TabControl2.SelectedIndex = 0

                dtMain = New DataTable
                DataGridView1.DataSource = Nothing
                dadapter = New OleDbDataAdapter(selectSql, searchData)
                ' The parameter order matches the SQL: the field2 prefix first, then the field1
                ' prefix.
                dadapter.SelectCommand.Parameters.AddWithValue("?", TabControl2.TabPages(0).Text & "%")
                dadapter.SelectCommand.Parameters.AddWithValue("?", CurrentTab1 & "%")
                dadapter.Fill(dtMain)
                Me.DataGridView1.DataSource = dtMain
                Me.DataGridView1.Dock = DockStyle.Fill
                TabControl2.SelectedTab.Controls.Add(DataGridView1)
            Else
            End If

            'Call Filtering
            If Product_Filter <> "" And ProductContains = True Then
                ' Each requery makes a new dtMain, so a stored product filter is applied again to
                ' the fresh rows.
                DoesContains(DataGridView1, dtMain)
            ElseIf Product_Filter <> "" And ProductContains = False Then
                DoesNotContains(DataGridView1, dtMain)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both tab sets from scratch for the given grouping fields and loads the first tab's
    ''' rows. Field1 alone gives outer tabs only, and both fields give outer and inner tabs. An
    ''' empty Field1 skips tabs and loads IDs 1 to Rows into a grid, and that branch never sets
    ''' TabsReady again, so tab changes do nothing afterwards.
    ''' </summary>
    Public Sub TabCheck(ByVal Field1 As String, ByVal Field2 As String)
        Dim listing As DataTable
        Dim df As String = ""
        Dim bldListing As New List(Of String)
        TabsReady = False

        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        If Field2 = "" Then
            TabControl2.Visible = False
        Else
            TabControl1.Visible = True
            TabControl2.Visible = True
        End If

        'Tab Generation from Field1
        searchData = New OleDbConnection(searchConstring)
        If Field1 <> "" And Field2 = "" Then
            Me.FlowLayoutPanel2.Visible = False
            searchData = New OleDbConnection(searchConstring)
            df = "Select distinct [" & Field1 & "] from Search"
            command1 = New OleDbCommand(df, searchData)
            listing = New DataTable
            dadapter = New OleDbDataAdapter(df, searchData)
            dadapter.Fill(listing)

            For i As Integer = 0 To listing.Rows.Count - 1
                ' Values that differ only in case, such as DELHI and Delhi, give the same title,
                ' so two tabs can share a name and query the same rows.
                Dim tt As String = listing(i)(0).ToString.ToLower
                Dim temp1t As String = ""
                ' Tab titles are title-cased from the distinct values, for example "NEW YORK"
                ' becomes "New york". The queries then match on these titles. An empty or null
                ' value gets no tab.
                If tt = "" Then Continue For
                temp1t = tt.Substring(0, 1).ToUpper & tt.Substring(1)
                bldListing.Add(temp1t)
                temp1t = Nothing
                tt = Nothing
            Next
            For j As Integer = 0 To bldListing.Count - 1
                ' Each added tab waits 10 ms on the calling thread, so 50 tabs add about half a
                ' second.
                Thread.Sleep(10)
                TabControl1.TabPages.Add(bldListing(j))
            Next
            TabControl1.Dock = DockStyle.Fill
            TabControl1.Visible = True
            TabControl1.SelectedIndex = 0
            bldListing.Clear()
            command1.Dispose()
            GC.Collect()

            'Add datagridview1 in tab1page
            searchData = New OleDbConnection(searchConstring)
            dtMain = New DataTable
            DataGridView1.DataSource = Nothing
            ' With no non-empty distinct values there are no tabs, so the method ends with the
            ' grid unbound and TabsReady still False.
            If TabControl1.TabPages.Count = 0 Then Exit Sub
            ' Here the tab title goes into the SQL text with each apostrophe doubled, so a title
            ' like O'brien becomes 'O''brien%'.
            main_query_string = "Select " & query & " from [Search] where [" & Field1 & "] like '" & TabControl1.TabPages.Item(0).Text.Replace("'", "''") & "%'"

            dadapter = New OleDbDataAdapter(main_query_string, searchData)
            dadapter.Fill(dtMain)
            Me.DataGridView1.DataSource = dtMain
            Me.DataGridView1.Dock = DockStyle.Fill
            TabControl1.SelectedTab.Controls.Add(DataGridView1)
            TabControl1.Visible = True

            If TabControl1.TabPages.Count > 0 Then
                TabsReady = True
            End If


        ElseIf Field1 <> "" And Field2 <> "" Then
            Me.FlowLayoutPanel2.Visible = False
            searchData = New OleDbConnection(searchConstring)
            df = "Select distinct [" & Field1 & "] from Search"
            command1 = New OleDbCommand(df, searchData)
            listing = New DataTable
            dadapter = New OleDbDataAdapter(df, searchData)
            dadapter.Fill(listing)

            For i As Integer = 0 To listing.Rows.Count - 1
                Dim tt As String = listing(i)(0).ToString.ToLower
                Dim temp1t As String = ""
                If tt = "" Then Continue For
                temp1t = tt.Substring(0, 1).ToUpper & tt.Substring(1)
                bldListing.Add(temp1t)
                temp1t = Nothing
                tt = Nothing
            Next
            For j As Integer = 0 To bldListing.Count - 1
                Thread.Sleep(10)
                TabControl1.TabPages.Add(bldListing(j))
            Next
            TabControl1.Dock = DockStyle.Fill
            TabControl1.Visible = True
            TabControl1.SelectedIndex = 0
            bldListing.Clear()
            command1.Dispose()
            GC.Collect()

            searchData = New OleDbConnection(searchConstring)
            listing = New DataTable
            ' The inner tabs for the first outer tab are built the same way from the distinct
            ' Field2 values under it: title-cased, with empty values skipped.
            main_query_string = "Select distinct [" & Field2 & "] from [Search] where [" & Field1 & "] like '" & TabControl1.TabPages.Item(0).Text.Replace("'", "''") & "%'"
            dadapter = New OleDbDataAdapter(main_query_string, searchData)
            dadapter.Fill(listing)
            For i As Integer = 0 To listing.Rows.Count - 1
                Dim tt As String = listing(i)(0).ToString.ToLower
                Dim temp1t As String = ""
                If tt = "" Then Continue For
                temp1t = tt.Substring(0, 1).ToUpper & tt.Substring(1)
                bldListing.Add(temp1t)
                temp1t = Nothing
                tt = Nothing
            Next

            For j As Integer = 0 To bldListing.Count - 1
                Thread.Sleep(10)
                TabControl2.TabPages.Add(bldListing(j))
            Next
            bldListing.Clear()
            command1.Dispose()
            GC.Collect()

            'Add datagridview1 in tab1page
            TabControl1.TabPages.Item(0).Controls.Clear()
            TabControl1.TabPages.Item(0).Controls.Add(TabControl2)
            TabControl2.Dock = DockStyle.Fill
            TabControl2.Visible = True
            TabControl2.SelectedIndex = 0

            searchData = New OleDbConnection(searchConstring)
            dtMain = New DataTable
            ' Both titles go into the SQL text with apostrophes doubled. A row must start with the
            ' inner title in Field2 and with the outer title in Field1.
            main_query_string = "Select " & query & " from [Search] where ([" & Field2 & "] like '" & TabControl2.TabPages.Item(0).Text.Replace("'", "''") & "%') and ([" & Field1 & "] like '" & TabControl1.TabPages.Item(0).Text.Replace("'", "''") & "%')"
            DataGridView1.DataSource = Nothing
            dadapter = New OleDbDataAdapter(main_query_string, searchData)
            dadapter.Fill(dtMain)
            Me.DataGridView1.DataSource = dtMain
            Me.DataGridView1.Dock = DockStyle.Fill
            TabControl2.SelectedTab.Controls.Add(DataGridView1)
            TabControl2.Visible = True

            ' TabsReady needs both tab sets to be non-empty.
            If TabControl1.TabPages.Count > 0 And TabControl2.TabPages.Count > 0 Then
                TabsReady = True
            End If

        Else
            ' An empty Field1, whatever Field2 holds, loads rows by ID, so with Rows at 100 that
            ' is ids 1 to 100.
            dtMain = New DataTable
            searchData = New OleDbConnection(searchConstring)
            DataGridView1.DataSource = Nothing
            main_query_string = "Select " & query & " from [Search] where [id] between 1 and " & Rows

            dadapter = New OleDbDataAdapter(main_query_string, searchData)
            dadapter.Fill(dtMain)
            If ToolStripButton11.Checked Then
                fnw.dgv1.DataSource = dtMain
                fnw.dgv1.Refresh()
            Else
                Me.DataGridView1.DataSource = dtMain
                Me.DataGridView1.Dock = DockStyle.Fill
                Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
                Me.FlowLayoutPanel2.Visible = True
                Me.TextBox3.Text = Low_ID & " — " & High_ID
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking goes through UncheckViews, but field1 and field2 are set either way. The pairing
    ''' therefore stays in force for the tab handlers even after the item is unchecked.
    ''' </summary>
    Private Sub CountryVsPortToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CountryVsPortToolStripMenuItem.Click
        If CountryVsPortToolStripMenuItem.Checked Then
            Call UncheckViews()
            CountryVsPortToolStripMenuItem.Checked = False
        Else
            Call UncheckViews()
            CountryVsPortToolStripMenuItem.Checked = True
        End If

        field1 = "CountName"
        field2 = "Port"
    End Sub

    ''' <summary>
    ''' The fields are swapped from the item above, so Port values form the outer tabs and CountName
    ''' values the inner ones.
    ''' </summary>
    Private Sub PortWithCountryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PortWithCountryToolStripMenuItem.Click
        If PortWithCountryToolStripMenuItem.Checked Then
            Call UncheckViews()
            PortWithCountryToolStripMenuItem.Checked = False
        Else
            Call UncheckViews()
            PortWithCountryToolStripMenuItem.Checked = True
        End If

        field1 = "Port"
        field2 = "CountName"
    End Sub


    ''' <summary>
    ''' Paging: first, previous, next and last window of Rows rows of [Search].
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click, Button8.Click, Button9.Click, Button10.Click
        ' One handler serves all four buttons, and the sender decides the new low ID. With Rows
        ' 100, rowcount 250 and Low_ID 101: first gives 1, previous gives 1, next gives 201, and
        ' last gives (249 \ 100) * 100 + 1 = 201. Next leaves low unchanged when no further window
        ' exists.
        Dim low As Integer = Low_ID
        If sender Is Button7 Then
            low = 1
        ElseIf sender Is Button8 Then
            low = Math.Max(1, Low_ID - Rows)
        ElseIf sender Is Button9 Then
            If Low_ID + Rows <= rowcount Then low = Low_ID + Rows
        Else
            low = ((rowcount - 1) \ Rows) * Rows + 1
        End If
        ' The window covers low to low + Rows - 1. TextBox3 then shows Low_ID and High_ID as they
        ' stand after FilterID returns.
        dtMain = FilterID(low, low + Rows - 1, ToolStripStatusLabel4)
        DataGridView1.DataSource = dtMain
        TextBox3.Text = Low_ID & " — " & High_ID
    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        Value = 0
        Value2 = 0
        Label13.Text = ""
        Button13.Visible = False
    End Sub

    ''' <summary>
    ''' Product filter on the shown rows: keep (Contains) or drop (Does not contain) the rows
    ''' whose description holds the words asked for.
    ''' </summary>
    Private Sub ContainsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ContainsToolStripMenuItem.Click, DoesNotContainToolStripMenuItem.Click
        ' InputBox returns an empty string on Cancel. The text stays in Product_Filter, so the
        ' outer tab handler applies it again after each requery.
        Product_Filter = InputBox("Product description words (separated by commas or spaces):", "Product Filter")
        ' Both menu items share this handler; the sender picks the filter, and the choice is kept
        ' in ProductContains.
        ProductContains = sender Is ContainsToolStripMenuItem
        If ProductContains Then
            DoesContains(DataGridView1, dtMain)
        Else
            DoesNotContains(DataGridView1, dtMain)
        End If
    End Sub

    Private Sub ClearFilterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ClearFilterToolStripMenuItem.Click
        ' With tabs shown, calling the outer tab handler directly requeries the selected tab as
        ' long as TabsReady is True, and an empty Product_Filter means no filter is applied again.
        ' Otherwise the current ID window is reloaded.
        Product_Filter = ""
        If TabControl1.Visible And TabControl1.TabPages.Count > 0 Then
            TabControl1_SelectedIndexChanged(sender, e)
        Else
            dtMain = FilterID(Low_ID, High_ID, ToolStripStatusLabel4)
            DataGridView1.DataSource = dtMain
        End If
    End Sub

    ''' <summary>
    ''' An inner tab shows its rows: a quarter of the selected year, or the rows of field2 = inner tab
    ''' under field1 = outer tab.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl2.SelectedIndexChanged
        ' Skips calls made while tabs are being built, or when either control has no selection and
        ' SelectedTab would be Nothing.
        If TabsReady = False Or TabControl2.SelectedIndex < 0 Or TabControl1.SelectedIndex < 0 Then Exit Sub
        If QuarterlyViewToolStripMenuItem1.Checked Then
            Quarterly(syear.Text, eyear.Text, TabControl2.SelectedIndex + 1, False)
        ElseIf field1 <> "" And field2 <> "" Then
            searchData = New OleDbConnection(searchConstring)
            dtMain = New DataTable
            ' The field2 prefix from the inner tab is bound first, matching the first ? in the
            ' SQL, then the field1 prefix from the outer tab.
            dadapter = New OleDbDataAdapter("Select " & query & " from [Search] where [" & field2 & "] like ? and [" & field1 & "] like ?", searchData)
            dadapter.SelectCommand.Parameters.AddWithValue("?", TabControl2.SelectedTab.Text & "%")
            dadapter.SelectCommand.Parameters.AddWithValue("?", TabControl1.SelectedTab.Text & "%")
            dadapter.Fill(dtMain)
            DataGridView1.DataSource = dtMain
            TabControl2.SelectedTab.Controls.Add(DataGridView1)
        End If
    End Sub

End Class
