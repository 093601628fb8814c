' Exports the rows found by a search to an Excel workbook and loads the lookup tables behind the
' search controls. The export handler asks whether to export the selected rows or all rows. For
' all rows it builds a file name from the current control values, copies the template workbook to
' the chosen path, and runs SELECT ... INTO queries against the Search table over OleDb, each
' query writing one sheet. The checked view menu item picks the sheet layout, and the finished
' file is then logged in the ExcelReport table. The fields DefaultExcelPath, ExcelSheetName and
' type carry state from the naming step to the copy, the queries and the log entry, and the
' connection and command are form fields shared by every branch. Each Load method reads one lookup
' table into a form-level DataTable, and some also copy one column into a string list.
Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Yes passes the work to the selected-item export handler, No exports all rows in the chosen
    ''' view, and Cancel does nothing. Both export paths first check that DataGridView1 holds at
    ''' least one row.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click 'Export to Excel object call 
        Dim MsgBoxResult As DialogResult = MessageBox.Show("Do you wish to export selected data ??" + Environment.NewLine + Environment.NewLine + "[Click No to Export All Data]" + Environment.NewLine + "[Click Yes to Export Selected Data]", "", MessageBoxButtons.YesNoCancel)
        If MsgBoxResult = DialogResult.Yes Then
            If DataGridView1.Rows.Count > 0 Then
                ExportSelectedItemToolStripMenuItem_Click(sender, e)
            Else
                MessageBox.Show("No Data Available :" + Environment.NewLine + " Export to Excel File Not Possible" + Environment.NewLine + "Please [Search] a data before exporting to Excel File", "No Data to Export", MessageBoxButtons.OK)
            End If
        ElseIf MsgBoxResult = DialogResult.Cancel Then
            Exit Sub
        ElseIf MsgBoxResult = DialogResult.No Then
            If DataGridView1.Rows.Count <= 0 Then
                MessageBox.Show("No Data Available :" + Environment.NewLine + " Export to Excel File Not Possible" + Environment.NewLine + "Please [Search] a data before exporting to Excel File", "No Data to Export", MessageBoxButtons.OK)
                Exit Sub
            End If
            ' Timing starts before the save prompts, so the elapsed time shown at the end includes
            ' any time the user spends in those dialogs.
            Dim strt As Date = DateTime.Now
            Dim ExcelPath As String = Application.StartupPath & "\Data in Excel\"
            If Not (IO.Directory.Exists(ExcelPath)) Then
                IO.Directory.CreateDirectory(Application.StartupPath + "\Data In Excel\")
            End If
            ToolStripStatusLabel1.Text = "Exporting to Excel"
            ToolStripStatusLabel4.Text = ""
            Cursor = Cursors.WaitCursor
            ' The name is rebuilt on each export. For example, TextBox1 'abc', TextBox2 empty,
            ' months January to March, both years 2019 and Export checked give
            ' 'abc-January_March-2019-Ex'. A range of years is joined the same way, as 2018_2019.
            ExcelSheetName = Nothing
            If TextBox1.Text <> "" Then
                ExcelSheetName = ExcelSheetName & TextBox1.Text & "-"
            End If
            If TextBox2.Text <> "" Then
                ExcelSheetName = ExcelSheetName & TextBox2.Text & "-"
            End If
            If emonth.Text <> smonth.Text Then
                ExcelSheetName = ExcelSheetName & smonth.Text & "_" & emonth.Text & "-"
            Else
                ExcelSheetName = ExcelSheetName & smonth.Text & "-"
            End If
            If eyear.Text <> syear.Text Then
                ExcelSheetName = ExcelSheetName & syear.Text & "_" & eyear.Text
            Else
                ExcelSheetName = ExcelSheetName & syear.Text
            End If
            ' AddExcelReport later puts type in front of the logged file name. If neither radio
            ' button is checked, type keeps the value from the previous export and no suffix is
            ' added.
            If RadioButton2.Checked = True Then
                [type] = "Import"
                ExcelSheetName = ExcelSheetName & "-Im"
            End If
            If RadioButton1.Checked = True Then
                [type] = "Export"
                ExcelSheetName = ExcelSheetName & "-Ex"
            End If
            ' Index 0 of mode and of ComboBox2 adds nothing to the name. Every selected item of
            ' each list box adds its own dash-separated part.
            If mode.SelectedIndex > 0 Then
                ExcelSheetName = ExcelSheetName & "-" & mode.Text
            End If
            If ListBox1.SelectedItems.Count > 0 Then
                For Each selectd As Object In ListBox1.SelectedItems
                    ExcelSheetName = ExcelSheetName & "-" & selectd.ToString
                Next
            End If
            If ListBox2.SelectedItems.Count > 0 Then
                For Each selectd As Object In ListBox2.SelectedItems
                    ExcelSheetName = ExcelSheetName & "-" & selectd.ToString
                Next
            End If
            If ComboBox2.SelectedIndex > 0 Then
                ExcelSheetName = ExcelSheetName & "-" & ComboBox2.Text
            End If
            ' Choosing Yes fixes the path inside the default folder, which later allows an
            ' existing file of the same name to be overwritten.
            Dim bExport As DialogResult = MessageBox.Show("Do you want to save the Excel data in default folder", "", MessageBoxButtons.YesNo)
            If bExport = DialogResult.Yes Then
                DefaultExcelPath = Application.StartupPath + "\Data In Excel\" + ExcelSheetName + ".xlsx"
            Else
                SaveFileDialog1.OverwritePrompt = False
                SaveFileDialog1.Title = "Save as Excel Document"
                SaveFileDialog1.InitialDirectory = Application.StartupPath + "\Data In Excel\"
                ' The dialog is prefilled with DefaultExcelPath as the previous export left it,
                ' not with the name just built.
                SaveFileDialog1.FileName = DefaultExcelPath
                SaveFileDialog1.Filter = "Excel files|*.xlsx"
                If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    DefaultExcelPath = SaveFileDialog1.FileName
                Else
                    ' On cancel, the path is reset to the default name, nothing is written and the
                    ' cursor and status are restored.
                    DefaultExcelPath = Application.StartupPath + "\Data In Excel\" + ExcelSheetName + ".xlsx"
                    Cursor = Cursors.Arrow
                    ToolStripStatusLabel1.Text = ""
                    Exit Sub
                End If
            End If
            Try
                Dim fileToOpen As New IO.FileInfo(Application.StartupPath & "\dll\excel.dll")
                If DefaultExcelPath.StartsWith(Application.StartupPath + "\Data In Excel\") = True Then
                    ' The workbook is a copy of excel.dll, which serves as the template file,
                    ' at the path chosen or made above. Only this default-folder copy overwrites
                    ' an existing file.
                    fileToOpen.CopyTo(DefaultExcelPath, True)
                Else
                    ' A chosen path is copied without overwrite, and OverwritePrompt is off. An
                    ' existing file or a missing template ends the export before any sheet is
                    ' written.
                    My.Computer.FileSystem.CopyFile(Application.StartupPath + "\dll\excel.dll", DefaultExcelPath)
                End If
            Catch ex As IO.IOException
                ' The handler returns here without reaching the later Finally, so no elapsed time
                ' is reported for this attempt.
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try
            Try
                ' The view items are tested in a fixed order, so if several are checked the first
                ' one in this chain decides the layout. With none checked, all rows go to a single
                ' sheet.
                If Me.DataGridView1.Rows.Count <> 0 Then
                    If YearWiseViewToolStripMenuItem.Checked = True Then
                        ' Each view passes exportToExcel one or two names that match it, such as
                        ' Year, or Month and Year.
                        exportToExcel("Year")
                    ElseIf MonthlyViewToolStripMenuItem.Checked = True Then
                        exportToExcel("Month", "Year")
                    ElseIf QuarterlyViewToolStripMenuItem1.Checked = True Then
                        ' A non-numeric year throws here, outside the inner Try. The outer Catch
                        ' shows its message.
                        Dim sy As Integer = Convert.ToInt32(syear.Text)
                        Dim ey As Integer = Convert.ToInt32(eyear.Text)
                        Try
                            searchData = New OleDb.OleDbConnection(searchConstring)
                            ' Each year in the inclusive range yields four sheets named by quarter
                            ' and year, so 2018 to 2019 writes eight sheets, such as Jan~Mar,2018.
                            ' If the start year is later than the end year, no sheet is written.
                            For yr As Integer = sy To ey
                                searchData = New OleDb.OleDbConnection(searchConstring)
                                ' SELECT ... INTO with an Excel 12.0 XML target makes the provider
                                ' create a new sheet with a header row in the workbook at
                                ' DefaultExcelPath, using Globals.query as the column list. Month
                                ' and Year are matched by prefix with LIKE, so 2019 matches rows
                                ' whose Year text starts with 2019.
                                command1 = New OleDb.OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + DefaultExcelPath + ";HDR=Yes;].[Jan~Mar," + yr.ToString() + "] from [Search] where ([Month] like 'January%' or [Month] like 'February%' or [Month] like 'March%') and [Year] like '" + yr.ToString + "%'", searchData)
                                ' The shared connection is opened and closed around each
                                ' statement, so a failure mid-statement leaves it open for the
                                ' Catch to close.
                                searchData.Open()
                                command1.ExecuteNonQuery()
                                searchData.Close()
                                command1 = New OleDb.OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + DefaultExcelPath + ";HDR=Yes;].[Apr~Jun," + yr.ToString() + "] from [Search] where ([Month] like 'April%' or [Month] like 'May%' or [Month] like 'June%') and [Year] like '" + yr.ToString + "%'", searchData)
                                searchData.Open()
                                command1.ExecuteNonQuery()
                                searchData.Close()
                                command1 = New OleDb.OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + DefaultExcelPath + ";HDR=Yes;].[Jul~Sep," + yr.ToString() + "] from [Search] where ([Month] like 'July%' or [Month] like 'August%' or [Month] like 'September%') and [Year] like '" + yr.ToString + "%'", searchData)
                                searchData.Open()
                                command1.ExecuteNonQuery()
                                searchData.Close()
                                command1 = New OleDb.OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + DefaultExcelPath + ";HDR=Yes;].[Oct~Dec," + yr.ToString() + "] from [Search] where ([Month] like 'October%' or [Month] like 'November%' or [Month] like 'December%') and [Year] like '" + yr.ToString + "%'", searchData)
                                searchData.Open()
                                command1.ExecuteNonQuery()
                                searchData.Close()
                            Next
                            ' This runs only after every quarter of every year succeeds. A failure
                            ' skips it, unlike the single-sheet branch, which calls it from
                            ' Finally.
                            DeleteExcelSheet(DefaultExcelPath)
                            ' The success dialog is suppressed only when MsgState equals 1.
                            If MsgState <> 1 Then
                                Dim d As New Dialog1
                                d.LinkLabel1.Visible = True
                                d._message = "File Has Been Saved Successfully" + Environment.NewLine + Environment.NewLine + "To View Default Excel Folder " + Environment.NewLine + " Click on Views Menu, then Excel Data" + Environment.NewLine + Environment.NewLine + "If The File Has Been Saved in a folder of your Choice :" + Environment.NewLine + "You Will Find The Excel File There"
                                d.ShowDialog()
                            End If
                        Catch ex As Exception
                            ' A failed quarterly export shows its error and releases the connection.
                            MessageBox.Show(ex.Message)
                            ' The exception is not rethrown, so control continues to
                            ' AddExcelReport after this Catch.
                            If searchData.State.ToString = "Open" Then searchData.Close()
                            searchData.Dispose()
                            command1.Dispose()
                            GC.Collect()
                        End Try
                    ElseIf PortWiseViewToolStripMenuItem1.Checked = True Then
                        exportToExcel("Port")
                    ElseIf CountryWiseViewToolStripMenuItem1.Checked = True Then
                        exportToExcel("CountName")
                    ElseIf CountryVsPortToolStripMenuItem.Checked = True Then
                        exportToExcel("CountName", "Port")
                    ElseIf PortWithCountryToolStripMenuItem.Checked = True Then
                        exportToExcel("Port", "CountName")
                    Else
                        Try
                            searchData = New System.Data.OleDb.OleDbConnection(searchConstring)
                            ' With no grouped view checked, the whole Search table goes into one
                            ' sheet named Data Sheet.
                            command1 = New OleDb.OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + DefaultExcelPath + ";HDR=Yes;].[Data Sheet] from [Search]", searchData)
                            searchData.Open()
                            command1.ExecuteNonQuery()
                            searchData.Close()
                            If MsgState <> 1 Then
                                Dim d As New Dialog1
                                d.LinkLabel1.Visible = True
                                d._message = "File Has Been Saved Successfully" + Environment.NewLine + Environment.NewLine + "To View Default Excel Folder " + Environment.NewLine + " Click on Views Menu, then Excel Data" + Environment.NewLine + Environment.NewLine + "If The File Has Been Saved in a folder of your Choice :" + Environment.NewLine + "You Will Find The Excel File There"
                                d.ShowDialog()
                            End If
                        Catch ex As Exception
                            If searchData.State.ToString = "Open" Then searchData.Close()
                            searchData.Dispose()
                            command1.Dispose()
                            GC.Collect()
                            Dim d As New Dialog1
                            d.CheckBox1.Visible = False
                            d.LinkLabel1.Visible = False
                            d.Text = "Unknown Error Occurred"
                            d._message = "Your Data Cannot be Saved, Kindly Retry." + Environment.NewLine + "If problem persists then restart the application"
                            d.ShowDialog()
                        Finally
                            ' This runs whether the query succeeded or failed.
                            DeleteExcelSheet(DefaultExcelPath)
                        End Try
                    End If
                    ' This is reached after every view branch, even when an inner Catch has
                    ' handled a failed query. A throw from exportToExcel or from the year
                    ' conversion skips it.
                    AddExcelReport()
                Else
                    MessageBox.Show("No Data Available :" + Environment.NewLine + " Export to Excel File Not Possible" + Environment.NewLine + "Please [Search] a data before exporting to Excel File", "No Data to Export", MessageBoxButtons.OK)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                ' Comparing the State text to Open closes the connection only if a failure left it
                ' open. The Finally below repeats the disposal and collection.
                If searchData.State.ToString = "Open" Then searchData.Close()
                searchData.Dispose()
                command1.Dispose()
                GC.Collect()
            Finally
                Cursor = Cursors.Arrow
                Dim fin As Date = DateTime.Now
                Dim TakenTime As Long
                ' DateDiff with DateInterval.Second counts the whole-second boundaries crossed
                ' between the two times. That count is passed to Sec2Min for the status bar.
                TakenTime = DateDiff(DateInterval.Second, strt, fin)
                ToolStripStatusLabel1.Text = ""
                ToolStripStatusLabel4.Text = "Total Exporting Time : " + Sec2Min(TakenTime)
                searchData.Dispose()
                command1.Dispose()
                GC.Collect()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Records the exported workbook in [ExcelReport]; its FileName starts with the type, which the
    ''' Excel reports window reads to pick the columns.
    ''' </summary>
    Private Sub AddExcelReport()
        ' The log is written through IMSConstring, not the search connection string.
        Using cn As New OleDb.OleDbConnection(IMSConstring)
            ' OleDb binds parameters by position, so the three values must be added in the column
            ' order of the Values list.
            Dim cmd As New OleDb.OleDbCommand("Insert into [ExcelReport]([FileName],[FileDate],[Path]) Values(?,?,?)", cn)
            ' For example, type Export and a saved path ending in abc-2019-Ex.xlsx store 'Export -
            ' abc-2019-Ex.xlsx'.
            cmd.Parameters.AddWithValue("?", type & " - " & IO.Path.GetFileName(DefaultExcelPath))
            ' The parameter is typed as Date so the timestamp is stored as a date value rather
            ' than as text.
            cmd.Parameters.Add("?", OleDb.OleDbType.Date).Value = Date.Now
            cmd.Parameters.AddWithValue("?", DefaultExcelPath)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub LoadRegions()
        Using obrezaCon As New System.Data.OleDb.OleDbConnection(obrezaConstring)
            Using RegionAdapter As New System.Data.OleDb.OleDbDataAdapter("SELECT DISTINCT [iRegionID],[RegionName] FROM [cRegion] order by [iRegionID] asc;", obrezaCon)
                ' Fill adds to any rows dtRegion already holds. RegionList is then rebuilt from
                ' column 1, the region name, in iRegionID order.
                RegionAdapter.Fill(dtRegion)
                RegionList = (From region In dtRegion Select CStr(region(1))).ToList
            End Using
        End Using
    End Sub

    Private Sub LoadCountries()
        Using obrezaCon As New System.Data.OleDb.OleDbConnection(obrezaConstring)
            Using CountryAdapter As New System.Data.OleDb.OleDbDataAdapter("SELECT DISTINCT [Country] FROM [Country_Port_List] order by [Country] asc;", obrezaCon) ' Select Query to collet only Countries 
                ' Country names come back sorted ascending, and CountryList copies column 0 in
                ' that order.
                CountryAdapter.Fill(dtCountry)
                CountryList = (From country In dtCountry Select CStr(country(0))).ToList
            End Using
        End Using
    End Sub

    Private Sub LoadPorts()
        Using obrezaCon As New System.Data.OleDb.OleDbConnection(obrezaConstring)
            Using IndiaportAdapter As New System.Data.OleDb.OleDbDataAdapter("SELECT DISTINCT [Ports] FROM [Ports] order by [ports] asc;", obrezaCon) ' Select Query to collet only India Ports 
                ' DISTINCT drops repeated port names, and IndiaPortList keeps the ascending order
                ' from the query.
                IndiaportAdapter.Fill(dtIndiaPort)
                IndiaPortList = (From port In dtIndiaPort Select CStr(port(0))).ToList
            End Using
        End Using
    End Sub

    Private Sub LoadMonths()
        Using obrezaCon As New System.Data.OleDb.OleDbConnection(obrezaConstring)
            Using MonthsAdapter As New System.Data.OleDb.OleDbDataAdapter("SELECT distinct [SERIALMonth],[Month] FROM [MONTH] order by [SERIALMonth] desc;", obrezaCon)
                ' Months are ordered by SERIALMonth descending. Only dtMonth is filled, and no
                ' string list is built from it.
                MonthsAdapter.Fill(dtMonth)
            End Using
        End Using
    End Sub

    Private Sub LoadYears()
        Using obrezaCon As New System.Data.OleDb.OleDbConnection(obrezaConstring)
            Using YearsAdapter As New System.Data.OleDb.OleDbDataAdapter("SELECT distinct [Year] FROM [MONTH] order by [Year] desc;", obrezaCon)
                ' Distinct years come from the MONTH table in descending order. Like LoadMonths,
                ' this fills only the DataTable.
                YearsAdapter.Fill(dtYear)
            End Using
        End Using
    End Sub

End Class
