''' <summary>Jobs 16 to 20: saved searches, query presets, search preferences and options.</summary>
Public Class PresetTests
    ''' <summary>Searches December for code (HistoryTests.Search).</summary>
    Private Shared Sub Search(code As String)
        ' Reuses HistoryTests.Search, so it returns only after the history write has finished.
        HistoryTests.Search(Sub() Main.TextBox1.Text = code)
    End Sub

    ''' <summary>Saves a preset from the main form (Save Query, Yes).</summary>
    Private Shared Sub SavePreset(code As String, Optional import As Boolean = False)
        ' Yes answers the confirmation that Save Query raises; the Button6 click after saving
        ' leaves the form reset for the next step.
        UI.Answer("Yes")
        UI.Run(Sub()
                   Main.Button6.PerformClick()
                   ' RadioButton2 chooses Import; with False the type stays as Button6 left it.
                   Main.RadioButton2.Checked = import
                   Main.TextBox1.Text = code
                   Main.ToolStripButton7.PerformClick()
                   Main.Button6.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Takes a function rather than the item, so the control is looked up on the UI side inside
    ''' UI.Run.
    ''' </summary>
    Private Shared Sub Click(item As Func(Of ToolStripItem))
        UI.Run(Sub() item().PerformClick())
    End Sub

    Private Shared Sub Prefs()
        Click(Function() Main.SearchPreferenceToolStripMenuItem)
    End Sub

    Private Shared Function Col(g As DataGridView, name As String) As String()
        ' Values come back as strings in grid row order, so callers can compare them with whole
        ' arrays.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(name).Value)).ToArray
    End Function

    ''' <summary>A column of the main grid, then Reset.</summary>
    Private Shared Function Grid(name As String) As String()
        ' The column is read and the form reset in a single UI.Run, so the values come from the
        ' last search and the next step starts from a reset form.
        Dim values As String() = Nothing
        UI.Run(Sub()
                   values = Col(Main.DataGridView1, name)
                   Main.Button6.PerformClick()
               End Sub)
        Return values
    End Function

    Private Shared Function Newest(table As String) As DataRow
        ' The highest ID is returned first; a table with no rows makes Rows(0) throw.
        Return Db("imsDB.accdb", "select * from [" & table & "] order by [ID] desc").Rows(0)
    End Function

    Private Shared Sub Pick(id As String)
        ' Registers a handler for frmsavesearch that makes current the row whose first cell equals
        ' id; First throws if no row matches.
        UI.Answer(Sub(f)
                      Dim g = CType(f, frmsavesearch).DataGridView1
                      g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = id).Cells(0)
                  End Sub)
    End Sub

    ''' <summary>Clicks a row of the preferences list, as a user does.</summary>
    Private Shared Sub ClickRow(f As Form, row As Integer)
        Dim g = CType(f, frmPrefSearch).DataGridView1
        ' Setting CurrentCell alone does not raise CellClick, so the protected OnCellClick is
        ' invoked through reflection with the same column and row.
        g.CurrentCell = g.Rows(row).Cells(1)
        g.GetType.GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(1, row)})
    End Sub

    ''' <summary>Job 16: refused with nothing searched; else [SavedSearch] row and table SearchN, N = newest's + 1.</summary>
    <Fact>
    Public Sub SaveSearchStoresNextSearchNAndItsRows()
        Shown.Clear()
        UI.Answer("OK")
        UI.Run(Sub()
                   ' With nothing searched after reset, Save Search must refuse, and OK closes
                   ' that message.
                   Main.Button6.PerformClick()
                   Main.ToolStripButton6.PerformClick()
               End Sub)
        Assert.Contains(Shown, Function(s) s.Contains("No Data has been searched"))
        ' Inserting Search9 fixes the newest SearchID, so the next name is derived from it:
        ' Search9 plus 1 gives Search10.
        Db("imsDB.accdb", "insert into [SavedSearch] ([SearchID]) values ('Search9')")
        Search("10063020")
        ' Yes confirms the save, and the two OKs close the messages that follow it.
        UI.Answer("Yes", "OK", "OK")
        Click(Function() Main.ToolStripButton6)
        Dim row = Newest("SavedSearch")
        Assert.Equal("Search10", row("SearchID"))
        ' The expected text keeps the two spaces before Mode exactly, because it is compared
        ' whole.
        Assert.Equal("Export, Chapter - 10063020,  Mode - All,December,2021 to December,2021", row("SearchParameters"))
        ' The rows copied into table Search10 of SaveSearch.accdb must match the main grid's
        ' Foreign Country column row for row.
        Dim saved = Db("SaveSearch.accdb", "select [Foreign Country] from [Search10]").AsEnumerable.Select(Function(r) CStr(r(0)))
        Assert.Equal(Grid("Foreign Country"), saved)
    End Sub

    ''' <summary>Job 17: listed (no blank row); shown in the main grid (if empty, or on Yes) or a new window (No); deleted; not Search1.</summary>
    <Fact>
    Public Sub SavedSearchShowsInNewWindowAndMainGridAndDeletes()
        ' Search1 is the sample saved search, and its codes are the rows every view below must
        ' show.
        Dim sample = Db("SaveSearch.accdb", "select [ITC HS Code] from [Search1]").AsEnumerable.Select(Function(r) CStr(r(0))).ToArray
        UI.Run(Sub()
                   Using f As New frmsavesearch
                       f.Show()
                       ' The grid must hold exactly one row per [SavedSearch] row, so a blank
                       ' new-row placeholder would break the count.
                       Assert.Equal(Db("imsDB.accdb", "select * from [SavedSearch]").Rows.Count, f.DataGridView1.Rows.Count)
                   End Using
               End Sub)
        ' With the main grid empty after reset, View Selected fills it without asking where to
        ' show the rows.
        Pick("Search1")
        UI.Answer("View Selected")
        UI.Run(Sub()
                   Main.Button6.PerformClick()
                   Main.ToolStripMenuItem4.PerformClick()
               End Sub)
        Assert.Equal(sample, Grid("ITC HS Code"))
        ' After a search the grid holds rows, so viewing asks first; No sends Search1 to a new
        ' frmNewWindow.
        Search("61091000")
        Pick("Search1")
        UI.Answer("View Selected", "No")
        Click(Function() Main.ToolStripMenuItem4)
        UI.Run(Sub()
                   Dim w = Application.OpenForms.OfType(Of frmNewWindow).Last
                   Assert.Equal(sample, Col(w.dgv1, "ITC HS Code"))
                   ' The window's label must give the row count, for example 12 rows give Total
                   ' No. of Entries : 12.
                   Assert.Equal("Total No. of Entries : " & sample.Length, w.tsl1.Text)
                   w.Close()
               End Sub)
        Pick("Search1")
        ' Yes replaces the main grid's rows; the answers after it cover saving those rows with
        ' ToolStripButton6, which creates the SearchN deleted below.
        UI.Answer("View Selected", "Yes", "OK", "Yes", "OK", "OK")
        Click(Function() Main.ToolStripMenuItem4)
        Click(Function() Main.ToolStripButton6)
        Dim id = CStr(Newest("SavedSearch")("SearchID"))
        Assert.Equal(sample, Grid("ITC HS Code"))
        Shown.Clear()
        UI.Answer("Delete Save Data")
        Pick("Search1")
        ' The assertions expect the first Delete Save Data to remove the search saved above, and
        ' the second, on Search1, to be refused with a message; Cancel then closes the form.
        UI.Answer("Delete Save Data", "OK", "Cancel")
        Click(Function() Main.ToolStripMenuItem4)
        Assert.Empty(Db("imsDB.accdb", "select * from [SavedSearch] where [SearchID] = '" & id & "'").Rows)
        ' Deleting must also drop the SearchN table from SaveSearch.accdb, which is checked
        ' through sqlite_master.
        Assert.Empty(Db("SaveSearch.accdb", "select * from sqlite_master where [name] = '" & id & "'").Rows)
        Assert.Contains(Shown, Function(s) s.Contains("This is sample search data. This cannot be deleted."))
        Assert.Single(Db("imsDB.accdb", "select * from [SavedSearch] where [SearchID] = 'Search1'").Rows)
    End Sub

    ''' <summary>Job 17: the Export sample Search1 viewed with Import chosen says why it cannot be copied, not "Data Populated Successfully".</summary>
    <Fact>
    Public Sub SavedSearchThatCannotBeCopiedSaysWhy()
        Search("61091000")
        Shown.Clear()
        Pick("Search1")
        UI.Answer("View Selected", "Yes", "OK")
        Try
            UI.Run(Sub()
                       ' Search1 holds Export rows, so viewing it with Import chosen must fail,
                       ' and the message names Imported Product Description.
                       Main.RadioButton2.Checked = True
                       Main.ToolStripMenuItem4.PerformClick()
                   End Sub)
        Finally
            ' Export is chosen again in Finally, so later searches are not run as imports.
            UI.Run(Sub() Main.RadioButton1.Checked = True)
        End Try
        Assert.Contains(Shown, Function(s) s.Contains("Imported Product Description"))
        Assert.DoesNotContain(Shown, Function(s) s.Contains("Data Populated Successfully"))
    End Sub

    ''' <summary>Job 17: Delete with no saved searches listed does nothing and gives the cursor back.</summary>
    <Fact>
    Public Sub DeleteWithNoSavedSearchesDoesNothing()
        ' All saved searches are moved into SavedSearchKept so the form opens with an empty list;
        ' Finally copies them back and drops the copy.
        Db("imsDB.accdb", "create table [SavedSearchKept] as select * from [SavedSearch]; delete from [SavedSearch]")
        Dim err As Exception = Nothing, cursor As Cursor = Nothing
        Try
            UI.Answer("OK")
            ' The handler catches any exception from Delete (Button3) itself and reads the form's
            ' cursor before closing it, so both can be asserted outside.
            UI.Answer(Sub(f)
                          Try
                              CType(f, frmsavesearch).Button3.PerformClick()
                          Catch ex As Exception
                              err = ex
                          End Try
                          cursor = f.Cursor
                          f.Close()
                      End Sub)
            Click(Function() Main.ToolStripMenuItem4)
        Finally
            Db("imsDB.accdb", "insert into [SavedSearch] select * from [SavedSearchKept]; drop table [SavedSearchKept]")
        End Try
        Assert.Null(err)
        Assert.Equal(Cursors.Default, cursor)
    End Sub

    ''' <summary>Job 18: refused without criteria; Yes stores the form's criteria; No opens the preferences.</summary>
    <Fact>
    Public Sub SaveQueryStoresFormCriteriaOrOpensPreferences()
        Shown.Clear()
        ' OK closes the refusal for the empty form, and Yes answers the save prompt for the filled
        ' one.
        UI.Answer("OK", "Yes")
        UI.Run(Sub()
                   Main.Button6.PerformClick()
                   Main.ToolStripButton7.PerformClick()
                   ' Mode is set and then reset by Button6, so the stored Mode must be blank.
                   Main.mode.SelectedIndex = 3
                   Main.Button6.PerformClick()
                   Main.RadioButton2.Checked = True
                   Main.TextBox1.Text = "8471"
                   Main.ListBox1.SelectedItem = "China"
                   Main.ComboBox2.SelectedItem = "US Dollar"
                   Main.ToolStripButton7.PerformClick()
               End Sub)
        Assert.Contains(Shown, Function(s) s.Contains("Please select atleast one query parameter"))
        Dim row = Newest("SavedQuery")
        ' Only the fields set after the reset are stored; ItemDescription, Mode and Port are kept
        ' as empty strings.
        Assert.Equal({"Import", "8471", "", "", "US Dollar", "China", ""},
                     {"Type", "ITCCode", "ItemDescription", "Mode", "Currency", "Country", "Port"}.Select(Function(c) CStr(row(c))))
        ' No opens the preferences form instead of saving, and Close shuts it, so the newest ID
        ' must stay the same.
        UI.Answer("No", "Close")
        Click(Function() Main.ToolStripButton7)
        Assert.Contains(Shown, Function(s) s.StartsWith("Save your preferred Query Values"))
        Assert.Equal(row("ID"), Newest("SavedQuery")("ID"))
    End Sub

    ''' <summary>Jobs 16 and 18: when imsDB.accdb refuses the row, Save Search and Save Query say why, and Save Search
    ''' neither copies the rows nor says they are saved.</summary>
    <Fact>
    Public Sub SaveSearchAndQueryTheDatabaseRefusesSaySo()
        Search("10063020")
        ' The newest IDs are recorded before the triggers are added, so any insert that slipped
        ' through would show.
        Dim searchId = Newest("SavedSearch")("ID"), queryId = Newest("SavedQuery")("ID")
        Db("imsDB.accdb", "create trigger refuse1 before insert on [SavedSearch] begin select raise(abort, 'write refused'); end")
        Db("imsDB.accdb", "create trigger refuse2 before insert on [SavedQuery] begin select raise(abort, 'write refused'); end")
        Shown.Clear()
        Try
            UI.Answer("Yes")
            ' Yes confirms Save Search, and SavePreset supplies its own Yes for Save Query.
            Click(Function() Main.ToolStripButton6)
            SavePreset("8471")
        Finally
            Db("imsDB.accdb", "drop trigger refuse1; drop trigger refuse2")
        End Try
        ' There must be exactly two write refused messages, one per save.
        Assert.Equal(2, Shown.Where(Function(s) s.Contains("write refused")).Count)
        Assert.DoesNotContain(Shown, Function(s) s.Contains("has been saved"))
        Assert.Equal(searchId, Newest("SavedSearch")("ID"))
        Assert.Equal(queryId, Newest("SavedQuery")("ID"))
    End Sub

    ''' <summary>Job 19: a preset saved in the preferences form is listed, clicked (fills the form), updated, deleted.</summary>
    <Fact>
    Public Sub PreferencesSaveUpdateAndDeletePresets()
        Dim listed As New List(Of String), rows As New List(Of DataRow)
        ' Each time the preferences form opens, look records the first listed ITCCode and the
        ' newest [SavedQuery] row.
        Dim look = Sub(f As Form)
                       listed.Add(CStr(CType(f, frmPrefSearch).DataGridView1.Item("ITCCode", 0).Value))
                       rows.Add(Newest("SavedQuery"))
                   End Sub
        ' The first opening fills the form; rows(0) later shows that ComboBox1 index 1 is stored
        ' as Import.
        UI.Answer(Sub(f)
                      Dim p = CType(f, frmPrefSearch)
                      p.ComboBox1.SelectedIndex = 1
                      p.TextBox1.Text = "8471"
                      p.lbCountry.SelectedItem = "China"
                      p.ComboBox4.SelectedItem = "US Dollar"
                  End Sub)
        UI.Answer("Save", "Save", "Yes")
        ' The second opening clicks the last row and then the first, so the first click is a real
        ' change of selection that fills the form, and then changes the code to 8517.
        UI.Answer(Sub(f)
                      look(f)
                      ClickRow(f, CType(f, frmPrefSearch).DataGridView1.Rows.Count - 1)
                      ClickRow(f, 0)
                      CType(f, frmPrefSearch).TextBox1.Text = "8517"
                  End Sub)
        ' Update Selected must rewrite the same row: rows(1) keeps rows(0)'s ID and carries code
        ' 8517.
        UI.Answer("Update Selected", "Yes")
        UI.Answer(look)
        ' Delete Selected removes the preset, so the third look finds a newest row with a
        ' different ID.
        UI.Answer("Delete Selected", "Yes")
        UI.Answer(look)
        UI.Answer("Close")
        Prefs()
        ' Row 0 of the list is the newest preset each time: 8471 after the save, 8517 after the
        ' update, and after the delete it matches the newest remaining row.
        Assert.Equal({"8471", "8517", CStr(rows(2)("ITCCode"))}, listed)
        Assert.Equal({"Import", "US Dollar", "China"}, {rows(0)("Type"), rows(0)("Currency"), rows(0)("Country")})
        Assert.Equal({rows(0)("ID"), "Import", "8517", "US Dollar", "China"}, {rows(1)("ID"), rows(1)("Type"), rows(1)("ITCCode"), rows(1)("Currency"), rows(1)("Country")})
        Assert.NotEqual(rows(0)("ID"), rows(2)("ID"))
    End Sub

    ''' <summary>Job 19: a preset saved where dates are written day first (en-GB) is dated today.</summary>
    <Fact>
    Public Sub PresetSavedInDayFirstLocaleIsDatedToday()
        Dim err As Exception = Nothing
        UI.Answer(Sub(f)
                      Dim p = CType(f, frmPrefSearch)
                      ' Button5 is clicked once on the current culture and once under en-GB; the
                      ' culture is restored in Finally so other tests keep their date format.
                      Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                      Try
                          p.Button5.PerformClick()
                          p.TextBox1.Text = "8471"
                          Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                          p.Button5.PerformClick()
                      Catch ex As Exception
                          err = ex
                      Finally
                          Threading.Thread.CurrentThread.CurrentCulture = culture
                      End Try
                      f.Close()
                  End Sub)
        UI.Answer("Yes")
        Prefs()
        Assert.Null(err)
        ' The stored Date Modified must read back as today's date.
        Assert.Equal(Date.Today, CDate(Newest("SavedQuery")("Date Modified")).Date)
    End Sub

    ''' <summary>Job 19: View Data shows a main-form preset's rows and total over chosen and latest months;
    ''' MonthYear refuses reversed ranges (and nothing runs) and skips months without files.</summary>
    <Fact>
    Public Sub PresetDataShowsOverChosenRangeAndLatestMonth()
        SavePreset("8471", import:=True)
        ' Both ways of choosing months must give the same rows: Continue >> with the form's range,
        ' and Search Last Month.
        For Each months In {"Continue >>", "Search Last Month"}
            UI.Answer("View Data", "Cancel", "View Data", months)
            Prefs()
            Dim total As String = Nothing
            UI.Run(Sub() total = Main.Label3.Text)
            ' Two matching rows give this total and two 84713010 codes.
            Assert.Equal("Total Import in INR = Rs. 33500000", total)
            Assert.Equal({"84713010", "84713010"}, Grid("ITC HS Code"))
        Next
        ' Helper that picks years and months in MonthYear by exact item text, then presses
        ' Continue >>.
        Dim range = Sub(sy As String, sm As String, ey As String, em As String)
                        UI.Answer("View Data")
                        UI.Answer(Sub(f)
                                      Dim m = CType(f, MonthYear)
                                      m.syear.SelectedIndex = m.syear.FindStringExact(sy)
                                      m.eyear.SelectedIndex = m.eyear.FindStringExact(ey)
                                      m.smonth.SelectedIndex = m.smonth.FindStringExact(sm)
                                      m.emonth.SelectedIndex = m.emonth.FindStringExact(em)
                                  End Sub)
                        UI.Answer("Continue >>")
                    End Sub
        Shown.Clear()
        ' The first range ends a year before it starts, and the next has the same year with the
        ' months reversed; OK closes each refusal.
        range("2021", "December", "2020", "December")
        UI.Answer("OK")
        range("2021", "December", "2021", "January")
        UI.Answer("OK", "Close")
        Prefs()
        ' Both ranges were refused and nothing ran, so the grid is empty.
        Assert.Empty(Grid("Date"))
        Assert.Contains(Shown, Function(s) s.Contains("Starting Year does not come after ending year"))
        Assert.Contains(Shown, Function(s) s.Contains("Starting Month does not come after ending month"))
        ' A two-year range finds the same two rows, so months without data files are passed over
        ' instead of stopping the search.
        range("2020", "January", "2021", "December")
        Prefs()
        Assert.Equal({"84713010", "84713010"}, Grid("ITC HS Code"))
    End Sub

    ''' <summary>View Data: a field's values are OR'ed prefixes, fields AND'ed; the currency adds its column.</summary>
    <Fact>
    Public Sub PresetWhereJoinsValuesWithOrAndFieldsWithAnd()
        UI.Answer(Sub(f)
                      Dim p = CType(f, frmPrefSearch)
                      ' Codes 1006 and 6109 are ORed prefixes; Sea and the three countries are
                      ' each ANDed with them.
                      p.TextBox1.Text = "1006,6109"
                      p.ComboBox2.SelectedItem = "Sea"
                      For Each c In {"United Kingdom", "United States", "Japan"}
                          p.lbCountry.SelectedItem = c
                      Next
                      p.ComboBox4.SelectedItem = "European Euro"
                  End Sub)
        UI.Answer("Save", "Save", "Yes", "View Data", "Continue >>")
        Prefs()
        ' Choosing European Euro adds a Value in European Euro column equal to the existing Value
        ' in Euro column.
        UI.Run(Sub() Assert.Equal(Col(Main.DataGridView1, "Value in Euro"), Col(Main.DataGridView1, "Value in European Euro")))
        ' Only United States and United Kingdom rows meet every field, in this grid order, and no
        ' Japan row matches.
        Assert.Equal({"United States", "United Kingdom"}, Grid("Foreign Country"))
    End Sub

    ''' <summary>Job 20: options are saved, read back and applied (columns, summary); Default Values.</summary>
    <Fact>
    Public Sub OptionsAreSavedReadBackAndApplied()
        UI.Answer(Sub(f)
                      Dim o = CType(f, frmOptions)
                      ' The stored row below shows that CheckBox1 and CheckBox2 map to msgState
                      ' and SummaryState.
                      For Each c In {o.chkIItemDes, o.chkIParName, o.chkIYear, o.CheckBox1, o.CheckBox2}
                          c.Checked = False
                      Next
                  End Sub)
        UI.Answer("OK")
        Click(Function() Main.ToolStripButton2)
        ' Date stays 1 because chkIDate was not unchecked; the other five are 0.
        Assert.Equal({0L, 0L, 0L, 1L, 0L, 0L}, Db("Obreza.accdb", "select [ItemDes], [Party], [Year], [Date], " &
            "(select [msgState] from [AppSettings]), (select [SummaryState] from [SummarySettings]) from [ImpField]").Rows(0).ItemArray)
        Search("10063020")
        UI.Run(Sub() Assert.True(Main.FlowLayoutPanel5.Visible))
        SavePreset("10063020")
        UI.Answer("View Data", "Search Last Month")
        Prefs()
        UI.Run(Sub()
                   Dim hidden = Main.DataGridView1.Columns.Cast(Of DataGridViewColumn).Where(Function(c) Not c.Visible).Select(Function(c) c.Name)
                   ' With ItemDes, Party and Year off, the preset's grid hides Exported Product
                   ' Description, Parname and Year, in column order.
                   Assert.Equal({"Exported Product Description", "Parname", "Year"}, hidden)
                   Main.Button6.PerformClick()
                   Main.OptionsToolStripMenuItem.PerformClick()
                   Dim o = Application.OpenForms.OfType(Of frmOptions).Last
                   ' Reopening Options must read the saved states back into the check boxes.
                   Assert.Equal({False, False, True, False, False}, {o.chkIItemDes.Checked, o.chkIYear.Checked, o.chkIDate.Checked, o.CheckBox1.Checked, o.CheckBox2.Checked})
                   ' After Default Values (Button2) and checking both boxes by hand, saving with
                   ' Button1 must leave every [ImpField] column at 1 and msgState at 1.
                   o.Button2.PerformClick()
                   o.CheckBox1.Checked = True
                   o.CheckBox2.Checked = True
                   o.Button1.PerformClick()
               End Sub)
        Assert.All(Db("Obreza.accdb", "select * from [ImpField]").Rows(0).ItemArray, Sub(v) Assert.Equal(1L, v))
        Assert.Equal(1L, Db("Obreza.accdb", "select [msgState] from [AppSettings]").Rows(0)(0))
    End Sub
End Class
