''' <summary>
''' Drives the main form's Excel exports and its reports window from start to finish, then reads the
''' resulting workbooks with ClosedXML and the [ExcelReport] table through Db. Most tests first call
''' Search, which runs the shared search for code 61091000 with the year view left unchecked and
''' then deletes any earlier export workbook. Each action runs inside UI.Run, after the answers for
''' its prompts are passed to UI.Answer. Shown is cleared before any step whose messages are
''' checked. Sheets turns a workbook into "name=countries" strings, so a whole export can be
''' compared with one Assert.Equal.
''' </summary>
Public Class ExcelTests
    Private ReadOnly Folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data In Excel")
    ''' <summary>
    ''' The file name the exports of this search write; the [ExcelReport] checks expect "Export - "
    ''' followed by this same name.
    ''' </summary>
    Private ReadOnly Book As String = Path.Combine(Folder, "61091000-December-2021-Ex.xlsx")

    ''' <summary>Searches the two exports of code 61091000 (United States, Japan) with no view checked.</summary>
    Private Sub Search()
        HistoryTests.Search(Sub()
                                ' Each click toggles the year view, so clicking again only when it
                                ' is checked leaves it unchecked whatever its state was. For
                                ' example, starting unchecked, the first click checks it and the
                                ' second clears it.
                                Main.YearWiseViewToolStripMenuItem.PerformClick()
                                If Main.YearWiseViewToolStripMenuItem.Checked Then Main.YearWiseViewToolStripMenuItem.PerformClick()
                                Main.TextBox1.Text = "61091000"
                            End Sub)
        ' File.Delete does nothing for a missing file but throws for a missing folder, so the
        ' folder must exist before the workbook is deleted.
        Directory.CreateDirectory(Folder)
        ' With the earlier workbook gone, the first export of every test finds no existing file to
        ' ask about.
        File.Delete(Book)
    End Sub

    ''' <summary>Each sheet of the workbook as "name=" and the Foreign Country of its rows.</summary>
    Private Function Sheets() As String()
        Using wb As New ClosedXML.Excel.XLWorkbook(Book)
            Return wb.Worksheets.Select(Function(ws)
                                            ' The header is taken from row 1; a sheet without a
                                            ' "Foreign Country" header makes First throw, which
                                            ' fails the calling test.
                                            Dim col = ws.Row(1).CellsUsed().First(Function(c) c.GetString() = "Foreign Country").Address.ColumnNumber
                                            ' Skip(1) drops the header row, so a sheet with no
                                            ' data rows comes out as "name=", as the quarterly
                                            ' expectations show.
                                            Return ws.Name & "=" & String.Join(";", ws.RowsUsed().Skip(1).Select(Function(r) r.Cell(col).GetString()))
                                        End Function).ToArray
        End Using
    End Function

    ''' <summary>Job 12: the selected cells go into a copy of Template2.xlsx from row 6; a second export asks before overwriting.</summary>
    <Fact>
    Public Sub SelectedCellsArePastedIntoTheTemplateFromRowSix()
        Search()
        UI.Answer("Yes", "Yes")
        UI.Run(Sub()
                   Main.DataGridView1.SelectAll()
                   Main.Button2.PerformClick()
               End Sub)
        Using wb As New ClosedXML.Excel.XLWorkbook(Book)
            Dim ws = Assert.Single(wb.Worksheets)
            Assert.Equal("61091000-", ws.Name)
            ' Both grid rows land on rows 6 and 7, United States first. No other row of the copy
            ' is used, so nothing lands above row 6.
            Assert.Equal({6, 7}, ws.RowsUsed().Select(Function(r) r.RowNumber()))
            Assert.Contains("United States", ws.Row(6).CellsUsed().Select(Function(c) c.GetString()))
            Assert.Contains("Japan", ws.Row(7).CellsUsed().Select(Function(c) c.GetString()))
        End Using

        Shown.Clear()
        UI.Answer("Yes", "No")
        UI.Run(Sub()
                   Main.DataGridView1.ClearSelection()
                   ' Only the second grid row (Japan) is selected, and the export goes through the
                   ' menu item instead of the button.
                   Main.DataGridView1.Rows(1).Selected = True
                   Main.ExportSelectedItemToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Contains(Shown, Function(s) s.Contains("File Already Exists"))
        Using wb As New ClosedXML.Excel.XLWorkbook(Book)
            Dim ws = Assert.Single(wb.Worksheets)
            ' Japan alone now sits on row 6, so the second export replaced the earlier file
            ' instead of adding to it.
            Assert.Equal(6, ws.RowsUsed().Single().RowNumber())
            Assert.Contains("Japan", ws.Row(6).CellsUsed().Select(Function(c) c.GetString()))
        End Using
    End Sub

    ''' <summary>Selected cells under a product whose sheet name Excel refuses (over 31 characters): the error is shown.</summary>
    <Fact>
    Public Sub SelectedCellsWithATooLongSheetNameShowWhy()
        Search()
        Shown.Clear()
        UI.Answer("Yes", "Yes")
        UI.Run(Sub()
                   ' With no description the sheet is "61091000-", 9 characters; adding this
                   ' 27-character text would make 36, over the 31 allowed.
                   Main.TextBox2.Text = "T-shirts of cotton, knitted"
                   Main.DataGridView1.SelectAll()
                   Main.Button2.PerformClick()
               End Sub)
        Assert.Contains(Shown, Function(s) s.Contains("31 characters"))
    End Sub

    ''' <summary>Job 13: export-all writes one sheet per value of the checked view (or "Data Sheet"), each with
    ''' exactly its rows, the template's Sheet1 removed, and records each workbook in [ExcelReport].</summary>
    <Fact>
    Public Sub ExportAllWritesOneSheetPerValueOfTheCheckedView()
        Search()
        ' The row count is taken before the exports, so the later check looks at the rows added
        ' here, whatever earlier tests wrote.
        Dim reports = Db("imsDB.accdb", "select * from [ExcelReport]").Rows.Count
        Dim views As New List(Of Tuple(Of ToolStripMenuItem, String()))
        UI.Run(Sub()
                   ' Nothing means no view is clicked; the export then writes a single "Data
                   ' Sheet".
                   views.Add(Tuple.Create(CType(Nothing, ToolStripMenuItem), {"Data Sheet=United States;Japan"}))
                   views.Add(Tuple.Create(Main.YearWiseViewToolStripMenuItem, {"2021=United States;Japan"}))
                   ' The expected sheet names keep their trailing space (also in the two combined
                   ' views below), so they must match exactly.
                   views.Add(Tuple.Create(Main.MonthlyViewToolStripMenuItem, {"December-2021 =United States;Japan"}))
                   ' The quarterly view gives all four quarters of the year; the data is December
                   ' only, so three of those sheets have no rows.
                   views.Add(Tuple.Create(Main.QuarterlyViewToolStripMenuItem1, {"Jan~Mar,2021=", "Apr~Jun,2021=", "Jul~Sep,2021=", "Oct~Dec,2021=United States;Japan"}))
                   views.Add(Tuple.Create(Main.PortWiseViewToolStripMenuItem1, {"Nhava Sheva Sea=United States", "Delhi Air=Japan"}))
                   views.Add(Tuple.Create(Main.CountryWiseViewToolStripMenuItem1, {"United States=United States", "Japan=Japan"}))
                   views.Add(Tuple.Create(Main.CountryVsPortToolStripMenuItem, {"United States-Nhava Sheva Sea =United States", "Japan-Delhi Air =Japan"}))
                   views.Add(Tuple.Create(Main.PortWithCountryToolStripMenuItem, {"Nhava Sheva Sea-United States =United States", "Delhi Air-Japan =Japan"}))
               End Sub)
        For Each v In views
            UI.Answer("No", "Yes")
            UI.Run(Sub()
                       If v.Item1 IsNot Nothing Then v.Item1.PerformClick()
                       Main.Button2.PerformClick()
                   End Sub)
            ' Both sides are sorted, so the order in which the sheets are written does not matter.
            Assert.Equal(v.Item2.OrderBy(Function(x) x), Sheets().OrderBy(Function(x) x))
        Next
        ' The last view clicked stays checked; one more click toggles it off again.
        UI.Run(Sub() views.Last.Item1.PerformClick())
        Dim rows = Db("imsDB.accdb", "select * from [ExcelReport] order by [ID]").Rows
        ' Each of the 8 exports adds one report row, so the count must grow by exactly
        ' views.Count.
        Assert.Equal(reports + views.Count, rows.Count)
        Assert.Equal("Export - 61091000-December-2021-Ex.xlsx", rows(rows.Count - 1)("FileName"))
        ' The stored path is turned from backslashes to slashes so it can equal Book, which
        ' Path.Combine built with slashes here.
        Assert.Equal(Book, CStr(rows(rows.Count - 1)("Path")).Replace("\", "/"))
    End Sub

    ''' <summary>Country and country-vs-port export-all: a sheet holds its own value's rows only (Sudan, not South
    ''' Sudan); a sheet that cannot be written (a name over 31 characters) shows its error, and no success.</summary>
    <Fact>
    Public Sub ExportAllSheetsHoldTheirValueOnlyAndShowFailures()
        Search()
        Dim tempEI = Path.Combine(Path.GetTempPath(), "tempEI.accdb")
        ' Japan becomes South Sudan on the same port as the other row, so a sheet for Sudan would
        ' pick up South Sudan too if names were matched by containment.
        Db(tempEI, "update [Search] set [CountName] = 'South Sudan', [Port] = 'Nhava Sheva Sea' where [CountName] = 'Japan'")
        Db(tempEI, "update [Search] set [CountName] = 'Sudan' where [CountName] = 'United States'")
        Dim export = Sub(view As Func(Of ToolStripMenuItem), expected As String())
                         Shown.Clear()
                         UI.Answer("No", "Yes")
                         Try
                             UI.Run(Sub()
                                        ' MsgState 0 lets the saved message appear; the Finally
                                        ' block puts 1 back even when the run throws.
                                        Globals.MsgState = 0
                                        view().PerformClick()
                                        Main.Button2.PerformClick()
                                        ' Clicking the view again toggles it off, so the next
                                        ' export starts from no view.
                                        view().PerformClick()
                                    End Sub)
                         Finally
                             Globals.MsgState = 1
                         End Try
                         Assert.Equal(expected.OrderBy(Function(x) x), Sheets().OrderBy(Function(x) x))
                     End Sub
        export(Function() Main.CountryWiseViewToolStripMenuItem1, {"Sudan=Sudan", "South Sudan=South Sudan"})
        export(Function() Main.CountryVsPortToolStripMenuItem, {"Sudan-Nhava Sheva Sea =Sudan", "South Sudan-Nhava Sheva Sea =South Sudan"})
        Assert.Contains(Shown, Function(s) s.Contains("File Has Been Saved Successfully"))
        ' "Saint Vincent and the Grenadines" has 32 characters, one over the limit. Its
        ' country-vs-port name is longer still, so that sheet fails in both views while South
        ' Sudan's sheet is still written.
        Db(tempEI, "update [Search] set [CountName] = 'Saint Vincent and the Grenadines' where [CountName] = 'Sudan'")
        For Each v In {({"South Sudan=South Sudan"}, CType(Function() Main.CountryWiseViewToolStripMenuItem1, Func(Of ToolStripMenuItem))),
                       ({"South Sudan-Nhava Sheva Sea =South Sudan"}, Function() Main.CountryVsPortToolStripMenuItem)}
            export(v.Item2, v.Item1)
            Assert.Contains(Shown, Function(s) s.Contains("31 characters"))
            Assert.DoesNotContain(Shown, Function(s) s.Contains("File Has Been Saved Successfully"))
        Next
    End Sub

    ''' <summary>The menu's export-all splits the month view by month name alone, and shows the saved
    ''' message when msgState is not 1.</summary>
    <Fact>
    Public Sub ExportAllMenuSplitsMonthsAndShowsTheSavedMessage()
        Search()
        Shown.Clear()
        UI.Answer("Yes")
        Try
            UI.Run(Sub()
                       Globals.MsgState = 0
                       Main.MonthlyViewToolStripMenuItem.PerformClick()
                       Main.ExportAllDataToolStripMenuItem.PerformClick()
                       Main.MonthlyViewToolStripMenuItem.PerformClick()
                   End Sub)
        Finally
            Globals.MsgState = 1
        End Try
        ' The menu names the month sheet "December" alone, where the button gives "December-2021
        ' ".
        Assert.Equal({"December=United States;Japan"}, Sheets())
        Assert.Contains(Shown, Function(s) s.Contains("File Has Been Saved Successfully"))
    End Sub

    ''' <summary>Export-all to a chosen path that exists, from the button and the menu, shows why and writes nothing.</summary>
    <Fact>
    Public Sub ExportAllToAnExistingChosenPathShowsWhyAndWritesNothing()
        Search()
        Dim chosen = Path.Combine(Path.GetTempPath(), "talrizo-chosen.xlsx")
        ' An empty file, so a length still 0 afterwards proves that nothing was written over it.
        File.WriteAllText(chosen, "")
        Try
            ExportAllThroughDialog(chosen, Sub()
                                               Assert.Contains(Shown, Function(s) s.Contains("already exists"))
                                               Assert.Equal(0L, New FileInfo(chosen).Length)
                                           End Sub)
        Finally
            File.Delete(chosen)
        End Try
    End Sub

    ''' <summary>Export-all from the button and from the menu, each choosing path in the save dialog, then check.</summary>
    Private Sub ExportAllThroughDialog(chosen As String, check As Action)
        ' Each way of exporting is paired with the answers given before its save dialog: two for
        ' the button and one for the menu.
        For Each export In {({"No", "No"}, CType(Sub() Main.Button2.PerformClick(), Action)), ({"No"}, Sub() Main.ExportAllDataToolStripMenuItem.PerformClick())}
            Shown.Clear()
            UI.Answer(export.Item1)
            UI.Answer(Sub(f)
                          ' The dialog's file-name box is found as its editable (DropDown) combo
                          ' box, and the Save button by its text.
                          f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = chosen
                          f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                      End Sub)
            UI.Run(export.Item2)
            check()
        Next
    End Sub

    ''' <summary>Export-all through the dialog into the default folder under another name, from the button and the
    ''' menu, writes that file.</summary>
    <Fact>
    Public Sub ExportAllToAnotherNameInTheDefaultFolderWritesThatFile()
        Search()
        ' Written with a backslash, in the form the app uses for its own paths; the check reads
        ' the same file back through Folder.
        Dim chosen = Application.StartupPath & "\Data In Excel\other.xlsx"
        File.Delete(Path.Combine(Folder, "other.xlsx"))
        ExportAllThroughDialog(chosen, Sub()
                                           Using wb As New ClosedXML.Excel.XLWorkbook(Path.Combine(Folder, "other.xlsx"))
                                               Assert.Equal("Data Sheet", Assert.Single(wb.Worksheets).Name)
                                           End Using
                                           File.Delete(Path.Combine(Folder, "other.xlsx"))
                                       End Sub)
    End Sub

    ''' <summary>Job 14: the reports window lists an export-all workbook; choosing it reloads its rows into the grid;
    ''' choosing it when its file is gone drops its row.</summary>
    <Fact>
    Public Sub ExcelReportsListsWorkbooksAndDropsVanishedOnes()
        Search()
        UI.Answer("No", "Yes")
        UI.Run(Sub() Main.Button2.PerformClick())
        ' The button opens frmExcelReports, which is then found among the open forms.
        UI.Run(Sub() Main.ToolStripButton15.PerformClick())
        Dim id As String = Nothing
        UI.Run(Sub()
                   Dim frm = Application.OpenForms.OfType(Of frmExcelReports).Single
                   Dim item = frm.ListView1.Items.Cast(Of ListViewItem).Last
                   id = item.Text
                   Assert.Equal("Export - 61091000-December-2021-Ex.xlsx", item.SubItems(1).Text)
                   ' With the search table empty, a filled grid afterwards can only have come from
                   ' the workbook.
                   Db(Path.Combine(Path.GetTempPath(), "tempEI.accdb"), "delete from [Search]")
                   item.Selected = True
                   Assert.Equal({"United States", "Japan"}, CType(Main.DataGridView1.DataSource, DataTable).AsEnumerable.Select(Function(r) r("Foreign Country").ToString))
                   ' Deselecting first makes the next selection a fresh change, now with the file
                   ' deleted.
                   item.Selected = False
                   File.Delete(Book)
                   item.Selected = True
                   Assert.DoesNotContain(frm.ListView1.Items.Cast(Of ListViewItem), Function(i) i.Text = id)
                   frm.Close()
               End Sub)
        ' The report row is gone from the table as well, not only from the list.
        Assert.Equal(0, Db("imsDB.accdb", "select * from [ExcelReport] where [ID] = " & id).Rows.Count)
    End Sub

    ''' <summary>Job 14: a workbook with a sheet the user added (no data columns) says why it cannot be loaded, not "Data Populated Successfully".</summary>
    <Fact>
    Public Sub ExcelReportWithAForeignSheetSaysWhy()
        Search()
        UI.Answer("No", "Yes")
        UI.Run(Sub() Main.Button2.PerformClick())
        Using wb As New ClosedXML.Excel.XLWorkbook(Book)
            ' The added sheet holds one cell and no data columns.
            wb.AddWorksheet("Notes").Cell(1, 1).Value = "Checked"
            wb.Save()
        End Using
        UI.Run(Sub() Main.ToolStripButton15.PerformClick())
        Shown.Clear()
        UI.Run(Sub()
                   Dim frm = Application.OpenForms.OfType(Of frmExcelReports).Single
                   frm.ListView1.Items.Cast(Of ListViewItem).Last.Selected = True
                   frm.Close()
               End Sub)
        Assert.NotEmpty(Shown)
        Assert.DoesNotContain(Shown, Function(s) s.Contains("Data Populated Successfully"))
    End Sub

    ''' <summary>Job 15: View > Excel Data creates the missing folder on request and opens it in Explorer, as
    ''' Dialog1's link does; a recording explorer.exe first on PATH keeps the argument it gets.</summary>
    <Fact>
    Public Sub ExcelDataOpensTheFolderCreatingItOnRequest()
        Dim bin = Path.Combine(Path.GetTempPath(), "talrizo-explorer")
        Dim got = Path.Combine(bin, "arg")
        Directory.CreateDirectory(bin)
        ' Stands in for explorer.exe and records its first argument. Writing to a temporary file
        ' and then moving it means the poll below never reads a half-written file.
        File.WriteAllText(Path.Combine(bin, "explorer.exe"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & got & ".tmp"" && mv """ & got & ".tmp"" """ & got & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(bin, "explorer.exe")).WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        ' Prepended with the ":" separator, so this script is found before any other explorer.exe.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Dim opened = Function() As String
                         ' The launch does not wait for the program, so the file is polled every
                         ' 100 ms for up to 10 seconds. If it never appears, ReadAllText throws
                         ' and the test fails.
                         Dim deadline = Date.Now.AddSeconds(10)
                         While Not File.Exists(got) AndAlso Date.Now < deadline
                             Threading.Thread.Sleep(100)
                         End While
                         Dim arg = File.ReadAllText(got)
                         File.Delete(got)
                         Return arg
                     End Function
        Try
            File.Delete(got)
            Directory.Delete(Folder, True)
            Shown.Clear()
            UI.Answer("Yes")
            UI.Run(Sub() Main.ToolStripMenuItem6.PerformClick())
            Assert.Contains(Shown, Function(s) s.Contains("Directory has been created"))
            Assert.True(Directory.Exists(Folder))
            ' The menu passes "Data in Excel" with a lowercase "in", and the link passes "Data In
            ' Excel"; each argument is compared exactly.
            Assert.Equal(Application.StartupPath & "\Data in Excel", opened())

            Directory.Delete(Folder, True)
            UI.Run(Sub()
                       Using d As New Dialog1
                           ' LinkLabel has no public way to raise a click, so its protected
                           ' OnLinkClicked is invoked through reflection, with no link in the
                           ' event arguments.
                           GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.LinkLabel1, {New LinkLabelLinkClickedEventArgs(Nothing)})
                       End Using
                   End Sub)
            Assert.True(Directory.Exists(Folder))
            Assert.Equal(Application.StartupPath & "\Data In Excel", opened())
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
            ' The folder is created again even after a failure, so later tests find it.
            Directory.CreateDirectory(Folder)
        End Try
    End Sub
End Class
