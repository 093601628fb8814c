' Runs a trade-data search. The Button1 handler first checks that at least one query parameter is
' given. It then copies the template Access database dll\db.dll to the temp folder as tempEI.accdb
' and looks up, in the [Month] table, the month databases from the chosen start month to the end
' month. It builds one WHERE clause from the HS codes, description phrases (through
' GetProductSQL), ports, countries, mode and value filter, and runs an INSERT INTO [Search] for
' each month, so matching rows from every month file that exists collect in the temp database.
' When rows are found, it sets the first paging window, fills the view checked in the menu, and
' shows totals, timing and any missing month files. A month-lookup failure, an empty month list, a
' search with no data and a completed search all end at SaveHistory, which hands the parameters to
' the bgw_HistoryUpdate worker.
Imports System.IO
Imports System.Data.OleDb
Imports System.ComponentModel

Imports System.Data.SqlClient


Partial Public Class Obreza
    Inherits System.Windows.Forms.Form


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Only HS code, description, country and port count here; a mode, value or currency choice
        ' on its own still brings up the parameter list.
        If TextBox1.Text = "" And TextBox2.Text = "" And ListBox1.SelectedItems.Count = 0 And ListBox2.SelectedItems.Count = 0 Then

            Dim HS_Code As String = "ITC HS Code"
            Dim Prod_Desc As String = "Product Description"
            Dim Ctry_Country As String = "Country"
            Dim Port_Port As String = "Indian Port"

            HS_Code = "1.) " & HS_Code
            Prod_Desc = "2.) " & Prod_Desc
            Ctry_Country = "3.) " & Ctry_Country
            Port_Port = "4.) " & Port_Port

            Dim Spc As String = System.Environment.NewLine

            MessageBox.Show("Please select atleast one query parameter as mentioned below :" & Spc & HS_Code & Spc & Prod_Desc & Spc & Ctry_Country & Spc & Port_Port)

        Else

            ' The last search's history may still be written through the shared connIMS, command1
            ' and adapter: wait for it before this search uses them.
            Do While bgw_HistoryUpdate.IsBusy
                Application.DoEvents()
            Loop
            Label3.Text = ""

            ' Both tables are replaced with new empty ones, so no rows or columns from the
            ' previous search remain.
            Globals.dtMain = New DataTable
            dtSearchMonths = New DataTable

            Dim searchStart As Date = Date.Now


            Dim startMonth As Integer
            Dim endMonth As Integer


            Globals.searchData = New OleDbConnection(searchConstring)

            'try and catch for checking whether file exists or not 

            If System.IO.File.Exists(IO.Path.GetTempPath() + "tempEI.accdb") Then

                Try

                    Threading.Thread.Sleep(50)
                    ToolStripStatusLabel1.Text = "Processing......"
                    Threading.Thread.Sleep(50)
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


                    ' The earlier search's copy is deleted and db.dll is copied in fresh, so the
                    ' [Search] table that the month inserts write into starts with only this
                    ' search's rows.
                    System.IO.File.Delete(IO.Path.GetTempPath() + "tempEI.accdb")
                    '' Create a FileInfo object


                    Dim fileInWorkingDirectory As New FileInfo(Application.StartupPath & "\dll\db.dll")

                    '' Copy the file to a new location
                    fileInWorkingDirectory.CopyTo(Path.Combine(Path.GetTempPath(), "tempEI.accdb"), True)


                Catch ex As FileNotFoundException


                    ' messagebox.show message in string ex.message
                    MessageBox.Show(ex.Message)
                    ' A missing db.dll ends the click here. The exception text is shown, the
                    ' status and cursor are reset, and SaveHistory is skipped.
                    Threading.Thread.Sleep(50)
                    ToolStripStatusLabel1.Text = "Ready"
                    Threading.Thread.Sleep(50)

                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub

                End Try


            Else

                ' With no earlier copy, the template is copied straight in; both branches leave
                ' the same file and the same UI state.
                Try

                    Threading.Thread.Sleep(50)
                    ToolStripStatusLabel1.Text = "Processing......"
                    Threading.Thread.Sleep(50)
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                    Dim fileInWorkingDirectory As New FileInfo(Application.StartupPath & "\dll\db.dll")

                    '' Copy the file to a new location
                    fileInWorkingDirectory.CopyTo(Path.Combine(Path.GetTempPath, "tempEI.accdb"), True)


                Catch ex As FileNotFoundException


                    ' messagebox.show message in string ex.message
                    MessageBox.Show(ex.Message)
                    Threading.Thread.Sleep(50)
                    ToolStripStatusLabel1.Text = "Ready"
                    Threading.Thread.Sleep(50)

                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub

                End Try


            End If

            ' Switches to the result layout: both tab controls are hidden, and only Panel2 of
            ' SplitContainer1 is shown with the grid.
            TabControl1.Visible = False
            TabControl2.Visible = False
            SplitContainer1.Panel1Collapsed = True
            SplitContainer1.Panel2Collapsed = False
            SplitContainer1.Visible = True
            ' _MissingFilesList gathers month database files not found under App_data\Data; it is
            ' cleared so that only this search's misses are reported.
            _MissingFilesList.Clear()
            DataGridView1.Visible = True
            Dim MissingFiles As New Generic.List(Of String)
            Dim BigDBName1 As New Generic.List(Of String)
            ' DoEvents lets the layout change paint before the long queries below block the UI
            ' thread.
            Application.DoEvents()


            DataGridView1.DataSource = Nothing

            ToolStripStatusLabel1.Text = "Processing......"
            If dtMain.Rows.Count > 0 Then
                dtMain.Columns.Clear()
                dtMain.Rows.Clear()
                dtMain.Clear()
            End If

            If dtSearchMonths.Rows.Count > 0 Then

                dtSearchMonths.Columns.Clear()
                dtSearchMonths.Rows.Clear()
                dtSearchMonths.Clear()

            End If
            Globals.i = 0


            ' MonthArray index 0 to 11 maps to serialmonth 1 to 12, so "March" at index 2 gives 3.
            ' If no name matches, startMonth stays 0 and 0 is what the range query is given.
            Dim xy As Integer = 0
            Do Until xy = 12

                ' Names are compared in lower case, so "march" and "MARCH" both match.
                If MonthArray(xy).ToLower = smonth.Text.ToLower Then

                    startMonth = xy + 1
                    Exit Do
                End If
                xy += 1

            Loop

            Dim xz As Integer = 0
            Do Until xz = 12

                ' The end month follows the same rule, and an unmatched name leaves endMonth at 0.
                If MonthArray(xz).ToLower = emonth.Text.ToLower Then

                    endMonth = xz + 1

                    Exit Do
                End If
                xz += 1

            Loop

            ' The years stay text until CInt in the query; text that is not a number makes CInt
            ' throw inside the Try, which ends in the library error message.
            Dim yearstart As String = syear.Text
            Dim yearend As String = eyear.Text

            '   ::::::::   Modified 19-12-2014   ::::::::

            Try

                connObreza = New OleDb.OleDbConnection(obrezaConstring)

                ' The two subqueries find the [ID] of the start and end month rows, and every row
                ' whose [ID] lies between them, inclusive, is taken, so [Month] rows must be
                ' numbered in calendar order. For example, start ID 40 and end ID 45 give six
                ' months. If either endpoint has no row, its subquery yields Null, no row passes,
                ' and dtSearchMonths stays empty.
                Dim monthAdapter As New OleDb.OleDbDataAdapter("SELECT [month],[year],[completepath] FROM [Month] where [ID] >= " & "(Select [id] from [Month] where [year]= " & CInt(yearstart) & " and [serialmonth]= " & startMonth & ";) and [ID] <= " & "(Select [id] from [Month] where [year]= " & CInt(yearend) & " and [serialmonth]= " & endMonth & ";);", connObreza)
                monthAdapter.Fill(dtSearchMonths)
                connObreza.Close()

            Catch ex As Exception
                ' A failed month lookup skips the search and restores the parameter panel, but
                ' still saves history through SaveHistory.
                MessageBox.Show("ADO.NET Library Error" & Environment.NewLine & "" & ex.Message, "ADO.NET Library Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ToolStripStatusLabel1.Text = "Ready"
                ToolStripStatusLabel4.Text = ""
                SplitContainer1.Panel1Collapsed = False
                SplitContainer1.Panel2Collapsed = True
                SplitContainer1.Visible = True
                Me.Cursor = System.Windows.Forms.Cursors.Arrow

                GoTo SaveHistory

            End Try

            '   ::::::::   Modified 19-12-2014   ::::::::

            '--------  Start Query Synopsis Region  --------
            '------ Start here to Collect Variables which need to extract in Datatable for query Synopsis ------

            Dim ExportQuery As String = ""
            ' SearchQuery collects one parenthesised group per filter, each ending in " and ", and
            ' the last trailing " and " is cut after all groups are added.
            Dim SearchQuery As String = ""
            ' The Globals split arrays and counts are reset, so a filter left empty in this search
            ' keeps no values from the previous one.
            Globals._port = ""
            Globals._country = ""
            Globals.rowcount = 0


            Globals.ITC_Split = New String() {}
            Globals.ITC_len = 0

            Globals.PROD_Split = New String() {}
            Globals.PROD_len = 0

            Globals.Port_Split = New String() {}
            Globals.Port_len = 0

            Globals.Country_Split = New String() {}
            Globals.Country_len = 0

            Globals.Mode_Split = New String() {}
            Globals.Mode_len = 0


            Dim i1 As Integer = 0
            Dim update As Integer = 0
            Dim dummy As Integer


            Dim ItemCode As String


            Globals.ItemCode = TextBox1.Text
            Globals.ItemDesc = TextBox2.Text


            If TextBox1.Text <> "" Then


                ' Spaces are removed and one trailing comma is dropped, so "8471, 8473," becomes
                ' "8471,8473" and splits into two codes.
                If TextBox1.Text.Contains(" ") Then


                    Globals.ItemCode = Globals.ItemCode.Replace(" ", "")
                End If

                If Globals.ItemCode.EndsWith(",") Then
                    Globals.ItemCode = Globals.ItemCode.Substring(0, Globals.ItemCode.Length - 1)
                End If

                ItemCode = Globals.ItemCode.Trim

                Globals.ITC_Split = ItemCode.Split(",")
                Globals.ITC_len = Globals.ITC_Split.Count

                SearchQuery = SearchQuery + "("


                For i1 = 0 To Globals.ITC_len - 1


                    ' Each code must parse as Int32. An empty piece from ",,", text that is not an
                    ' integer, or a ten-digit code above 2147483647 stops the search here, and no
                    ' history is saved.
                    If (TextBox1.Text <> "") AndAlso Not (Int32.TryParse(Globals.ITC_Split(i1), dummy)) Then

                        MessageBox.Show("Please Provide Valid ITC-HS Code" & System.Environment.NewLine & "Provided Values Contains Invalid ITC-HS Codes", "Invalid ITC-HS Codes", MessageBoxButtons.OK)
                        ToolStripStatusLabel1.Text = "Ready"
                        SplitContainer1.Panel1Collapsed = False
                        SplitContainer1.Panel2Collapsed = True
                        Me.Cursor = System.Windows.Forms.Cursors.Arrow
                        Exit Sub

                    Else
                        ' Each code is a prefix match: "8471" gives [ItemNo] like '8471%', so
                        ' longer codes under it also match.
                        SearchQuery = SearchQuery & "[ItemNo] like '" & Globals.ITC_Split(i1) & "%' or "


                    End If

                Next

                If SearchQuery.Length < 5 Then

                    SearchQuery = ""

                Else
                    ' Cuts the trailing " or " (4 characters) and closes the group. For two codes
                    ' this gives ([ItemNo] like '8471%' or [ItemNo] like '8473%') and .
                    SearchQuery = SearchQuery.Substring(0, SearchQuery.Length - 4)
                    SearchQuery = SearchQuery + ") and "
                End If

            End If

            If Not (TextBox2.Text = "") Then

                ' Turns ", " into "," before GetProductSQL splits on commas; GetProductSQL also
                ' trims each phrase.
                If (Globals.ItemDesc.Contains(", ")) Then
                    Globals.ItemDesc = Globals.ItemDesc.Replace(", ", ",")
                End If


                SearchQuery = SearchQuery & GetProductSQL()
                SearchQuery = SearchQuery & " and "

            End If

            If (ListBox2.SelectedItems.Count > 0) Then

                SearchQuery = SearchQuery + "("

                ' Each selected port is a prefix match, and single quotes are doubled so that a
                ' name containing an apostrophe stays inside the literal.
                For Each selectedItem In ListBox2.SelectedItems

                    SearchQuery = SearchQuery & "[Port] like '" & selectedItem.ToString().Replace("'", "''") & "%' or "


                Next

                SearchQuery = SearchQuery.Substring(0, SearchQuery.Length - 4)
                SearchQuery = SearchQuery + ") and "

            End If

            ' Countries: with ComboBox4 past index 0 and nothing selected, every item in ListBox1
            ' is used. With ComboBox4 at index 0 or above and a selection, only the selected items
            ' are used. With ComboBox4 at index 0 and no selection, or with no ComboBox4 item
            ' chosen, no country group is added.
            If ComboBox4.SelectedIndex > 0 And ListBox1.SelectedItems.Count > 0 Then

                SearchQuery = SearchQuery + "("


                For Each selectedItem1 In ListBox1.SelectedItems

                    SearchQuery = SearchQuery & "[CountName] like '" & selectedItem1.ToString.Replace("'", "''") & "%' or "

                Next


                SearchQuery = SearchQuery.Substring(0, SearchQuery.Length - 4)
                SearchQuery = SearchQuery + ") and "

            ElseIf ComboBox4.SelectedIndex > 0 And ListBox1.SelectedItems.Count = 0 Then

                SearchQuery = SearchQuery + "("


                For Each selectedItem1 In ListBox1.Items

                    SearchQuery = SearchQuery & "[CountName] like '" & selectedItem1.ToString.Replace("'", "''") & "%' or "

                Next


                SearchQuery = SearchQuery.Substring(0, SearchQuery.Length - 4)
                SearchQuery = SearchQuery + ") and "

            ElseIf ComboBox4.SelectedIndex = 0 And ListBox1.SelectedItems.Count > 0 Then

                SearchQuery = SearchQuery + "("


                For Each selectedItem1 In ListBox1.SelectedItems

                    SearchQuery = SearchQuery & "[CountName] like '" & selectedItem1.ToString.Replace("'", "''") & "%' or "

                Next


                SearchQuery = SearchQuery.Substring(0, SearchQuery.Length - 4)
                SearchQuery = SearchQuery + ") and "

            End If

            ' The mode group is added only when an item past index 0 is chosen. Its text may hold
            ' several modes separated by commas; spaces are removed and each mode becomes a prefix
            ' match.
            If mode.SelectedIndex > 0 Then

                SearchQuery = SearchQuery + "("


                Dim mode1 As String = mode.Text


                If mode1.Contains(" ") Then
                    mode1 = mode1.Replace(" ", "")
                End If
                Globals.Mode_Split = mode1.Split(",")

                Dim j As Integer
                For j = 0 To Globals.Mode_Split.Count - 1

                    SearchQuery = SearchQuery & "[Mode] like '" & Globals.Mode_Split(j).Replace("'", "''") & "%' or "
                Next

                SearchQuery = SearchQuery.Substring(0, SearchQuery.Length - 4)
                SearchQuery = SearchQuery + ") and "

            End If


            ' The value group is added when either Value or Value2 is non-zero. ValueFilterType 1
            ' gives below Value, 2 gives above Value, and 3 gives Value to Value2, both ends
            ' included as with BETWEEN. Each branch ends in " or ", which the Substring cuts.
            If Not Value = 0 Or Not Value2 = 0 Then


                SearchQuery = SearchQuery + "("


                If Globals.ValueFilterType = 1 Then


                    SearchQuery = SearchQuery + " [Value(INR)] < " & Globals.Value & " or "

                ElseIf Globals.ValueFilterType = 2 Then

                    SearchQuery = SearchQuery + " [Value(INR)] > " & Globals.Value & " or "

                ElseIf Globals.ValueFilterType = 3 Then

                    SearchQuery = SearchQuery + " [Value(INR)] between " & Globals.Value & " and " & Globals.Value2 & " or "

                End If


                SearchQuery = SearchQuery.Substring(0, SearchQuery.Length - 4)
                SearchQuery = SearchQuery + ") and "


            Else


            End If


            ' Cuts the last " and " (5 characters). With no filter set, SearchQuery stays empty
            ' and the inserts below run without a WHERE clause.
            If SearchQuery.EndsWith(" and ") Then
                SearchQuery = SearchQuery.Substring(0, SearchQuery.Length - 5)
            End If

            Dim insertSql As String = ""


            If dtSearchMonths.Rows.Count <> 0 Then

                ' Globals.i was reset to 0 before the month lookup and walks every row of dtSearchMonths.
                Do Until i >= dtSearchMonths.Rows.Count

                    '' ::::::::::: 19-12-2014 ::::::::::::::::

                    databasename = type.Substring(0, 1) & dtSearchMonths(Globals.i).Item(2).ToString
                    ' The file name is the first character of type followed by the month row's
                    ' [completepath]. The table name is type followed by the row's [month] and
                    ' [year] values, so each month is read from its own table in its own file.
                    tablename = type & dtSearchMonths(Globals.i).Item(0).ToString & dtSearchMonths(Globals.i).Item(1).ToString

                    '' ::::::::::: 19-12-2014 ::::::::::::::::

                    connData = New OleDb.OleDbConnection(dataConstring & databasename)

                    If connData.State.ToString = "Open" Then
                        connData.Close()
                    End If

                    ' Only month files present under App_data\Data are queried; a missing one is
                    ' recorded, and the loop goes on to the next month.
                    If IO.File.Exists(Application.StartupPath + "\App_data\Data\" + databasename) Then

                        Try

                            If connData.State.ToString = "Open" Then
                                connData.Close()
                            End If


                            ' With ComboBox2 past index 0 and a currency other than US Dollar or
                            ' European Euro, the column named by _currencyval is added as
                            ' [Currency]; otherwise only the fixed columns are copied.
                            If ComboBox2.SelectedIndex > 0 Then

                                If ComboBox2.Text = "US Dollar" Or ComboBox2.Text = "European Euro" Then

                                    query2 =
                                    "[Date], [ItemNo], [ItemDes], [Qty], [Unit], [Value(INR)], [Value($USD)], [Value(€Euro)], [Rate(INR)], [Rate($USD)], [Rate(€Euro)], [FPort], [CountName], [Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty], [Total Duty], [Total Value with Duty], [Rate with Duty] from [" + tablename + "]"
                                Else

                                    query2 =
                                    "[Date], [ItemNo], [ItemDes], [Qty], [Unit], [Value(INR)], [Value($USD)], [Value(€Euro)], [Rate(INR)], [Rate($USD)], [Rate(€Euro)], [FPort], [CountName], [Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty], [Total Duty], [Total Value with Duty], [Rate with Duty], [" + _currencyval + "] As [Currency] from [" + tablename + "]"

                                End If

                            Else

                                query2 =
                                "[Date], [ItemNo], [ItemDes], [Qty], [Unit], [Value(INR)], [Value($USD)], [Value(€Euro)], [Rate(INR)], [Rate($USD)], [Rate(€Euro)], [FPort], [CountName], [Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty], [Total Duty], [Total Value with Duty], [Rate with Duty] from [" + tablename + "]"

                            End If

                            If SearchQuery = "" Then

                                ' INSERT INTO ... IN 'file' is the Access SQL form for writing
                                ' into another database file, so rows read through connData from
                                ' the month file land in the temp copy's [Search] table.
                                insertSql = "INSERT INTO [Search] IN '" & Path.GetTempPath() & "tempEI.accdb' SELECT " & query2 + ""


                            Else

                                insertSql = "INSERT INTO [Search] IN '" & Path.GetTempPath() & "tempEI.accdb' SELECT " & query2 + " where " & SearchQuery & ""

                            End If


                            command1 = New OleDb.OleDbCommand(insertSql, connData)

                            connData.Open()

                            ' rowcount adds up the rows copied from every month. A month whose
                            ' command fails adds nothing, its error is shown and the loop continues.
                            rowcount = rowcount + command1.ExecuteNonQuery()


                            connData.Close()

                        Catch ex As Exception
                            MessageBox.Show(databasename & " : " & ex.Message, "Query Synopsis", MessageBoxButtons.OK)
                        Finally
                            ' Finally disposes both objects after every month, whether the insert
                            ' worked or not, and clears insertSql before the next pass.
                            connData.Dispose()
                            command1.Dispose()
                            insertSql = Nothing
                            GC.Collect()
                        End Try

                    Else

                        _MissingFilesList.Add(databasename)

                    End If


                    Globals.i = Globals.i + 1
                Loop

                If rowcount > 0 Then

                    ' Up to 10000 rows found gives a window of 1000, and more gives 10000. For
                    ' example, 25000 rows give a first window of 1 to 10000, and 5000 rows give 1
                    ' to 1000.
                    If rowcount > 1000 And rowcount <= 10000 Then
                        Rows = 1000
                    ElseIf rowcount > 10000 Then
                        Rows = 10000
                    Else
                        Rows = 1000
                    End If

                    Low_ID = 1
                    High_ID = Rows

                    TabsReady = False

                    ' Every view item except the quarterly and chapter views calls TabCheck with
                    ' field1 and field2, and the chapter view calls Chapter with field1 only. With
                    ' no view checked, TabCheck gets two empty strings and FlowLayoutPanel2 is
                    ' shown.
                    If CountryVsPortToolStripMenuItem.Checked Then

                        TabCheck(field1, field2)

                    ElseIf PortWithCountryToolStripMenuItem.Checked Then

                        TabCheck(field1, field2)

                    ElseIf PortWiseViewToolStripMenuItem1.Checked Then

                        TabCheck(field1, field2)

                    ElseIf YearWiseViewToolStripMenuItem.Checked Then

                        TabCheck(field1, field2)

                    ElseIf MonthlyViewToolStripMenuItem.Checked Then

                        TabCheck(field1, field2)

                    ElseIf QuarterlyViewToolStripMenuItem1.Checked Then

                        ' The quarterly view clears the tabs itself and is given the year range
                        ' instead of field1/field2. Quarter 1 is loaded into the selected quarter tab,
                        ' so Jan~Mar is selected first.
                        TabControl1.TabPages.Clear()
                        TabControl2.SelectedIndex = 0
                        Quarterly(syear.Text, eyear.Text, 1, True)


                    ElseIf CountryWiseViewToolStripMenuItem1.Checked Then

                        TabCheck(field1, field2)

                    ElseIf ChapterViewToolStripMenuItem1.Checked Then

                        Chapter(field1)

                    ElseIf ITCHSViewToolStripMenuItem.Checked Then

                        TabCheck(field1, field2)

                    Else
                        TabCheck("", "")
                        FlowLayoutPanel2.Visible = True
                    End If

                Else

                    ' No rows came from any month: the parameter panel is restored and the month
                    ' table released, and history is still saved.
                    MessageBox.Show("No Data Found")
                    FlowLayoutPanel2.Visible = False
                    ToolStripStatusLabel1.Text = "Ready"
                    ToolStripStatusLabel4.Text = ""
                    SplitContainer1.Panel1Collapsed = False
                    SplitContainer1.Panel2Collapsed = True

                    SplitContainer1.Visible = True
                    Me.Cursor = System.Windows.Forms.Cursors.Arrow

                    dtSearchMonths.Clear()
                    dtSearchMonths.Dispose()
                    GC.Collect()

                    GoTo SaveHistory

                End If

                Globals.i = 0

                ' When SummaryState is not 0, Panel2MinSize takes all remaining height so Panel1 stays at
                ' exactly 125 px. For example, height 600 and splitter width 4 give Panel2MinSize
                ' 471.
                If Globals.SummaryState = 0 Then

                    PopulateSummary()


                Else

                    SplitContainer2.Panel1MinSize = 125
                    SplitContainer2.Panel2MinSize = SplitContainer2.Height - (SplitContainer2.Panel1MinSize + SplitContainer2.SplitterWidth)
                    SplitContainer2.SplitterDistance = SplitContainer2.Panel1MinSize
                    FlowLayoutPanel5.Visible = False

                End If


                Dim searchEnd As Date = Date.Now

                ' Whole seconds from the click's start through the inserts, views and summary,
                ' passed to Globals.Sec2Min for display.
                Dim result As Long = DateDiff(DateInterval.Second, searchStart, searchEnd)
                ' Totals are taken over every row found, not only the first window in dtMain.
                Dim dtTotals As DataTable = FilterID(1, rowcount, rowcount, query, ToolStripStatusLabel4)

                ' With ToolStripButton11 checked, the totals, time and entry count go to the fnw
                ' form, which is then shown; unchecked, the totals go to Label3 and the time to
                ' ToolStripStatusLabel4 on this form.
                If ToolStripButton11.Checked = True Then

                    If rowcount > 0 Then

                        fnw.tsl1.Text = "Total Searching Time : " & Globals.Sec2Min(result) & " Seconds ::: Total Entries Found ::: " & rowcount


                        If ComboBox2.SelectedIndex > 0 Then

                            If _currencyval = "USD" Then

                                ' Totals read dtTotals columns named "Value in ...", not the
                                ' [Value(INR)] names of the month tables. They are rounded to 2
                                ' decimal places.
                                fnw.Label1.Text = "Total " & type + " in INR = Rs. " & Math.Round(dtTotals.Compute("Sum([Value in Indian Rupees])", ""), 2) & Environment.NewLine & "Total " & type & " in " & ComboBox2.Text & " = " & Math.Round(dtTotals.Compute("Sum([Value in US Dollar])", ""), 2)

                            ElseIf _currencyval = "EURO" Then

                                fnw.Label1.Text = "Total " & type + " in INR = Rs. " & Math.Round(dtTotals.Compute("Sum([Value in Indian Rupees])", ""), 2) & Environment.NewLine & "Total " & type & " in " & ComboBox2.Text & " = " & Math.Round(dtTotals.Compute("Sum([Value in EURO])", ""), 2)

                            Else

                                ' For currencies other than USD and EURO, the column name is built
                                ' from ComboBox2.Text, so dtTotals must hold a column "Value in "
                                ' plus that exact text.
                                fnw.Label1.Text = "Total " & type + " in INR = Rs. " & Math.Round(dtTotals.Compute("Sum([Value in Indian Rupees])", ""), 2) & Environment.NewLine & "Total " & type & " in " & ComboBox2.Text & " = " & Math.Round(dtTotals.Compute("Sum([Value in " + ComboBox2.Text + "])", ""), 2)


                            End If

                        Else

                            ' Without a currency chosen in ComboBox2, only the rupee total is
                            ' shown.
                            fnw.Label1.Text = "Total " & type + " in INR = Rs. " & Math.Round(dtTotals.Compute("Sum([Value in Indian Rupees])", ""), 2)

                        End If

                    End If

                    fnw.Show()

                ElseIf ToolStripButton11.Checked = False Then

                    If rowcount > 0 Then


                        If ComboBox2.SelectedIndex > 0 Then

                            If _currencyval = "USD" Then

                                Label3.Visible = True
                                Label3.Text = "Total " & type + " in INR = Rs. " & Math.Round(dtTotals.Compute("Sum([Value in Indian Rupees])", ""), 2) & Environment.NewLine & "Total " & type & " in " & ComboBox2.Text & " = " & Math.Round(dtTotals.Compute("Sum([Value in US Dollar])", ""), 2)

                            ElseIf _currencyval = "EURO" Then

                                Label3.Visible = True
                                Label3.Text = "Total " & type + " in INR = Rs. " & Math.Round(dtTotals.Compute("Sum([Value in Indian Rupees])", ""), 2) & Environment.NewLine & "Total " & type & " in " & ComboBox2.Text & " = " & Math.Round(dtTotals.Compute("Sum([Value in EURO])", ""), 2)

                            Else

                                Label3.Visible = True
                                Label3.Text = "Total " & type + " in INR = Rs. " & Math.Round(dtTotals.Compute("Sum([Value in Indian Rupees])", ""), 2) & Environment.NewLine & "Total " & type & " in " & ComboBox2.Text & " = " & Math.Round(dtTotals.Compute("Sum([Value in " + ComboBox2.Text + "])", ""), 2)


                            End If

                        Else

                            Label3.Visible = True
                            Label3.Text = "Total " & type + " in INR = Rs. " & Math.Round(dtTotals.Compute("Sum([Value in Indian Rupees])", ""), 2)

                        End If


                        ' Only the time goes to the status bar here; the entry count is written
                        ' only in the fnw text above.
                        ToolStripStatusLabel4.Text = "Total Searching Time : " & Globals.Sec2Min(result)

                    End If


                End If

                ToolStripStatusLabel1.Text = "Ready"


                ' Builds one line per missing file, so the message after the results shows which
                ' months were left out.
                Dim messagetodisplay1 As String = ""
                If _MissingFilesList.Count > 0 Then
                    For i2 As Integer = 0 To _MissingFilesList.Count - 1
                        messagetodisplay1 = messagetodisplay1 & _MissingFilesList.Item(i2) & System.Environment.NewLine
                    Next
                End If

                If _MissingFilesList.Count > 0 Then

                    MessageBox.Show("Missing Databases in Current Search : " & System.Environment.NewLine & messagetodisplay1 & System.Environment.NewLine, "Query Synopsis", MessageBoxButtons.OK)

                End If

                Me.Cursor = System.Windows.Forms.Cursors.Arrow

            Else

                ' No month rows came back for the chosen range; the code then falls through to
                ' SaveHistory.
                MessageBox.Show("Some/All Data Missing in Obreza Database", "Database Not Found", MessageBoxButtons.OK)
                ToolStripStatusLabel1.Text = "Ready"
                Me.Cursor = System.Windows.Forms.Cursors.Arrow

            End If

            '--------  End Query Synopsis Region ----------

SaveHistory:
            ' SearchParameters is taken from the inputs before the worker starts, so the history
            ' worker gets this search's parameters.
            SearchParameters = SearchParams()

            If bgw_HistoryUpdate.IsBusy Then
                bgw_HistoryUpdate.CancelAsync()
                bgw_HistoryUpdate.RunWorkerAsync()
            Else
                bgw_HistoryUpdate.RunWorkerAsync()
            End If

        End If


    End Sub

    ''' <summary>
    ''' The [ItemDes] condition for the comma-separated phrases in Globals.ItemDesc, by the checked
    ''' word-match item: exact phrase, all words, any word, or starting with.
    ''' </summary>
    Private Function GetProductSQL() As String
        ' Sets Globals.PROD_Split and PROD_len as a side effect. Each phrase is trimmed and its
        ' single quotes are doubled before use, and phrases left empty, such as after a trailing
        ' comma, are skipped.
        Globals.PROD_Split = Globals.ItemDesc.Split(",")
        Globals.PROD_len = Globals.PROD_Split.Count
        Dim phrases As New List(Of String)
        For Each phrase As String In Globals.PROD_Split
            phrase = phrase.Trim.Replace("'", "''")
            If phrase = "" Then Continue For
            ' Splits on spaces with empty entries dropped, so a run of spaces between words gives
            ' no empty word.
            Dim words As String() = phrase.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' For "red apple", the all-words item gives ([ItemDes] like '%red%' and [ItemDes] like
            ' '%apple%'), and the any-word item gives the same joined by or. Starting-with gives
            ' [ItemDes] like 'red apple%', and otherwise the result is [ItemDes] like '%red
            ' apple%'.
            If mnuCMAW.Checked Then
                phrases.Add("([ItemDes] like '%" & String.Join("%' and [ItemDes] like '%", words) & "%')")
            ElseIf mnuCMANW.Checked Then
                phrases.Add("([ItemDes] like '%" & String.Join("%' or [ItemDes] like '%", words) & "%')")
            ElseIf StartingWithToolStripMenuItem.Checked Then
                phrases.Add("[ItemDes] like '" & phrase & "%'")
            Else
                phrases.Add("[ItemDes] like '%" & phrase & "%'")
            End If
        Next
        ' Phrases are joined with or, so "red apple,pear" matches rows that fit either phrase.
        Return "(" & String.Join(" or ", phrases) & ")"
    End Function


End Class
