' Builds and runs the trade search window. Load sizes the form to the screen, arranges the
' splitters, and fills the region, port, country, month and year pickers. It then checks that the
' database folder holds files, adds one to the launch count in [Counter] and stamps the session
' start into dtstart, and reads the message and summary flags. Last, it starts two background
' workers whose completion handlers attach autocomplete lists to TextBox1 and TextBox2. The other
' handlers keep the start and end month and year pickers in order, build the column list in query
' for the chosen direction and currency, switch between the search and results panels, and start
' backup, restore and export. Many methods share the connObreza, dadapter and type fields and
' replace them as they go.
Imports System.Data.OleDb
Imports System.Threading
Imports System.IO

Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    Private WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser

    Private Sub Obreza_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' FormLoading is True only while Load runs and is cleared as its last step.
        FormLoading = True
        ToolStripStatusLabel4.BackColor = Color.Transparent
        ToolStripStatusLabel1.Text = "Ready"
        Threading.Thread.Sleep(10)
        ' Uses the working area rather than the full screen bounds, so the form fills the screen
        ' without covering the taskbar.
        Me.Height = My.Computer.Screen.WorkingArea.Height
        Threading.Thread.Sleep(10)
        Me.Width = My.Computer.Screen.WorkingArea.Width
        SplitContainer2.Panel1MinSize = 125
        ' Panel2's minimum takes whatever height is left after Panel1's minimum and the splitter.
        ' For example, a container 700 high with a 4-pixel splitter gives Panel2 at least 571, so
        ' Panel1 cannot grow past 125 and the splitter below puts it at exactly that size.
        SplitContainer2.Panel2MinSize = (SplitContainer2.Height - (SplitContainer2.Panel1MinSize + SplitContainer2.SplitterWidth))
        SplitContainer2.SplitterDistance = SplitContainer2.Panel1MinSize
        FlowLayoutPanel5.Visible = False
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = False
        SplitContainer3.SplitterDistance = 320
        TabControl3.SelectedIndex = 2

        ' The branch depends on how SplitContainer1 starts out. If its Panel1 is already
        ' collapsed, Panel2 is shown. Otherwise Panel1 is shown, Panel2 is hidden, and
        ' SplitContainer3 also hides its Panel1 after being opened fully above.
        If SplitContainer1.Panel1Collapsed = True Then
            SplitContainer1.Panel1Collapsed = True
            SplitContainer1.Panel2Collapsed = False

        Else

            SplitContainer1.Panel1Collapsed = False
            SplitContainer1.Panel2Collapsed = True
            SplitContainer3.Panel1Collapsed = True
            SplitContainer3.Panel2Collapsed = False
        End If
        FlowLayoutPanel2.Visible = False
        ' These calls run before the list filling further down, which reads dtMonth, dtYear,
        ' RegionList, IndiaPortList and CountryList.
        LoadRegions()
        LoadCountries()
        LoadPorts()
        LoadMonths()
        LoadYears()
        ' If neither direction button is checked, the label keeps the text it had in the designer.
        If RadioButton1.Checked = True Then
            Label9.Text = "Buyer Country"
        ElseIf RadioButton2.Checked = True Then
            Label9.Text = "Supplier Country"
        End If
        WebBrowser1.Navigate("http://www.tradeportal.example")
        ' Index 0 is the currency choice for which the radio button handlers build the column list
        ' without the derived currency columns.
        ComboBox2.SelectedIndex = 0
        mode.SelectedIndex = 0
        Button13.Visible = False
        Button16.Visible = False
        ' Both month pickers get the same copy of the "Month" column, in table order. Both start
        ' on the first entry, so the range begins as a single month.
        For Each rw As DataRow In dtMonth.Rows
            _monthlist.Add(CStr(rw.Item("Month")))
        Next

        emonth.Items.AddRange(_monthlist.ToArray)
        smonth.Items.AddRange(_monthlist.ToArray)
        smonth.SelectedIndex = 0
        emonth.SelectedIndex = 0
        For Each rw As DataRow In dtYear.Rows
            _yearlist.Add(CStr(rw.Item("YEAR")))
        Next
        syear.Items.AddRange(_yearlist.ToArray)
        eyear.Items.AddRange(_yearlist.ToArray)
        ' Setting SelectedIndex raises syear_SelectedIndexChanged_1, which passes the start year
        ' and smonth to GetMonths. The same goes for eyear just after, so the month lists can be
        ' refilled for the first year.
        syear.SelectedIndex = 0
        eyear.SelectedIndex = 0
        ComboBox4.Items.AddRange(RegionList.ToArray)
        ' The catch-all entry is inserted after the regions are added, so it sits at index 0 and
        ' is the one selected.
        ComboBox4.Items.Insert(0, "All Regions")
        ComboBox4.SelectedIndex = 0
        ListBox2.Items.AddRange(IndiaPortList.ToArray)
        ListBox1.Items.AddRange(CountryList.ToArray)
        ' A missing or empty data folder only shows a message, and loading goes on either way.
        ' GetFiles with no arguments counts files at the top level only, so a folder holding just
        ' subfolders counts as empty. Any exception in this check is discarded.
        Try
            Dim dataFolder As String = Application.StartupPath & "\App_Data\Data"
            If Directory.Exists(dataFolder) = True Then
                Dim Directory As New IO.DirectoryInfo(dataFolder)
                If Directory.GetFiles.Length = 0 Then
                    Dim d1 As New Dialog1
                    d1.CheckBox1.Visible = False
                    d1.LinkLabel1.Visible = False
                    d1._message = "Database Files are Missing."
                    d1.ShowDialog()
                End If
            Else
                Dim d1 As New Dialog1
                d1.CheckBox1.Visible = False
                d1.LinkLabel1.Visible = False
                d1._message = "Database Files are Missing."
                d1.ShowDialog()
            End If
        Catch ex As Exception

        End Try
        ' A failure to read [Counter] is discarded here, and dtstart keeps whatever rows it held
        ' before.
        Try
            connObreza = New OleDbConnection(obrezaConstring)
            dadapter = New OleDbDataAdapter("Select * from [Counter]", connObreza)
            dadapter.Fill(dtstart)
        Catch ex As Exception

        End Try

        connObreza = New OleDbConnection(obrezaConstring)
        command1 = New OleDbCommand

        Dim startcount As Integer = 0
        ' Needs dtstart to have a first row whose fourth column converts to an integer. A stored
        ' count of 41 is written back as 42.
        startcount = CInt(dtstart(0)(3).ToString) + 1
        ' OleDb binds "?" placeholders by position, so the parameters must be added in the column
        ' order below, count first and time second. The statement has no WHERE clause, so every
        ' row of [Counter] gets the new values.
        command1.CommandText = "update [counter] set [AppOTCount] = ?, [AppOT] = ?"
        command1.Parameters.Add("@AppOTCount", OleDbType.Integer).Value = startcount
        command1.Parameters.Add("@AppOT", OleDbType.Date).Value = Date.Now
        command1.Connection = connObreza
        connObreza.Open()
        command1.ExecuteNonQuery()
        connObreza.Close()
        ' The session's start, which Obreza_FormClosing measures AppDuration from.
        dtstart(0)(1) = command1.Parameters(1).Value
        connObreza.Dispose()
        dadapter.Dispose()
        command1.Dispose()

        GC.Collect()

        ' Fill opens a closed connection itself and closes it again afterwards, so these reads
        ' never call Open.
        Dim dt As New DataTable
        connObreza = New OleDbConnection(obrezaConstring)
        dadapter = New OleDbDataAdapter("SELECT [msgState] FROM [AppSettings]", connObreza)
        dadapter.Fill(dt)
        ' Only the last row decides MsgState, because each row overwrites it. An empty table leaves
        ' MsgState unchanged.
        For Each row As DataRow In dt.Rows
            If row("msgState").ToString = "1" Then
                MsgState = 1
            Else
                MsgState = 0
            End If
        Next

        dt = New DataTable
        connObreza = New OleDbConnection(obrezaConstring)
        dadapter = New OleDbDataAdapter("SELECT [SummaryState] FROM [SummarySettings]", connObreza)
        dadapter.Fill(dt)
        ' Only the last row decides SummaryState, because each row overwrites it. An empty table leaves
        ' SummaryState unchanged.
        For Each row As DataRow In dt.Rows
            If row("SummaryState").ToString = "1" Then
                SummaryState = 1
            Else
                SummaryState = 0
            End If
        Next

        ' Both workers run their DoWork off the UI thread. Their RunWorkerCompleted handlers run
        ' back on the form's thread, which is why the text boxes are only touched there.
        ' FormLoading is cleared right after the workers start, not when they finish.
        bgwITCAuto.RunWorkerAsync()
        bgw_autocomplete.RunWorkerAsync()
        FormLoading = False
    End Sub

    ''' <summary>
    ''' Builds the source for TextBox1's suggestions in the background. The list is only attached to
    ''' the control once the worker completes.
    ''' </summary>
    Private Sub bgwITCAuto_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwITCAuto.DoWork
        CBAutocompleteSource()
    End Sub

    ''' <summary>
    ''' The custom source is assigned before the source type and mode are switched, so suggestions
    ''' take effect with the complete list.
    ''' </summary>
    Private Sub bgwITCAuto_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwITCAuto.RunWorkerCompleted
        TextBox1.AutoCompleteCustomSource = ITCAutoCompleteSource
        TextBox1.AutoCompleteSource = AutoCompleteSource.CustomSource
        TextBox1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
    End Sub

    ''' <summary>
    ''' Builds the source for TextBox2's suggestions in the background, mirroring bgwITCAuto.
    ''' </summary>
    Private Sub bgw_autocomplete_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_autocomplete.DoWork
        CBITEMAutocompleteSource()
    End Sub

    Private Sub bgw_autocomplete_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_autocomplete.RunWorkerCompleted
        TextBox2.AutoCompleteCustomSource = ItemAutoCompleteSource
        TextBox2.AutoCompleteSource = AutoCompleteSource.CustomSource
        TextBox2.AutoCompleteMode = AutoCompleteMode.SuggestAppend
    End Sub

    ''' <summary>
    ''' Reads every row of the named table from the itchsConstring database into a new DataTable
    ''' named "DT" plus the table name. For example, "Ports" gives a table named "DTPorts" filled by
    ''' SELECT * FROM [Ports]. It replaces the shared connObreza and dadapter fields along the way.
    ''' </summary>
    Public Function Table_Add(ByVal name As String) As DataTable
        Dim fulldatatable As New DataTable
        fulldatatable.TableName = "DT" & name
        connObreza = New OleDbConnection(itchsConstring)
        dadapter = New OleDbDataAdapter("SELECT * FROM [" & name & "]", connObreza)
        dadapter.Fill(fulldatatable)

        Return fulldatatable
    End Function

    ''' <summary>
    ''' Year texts are compared as strings, which orders four-digit years correctly. The start year
    ''' is moved to the end year only when the end's text is smaller and its list index is also
    ''' higher than the start's. Either way, the end month list is then refreshed for the chosen
    ''' year through GetMonths.
    ''' </summary>
    Private Sub eyear_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles eyear.SelectedIndexChanged
        If eyear.Text < syear.Text Then
            If eyear.SelectedIndex > syear.SelectedIndex Then
                syear.Text = eyear.Text
            End If

        End If
        GetMonths(eyear.Text, emonth)

    End Sub

    ''' <summary>
    ''' Only applies within a single year. If the end month's index has moved past the start
    ''' month's, the end month is set to the start month's text.
    ''' </summary>
    Private Sub smonth_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles smonth.SelectedIndexChanged
        If eyear.Text = syear.Text Then
            If emonth.SelectedIndex > smonth.SelectedIndex Then
                emonth.Text = smonth.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors smonth's handler but copies the end month into the start month. If that change
    ''' re-enters smonth's handler, both indexes are then equal, so neither condition holds again
    ''' and the pair settles.
    ''' </summary>
    Private Sub emonth_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles emonth.SelectedIndexChanged
        If eyear.Text = syear.Text Then
            If emonth.SelectedIndex > smonth.SelectedIndex Then
                smonth.Text = emonth.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raises the end year to match when the start passes it. That assignment can fire eyear's
    ''' handler, which refreshes emonth in turn. The start month list is then refreshed for the
    ''' start year.
    ''' </summary>
    Private Sub syear_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles syear.SelectedIndexChanged
        If syear.Text > eyear.Text Then
            eyear.Text = syear.Text
        End If
        GetMonths(syear.Text, smonth)
    End Sub

    ''' <summary>
    ''' Handles both buttons, but the menu always opens 20 pixels right and down from btndesc,
    ''' whichever button was clicked.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click, btndesc.Click
        wordsearch.Show(btndesc, 20, 20)
    End Sub

    ''' <summary>
    ''' This handler and the next two check their own item and clear the other three, so the
    ''' match-mode items behave as one choice.
    ''' </summary>
    Private Sub ExactWordToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles mnuCMEP.Click
        mnuCMEP.Checked = True
        mnuCMAW.Checked = False
        mnuCMANW.Checked = False
        StartingWithToolStripMenuItem.Checked = False
    End Sub

    Private Sub mnuCMAW_Click(sender As System.Object, e As System.EventArgs) Handles mnuCMAW.Click
        mnuCMEP.Checked = False
        mnuCMAW.Checked = True
        mnuCMANW.Checked = False
        StartingWithToolStripMenuItem.Checked = False
    End Sub

    Private Sub AnywhereInThePhraseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles mnuCMANW.Click
        mnuCMEP.Checked = False
        mnuCMAW.Checked = False
        mnuCMANW.Checked = True
        StartingWithToolStripMenuItem.Checked = False
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires when the button is unchecked as well as when it is checked, and this
    ''' handler does not test Checked. The direction word feeds the description alias, so "Import"
    ''' gives "Imported Product Description".
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged
        SplitContainer2.SplitterDistance = 125
        Label9.Text = "Supplier Country"
        type = "Import"
        ' Derived columns appear only when a currency past index 0 is chosen that is neither USD
        ' nor EURO, because those two already have their own columns. Each one divides the rupee
        ' figure by [Currency] and rounds to 2 places. For example, a value of 1000 with a
        ' [Currency] of 80 gives 12.5, headed "Value in" plus the ComboBox2 text.
        If ComboBox2.SelectedIndex > 0 Then
            If _currencyval = "USD" Or _currencyval = "EURO" Then
                query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" & type & "ed Product Description], " & _
                "[Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], " & _
                "[Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], " & _
                "[Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], " & _
                "[Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], " & _
                "[Total Duty], [Total Value with Duty], [Rate with Duty]"
            Else
                query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" & type & "ed Product Description], " & _
                "[Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], " & _
                "[Value(€Euro)] as [Value in Euro], Round([Value(INR)]/[Currency],2) as [Value in " & ComboBox2.Text & "], " & _
                "[Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], " & _
                "[Rate(€Euro)] as [Rate in Euro], Round([Rate(INR)]/[Currency],2) as [Rate in " & ComboBox2.Text & "], " & _
                "[FPort] as [Foreign Port], [CountName] as [Foreign Country], " & _
                "[Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty]," & _
                "[Total Duty],[Total Value With Duty],[Rate With Duty]"
            End If

        Else
            query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" & type & "ed Product Description], " & _
            "[Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], " & _
            "[Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], " & _
            "[Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], " & _
            "[Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], " & _
            "[Total Duty], [Total Value with Duty], [Rate with Duty]"
        End If


    End Sub

    ''' <summary>
    ''' Builds the same column list as RadioButton2's handler, with "Export" giving "Exported
    ''' Product Description". The short sleeps pause the UI thread between steps.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Threading.Thread.Sleep(20)
        SplitContainer2.SplitterDistance = 125
        Threading.Thread.Sleep(20)
        type = "Export"
        Threading.Thread.Sleep(20)
        Label9.Text = "Buyer Country"
        Threading.Thread.Sleep(20)
        If ComboBox2.SelectedIndex > 0 Then
            If _currencyval = "USD" Or _currencyval = "EURO" Then
                query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" & type & "ed Product Description], " & _
                "[Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], " & _
                "[Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], " & _
                "[Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], " & _
                "[Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], " & _
                "[Total Duty], [Total Value with Duty], [Rate with Duty]"
            Else
                query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" & type & "ed Product Description], " & _
                "[Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], " & _
                "[Value(€Euro)] as [Value in Euro], Round([Value(INR)]/[Currency],2) as [Value in " & ComboBox2.Text & "], " & _
                "[Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], " & _
                "[Rate(€Euro)] as [Rate in Euro], Round([Rate(INR)]/[Currency],2) as [Rate in " & ComboBox2.Text & "], " & _
               "[FPort] as [Foreign Port], [CountName] as [Foreign Country], " & _
                "[Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty]," & _
                "[Total Duty],[Total Value With Duty],[Rate With Duty]"
            End If

        Else
            query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" & type & "ed Product Description], " & _
            "[Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], " & _
            "[Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], " & _
            "[Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], " & _
            "[Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], " & _
            "[Total Duty], [Total Value with Duty], [Rate with Duty]"
        End If


    End Sub


    ''' <summary>
    ''' The button hover handlers below share one pattern: entering shows a hand cursor and
    ''' Firebrick, and leaving restores the arrow and DodgerBlue.
    ''' </summary>
    Private Sub Button1_MouseEnter(sender As Object, e As System.EventArgs) Handles Button1.MouseEnter
        Me.Cursor = Cursors.Hand
        Dim p As Color
        Button1.BackColor = Color.Firebrick

    End Sub

    Private Sub Button1_MouseLeave(sender As Object, e As System.EventArgs) Handles Button1.MouseLeave
        Me.Cursor = Cursors.Arrow
        Dim p As Color
        Button1.BackColor = Color.DodgerBlue
    End Sub
    Private Sub Button2_MouseEnter(sender As Object, e As System.EventArgs) Handles Button2.MouseEnter
        Me.Cursor = Cursors.Hand
        Dim p As Color
        Button2.BackColor = Color.Firebrick

    End Sub

    Private Sub Button2_MouseLeave(sender As Object, e As System.EventArgs) Handles Button2.MouseLeave
        Me.Cursor = Cursors.Arrow
        Dim p As Color
        Button2.BackColor = Color.DodgerBlue
    End Sub


    Private Sub Button3_MouseEnter(sender As Object, e As System.EventArgs) Handles Button3.MouseEnter
        Me.Cursor = Cursors.Hand
        Dim p As Color
        Button3.BackColor = Color.Firebrick

    End Sub

    Private Sub Button3_MouseLeave(sender As Object, e As System.EventArgs) Handles Button3.MouseLeave
        Me.Cursor = Cursors.Arrow
        Dim p As Color
        Button3.BackColor = Color.DodgerBlue
    End Sub




    ''' <summary>
    ''' Loads the portal home page and switches SplitContainer1 to its first panel, where the
    ''' browser view is shown.
    ''' </summary>
    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click
        WebBrowser1.Navigate("http://www.tradeportal.example/")
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = True

    End Sub

    ''' <summary>
    ''' Opens the export folder in Explorer, with the path quoted so that spaces in it stay one
    ''' argument. If the folder is missing, it is created and opened only after the user agrees, and
    ''' answering No does nothing. Windows paths ignore case, so "Data In Excel" names the same
    ''' folder as targetFolder.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim targetFolder As String = Application.StartupPath & "\Data in Excel"

        If IO.Directory.Exists(targetFolder) = True Then
            System.Diagnostics.Process.Start("explorer.exe", """" & targetFolder & """")
        Else
            Dim msg As DialogResult
            msg = MessageBox.Show("Directory does not exist. Do you wish to create the directory for future use", "Excel data not found", MessageBoxButtons.YesNo)
            If msg = Windows.Forms.DialogResult.Yes Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\Data In Excel\")
                Dim d1 As New Dialog1
                d1.CheckBox1.Visible = False
                d1.LinkLabel1.Visible = False
                d1._message = "Directory has been created"
                d1.Text = "Directory created Succesfully"
                d1.ShowDialog()

                System.Diagnostics.Process.Start("explorer.exe", """" & targetFolder & """")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opened modelessly, so the main form stays usable while options are shown.
    ''' </summary>
    Private Sub OptionsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim f1 As New frmOptions
        f1.Show()
    End Sub

    ''' <summary>
    ''' Runs the ITC picker modally, then appends whatever it left in addAdvSearch to TextBox1. A
    ''' comma is added only when both sides have text, so "8471" plus "8473" gives "8471,8473".
    ''' addAdvSearch is cleared so the next run starts fresh.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim f1 As New frmITC
        f1.ShowDialog(Me)
        If TextBox1.Text.Trim <> "" And addAdvSearch <> "" Then
            TextBox1.Text &= ","
        End If
        TextBox1.Text &= addAdvSearch
        addAdvSearch = ""
    End Sub
    Private Sub Button5_MouseEnter(sender As Object, e As System.EventArgs) Handles Button5.MouseEnter
        Button5.BackColor = Color.Red
    End Sub

    Private Sub Button5_MouseLeave(sender As Object, e As System.EventArgs) Handles Button5.MouseLeave
        Button5.BackColor = Color.SteelBlue
    End Sub

    Private Sub btndesc_MouseEnter(sender As Object, e As System.EventArgs) Handles btndesc.MouseEnter
        btndesc.BackColor = Color.Red
    End Sub

    Private Sub btndesc_MouseLeave(sender As Object, e As System.EventArgs) Handles btndesc.MouseLeave
        btndesc.BackColor = Color.SteelBlue
    End Sub

    ''' <summary>
    ''' Returns to the search view and hides SplitContainer3's first panel.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = True
        SplitContainer3.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' Shows the results panel only when the grid holds rows. Otherwise it explains why and keeps
    ''' the search panel in front.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        If DataGridView1.Rows.Count > 0 Then
            SplitContainer1.Panel1Collapsed = True
            SplitContainer1.Panel2Collapsed = False
        Else
            Dim d1 As New Dialog1
            d1.CheckBox1.Visible = False
            d1.LinkLabel1.Visible = False
            d1.Text = ""
            d1._message = "No Data has been searched." & Environment.NewLine & Environment.NewLine & " Please Search data ."
            d1.ShowDialog()

            SplitContainer1.Panel1Collapsed = False
            SplitContainer1.Panel2Collapsed = True
        End If
    End Sub

    ''' <summary>
    ''' Passes the same sender and arguments through to Button2_Click.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        Button2_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Copies the application's data folder into an "Obreza Backup" subfolder of the chosen folder,
    ''' with Process 1 selecting the backup run. Cancelling the folder dialog does nothing.
    ''' </summary>
    Private Sub BackupDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BackupDataToolStripMenuItem.Click
        Dim cpy As New CopyProgress
        cpy._sourcepath = Application.StartupPath & "\App_data\data\"
        Dim targetFolder As String

        Dim r As DialogResult = FolderBrowserDialog1.ShowDialog
        If r = Windows.Forms.DialogResult.OK Then
            ' Backups go into an "Obreza Backup" subfolder of the chosen folder.
            targetFolder = FolderBrowserDialog1.SelectedPath & "\" & "Obreza Backup\"

            If targetFolder <> "" Then
                cpy._destpath = targetFolder
                cpy.Process = 1
                cpy.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets Process 2 to copy from the chosen folder into the application's data folder. Both
    ''' folder levels are created first if missing, so the destination exists before the copy
    ''' starts. Cancelling the folder dialog does nothing.
    ''' </summary>
    Private Sub RestoreDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RestoreDataToolStripMenuItem.Click
        Dim cpy As New CopyProgress
        cpy.DestinationFolder = Application.StartupPath & "\App_data\data\"
        Dim targetFolder As String

        If IO.Directory.Exists(Application.StartupPath & "\App_data\") = False Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\App_data\")
        Else
        End If

        If IO.Directory.Exists(Application.StartupPath & "\App_data\data\") = False Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\App_data\data\")
        Else
        End If

        Dim r As DialogResult = FolderBrowserDialog1.ShowDialog
        If r = Windows.Forms.DialogResult.OK Then
            targetFolder = FolderBrowserDialog1.SelectedPath

            If targetFolder <> "" Then
                cpy.SourceFolder = targetFolder
                cpy.Process = 2

                cpy.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the selected grid cells on the clipboard, then calls ExportSelectedCells. It also
    ''' builds a name from the search criteria, from search text and period through direction, mode,
    ''' countries, ports and currency. For example, a search text of "8471", months M1 to M3 and one
    ''' year Y for an import give "8471-M1_M3-Y-Im". It also resets type to match the checked
    ''' direction button.
    ''' </summary>
    Private Sub ExportSelectedItemToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportSelectedItemToolStripMenuItem.Click
        Dim start As DateTime = DateTime.Now
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent)
        Dim filename As String = ""
        If TextBox1.Text <> "" Then
            filename = filename & TextBox1.Text & "-"
        End If

        If TextBox2.Text <> "" Then
            filename = filename & TextBox2.Text & "-"
        End If

        If emonth.Text <> smonth.Text Then
            filename = filename & smonth.Text & "_" & emonth.Text & "-"
        Else
            filename = filename & smonth.Text & "-"
        End If
        If eyear.Text <> syear.Text Then
            filename = filename & syear.Text & "_" & eyear.Text
        Else
            filename = filename & syear.Text
        End If

        If RadioButton2.Checked = True Then
            type = "Import"
            filename = filename & "-Im"
        End If
        If RadioButton1.Checked = True Then
            type = "Export"
            filename = filename & "-Ex"
        End If
        If mode.SelectedIndex > 0 Then
            filename = filename & "-" & mode.Text
        End If
        ' Each selected country adds "-" plus its name, and a single "_" closes the country part.
        ' The ports that follow add no such closing mark.
        If ListBox1.SelectedItems.Count > 0 Then
            For Each item As System.Object In ListBox1.SelectedItems
                filename = filename & "-" & item.ToString
            Next
            filename = filename & "_"
        End If
        If ListBox2.SelectedItems.Count > 0 Then
            For Each item As System.Object In ListBox2.SelectedItems
                filename = filename & "-" & item.ToString
            Next
        End If

        If ComboBox2.SelectedIndex > 0 Then
            filename = filename & "-" & ComboBox2.Text
        End If
        ExportSelectedCells()

        Dim [end] As DateTime = DateTime.Now
        Dim intTotalTime As Long = DateDiff(DateInterval.Second, start, [end])
    End Sub

End Class
