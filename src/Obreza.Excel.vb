' Produces Excel output from the form's grid and from its search database along two routes.
' ExportSelectedCells builds a file name and a sheet name from the form's filters, opens a hidden
' Excel instance on Template2.xlsx, pastes the clipboard into row 6 and saves the workbook to a
' path the user confirms. exportToExcel instead has the OLE DB provider write one worksheet per
' distinct value of a chosen [Search] column straight into the workbook at DefaultExcelPath, then
' calls DeleteExcelSheet to drop Sheet1. CheckList hides or removes grid columns according to
' flags in [ImpField], and it reads type, which ExportSelectedCells assigns, to name the
' description column.
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only row 0 of [ImpField] is read, and each field holding "0" hides its grid column, so the
    ''' table needs at least one row or tblrow(0) throws. Fill opens and closes the connection on
    ''' its own.
    ''' </summary>
    Friend Sub CheckList()
        Dim tblrow As New DataTable
        Dim dbConnection As New OleDbConnection(obrezaConstring)
        Dim strSQL1 As String = "SELECT * FROM [ImpField]"
        Dim dbComm1 As New OleDbDataAdapter(strSQL1, dbConnection)
        dbComm1.Fill(tblrow)
        ' Columns(name) returns Nothing for a name the grid lacks, so each column tested here must
        ' exist in the grid whenever its flag is "0".
        If (tblrow(0)("Date").ToString = "0") Then
            DataGridView1.Columns("Date").Visible = False
        End If
        If (tblrow(0)("ItemCode").ToString = "0") Then
            DataGridView1.Columns("ITC HS Code").Visible = False
        End If
        If (tblrow(0)("ItemDes").ToString = "0") Then
            ' The header depends on type: with type "Export" the column looked up is "Exported
            ' Product Description", so type must be set before this runs.
            DataGridView1.Columns(type & "ed Product Description").Visible = False
        End If
        If (tblrow(0)("Qty").ToString = "0") Then
            DataGridView1.Columns("Quantity").Visible = False
        End If
        If (tblrow(0)("Unit").ToString = "0") Then
            DataGridView1.Columns("Unit").Visible = False
        End If
        If (tblrow(0)("Mode").ToString = "0") Then
            DataGridView1.Columns("Mode").Visible = False
        End If
        If (tblrow(0)("Value").ToString = "0") Then
            DataGridView1.Columns("Value in Indian Rupees").Visible = False
        End If
        If (tblrow(0)("USD").ToString = "0") Then
            DataGridView1.Columns("Value in US Dollar").Visible = False
        End If
        If (tblrow(0)("Euro").ToString = "0") Then
            DataGridView1.Columns("Value in Euro").Visible = False
        End If
        If (tblrow(0)("Rate").ToString = "0") Then
            DataGridView1.Columns("Rate in Indian Rupees").Visible = False
        End If
        If (tblrow(0)("RateUSD").ToString = "0") Then
            DataGridView1.Columns("Rate in US Dollar").Visible = False
        End If
        If (tblrow(0)("RateEURO").ToString = "0") Then
            DataGridView1.Columns("Rate in Euro").Visible = False
        End If
        If (tblrow(0)("FPort").ToString = "0") Then
            DataGridView1.Columns("Foreign Port").Visible = False
        End If
        If (tblrow(0)("Country").ToString = "0") Then
            DataGridView1.Columns("Foreign Country").Visible = False
        End If
        If (tblrow(0)("Port").ToString = "0") Then
            DataGridView1.Columns("Indian Port").Visible = False
        End If
        If (tblrow(0)("Party").ToString = "0") Then
            DataGridView1.Columns("Parname").Visible = False
        End If
        If (tblrow(0)("Shipper").ToString = "0") Then
            DataGridView1.Columns("Shippers Name").Visible = False
        End If
        If (tblrow(0)("Month").ToString = "0") Then
            DataGridView1.Columns("Month").Visible = False
        End If
        If (tblrow(0)("Year").ToString = "0") Then
            DataGridView1.Columns("Year").Visible = False
        End If
        ' RadioButton2 is the import mode, the same mapping ExportSelectedCells uses for
        ' "Import". Only import data has duty columns that can be hidden.
        If RadioButton2.Checked Then
            ' And, unlike AndAlso, evaluates both sides, so the DIP, TD, TVWD and RWD fields are
            ' read even when the grid lacks the column, and they must exist in [ImpField]. The
            ' Contains test only guards the column lookup.
            If ((tblrow(0)("DIP").ToString = "0") And DataGridView1.Columns.Contains("Basic Duty")) Then
                DataGridView1.Columns("Basic Duty").Visible = False
            End If
            If ((tblrow(0)("TD").ToString = "0") And DataGridView1.Columns.Contains("Total Duty")) Then
                DataGridView1.Columns("Total Duty").Visible = False
            End If
            If ((tblrow(0)("TVWD").ToString = "0") And DataGridView1.Columns.Contains("Total Value With Duty")) Then
                DataGridView1.Columns("Total Value With Duty").Visible = False
            End If
            If ((tblrow(0)("RWD").ToString = "0") And DataGridView1.Columns.Contains("Rate With Duty")) Then
                DataGridView1.Columns("Rate With Duty").Visible = False
            End If
        Else
            ' Outside import mode the duty columns are removed from the grid rather than hidden,
            ' so a later CheckList call finds them gone. Contains keeps Remove from failing when a
            ' column is already absent.
            If (DataGridView1.Columns.Contains("Basic Duty")) Then
                DataGridView1.Columns.Remove("Basic Duty")
            End If
            If (DataGridView1.Columns.Contains("Total Duty")) Then
                DataGridView1.Columns.Remove("Total Duty")
            End If
            If (DataGridView1.Columns.Contains("Total Value With Duty")) Then
                DataGridView1.Columns.Remove("Total Value With Duty")
            End If
            If (DataGridView1.Columns.Contains("Rate With Duty")) Then
                DataGridView1.Columns.Remove("Rate With Duty")
            End If
        End If
        ' Fill has already closed the connection, and disposing here releases it together with the
        ' adapter and the table.
        tblrow.Dispose()
        dbComm1.Dispose()
        dbConnection.Dispose()
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Worksheet.Paste inserts whatever the clipboard holds at A6 of the template's first sheet, so
    ''' the cells to export must already be on the clipboard when this is called.
    ''' </summary>
    Private Sub ExportSelectedCells()
        ' arr holds the 51 row-6 addresses A6 to AY6 by index, and arr(lastCellIndex) ends the
        ' paste range. A grid of 5 columns gives A6:F6, and the grid may have at most 50 columns
        ' for the lookup to succeed.
        Dim arr() As String = {"A6", "B6", "C6", "D6", "E6", "F6", "G6", "H6", "I6", "J6", "K6", "L6", "M6", "N6", "O6", "P6", "Q6", "R6", "S6", "T6", "U6", "V6", "W6", "X6", "Y6", "Z6", "AA6", "AB6", "AC6", "AD6", "AE6", "AF6", "AG6", "AH6", "AI6", "AJ6", "AK6", "AL6", "AM6", "AN6", "AO6", "AP6", "AQ6", "AR6", "AS6", "AT6", "AU6", "AV6", "AW6", "AX6", "AY6"}
        Dim lastCellIndex As Integer = DataGridView1.ColumnCount
        Dim filename As String = ""
        ' The file name joins the filters with dashes. For example, TextBox1 "X", TextBox2 empty,
        ' smonth and emonth both "M", syear "Y1", eyear "Y2" and RadioButton1 checked give
        ' "X-M-Y1_Y2-Ex".
        If (TextBox1.Text <> "") Then
            filename = filename & TextBox1.Text & "-"
        End If
        If (TextBox2.Text <> "") Then
            filename = filename & TextBox2.Text & "-"
        End If
        If (emonth.Text <> smonth.Text) Then
            filename = filename & smonth.Text & "_" & emonth.Text & "-"
        Else
            filename = filename & smonth.Text & "-"
        End If
        If (eyear.Text <> syear.Text) Then
            filename = filename & syear.Text & "_" & eyear.Text
        Else
            filename = filename & syear.Text
        End If
        If RadioButton2.Checked Then
            [type] = "Import"
            filename = filename & "-Im"
        End If
        If RadioButton1.Checked Then
            [type] = "Export"
            filename = filename & "-Ex"
        End If
        ' Index 0 of mode and of ComboBox2 adds nothing, so only a later item is appended. Each
        ' selected item in both list boxes is appended after its own dash.
        If mode.SelectedIndex > 0 Then
            filename = filename & "-" & mode.Text
        End If
        If ListBox1.SelectedItems.Count > 0 Then
            For Each Item In ListBox1.SelectedItems
                filename = filename & "-" & Item.ToString
            Next
        End If
        If ListBox2.SelectedItems.Count > 0 Then
            For Each Item In ListBox2.SelectedItems
                filename = filename & "-" & Item.ToString
            Next
        End If
        If ComboBox2.SelectedIndex > 0 Then
            filename = filename & "-" & ComboBox2.Text
        End If
        ' The Excel instance is started before any dialog, so every exit path below must quit and
        ' release it.
        Dim xls As Excel.Application = New Excel.Application
        xls.Visible = False
        Dim sheetname As String = ""
        ' With only TextBox1 set to "X" the sheet name is "X-", trailing dash kept; with both
        ' boxes empty it is "Book1".
        If (TextBox1.Text <> "") Then
            sheetname = sheetname & TextBox1.Text & "-"
        End If
        If (TextBox2.Text <> "") Then
            sheetname = sheetname & TextBox2.Text & "-"
        End If
        If (TextBox1.Text = "" And TextBox2.Text = "") Then
            sheetname = "Book1"
        End If
        ' Yes builds the path from filename in the default folder. No opens the save dialog
        ' prefilled with the previous DefaultExcelPath.
        Dim mbox As DialogResult = MessageBox.Show("Do you want to save the Excel data in default folder", "", MessageBoxButtons.YesNo)
        If mbox = Windows.Forms.DialogResult.Yes Then
            DefaultExcelPath = Application.StartupPath & "\Data In Excel\" & filename & ".xlsx"
        Else
            ' OverwritePrompt is off because an existing file is handled by the File.Exists check
            ' further down.
            SaveFileDialog1.OverwritePrompt = False
            SaveFileDialog1.Title = "Save as Excel Document"
            SaveFileDialog1.InitialDirectory = Application.StartupPath & "\Data In Excel\"
            SaveFileDialog1.FileName = DefaultExcelPath
            SaveFileDialog1.Filter = "Excel files|*.xlsx"
            If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
                DefaultExcelPath = SaveFileDialog1.FileName
            Else
                ' On cancel the path resets to the default folder, nothing is written and the
                ' hidden Excel instance is ended.
                DefaultExcelPath = Application.StartupPath & "\Data In Excel\"
                xls.Quit()
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(xls)
                Exit Sub
            End If
        End If
        Try
            ' Workbooks.Add with a path creates a new unsaved workbook based on Template2.xlsx, so
            ' the template itself is not written to.
            Dim ExcelPath As String = Application.StartupPath & "\Template2.xlsx"
            Dim xlWorkbook As Excel.Workbook = xls.Workbooks.Add(ExcelPath)
            Dim SheetToFill As Excel.Worksheet = xlWorkbook.Worksheets.Item(1)
            ' Excel rejects sheet names longer than 31 characters or with forbidden characters.
            ' The Catch shows the error.
            SheetToFill.Name = sheetname
            Dim range As Excel.Range
            SheetToFill.Activate()
            ' The folder is created here, after the path is chosen, so the default path can be
            ' saved to on first use.
            If (Directory.Exists(Application.StartupPath & "\Data In Excel\") = False) Then
                Directory.CreateDirectory(Application.StartupPath & "\Data In Excel\")
            End If
            ' An existing file at the chosen path triggers a second choice: Yes picks another
            ' location, and No overwrites the existing file.
            If (File.Exists(DefaultExcelPath)) Then
                Dim dbox As DialogResult = MessageBox.Show("File Already Exists in Folder : Data In Excel" + Environment.NewLine + "Do You Want to Save the File in Another Location ?", "Save As Excel File", MessageBoxButtons.YesNo)
                If (dbox = Windows.Forms.DialogResult.Yes) Then
                    SaveFileDialog1.OverwritePrompt = False
                    SaveFileDialog1.Title = "Save as Excel Document"
                    SaveFileDialog1.InitialDirectory = Application.StartupPath & "\Data In Excel\"
                    SaveFileDialog1.FileName = DefaultExcelPath
                    SaveFileDialog1.Filter = "Excel files|*.xlsx"
                    If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
                        ' Deleting the chosen file first lets SaveAs write a fresh file instead of
                        ' meeting an existing one. Both branches then paste and save the same way.
                        If (System.IO.File.Exists(SaveFileDialog1.FileName)) Then
                            System.IO.File.Delete(SaveFileDialog1.FileName)
                            range = SheetToFill.Range("A6", arr(lastCellIndex))
                            SheetToFill.Paste(range)
                            xlWorkbook.SaveAs(SaveFileDialog1.FileName)
                            ' MsgState 1 suppresses the success dialog; otherwise Dialog1 shows
                            ' the message with its link label visible.
                            If (MsgState <> 1) Then
                                Dim savedDialog As Dialog1 = New Dialog1()
                                savedDialog.LinkLabel1.Visible = True
                                savedDialog._message = "File Has Been Saved Successfully" + System.Environment.NewLine + System.Environment.NewLine + "To View Default Excel Folder " + System.Environment.NewLine + " Click on Views Menu, then Excel Data" + System.Environment.NewLine + System.Environment.NewLine + "If The File Has Been Saved in a folder of your Choice :" + System.Environment.NewLine + "You Will Find The Excel File There"
                                savedDialog.ShowDialog()
                            End If
                        Else
                            range = SheetToFill.Range("A6", arr(lastCellIndex))
                            SheetToFill.Paste(range)
                            xlWorkbook.SaveAs(SaveFileDialog1.FileName)
                            If (MsgState <> 1) Then
                                Dim savedDialog As Dialog1 = New Dialog1()
                                savedDialog.LinkLabel1.Visible = True
                                savedDialog._message = "File Has Been Saved Successfully" + System.Environment.NewLine + System.Environment.NewLine + "To View Default Excel Folder " + System.Environment.NewLine + " Click on Views Menu, then Excel Data" + System.Environment.NewLine + System.Environment.NewLine + "If The File Has Been Saved in a folder of your Choice :" + System.Environment.NewLine + "You Will Find The Excel File There"
                                savedDialog.ShowDialog()
                            End If
                        End If
                    End If
                ElseIf (dbox = Windows.Forms.DialogResult.No) Then
                    ' No deletes the existing file and saves at DefaultExcelPath without showing
                    ' the success dialog.
                    System.IO.File.Delete(DefaultExcelPath)
                    range = SheetToFill.Range("A6", arr(lastCellIndex))
                    SheetToFill.Paste(range)
                    xlWorkbook.SaveAs(DefaultExcelPath)
                End If
            Else
                ' Reached only when the earlier check found no file at DefaultExcelPath, so SaveAs
                ' creates it directly.
                If (File.Exists(DefaultExcelPath) = False) Then
                    range = SheetToFill.Range("A6", arr(lastCellIndex))
                    SheetToFill.Paste(range)
                    xlWorkbook.SaveAs(DefaultExcelPath)
                    If (MsgState <> 1) Then
                        Dim savedDialog As Dialog1 = New Dialog1()
                        savedDialog.LinkLabel1.Visible = True
                        savedDialog._message = "File Has Been Saved Successfully" + System.Environment.NewLine + System.Environment.NewLine + "To View Default Excel Folder " + System.Environment.NewLine + " Click on Views Menu, then Excel Data" + System.Environment.NewLine + System.Environment.NewLine + "If The File Has Been Saved in a folder of your Choice :" + System.Environment.NewLine + "You Will Find The Excel File There"
                        savedDialog.ShowDialog()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any COM or IO error, including a rejected sheet name, is only shown, and the Finally
            ' still restores the cursor and ends Excel.
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
            ' Errors from Quit or the release are swallowed so cleanup cannot raise out of
            ' Finally. GC.Collect then runs to free the remaining COM wrappers.
            Try
                xls.Quit()
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(xls)
            Catch oEX As Exception
            End Try
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Removes the export template's empty "Sheet1" from the workbook at path.
    ''' </summary>
    Private Sub DeleteExcelSheet(ByVal path As String)
        Dim xlApp As New Excel.Application
        ' DisplayAlerts is off so Delete runs without Excel's confirmation prompt.
        xlApp.DisplayAlerts = False
        Dim xlBook As Excel.Workbook = xlApp.Workbooks.Open(path)
        ' The workbook must contain a sheet named Sheet1 for this lookup to succeed.
        CType(xlBook.Worksheets("Sheet1"), Excel.Worksheet).Delete()
        xlBook.Save()
        xlBook.Close()
        xlApp.Quit()
        ' The workbook and application COM objects are released through releaseObject after Quit.
        releaseObject(xlBook)
        releaseObject(xlApp)
    End Sub

    ''' <summary>
    ''' Writes one sheet per entry in distinctValues into the workbook at DefaultExcelPath. Each
    ''' sheet holds the [Search] rows whose field matches that entry.
    ''' </summary>
    Public Sub exportToExcel(ByVal field As String)
        ' The distinct values are collected and their connection closed before any export, so each
        ' export below uses a connection of its own.
        Dim distinctValues As New List(Of String)

        Using cn = New System.Data.OleDb.OleDbConnection(searchConstring)
            ' Doubling ] escapes the field name inside the bracketed identifier, so a name a]b
            ' becomes [a]]b].
            Using da = New OleDbDataAdapter("Select distinct [" + Replace(field, "]", "]]") + "] from [Search]", cn)
                Using ds = New DataTable
                    da.Fill(ds)
                    For Each row As DataRow In ds.Rows
                        distinctValues.Add(row(0).ToString)
                    Next
                End Using
            End Using
        End Using

        ' Assigned before the loop so the Dispose at the end has an object even when
        ' distinctValues is empty. In that case no sheet is written, but DeleteExcelSheet still
        ' runs.
        searchData = New OleDbConnection(searchConstring)

        Dim i As Integer
        Dim failed As Boolean = False
        For i = 0 To distinctValues.Count - 1

            Try
                searchData = New OleDbConnection(searchConstring)
                ' The Excel 12.0 XML target makes the provider create a worksheet named after the
                ' value in the workbook at DefaultExcelPath. query supplies the column list, and
                ' HDR=Yes puts the column names in the first row.
                command1 = New OleDbCommand("SELECT " + query + " INTO [Excel 12.0 XML;DATABASE=" + DefaultExcelPath + ";HDR=Yes;].[" + distinctValues(i) + "] from [Search] where [" + Replace(field, "]", "]]") + "] like ?", searchData)
                ' The match is the whole value, so each sheet holds that value's rows only.
                command1.Parameters.AddWithValue("?", distinctValues(i))

                ' The connection is opened only for the single ExecuteNonQuery and is closed
                ' straight after it.
                searchData.Open()
                command1.ExecuteNonQuery()
                searchData.Close()
            Catch ex As Exception
                ' On failure the error is shown, the connection is closed and disposed, and the
                ' loop goes on with the next value.
                MessageBox.Show(ex.Message)
                failed = True
                ' State is compared as text, and only an open connection is closed before
                ' disposal.
                If searchData.State.ToString() = "Open" Then
                    searchData.Close()
                End If
                searchData.Dispose()
                command1.Dispose()
                GC.Collect()
            End Try

        Next
        ' Runs after every value has been tried; success is shown only if none failed.
        DeleteExcelSheet(DefaultExcelPath)
        ' Success is shown only when MsgState is not 1 and no value failed.
        If (MsgState <> 1) And Not failed Then
            Dim savedDialog As Dialog1 = New Dialog1()
            savedDialog.LinkLabel1.Visible = True
            savedDialog._message = "File Has Been Saved Successfully" + System.Environment.NewLine + System.Environment.NewLine + "To View Default Excel Folder " + System.Environment.NewLine + " Click on Views Menu, then Excel Data" + System.Environment.NewLine + System.Environment.NewLine + "If The File Has Been Saved in a folder of your Choice :" + System.Environment.NewLine + "You Will Find The Excel File There"
            savedDialog.ShowDialog()
        End If

        ' ExportClick is cleared, and the last connection and command are released.
        ExportClick = False
        searchData.Dispose()
        command1.Dispose()
        GC.Collect()
    End Sub
End Class
