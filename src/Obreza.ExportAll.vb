' Exports the searched data to an .xlsx workbook and handles a few small UI events: port captions,
' currency choice, the summary panel toggle and browser cursors. The export builds a file name
' from the current filters and picks a path, either the default folder or a save dialog. It copies
' the template file dll\excel.dll to that path, then fills the workbook with OleDb SELECT ... INTO
' queries against the [Search] table. The column list for those queries is Globals.query, which
' ComboBox2_SelectedIndexChanged builds from the chosen currency. The shared Globals.searchData
' and Globals.command1 hold the connection and command, and the export's error and cleanup paths
' close and dispose them.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export: name building, path choice, template copy, then one write path chosen
    ''' by the checked view menu item, and finally the elapsed-time report in the status bar.
    ''' </summary>
    Private Sub ExportAllDataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportAllDataToolStripMenuItem.Click
        If DataGridView1.Rows.Count <= 0 Then
            MessageBox.Show("No Data Available :" & System.Environment.NewLine & " Export to Excel File Not Possible" & System.Environment.NewLine & "Please [Search] a data before exporting to Excel File", "No Data to Export", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' Kept until the outer Finally, which reports the elapsed seconds even when the export
        ' fails.
        Dim exportStart As DateTime = Date.Now

        Dim excelFolder As String

        excelFolder = System.Windows.Forms.Application.StartupPath + "\Data in Excel\"

        ' Both the default workbook path and the save dialog's initial directory point into this
        ' folder, so it has to exist first.
        If Not Directory.Exists(excelFolder) Then
            Directory.CreateDirectory(Application.StartupPath + "\Data In Excel\")
        End If

        ToolStripStatusLabel1.Text = "Exporting to Excel"
        ToolStripStatusLabel4.Text = ""
        Cursor = Cursors.WaitCursor
        ' The name is reset on every export so earlier parts don't pile up; VB string "+" treats
        ' Nothing as empty. Example: TextBox1 "0901", TextBox2 empty, months January to March,
        ' years both 2020, Import checked, no mode, list or currency choice gives
        ' "0901-January_March-2020-Im".
        Globals.ExcelSheetName = Nothing

        If TextBox1.Text <> "" Then
            Globals.ExcelSheetName = Globals.ExcelSheetName + TextBox1.Text + "-"
        End If

        If TextBox2.Text <> "" Then
            Globals.ExcelSheetName = Globals.ExcelSheetName + TextBox2.Text + "-"
        End If

        ' The month part and the year part are always added; a single month or year is written
        ' alone, and a range is joined with an underscore.
        If emonth.Text <> smonth.Text Then
            Globals.ExcelSheetName = Globals.ExcelSheetName + smonth.Text + "_" + emonth.Text + "-"
        Else
            Globals.ExcelSheetName = Globals.ExcelSheetName + smonth.Text + "-"
        End If

        If eyear.Text <> syear.Text Then
            Globals.ExcelSheetName = Globals.ExcelSheetName + syear.Text + "_" + eyear.Text
        Else
            Globals.ExcelSheetName = Globals.ExcelSheetName + syear.Text
        End If

        ' If neither radio button is checked, Globals.type keeps its previous value and no type
        ' suffix is added.
        If RadioButton2.Checked = True Then
            Globals.type = "Import"
            Globals.ExcelSheetName = Globals.ExcelSheetName + "-Im"
        End If

        If RadioButton1.Checked = True Then
            Globals.type = "Export"
            Globals.ExcelSheetName = Globals.ExcelSheetName + "-Ex"
        End If

        ' Index 0 counts as no selection for the mode and currency combos, so it adds nothing to
        ' the name.
        If mode.SelectedIndex > 0 Then
            Globals.ExcelSheetName = Globals.ExcelSheetName + "-" + mode.Text
        End If

        ' Every selected entry is appended with its own dash, in the order the SelectedItems
        ' collection returns them.
        If ListBox1.SelectedItems.Count > 0 Then

            For Each oListItem As Object In ListBox1.SelectedItems
                Globals.ExcelSheetName = Globals.ExcelSheetName + "-" + oListItem.ToString
            Next
        End If

        If ListBox2.SelectedItems.Count > 0 Then

            For Each oListItem As Object In ListBox2.SelectedItems
                Globals.ExcelSheetName = Globals.ExcelSheetName + "-" + oListItem.ToString
            Next
        End If

        If ComboBox2.SelectedIndex > 0 Then
            Globals.ExcelSheetName = Globals.ExcelSheetName + "-" + ComboBox2.Text
        End If

        Dim saveToDefault As DialogResult

        saveToDefault = MessageBox.Show("Do you want to save the Excel data in default folder", "", MessageBoxButtons.YesNo)

        If saveToDefault = DialogResult.Yes Then

            Globals.DefaultExcelPath = System.Windows.Forms.Application.StartupPath + "\Data In Excel\" + Globals.ExcelSheetName + ".xlsx"

        Else
            ' With the prompt off, the dialog never asks about an existing file; whether one gets
            ' replaced is decided by the copy step below.
            SaveFileDialog1.OverwritePrompt = False
            SaveFileDialog1.Title = "Save as Excel Document"
            SaveFileDialog1.InitialDirectory = System.Windows.Forms.Application.StartupPath + "\Data In Excel\"
            ' The dialog starts from the path kept in Globals.DefaultExcelPath from the previous
            ' export.
            SaveFileDialog1.FileName = Globals.DefaultExcelPath
            SaveFileDialog1.Filter = "Excel files|*.xlsx"

            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Globals.DefaultExcelPath = SaveFileDialog1.FileName
            Else
                ' On cancel, the default-folder path is restored and the cursor and status are
                ' reset, and the method leaves before anything is written.
                Globals.DefaultExcelPath = System.Windows.Forms.Application.StartupPath + "\Data In Excel\" + Globals.ExcelSheetName + ".xlsx"
                Cursor = Cursors.Arrow
                ToolStripStatusLabel1.Text = ""

                Exit Sub
            End If

        End If

        Try

            Dim FI As FileInfo = New FileInfo(System.Windows.Forms.Application.StartupPath + "\dll\excel.dll")


            ' StartsWith here is case-sensitive, so a dialog path spelled "data in excel" takes
            ' the other branch. In the default folder an existing file is overwritten; elsewhere
            ' CopyFile is called without overwrite, so an existing file raises an IOException.
            If Globals.DefaultExcelPath.StartsWith(System.Windows.Forms.Application.StartupPath + "\Data In Excel\") Then
                ' The template goes to the workbook path itself, whatever name was chosen.
                FI.CopyTo(Globals.DefaultExcelPath, True)
            Else
                My.Computer.FileSystem.CopyFile(System.Windows.Forms.Application.StartupPath + "\dll\excel.dll", Globals.DefaultExcelPath)

            End If

        Catch ex As IOException
            ' Only IOException is handled here, for example the existing-file case above, and the
            ' export stops without writing data.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        Try

            If DataGridView1.Rows.Count <> 0 Then

                ' The first checked view item in this order decides the layout; Year, Month, Port
                ' and Country are handed to exportToExcel with the matching column name.
                If YearWiseViewToolStripMenuItem.Checked = True Then
                    exportToExcel("Year")

                ElseIf MonthlyViewToolStripMenuItem.Checked = True Then
                    exportToExcel("Month")

                ElseIf QuarterlyViewToolStripMenuItem1.Checked = True Then
                    ' Convert.ToInt32 throws on non-numeric year text; this happens outside the
                    ' inner Try, so the outer Catch shows the message.
                    Dim fromyear As Integer = Convert.ToInt32(syear.Text)

                    Dim toyear As Integer = Convert.ToInt32(eyear.Text)

                    Try

                        ' Gives Globals.searchData a connection for this export before the loop,
                        ' so the Catch below can inspect it even if the loop never runs.
                        Globals.searchData = New OleDbConnection(Globals.searchConstring)

                        ' Four sheets are written per year. For 2019 to 2020 that is eight sheets,
                        ' "Jan~Mar,2019" through "Oct~Dec,2020". If the end year is before the
                        ' start year, nothing is written, but the cleanup call and the success
                        ' dialog still run.
                        For i As Integer = fromyear To toyear

                            Globals.searchData = New OleDbConnection(Globals.searchConstring)

                            ' SELECT INTO an [Excel 12.0 XML;DATABASE=...] target creates a sheet
                            ' with this name in the workbook, and HDR=Yes writes the column
                            ' aliases as the header row. The month filters are prefix LIKE
                            ' matches, and [Year] like '2019%' matches any year text that starts
                            ' with 2019.
                            Globals.command1 = New OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + Globals.DefaultExcelPath + ";HDR=Yes;].[Jan~Mar," + i.ToString + "] from [Search] " + "where ([Month] like 'January%' or [Month] like 'February%' or [Month] like 'March%') and [Year] like '" + i.ToString + "%'", Globals.searchData)

                            ' Each quarter query opens and closes the connection by itself, so a
                            ' failure leaves at most the current one open for the Catch to close.
                            Globals.searchData.Open()
                            Globals.command1.ExecuteNonQuery()
                            Globals.searchData.Close()

                            Globals.command1 = New OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + Globals.DefaultExcelPath + ";HDR=Yes;].[Apr~Jun," + i.ToString + "] from [Search] " + "where ([Month] like 'April%' or [Month] like 'May%' or [Month] like 'June%') and [Year] like '" + i.ToString + "%'", Globals.searchData)

                            Globals.searchData.Open()
                            Globals.command1.ExecuteNonQuery()
                            Globals.searchData.Close()

                            Globals.command1 = New OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + Globals.DefaultExcelPath + ";HDR=Yes;].[Jul~Sep," + i.ToString + "] from [Search] " + "where ([Month] like 'July%' or [Month] like 'August%' or [Month] like 'September%') and [Year] like '" + i.ToString + "%'", Globals.searchData)

                            Globals.searchData.Open()
                            Globals.command1.ExecuteNonQuery()
                            Globals.searchData.Close()

                            Globals.command1 = New OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + Globals.DefaultExcelPath + ";HDR=Yes;].[Oct~Dec," + i.ToString + "] from [Search] " + "where ([Month] like 'October%' or [Month] like 'November%' or [Month] like 'December%') and [Year] like '" + i.ToString + "%'", Globals.searchData)

                            Globals.searchData.Open()
                            Globals.command1.ExecuteNonQuery()
                            Globals.searchData.Close()
                        Next

                        ' Called once, after every quarter sheet has been written, with the
                        ' workbook path.
                        DeleteExcelSheet(Globals.DefaultExcelPath)

                        ' The success dialog is skipped only when Globals.MsgState is 1.
                        If Globals.MsgState <> 1 Then
                            Dim dialog As New Dialog1

                            dialog.LinkLabel1.Visible = True
                            dialog._message = "File Has Been Saved Successfully" & System.Environment.NewLine & System.Environment.NewLine & "To View Default Excel Folder " & System.Environment.NewLine & " Click on Views Menu, then Excel Data" & System.Environment.NewLine & System.Environment.NewLine & "If The File Has Been Saved in a folder of your Choice :" & System.Environment.NewLine & "You Will Find The Excel File There"

                            dialog.ShowDialog()

                        End If

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        ' The state is compared by its enum name, "Open".
                        If Globals.searchData.State.ToString = "Open" Then
                            Globals.searchData.Close()
                        End If
                        Globals.searchData.Dispose()
                        Globals.command1.Dispose()

                        GC.Collect()

                    End Try

                ElseIf PortWiseViewToolStripMenuItem1.Checked = True Then
                    ' The port and country views are written by exportToExcel rather than inline
                    ' queries.
                    exportToExcel("Port")

                ElseIf CountryWiseViewToolStripMenuItem1.Checked = True Then
                    exportToExcel("CountName")

                Else

                    ' The default view writes every [Search] row to a single sheet named "Data
                    ' Sheet".
                    Try

                        Globals.searchData = New OleDbConnection(Globals.searchConstring)

                        Globals.command1 = New OleDbCommand("SELECT " + Globals.query + " INTO [Excel 12.0 XML;DATABASE=" + Globals.DefaultExcelPath + ";HDR=Yes;].[Data Sheet] from [Search]", Globals.searchData)

                        Globals.searchData.Open()
                        Globals.command1.ExecuteNonQuery()
                        Globals.searchData.Close()

                        If Globals.MsgState <> 1 Then
                            Dim dialog As New Dialog1

                            dialog.LinkLabel1.Visible = True
                            dialog._message = "File Has Been Saved Successfully" & System.Environment.NewLine & System.Environment.NewLine & "To View Default Excel Folder " & System.Environment.NewLine & " Click on Views Menu, then Excel Data" & System.Environment.NewLine & System.Environment.NewLine & "If The File Has Been Saved in a folder of your Choice :" & System.Environment.NewLine & "You Will Find The Excel File There"

                            dialog.ShowDialog()

                        End If

                    Catch ex As Exception
                        ' Unlike the quarterly branch, this one shows a generic retry dialog
                        ' instead of the exception text.
                        If Globals.searchData.State.ToString = "Open" Then
                            Globals.searchData.Close()
                        End If
                        Globals.searchData.Dispose()
                        Globals.command1.Dispose()

                        GC.Collect()

                        Dim dialog As New Dialog1

                        dialog.CheckBox1.Visible = False
                        dialog.LinkLabel1.Visible = False
                        dialog.Text = "Unknown Error Occurred"
                        dialog._message = "Your Data Cannot be Saved, Kindly Retry." & Environment.NewLine & "If problem persists then restart the application"
                        dialog.ShowDialog()

                    Finally

                        ' Runs whether the query succeeded or failed, so DeleteExcelSheet always
                        ' sees the workbook path after this branch.
                        DeleteExcelSheet(Globals.DefaultExcelPath)

                    End Try

                End If
                ' Runs after every view branch, including after an inner Catch handled an error,
                ' since those catches don't rethrow.
                AddExcelReport()

            Else
                MessageBox.Show("No Data Available :" & System.Environment.NewLine & " Export to Excel File Not Possible" & System.Environment.NewLine & "Please [Search] a data before exporting to Excel File", "No Data to Export", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            ' Catches failures from any view branch not already handled inside it, including the
            ' year conversion above.
            MessageBox.Show(ex.Message)
            If Globals.searchData.State.ToString = "Open" Then
                Globals.searchData.Close()
            End If
            Globals.searchData.Dispose()
            Globals.command1.Dispose()

            GC.Collect()

        Finally

            Cursor = Cursors.Arrow

            Dim exportEnd As DateTime = Date.Now

            ' DateDiff with seconds counts second boundaries crossed. For example, 10:00:05.9 to
            ' 10:00:06.1 gives 1.
            Dim exportTotal As Long = DateDiff(DateInterval.Second, exportStart, exportEnd)

            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel4.Text = "Total Exporting Time : " + Globals.Sec2Min(CInt(exportTotal))

            ' These shared objects are disposed in every case, whichever branch ran.
            Globals.searchData.Dispose()
            Globals.command1.Dispose()

            GC.Collect()

        End Try

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button losing the check as well as the one gaining it; the
    ''' Checked test means only the newly selected country sets the port caption. The handlers below
    ''' follow the same pattern.
    ''' </summary>
    Private Sub rbIndia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbIndia.CheckedChanged
        If rbIndia.Checked = True Then
            Label10.Text = "Indian Port"

        End If
    End Sub

    Private Sub rbUSA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUSA.CheckedChanged
        If rbUSA.Checked = True Then
            Label10.Text = "Port of USA"

        End If
    End Sub

    Private Sub rbChile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbChile.CheckedChanged
        If rbChile.Checked = True Then
            Label10.Text = "Port of Chile"

        End If
    End Sub

    Private Sub rbPeru_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPeru.CheckedChanged
        If rbPeru.Checked = True Then
            Label10.Text = "Port of Peru"

        End If
    End Sub

    Private Sub rbColombia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColombia.CheckedChanged
        If rbColombia.Checked = True Then
            Label10.Text = "Port of Colombia"

        End If
    End Sub

    Private Sub rbEquador_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEquador.CheckedChanged
        If rbEquador.Checked = True Then
            Label10.Text = "Port of Equador"

        End If
    End Sub

    Private Sub rbArgentina_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbArgentina.CheckedChanged
        If rbArgentina.Checked = True Then
            Label10.Text = "Port of Argentina"

        End If
    End Sub

    Private Sub rbPakistan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPakistan.CheckedChanged
        If rbPakistan.Checked = True Then
            Label10.Text = "Port of Pakistan"

        End If
    End Sub

    Private Sub rbSriLanka_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSriLanka.CheckedChanged
        If rbSriLanka.Checked = True Then
            Label10.Text = "Port of Sri Lanka"

        End If
    End Sub

    Private Sub rbVietnam_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVietnam.CheckedChanged
        If rbVietnam.Checked = True Then
            Label10.Text = "Port of Vietnam"

        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Ends the whole application, not just this form.
        Application.Exit()
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        ' The starting cursor shows while a page loads; Navigated restores the default.
        Cursor = Cursors.AppStarting
    End Sub

    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Maps the currency combo index to a code in Globals._currencyval and rebuilds Globals.query,
    ''' the column list the export's SELECT INTO statements use.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        ' Index 0 (or -1 with no selection) builds the base column list and leaves
        ' Globals._currencyval at its previous value.
        If ComboBox2.SelectedIndex > 0 Then

            ' Indexes 1 to 19 each map to one code; any higher index leaves the previous code in
            ' place.
            If ComboBox2.SelectedIndex = 1 Then
                Globals._currencyval = "AUSD"
            ElseIf ComboBox2.SelectedIndex = 2 Then
                Globals._currencyval = "BAHAR"
            ElseIf ComboBox2.SelectedIndex = 3 Then
                Globals._currencyval = "CAND"
            ElseIf ComboBox2.SelectedIndex = 4 Then
                Globals._currencyval = "DANKRO"
            ElseIf ComboBox2.SelectedIndex = 5 Then
                Globals._currencyval = "EURO"
            ElseIf ComboBox2.SelectedIndex = 6 Then
                Globals._currencyval = "HKD"
            ElseIf ComboBox2.SelectedIndex = 7 Then
                Globals._currencyval = "NORKRO"
            ElseIf ComboBox2.SelectedIndex = 8 Then
                Globals._currencyval = "BRPOUND"
            ElseIf ComboBox2.SelectedIndex = 9 Then
                Globals._currencyval = "SWEKRO"
            ElseIf ComboBox2.SelectedIndex = 10 Then
                Globals._currencyval = "SWIFRA"
            ElseIf ComboBox2.SelectedIndex = 11 Then
                Globals._currencyval = "SINGD"
            ElseIf ComboBox2.SelectedIndex = 12 Then
                Globals._currencyval = "USD"
            ElseIf ComboBox2.SelectedIndex = 13 Then
                Globals._currencyval = "JAPYEN"
            ElseIf ComboBox2.SelectedIndex = 14 Then
                Globals._currencyval = "KENS"
            ElseIf ComboBox2.SelectedIndex = 15 Then
                Globals._currencyval = "KUWD"
            ElseIf ComboBox2.SelectedIndex = 16 Then
                Globals._currencyval = "NEWD"
            ElseIf ComboBox2.SelectedIndex = 17 Then
                Globals._currencyval = "SARAND"
            ElseIf ComboBox2.SelectedIndex = 18 Then
                Globals._currencyval = "SARIYAL"
            ElseIf ComboBox2.SelectedIndex = 19 Then
                Globals._currencyval = "UAED"
            End If

            ' USD and EURO already have their own value and rate columns, so they use the base
            ' list with no computed columns.
            If Globals._currencyval = "USD" Or Globals._currencyval = "EURO" Then
                ' Globals.type is read at this moment: "Import" yields the alias "Imported Product
                ' Description". The export handler sets the type later but does not rebuild this
                ' string, so the alias follows the type in effect when the currency was chosen.
                Globals.query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" + Globals.type + "ed Product Description], [Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], [Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], [Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], [Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], [Total Duty], [Total Value with Duty], [Rate with Duty]"

            Else
                ' Adds value and rate columns in the chosen currency by dividing the INR figure by
                ' the row's [Currency] column, rounded to two decimals. For example, Value(INR)
                ' 8000 with Currency 80 gives 100; the column is named after ComboBox2's text.
                Globals.query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" + Globals.type + "ed Product Description], [Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], [Value(€Euro)] as [Value in Euro], Round([Value(INR)]/[Currency],2) as [Value in " + ComboBox2.Text + "], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], [Rate(€Euro)] as [Rate in Euro], Round([Rate(INR)]/[Currency],2) as [Rate in " + ComboBox2.Text + "], [FPort] as [Foreign Port], [CountName] as [Foreign Country], [Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty],[Total Duty],[Total Value With Duty],[Rate With Duty]"

            End If
        Else
            Globals.query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" + Globals.type + "ed Product Description], [Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], [Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], [Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], [Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], [Total Duty], [Total Value with Duty], [Rate with Duty]"

        End If

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' Any nonzero _summaryShown counts as shown. Each click flips the summary panel and stores
        ' 0 or 1 to match.
        If _summaryShown <> 0 Then

            DataGridView1.Visible = False

            SplitContainer2.Panel1Collapsed = True

            DataGridView1.Visible = True
            _summaryShown = 0
        Else

            ' The grid is hidden while the split panel changes size and shown again afterwards.
            DataGridView1.Visible = False

            SplitContainer2.Panel1Collapsed = False

            DataGridView1.Visible = True
            _summaryShown = 1
        End If


    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Opens the options form modally, so this form waits until it closes.
        Dim options As New frmOptions
        options.ShowDialog()
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        ' Reuses Button5's click handler, passing on the same sender and event arguments.
        Button5_Click(sender, e)
    End Sub

End Class
