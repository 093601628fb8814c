''' <summary>
''' Drives the main window through its search workflow and checks the rows copied into [Search] in
''' the temp folder's tempEI.accdb, the grid, the totals labels and the messages collected in Shown.
''' Search is the common path: inside one UI.Run it resets the form, narrows the range to December,
''' picks a word-match option, applies the caller's criteria and clicks Search. Settle then polls
''' until the three background workers are idle. Expect compares Found's descriptions in ID order,
''' so row order matters. WithNovember builds a November file from December's rows for tests that
''' need many rows, and deletes it afterwards.
''' </summary>
Public Class SearchTests
    '''<summary>Reset, December, set the criteria, click Search, wait for the workers.</summary>
    Private Sub Search(criteria As Action)
        ' Cleared first so message assertions after a search see only that search's messages.
        Shown.Clear()
        UI.Run(Sub()
                   ' Button6 is Reset; it clears the previous test's criteria, value filter and
                   ' results before new ones are set.
                   Main.Button6.PerformClick()
                   Main.smonth.Text = "December"
                   Main.emonth.Text = "December"
                   ' Each search starts from this word-match option;
                   ' ProductWordsFollowTheMatchOption clicks another wordsearch item inside its
                   ' criteria, which overrides it.
                   Main.mnuCMEP.PerformClick()
                   criteria()
                   ' The search keeps working on background workers after this click returns,
                   ' which is why Settle follows.
                   Main.Button1.PerformClick()
               End Sub)
        Settle()
    End Sub

    Private Sub Settle()
        Dim busy As Boolean
        Do
            ' Polls every 50 ms, reading the three workers' IsBusy on the UI thread, and stops at
            ' the first poll where none is busy.
            Threading.Thread.Sleep(50)
            UI.Run(Sub() busy = Main.bgw_HistoryUpdate.IsBusy Or Main.bgwITCAuto.IsBusy Or Main.bgw_autocomplete.IsBusy)
        Loop While busy
    End Sub

    '''<summary>The descriptions of the rows copied into [Search].</summary>
    Private Function Found() As String()
        ' Ordered by ID, so the descriptions come back in the order the search wrote them.
        Return Db(Path.GetTempPath() & "tempEI.accdb", "select [ItemDes] from [Search] order by [ID]").AsEnumerable.Select(Function(r) CStr(r(0))).ToArray
    End Function

    Private Sub Expect(criteria As Action, ParamArray descriptions() As String)
        Search(criteria)
        ' Array equality checks length and order, so an extra, missing or reordered row fails.
        Assert.Equal(descriptions, Found())
    End Sub

    Private Sub Pick(box As ListBox, ParamArray items() As String)
        For Each item In items
            ' IndexOf gives -1 for a name not in the list, and SetSelected then throws, so each
            ' name must match a list entry exactly.
            box.SetSelected(box.Items.IndexOf(item), True)
        Next
    End Sub

    Private Function Grid() As DataTable
        Return CType(Main.DataGridView1.DataSource, DataTable)
    End Function

    Private Sub SetValueFilter(choice As String, low As String, Optional high As String = "")
        ' The handler fills the value-filter dialog: the named radio button chooses less
        ' (RadioButton1), greater (RadioButton2) or between (RadioButton3), and TextBox1 and
        ' TextBox2 take the bounds.
        UI.Answer(Sub(f)
                      Dim vf = CType(f, Form1)
                      CType(vf.Controls(choice), RadioButton).Checked = True
                      vf.TextBox1.Text = low
                      vf.TextBox2.Text = high
                      vf.OK_Button.PerformClick()
                  End Sub)
        ' ToolStripButton13 opens the dialog, so the answer has to be registered before this
        ' click.
        Main.ToolStripButton13.PerformClick()
    End Sub

    '''<summary>Searches code 1006 in December and in a November of 2^(doublings+1) rows, then runs test.</summary>
    Private Sub WithNovember(doublings As Integer, test As Action)
        Dim dir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data")
        Dim nov = Path.Combine(dir, "ENovember2021.accdb")
        File.Copy(Path.Combine(dir, "EDecember2021.accdb"), nov, True)
        Try
            ' The .accdb copy is opened through the SQLite provider and changed with SQLite SQL.
            Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & nov), cmd = cn.CreateCommand
                cn.Open()
                ' Renames December's table, keeps only rows whose ItemNo starts with 1006, doubles
                ' them doublings times, then gives the table November's name. From 2 rows that
                ' makes 2 × 2^doublings: 2048 for 10, 16384 for 13.
                cmd.CommandText = "alter table ExportDecember2021 rename to T; delete from T where ItemNo not like '1006%';" &
                    String.Concat(Enumerable.Repeat("insert into T select * from T;", doublings)) & "alter table T rename to ExportNovember2021"
                cmd.ExecuteNonQuery()
            End Using
            Search(Sub()
                       Main.smonth.Text = "November"
                       Main.TextBox1.Text = "1006"
                   End Sub)
            test()
        Finally
            ' Deleting the copy even after a failure leaves November missing again, which
            ' MissingMonthEmptyCriteriaAndInvalidCodeMessages relies on.
            File.Delete(nov)
        End Try
    End Sub

    Private Sub Page(button As String, window As String, rows As Integer)
        UI.Run(Sub()
                   ' An empty button name checks the current window without paging.
                   If button <> "" Then CType(Main.FlowLayoutPanel2.Controls(button), Button).PerformClick()
                   ' TextBox3 shows the window as its first and last row numbers.
                   Assert.Equal(window, Main.TextBox3.Text)
                   Assert.Equal(rows, Grid.Rows.Count)
               End Sub)
    End Sub

    '''<summary>Job 2: a search by code copies the matching rows and shows them, their total and the time.</summary>
    <Fact>
    Public Sub SearchByCodeShowsMatchingRowsTotalAndTime()
        Expect(Sub() Main.TextBox1.Text = "1006", "Basmati rice, parboiled", "Basmati rice, long grain")
        UI.Run(Sub()
                   Assert.Equal(2, Grid.Rows.Count)
                   ' Code 1006 matches 2 rows in December, totalling Rs. 4193000.
                   Assert.Equal("Total Export in INR = Rs. 4193000", Main.Label3.Text)
                   Assert.StartsWith("Total Searching Time : 0 minutes", Main.ToolStripStatusLabel4.Text)
               End Sub)
    End Sub

    '''<summary>Button1_Click's WHERE clause: codes, countries, a region, ports, modes, joined by "and"; imports.</summary>
    <Fact>
    Public Sub WhereClauseJoinsEachCriterion()
        ' Spaces around the codes and the empty entry after the trailing comma are ignored, and
        ' each four-digit code also matches the longer codes under it.
        Expect(Sub() Main.TextBox1.Text = "0910 , 6109,", "T-shirts of cotton, knitted", "Turmeric powder", "T-shirts of cotton, printed")
        Expect(Sub() Pick(Main.ListBox1, "United Kingdom"), "Basmati rice, long grain", "Paracetamol tablets 500 mg")
        Expect(Sub()
                   ' The region and the port are joined by "and", so only rows meeting both
                   ' remain.
                   Main.ComboBox4.SelectedItem = "Europe"
                   Pick(Main.ListBox2, "Nhava Sheva Sea")
               End Sub, "Basmati rice, long grain")
        Expect(Sub()
                   Pick(Main.ListBox2, "Chennai Sea", "Mumbai Air")
                   ' Two ports are picked, but the Air mode keeps only the air shipments.
                   Main.mode.SelectedItem = "Air"
               End Sub, "Paracetamol tablets 500 mg", "Gold jewellery, studded")
        Expect(Sub()
                   ' RadioButton2 searches imports, and the grid then has an imported description
                   ' column.
                   Main.RadioButton2.Checked = True
                   Main.TextBox1.Text = "8471"
               End Sub, "Laptop computers, 14 inch", "Laptop computers, 15.6 inch")
        UI.Run(Sub() Assert.True(Grid.Columns.Contains("Imported Product Description")))
    End Sub

    '''<summary>GetProductSQL: comma-separated phrases matched by the chosen option; No Data Found.</summary>
    <Fact>
    Public Sub ProductWordsFollowTheMatchOption()
        ' Under the default option the space-separated words form one phrase, so "cotton knitted"
        ' finds nothing. Commas separate phrases, and each phrase matches on its own.
        Expect(Sub() Main.TextBox2.Text = "cotton knitted")
        Assert.Contains(Shown, Function(s) s.Contains("No Data Found"))
        Expect(Sub() Main.TextBox2.Text = "rice, pepper", "Basmati rice, parboiled", "Basmati rice, long grain", "Black pepper, garbled")
        ' Each case gives the menu item, the words and the expected rows. mnuCMAW needs both words
        ' in a row, mnuCMANW needs either word, and StartingWith matches only descriptions that
        ' begin with "cotton".
        For Each c In {("mnuCMAW", "cotton knitted", "T-shirts of cotton, knitted"),
                       ("mnuCMANW", "cotton knitted", "T-shirts of cotton, knitted|Cotton yarn, combed, 40s count|T-shirts of cotton, printed"),
                       ("StartingWithToolStripMenuItem", "cotton", "Cotton yarn, combed, 40s count")}
            Expect(Sub()
                       CType(Main.wordsearch.Items(c.Item1), ToolStripMenuItem).PerformClick()
                       Main.TextBox2.Text = c.Item2
                   End Sub, c.Item3.Split("|"c))
        Next
    End Sub

    '''<summary>Job 5: the dialog's filter (greater, strictly less, inclusive between) applies and shows; Button13 clears it, as a
    ''' dialog that leaves no filter does (the totals stay).</summary>
    <Fact>
    Public Sub ValueFilterAppliesToNextSearchUntilCleared()
        ' The same two ports are used for every case and again after the filter is cleared.
        Dim ports = Sub() Pick(Main.ListBox2, "Chennai Sea", "Nhava Sheva Sea")
        ' Each case gives the dialog's choice and bounds, the label it should show and the number
        ' of rows. Less is strict and Between includes both ends.
        For Each c In {({"RadioButton2", "2000000", ""}, "Value Greater than 2000000", 3),
                       ({"RadioButton1", "1818000", ""}, "Value Less than Rs. 1818000", 1),
                       ({"RadioButton3", "1818000", "2160000"}, "Value Between Rs. 1818000 and Rs. 2160000", 2)}
            Search(Sub()
                       SetValueFilter(c.Item1(0), c.Item1(1), c.Item1(2))
                       ports()
                   End Sub)
            Assert.Equal(c.Item3, Found().Length)
            UI.Run(Sub()
                       Assert.Equal(c.Item2, Main.Label13.Text)
                       ' Label13 must sit right of Button13 and in the upper half of
                       ' FlowLayoutPanel4.
                       Assert.True(Main.Label13.Left > Main.Button13.Right And Main.Label13.Top < Main.FlowLayoutPanel4.Height \ 2)
                   End Sub)
        Next
        UI.Run(Sub()
                   ' Clearing hides Button13 and blanks the label, and the next search of the same
                   ' ports returns all 5 rows.
                   Main.Button13.PerformClick()
                   Assert.Equal("", Main.Label13.Text)
                   Assert.False(Main.Button13.Visible)
                   ports()
                   Main.Button1.PerformClick()
               End Sub)
        Settle()
        Assert.Equal(5, Found().Length)
        UI.Run(Sub()
                   SetValueFilter("RadioButton2", "2000000")
                   Dim totals = Main.Label3.Text
                   ' "abc" is not a number, so the dialog leaves no filter: the label clears,
                   ' Button13 hides, and Label3's totals stay as they were.
                   SetValueFilter("RadioButton2", "abc")
                   Assert.Equal("", Main.Label13.Text)
                   Assert.False(Main.Button13.Visible)
                   Assert.Equal(totals, Main.Label3.Text)
               End Sub)
    End Sub

    '''<summary>Totals in a currency: the USD and Euro columns, or the rupee value over the month's rate.</summary>
    <Fact>
    Public Sub CurrencyTotals()
        ' The part before "=" is the currency to select in ComboBox2, and the whole entry is the
        ' expected total line.
        For Each c In {"US Dollar = 55536.42", "European Euro = 49155.92", "UAE Dirham = 203543.69"}
            Search(Sub()
                       Main.ComboBox2.SelectedItem = c.Split("="c)(0).Trim
                       Main.TextBox1.Text = "1006"
                   End Sub)
            ' The currency total goes on a new line under the rupee total.
            UI.Run(Sub() Assert.Equal("Total Export in INR = Rs. 4193000" & Environment.NewLine & "Total Export in " & c, Main.Label3.Text))
        Next
    End Sub

    '''<summary>A month without a file is listed once, the others searched; empty criteria (a mode is none); a bad code.</summary>
    <Fact>
    Public Sub MissingMonthEmptyCriteriaAndInvalidCodeMessages()
        ' Runs twice to check that the missing November file is reported once per search and not
        ' accumulated.
        For n = 1 To 2
            Expect(Sub()
                       Main.smonth.Text = "November"
                       Main.TextBox1.Text = "1006"
                   End Sub, "Basmati rice, parboiled", "Basmati rice, long grain")
            Dim msg = Shown.Single(Function(s) s.Contains("Missing Databases in Current Search"))
            ' Splitting on the file name gives 2 parts exactly when it appears once.
            Assert.Equal(2, msg.Split({"ENovember2021.accdb"}, StringSplitOptions.None).Length)
        Next
        ' A mode alone does not count as a criterion, so the search warns instead of running.
        Search(Sub() Main.mode.SelectedItem = "Air")
        Assert.Contains(Shown, Function(s) s.Contains("Please select atleast one query parameter"))
        ' "10a" is not numeric, so the whole search is rejected: nothing is copied and the results
        ' panel stays collapsed.
        Search(Sub() Main.TextBox1.Text = "1006,10a")
        Assert.Contains(Shown, Function(s) s.Contains("Please Provide Valid ITC-HS Code"))
        Assert.Empty(Found())
        UI.Run(Sub() Assert.True(Main.SplitContainer1.Panel2Collapsed))
    End Sub

    '''<summary>Job 2: a month whose rows cannot be copied (its file lacks the month's table) says why; the others show.</summary>
    <Fact>
    Public Sub MonthThatCannotBeCopiedSaysWhy()
        Dim nov = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data", "ENovember2021.accdb")
        ' This November file holds ExportDecember2021 rather than ExportNovember2021, so copying
        ' its month fails while December still shows.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "Data", "EDecember2021.accdb"), nov, True)
        Try
            Expect(Sub()
                       Main.smonth.Text = "November"
                       Main.TextBox1.Text = "1006"
                   End Sub, "Basmati rice, parboiled", "Basmati rice, long grain")
        Finally
            File.Delete(nov)
        End Try
        ' The reason names the file, then " : ", then a text that contains the missing table's
        ' name.
        Assert.Contains(Shown, Function(s) s.Contains("ENovember2021.accdb : ") AndAlso s.Contains("ExportNovember2021"))
    End Sub

    '''<summary>Job 3: first, previous, next and last window; 1000 rows a window, 10000 above 10000 rows; totals of all.</summary>
    <Fact>
    Public Sub PagingWalksTheWindows()
        ' November's 2048 rows plus December's 2 give 2050 rows: windows 1–1000, 1001–2000, and
        ' 2001–3000 holding 50. The total is 1025 × 4193000 = 4297825000. Button7 moves to the
        ' first window, Button8 to the previous, Button9 to the next, and Button10 to the last.
        WithNovember(10, Sub()
                             Page("", "1 — 1000", 1000)
                             UI.Run(Sub() Assert.Equal("Total Export in INR = Rs. 4297825000", Main.Label3.Text))
                             Page("Button9", "1001 — 2000", 1000)
                             Page("Button9", "2001 — 3000", 50)
                             ' Next on the last window stays there.
                             Page("Button9", "2001 — 3000", 50)
                             Page("Button8", "1001 — 2000", 1000)
                             Page("Button7", "1 — 1000", 1000)
                             Page("Button10", "2001 — 3000", 50)
                         End Sub)
        ' 16384 + 2 = 16386 rows is above 10000, so windows hold 10000 rows and the last one,
        ' 10001–20000, holds 6386.
        WithNovember(13, Sub() Page("Button10", "10001 — 20000", 6386))
    End Sub

    '''<summary>Job 4: each search shows its rows and totals in the separate window, also after it was closed.</summary>
    <Fact>
    Public Sub SeparateWindowShowsEverySearch()
        ' Clicked once to turn the separate window on, and again in Finally to turn it off for
        ' later tests.
        UI.Run(Sub() Main.ToolStripButton11.PerformClick())
        Try
            For Each c In {"1006 4193000", "6109 3110000"}
                Search(Sub() Main.TextBox1.Text = c.Split(" "c)(0))
                UI.Run(Sub()
                           ' The window is held in the private fnw field and is read by
                           ' reflection.
                           Dim w = CType(GetType(Obreza).GetField("fnw", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Main), frmNewWindow)
                           Assert.True(w.Visible)
                           Assert.Equal(2, CType(w.dgv1.DataSource, DataTable).Rows.Count)
                           Assert.Equal("Total Export in INR = Rs. " & c.Split(" "c)(1), w.Label1.Text)
                           ' Closing it checks that the next search shows the window again.
                           w.Close()
                       End Sub)
            Next
        Finally
            UI.Run(Sub() Main.ToolStripButton11.PerformClick())
        End Try
    End Sub

    '''<summary>Job 6: the codes ticked in frmITC (listed by its filter) are added to the code box.</summary>
    <Fact>
    Public Sub CodePickerAddsTickedCodes()
        ' frmITC is answered before Button5 opens it: it is filtered to 1006 and its first listed
        ' code is ticked.
        UI.Answer(Sub(f)
                      Dim itc = CType(f, frmITC)
                      itc.TextBox1.Text = "1006"
                      itc.CheckedListBox1.SetItemChecked(0, True)
                      itc.OK_Button.PerformClick()
                  End Sub)
        UI.Run(Sub()
                   Main.TextBox1.Text = "6109"
                   Main.Button5.PerformClick()
                   ' The ticked code is appended after the existing text with a comma and no
                   ' space.
                   Assert.Equal("6109,10063020", Main.TextBox1.Text)
               End Sub)
    End Sub

    '''<summary>Job 7: the code and product boxes suggest codes and items, also with a search at once.</summary>
    <Fact>
    Public Sub AutocompleteSuggestsCodesAndItems()
        ' The main window is closed so the search below runs on a newly started one while the
        ' suggestions are still being loaded.
        UI.CloseMain()
        Search(Sub() Main.TextBox1.Text = "1006")
        UI.Run(Sub()
                   Assert.Contains("10063020", Main.TextBox1.AutoCompleteCustomSource.Cast(Of String))
                   Assert.Contains("Basmati rice", Main.TextBox2.AutoCompleteCustomSource.Cast(Of String))
               End Sub)
    End Sub

    '''<summary>Job 8: keep or drop the shown rows with the words; Clear filter shows all again.</summary>
    <Fact>
    Public Sub ProductFilterKeepsDropsAndClears()
        Dim rows = Function() Grid.AsEnumerable.Select(Function(r) CStr(r("Exported Product Description"))).ToArray
        Search(Sub() Main.TextBox2.Text = "cotton")
        ' Each case is the menu item's name, a space, and the expected descriptions separated by
        ' "|".
        For Each c In {"ContainsToolStripMenuItem T-shirts of cotton, knitted", "DoesNotContainToolStripMenuItem Cotton yarn, combed, 40s count|T-shirts of cotton, printed"}
            Dim item = c.Substring(0, c.IndexOf(" "))
            ' Answers the prompt that follows, so the filter word is "knitted".
            UI.Answer("OK=knitted")
            UI.Run(Sub()
                       CType(Main.DGV_Menu.Items(item), ToolStripMenuItem).PerformClick()
                       Assert.Equal(c.Substring(item.Length + 1).Split("|"c), rows())
                       Main.ClearFilterToolStripMenuItem.PerformClick()
                       ' Clearing the filter brings back all three cotton rows.
                       Assert.Equal(3, rows().Length)
                   End Sub)
        Next
        ' A row with no description holds none of the words.
        UI.Answer("OK=knitted")
        UI.Run(Sub()
                   ' With its description removed, the row holds neither word, so Does Not Contain
                   ' keeps it with the other two, and 3 rows remain.
                   Grid.Rows(0)("Exported Product Description") = DBNull.Value
                   Main.DoesNotContainToolStripMenuItem.PerformClick()
                   Assert.Equal(3, Grid.Rows.Count)
                   Main.ClearFilterToolStripMenuItem.PerformClick()
               End Sub)
    End Sub

    '''<summary>Job 9: Reset clears the criteria, the value filter and the results.</summary>
    <Fact>
    Public Sub ResetClearsCriteriaAndResults()
        ' Sets every kind of criterion plus a value filter, so Reset has something to clear in
        ' each.
        Search(Sub()
                   Main.RadioButton2.Checked = True
                   Main.TextBox1.Text = "8471"
                   Main.ComboBox4.SelectedItem = "Asia"
                   Pick(Main.ListBox1, "China")
                   Main.mode.SelectedItem = "Air"
                   Main.ComboBox2.SelectedItem = "US Dollar"
                   SetValueFilter("RadioButton2", "100")
               End Sub)
        UI.Run(Sub()
                   ' Only one row meets all of them: an import under 8471 from China by air above
                   ' 100.
                   Assert.Equal(1, Grid.Rows.Count)
                   Main.Button6.PerformClick()
                   Dim m = Main
                   ' Reset returns the type to Export even though RadioButton2 chose imports.
                   Assert.Equal("Export", Globals.type)
                   Assert.Equal("", m.TextBox1.Text & m.TextBox2.Text & m.Label3.Text & m.Label13.Text)
                   ' A sum of 0 expects no list selections and each combo's SelectedIndex adding
                   ' to 0.
                   Assert.Equal(0, m.ListBox1.SelectedItems.Count + m.ListBox2.SelectedItems.Count + m.mode.SelectedIndex + m.ComboBox4.SelectedIndex + m.ComboBox2.SelectedIndex)
                   Assert.Equal(0.0, Globals.Value + Globals.Value2)
                   ' Germany is in ListBox1 again, so the country list is no longer limited to the
                   ' Asia region chosen before.
                   Assert.True(m.DataGridView1.DataSource Is Nothing And m.SplitContainer1.Panel2Collapsed And m.ListBox1.Items.Contains("Germany"))
               End Sub)
    End Sub
End Class
