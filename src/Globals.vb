' Holds application-wide state that the forms share: connection strings for several Access
' databases opened through the ACE OLE DB provider, working tables, search bounds and filter
' inputs, plus helpers that use them. Search results are read in inclusive ID ranges from the
' [Search] table of a database in the temp folder, and the elapsed time is shown on a label passed
' in. The product description filters then delete rows from a loaded table, driven by
' Product_Filter and type, which callers must set first. Helpers that assign the module's
' connection and adapter fields build new objects on each call, so those fields only reflect the
' latest call.
Imports System.Data.OleDb

Module Globals
    Public addAdvSearch As String
    Public connObreza As OleDbConnection
    Public connITCHS As OleDbConnection
    Public connData As OleDbConnection
    Public searchData As OleDbConnection
    Public searchData1 As OleDbConnection
    Public connIMS As OleDbConnection
    Public dadapter As OleDbDataAdapter
    Public command1 As OleDbCommand
    Public main_query_string As Object = ""
    Public ProductContains As Boolean = False
    Public query2 As String
    Public _currencyval As String
    Public test1 As String
    Public _appclose As String
    ''' <summary>
    ''' Ends with a backslash, so callers can append a file name directly.
    ''' </summary>
    Public DefaultExcelPath As String = Application.StartupPath & "\Data In Excel\"
    Public ExcelSheetName As String
    Public sheet_name As String
    Public SearchCheck As Boolean = False
    ''' <summary>
    ''' Default bounds for the ID window; the three-argument FilterID overwrites both with the range
    ''' it last read.
    ''' </summary>
    Public Low_ID As Integer = 1
    Public High_ID As Integer = 1000
    Public DataTable_Universal As DataTable = Nothing
    Public ITCAutoCompleteSource As New AutoCompleteStringCollection
    Public ItemAutoCompleteSource As New AutoCompleteStringCollection
    Public field As String
    Public ITC_Split() As String
    Public ITC_len As Integer
    Public PROD_Split() As String
    Public PROD_len As Integer
    Public Port_Split() As String
    Public Port_len As Integer
    Public Country_Split() As String
    Public Country_len As Integer
    Public Mode_Split() As String
    Public Mode_len As Integer
    Public currTab As Integer = 0
    Public Rows As Integer = 0
    ''' <summary>
    ''' These data sources are relative file names, unlike the two search databases, which sit in
    ''' the system temp folder.
    ''' </summary>
    Public obrezaConstring As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=Obreza.accdb"
    Public itchsConstring As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=ITC-HS.accdb;Persist Security Info=true;"
    ''' <summary>
    ''' Stops at a folder rather than a file, so a database file name has to be appended before this
    ''' string can be used.
    ''' </summary>
    Public dataConstring As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=App_Data\Data\"
    Public searchConstring As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & System.IO.Path.GetTempPath() & "tempEI.accdb"
    Public searchConstring1 As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & System.IO.Path.GetTempPath() & "Search1.accdb"
    Public IMSConstring As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=imsDB.accdb"
    ''' <summary>
    ''' Zero-based, so a month number n maps to MonthArray(n - 1).
    ''' </summary>
    Public MonthArray() As String = {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"}
    Public TabVar As String = ""
    Public TabsReady As Boolean = False
    Public TabsReadyCheck As Boolean = False
    Public _Region As Integer
    Public _currency As String
    Public field1 As String = ""
    Public field2 As String = ""
    Public _Country_len As Integer
    Public _Port_len As Integer
    Public _countryname As String
    Public _portname As String
    Public CurrentTab1 As String = ""
    Public CurrentTab2 As String = ""
    Public dtMain As New DataTable
    Public dtMain_TEMP As New DataTable
    Public dtMonth As New DataTable
    Public dtYear As New DataTable
    Public dtIndiaPort As New DataTable
    Public dtCountry As New DataTable
    Public dtRegion As New DataTable
    Public dtQuery As New DataTable
    Public dtSavedParams As New DataTable
    Public dtitc As New DataTable
    Public dtstart As New DataTable
    Public dtAutoComplete As New DataTable
    Public command As OleDbCommand
    Public iocb As OleDbCommandBuilder
    Public adapter As OleDbDataAdapter
    Public Dataset_Product As New DataSet
    Public Dataset_ITC As New DataSet
    Public PrefSearchOpen As Boolean = True
    Public ObrezaCode() As String = {}
    Public ItemDes As New List(Of String)
    Public tempObrezaCode As New List(Of String)
    Public tempItemDes As New List(Of String)
    ''' <summary>
    ''' The column list for the three-argument FilterID. Aliases such as [Exported Product
    ''' Description] are the column names that the description filters build from type, e.g. type
    ''' "Export" gives "Exported Product Description".
    ''' </summary>
    Public query As String = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [Exported Product Description], [Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], [Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], [Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], [Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], [Total Duty], [Total Value with Duty], [Rate with Duty]"
    Public _icount As Integer = 0
    Public accessquery As String = ""
    Public accesspath As String = ""
    Public ExportClick As Boolean = False
    Public dtER As New DataTable
    Public rowcount As Integer = 0
    Public i As Integer = 0
    Public type As String = ""
    Public ItemCode As String = ""
    Public ItemDesc As String = ""
    Public TMode As String = ""
    Public CRegion As Integer = 0
    Public _port As String = ""
    Public _country As String = ""
    Public Value As Double = 0.0
    Public Value2 As Double = 0.0
    Public ValueFilterType As Integer = 0
    Public _temp As String = ""
    Public itemCounter As Integer = 0
    Public cType1 As String = ""
    Public MsgState As Integer = 1
    Public SummaryState As Integer = 1
    Public dt_data As New DataTable
    Public dt_ss As New DataTable
    Public da_ss As New OleDbDataAdapter
    Public _Mode1() As String = {}
    Public _Mode As String = ""
    Public QType As String = ""
    Public QITC As String = ""
    Public QProduct As String = ""
    Public Product_Filter As String = ""
    Public _Country_Split() As String = {}
    Public _Port_Split() As String = {}
    Public updateStat As Boolean = False

    Public Function Sec2Min(ByVal secs As Integer) As String
        Dim mins As Integer
        Dim secsLeft As Integer
        Dim prompt1 As String = ""

        ' For example, 125 seconds gives "2 minutes and 5 seconds."
        secsLeft = secs Mod 60
        mins = secs \ 60

        prompt1 = mins.ToString + " minutes and " + secsLeft.ToString + " seconds."

        ' From 60 minutes the whole hours are split off, so 3700 seconds give "1 hours, 1 minutes
        ' and 40 seconds."
        If mins >= 60 Then
            prompt1 = (mins \ 60).ToString + " hours, " + (mins Mod 60).ToString + " minutes and " + secsLeft.ToString + " seconds."
        End If
        Return prompt1
    End Function

    ''' <summary>
    ''' Uses the column list passed in, which shadows the module-level query. BETWEEN is inclusive,
    ''' so bounds 1 and 1000 return IDs 1 through 1000.
    ''' </summary>
    Public Function FilterID(ByVal LBound As Integer, ByVal UBound As Integer, ByVal Maxcount As Integer, ByVal query As String, ByVal lb1 As Label) As DataTable
        Dim tdt1 As New DataTable
        Dim T1 As Date = Date.Now
        Dim ptime As Long

        connData = New OleDb.OleDbConnection(searchConstring)
        dadapter = New OleDb.OleDbDataAdapter("select " & query & " from [Search] where [ID] between " & LBound & " and " & UBound, connData)
        ' Fill opens the closed connection itself and closes it again afterwards.
        dadapter.Fill(tdt1)

        Dim T2 As Date = Date.Now
        ' DateDiff in seconds counts second boundaries crossed, so a fast fill can still show 1
        ' second and the label only ever shows whole seconds.
        ptime = DateDiff(DateInterval.Second, T1, T2)
        lb1.Text = "Total Searching Time : " + Sec2Min(CInt(ptime))
        FilterID = tdt1
    End Function

    ''' <summary>
    ''' Same range read as the overload above, but it always selects the module-level query columns
    ''' and records the bounds in Low_ID and High_ID for later use.
    ''' </summary>
    Public Function FilterID(ByVal LBound As Integer, ByVal UBound As Integer, ByVal lb1 As Label) As DataTable
        Dim tdt1 As DataTable
        Dim T1 As Date = Date.Now
        Low_ID = LBound
        High_ID = UBound
        Dim ptime As Long

        tdt1 = New DataTable
        connData = New OleDb.OleDbConnection(searchConstring)
        dadapter = New OleDb.OleDbDataAdapter("select " & query & " from [Search] where [ID] between " & LBound & " and " & UBound, connData)
        dadapter.Fill(tdt1)


        Dim T2 As Date = Date.Now
        ptime = DateDiff(DateInterval.Second, T1, T2)
        lb1.Text = "Total Searching Time : " + Sec2Min(CInt(ptime))
        FilterID = tdt1
    End Function
    ''' <summary>
    ''' There is no WHERE clause, so Val is written into the [Rows] column of every row in
    ''' [AppSettings].
    ''' </summary>
    Public Sub UpdateRows(ByVal Val As Integer)
        connObreza = New OleDb.OleDbConnection(obrezaConstring)
        Try
            command1 = New OleDbCommand("Update [AppSettings] set [Rows] = " & Val, connObreza)
            connObreza.Open()
            command1.ExecuteNonQuery()
            connObreza.Close()

        Catch ex As Exception
            connObreza.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The list is sorted in place, and duplicates are removed only when they end up next to each
    ''' other. For example, {"b","a","b"} becomes {"a","b"}.
    ''' </summary>
    Public Sub ListRemoveDups(ByVal Source As List(Of String), Optional ByVal IgnoreCase As Boolean = False)
        Dim counter As Integer
        Source.Sort()
        counter = Source.Count - 1
        ' Walking from the end means RemoveAt only shifts items that were already compared. The
        ' loop stops at index 1 because each item is compared with the one before it; an empty or
        ' single-item list skips it.
        While counter > 0
            If IgnoreCase Then
                If Source(counter).ToLower = Source(counter - 1).ToLower Then
                    Source.RemoveAt(counter)
                End If
            Else
                If Source(counter) = Source(counter - 1) Then
                    Source.RemoveAt(counter)
                End If
            End If
            counter -= 1
        End While
    End Sub

    Public Function GetRegion(ByVal lstcount As Integer) As String
        GetRegion = ""
        If lstcount > 0 Then
            GetRegion = "("
            For i As Integer = 0 To lstcount - 1
                ' Each term uses the loop index, so 2 yields "(ERegion = '0' OR ERegion = '1')".
                ' Zero or less returns "".
                GetRegion = GetRegion & "ERegion = '" & i & "' OR "
            Next
            ' Drops the trailing " OR " (four characters) before the closing bracket is added.
            GetRegion = GetRegion.Substring(0, GetRegion.Length - 4) & ")"
        End If
        Return GetRegion
    End Function

    Public Sub GetMonths(ByVal Year As Integer, ByVal cmb As ComboBox)
        Dim dt As New DataTable
        connObreza = New OleDb.OleDbConnection(obrezaConstring)
        dadapter = New OleDb.OleDbDataAdapter("Select * from [Month] where [Year] = " & Year & " order by [ID] desc", connObreza)
        dadapter.Fill(dt)
        For i As Integer = 0 To dt.Rows.Count - 1
            If System.IO.File.Exists(Application.StartupPath & "\App_Data\Data\E" & dt(i)(5).ToString) Or System.IO.File.Exists(Application.StartupPath & "\App_Data\Data\I" & dt(i)(5).ToString) Then
                cmb.Text = dt(i)(1).ToString()
                ' Jumps past the fallback so that a found month is not overwritten by
                ' SelectedIndex = 0.
                GoTo Last
            End If
        Next
        cmb.SelectedIndex = 0
Last:
        dt.Dispose()
        dadapter.Dispose()
        connObreza.Dispose()
        GC.Collect()
    End Sub

    Public Sub CompactandRepair(ByVal Path As String, ByVal filename As String)
        ' cmd /c opens the quoted file with its associated program and passes /compact to it. E.g.
        ' Path "C:\db" and filename "a.accdb" give /c "C:\db\a.accdb" /compact.
        Dim args As String = "/c """ & Path & "\" & filename & """ /compact"
        Dim psi As New ProcessStartInfo("cmd.exe", args)
        Dim process0 As New Process
        process0.StartInfo = psi
        process0.Start()
        ' Close releases the Process object without waiting, so the compaction may still be
        ' running when this returns.
        process0.Close()
    End Sub

    Public Sub CBAutocompleteSource()
        ' Runs on a background worker beside the other one and the UI, so it keeps its own adapter,
        ' connection and table.
        Dim connITCHS As New OleDb.OleDbConnection(itchsConstring)
        Dim dadapter As New OleDbDataAdapter("Select Distinct [Obreza Code] from ChapterDetails order by [Obreza Code] Asc", connITCHS)
        Dim dtAutoComplete As New DataTable
        dadapter.Fill(dtAutoComplete)
        ' ObrezaCode is replaced by this result, while ITCAutoCompleteSource is appended to, so
        ' repeated calls add the codes again.
        ObrezaCode = (From row In dtAutoComplete Select row.Field(Of String)("Obreza Code")).ToArray
        ITCAutoCompleteSource.AddRange(ObrezaCode)
        connITCHS.Dispose()
        dadapter.Dispose()
        GC.Collect()
    End Sub

    Public Sub CBITEMAutocompleteSource()
        Dim rw As DataRow
        ' Local declarations shadow the module-level connection, adapter and table of the same
        ' names, as in CBAutocompleteSource.
        Dim connITCHS As New OleDb.OleDbConnection(itchsConstring)
        Dim dadapter As New OleDbDataAdapter("Select * from [Items]", connITCHS)
        Dim dtAutoComplete As New DataTable
        dadapter.Fill(dtAutoComplete)
        For Each rw In dtAutoComplete.Rows
            ' Each call appends descriptions to ItemAutoCompleteSource without clearing it first.
            ItemAutoCompleteSource.Add(rw("ItemDescription").ToString)
        Next
        ItemDes.Sort()
        connITCHS.Dispose()
        dadapter.Dispose()
        dtAutoComplete.Dispose()
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Keeps only rows whose description contains none of the filter words. Matching ignores case
    ''' and uses substrings, so the filter "steel, pipe" removes any row that mentions either word.
    ''' </summary>
    Public Sub DoesNotContains(ByVal datagrid As DataGridView, ByVal dtmain1 As DataTable)
        If Product_Filter <> "" Then
            dtMain_TEMP = dtmain1.Copy()
            Dim _Filter() As String
            Dim ProductList As New List(Of Boolean)
            Dim x1 As Integer
            Dim char1() As Char = {",", " "}
            Dim y1 As Integer
            ' Splitting on commas and spaces with empty entries dropped turns "steel, pipe" into
            ' {"steel", "pipe"}.
            _Filter = Product_Filter.Split(char1, StringSplitOptions.RemoveEmptyEntries)
            Dim field As String = type & "ed Product Description"
            Dim description As String = ""

            ' Descriptions are read from the copy while rows are deleted by the same index in
            ' dtmain1. For rows loaded rather than newly added, Delete only marks the row, so the
            ' indices keep lining up until AcceptChanges removes them.
            For x1 = 0 To dtMain_TEMP.Rows.Count - 1
                ' A DBNull description reads as "", which holds none of the words.
                description = dtMain_TEMP(x1)(field).ToString
                ProductList.Clear()
                For y1 = 0 To _Filter.Count() - 1
                    If Not description.ToLower().Contains(_Filter(y1).ToLower()) Then
                        ProductList.Add(True)
                    Else
                        ProductList.Add(False)
                    End If
                Next
                ' A False entry means at least one word was found in the description, so the row
                ' goes.
                If ProductList.Contains(False) Then
                    dtmain1.Rows(x1).Delete()
                End If
            Next
            dtmain1.AcceptChanges()
            ' Clearing DataSource first makes the grid rebind to the same table object.
            datagrid.DataSource = Nothing
            datagrid.DataSource = dtmain1
            dtMain_TEMP = Nothing
            GC.Collect()
        End If

    End Sub

    ''' <summary>
    ''' Keeps only rows whose description contains every filter word, ignoring case. With "steel
    ''' pipe", a row is kept only if both words appear somewhere in its description.
    ''' </summary>
    Public Sub DoesContains(ByVal datagrid As DataGridView, ByVal dtmain1 As DataTable)
        If Product_Filter <> "" Then
            dtMain_TEMP = dtmain1.Copy()
            Dim _Filter() As String
            Dim ProductList As New List(Of Boolean)
            Dim x1 As Integer
            Dim char1() As Char = {",", " "}
            Dim y1 As Integer
            _Filter = Product_Filter.Split(char1, StringSplitOptions.RemoveEmptyEntries)
            Dim field As String = type & "ed Product Description"
            Dim description As String = ""

            For x1 = 0 To dtMain_TEMP.Rows.Count - 1
                description = dtMain_TEMP(x1)(field).ToString
                ProductList.Clear()
                For y1 = 0 To _Filter.Count() - 1
                    If description.ToLower().Contains(_Filter(y1).ToLower()) Then
                        ProductList.Add(True)
                    Else
                        ProductList.Add(False)
                    End If
                Next
                ' A False entry means some word is missing from the description, so the row is
                ' deleted.
                If ProductList.Contains(False) Then
                    dtmain1.Rows(x1).Delete()
                End If
            Next
            ' Removes the marked rows for good, so dtmain1 itself is changed for the caller as
            ' well as for the grid.
            dtmain1.AcceptChanges()
            datagrid.DataSource = Nothing
            datagrid.DataSource = dtmain1
            dtMain_TEMP = Nothing
            GC.Collect()
        End If

    End Sub

End Module
