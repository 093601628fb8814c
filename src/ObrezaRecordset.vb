' Wraps an OLE DB connection, a data adapter and one DataSet table in a cursor-style record set. A
' query fills the table named "Table", and a shared integer index is the current-row pointer used
' by the Move methods, the Find methods, BOF/EOF and the field indexers. AddNew stages a detached
' row that field writes target until Update appends it and lets a command builder generate the
' insert, update and delete SQL. Filter swaps dtable for a filtered copy, so reads, EOF and
' RecordsCount follow the filtered rows while Update still saves the data set's table. Most
' methods show errors in a message box instead of rethrowing them.
Imports System.Data.OleDb
Public Class ObrezaRecordset
    Dim conn As OleDbConnection
    Dim dadapter As OleDbDataAdapter
    Dim cmdbld As OleDbCommandBuilder
    Dim select_command, insert_command, delete_command, update_command As OleDbCommand
    Dim dset As DataSet
    Dim dtable As DataTable
    ''' <summary>
    ''' Holds the unfiltered table while a filter is active, so the next Filter call can restore it
    ''' before applying a new expression.
    ''' </summary>
    Dim fdTable As DataTable
    ''' <summary>
    ''' Rows of the full table that pass the filter, in view order, so position i here matches row i
    ''' of the filtered copy in dtable and one index addresses both.
    ''' </summary>
    Dim fdRows() As DataRow
    Dim Filtered As Boolean
    Dim drow As DataRow
    ''' <summary>
    ''' Current row position; -1 after loading an empty result. BOF is true below 0 and EOF past the
    ''' last row of dtable, and the Move methods never clamp it.
    ''' </summary>
    Dim index As Long
    ''' <summary>
    ''' True between AddNew and Update, which sends field writes to drow instead of the row at
    ''' index.
    ''' </summary>
    Dim newRow As Boolean
    Dim found As Boolean
    Dim SQLQuery As String
    Dim foundrecords_counter As Long
    ''' <summary>
    ''' Set False before each Fill and True only after Fill returns, so it stays False when a load
    ''' throws.
    ''' </summary>
    Dim operation_finished As Boolean = False

    ''' <summary>
    ''' Leaves the connection string empty, so Connection must supply one before OpenRecordSet.
    ''' </summary>
    Public Sub New()
        Try
            conn = New OleDbConnection
            dadapter = New OleDbDataAdapter
            dset = New DataSet
            index = 0
            newRow = False
            foundrecords_counter = 0
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub
    ''' <summary>
    ''' The connection is created but not opened; the adapter opens a closed connection for Fill and
    ''' closes it afterward.
    ''' </summary>
    Public Sub New(ByVal constr As String)
        Try
            conn = New OleDbConnection(constr)
            dadapter = New OleDbDataAdapter
            dset = New DataSet
            index = 0
            newRow = False
            foundrecords_counter = 0
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub
    Public Sub New(ByVal constr As String, ByVal SQLstr As String)
        Try
            conn = New OleDbConnection(constr)
            SQLQuery = SQLstr
            operation_finished = False
            dadapter = New OleDbDataAdapter(SQLQuery, conn)
            ' AddWithKey also loads primary key information, which OleDbCommandBuilder needs to
            ' generate update and delete commands in Update.
            dadapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            dadapter.MissingMappingAction = MissingMappingAction.Passthrough
            dset = New DataSet
            dtable = dset.Tables.Add("Table")
            dadapter.Fill(dset, "Table")
            operation_finished = True
            ' An empty result sets index to -1 so BOF is true at once; for example, 0 rows give -1
            ' and 5 rows give 0.
            If dset.Tables(0).Rows.Count = 0 Then
                index = -1
            Else
                index = 0
            End If
            newRow = False
            foundrecords_counter = 0
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub
    Public Sub Dispose()
        CloseRecordSet()
    End Sub

    ''' <summary>
    ''' Opens the connection explicitly; it then stays open across fills until CloseRecordSet, and
    ''' the method returns False after showing any error.
    ''' </summary>
    Public Function Connection(ByVal constr As String) As Boolean
        Try
            conn.ConnectionString = constr
            conn.Open()
            Return True
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
            Return False
        End Try
    End Function
    Public Function OpenRecordSet(ByVal SQLstr As String) As Boolean
        Try
            ' Stored so the parameterless Requery can rerun the same query.
            SQLQuery = SQLstr
            operation_finished = False
            dadapter = New OleDbDataAdapter(SQLQuery, conn)
            dadapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            dadapter.MissingMappingAction = MissingMappingAction.Passthrough
            ' Tables.Add throws if the data set already holds a table named "Table"; Requery is
            ' the path that removes one first.
            dtable = dset.Tables.Add("Table")
            dadapter.Fill(dset, "Table")
            operation_finished = True
            If dset.Tables(0).Rows.Count = 0 Then
                index = -1
            Else
                index = 0
            End If
            newRow = False
            foundrecords_counter = 0
            Return True
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
            Return False
        End Try
    End Function
    Public Function OpenRecordSetSchema(ByVal SQLstr As String) As Boolean
        Try
            SQLQuery = SQLstr
            operation_finished = False
            dadapter = New OleDbDataAdapter(SQLQuery, conn)
            dadapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            dadapter.MissingMappingAction = MissingMappingAction.Passthrough
            dtable = dset.Tables.Add("Table")
            ' FillSchema loads only columns and keys, never rows, so index ends at -1 and the
            ' empty table is ready for AddNew.
            dadapter.FillSchema(dset, SchemaType.Source, "Table")
            operation_finished = True
            If dset.Tables(0).Rows.Count = 0 Then
                index = -1
            Else
                index = 0
            End If
            newRow = False
            foundrecords_counter = 0
            Return True
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Any exception ends the sequence silently, so the later objects are not disposed. A
    ''' Nothing dtable (no table loaded) is skipped.
    ''' </summary>
    Public Sub CloseRecordSet()
        Try
            If dtable IsNot Nothing Then dtable.Dispose()
            dset.Dispose()
            dadapter.Dispose()
            conn.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub MoveFirst()
        ' Also sets 0 on an empty table, where EOF is then true because 0 > -1.
        index = 0
    End Sub
    Public Sub MoveLast()
        Try
            ' Counts the data set's table, which under a filter is the full table rather than the
            ' filtered copy in dtable.
            index = dset.Tables(0).Rows.Count - 1
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub

    Public Sub MoveNext()
        ' No bounds check; callers test EOF after moving.
        index += 1
    End Sub
    Public Sub MovePrevious()
        index -= 1
    End Sub
    Public Sub AddNew()
        Try
            ' NewRow gives a detached row with the table's columns and defaults; reads through
            ' FieldValue still see the row at index until Update adds it.
            drow = dset.Tables(0).NewRow
            newRow = True
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub
    ''' <summary>
    ''' Failures are shown in a message box, and the caller gets no result.
    ''' </summary>
    Public Sub Update()
        Try
            If newRow Then
                ' Appending first makes the row Added, so the adapter issues an INSERT for it in
                ' the same Update.
                dset.Tables(0).Rows.Add(drow)
                newRow = False
            End If
            ' The builder derives its commands from the adapter's SELECT and the key information
            ' loaded with AddWithKey.
            cmdbld = New OleDbCommandBuilder(dadapter)
            dadapter.UpdateCommand = cmdbld.GetUpdateCommand()
            dadapter.DeleteCommand = cmdbld.GetDeleteCommand()
            dadapter.InsertCommand = cmdbld.GetInsertCommand()
            ' Update(DataSet) works on the table mapped from the default source name "Table",
            ' which is why every load uses that name; edits made only in a filtered copy are not
            ' saved.
            dadapter.Update(dset)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub
    ''' <summary>
    ''' Scans dset.Tables(0) from row 0. A Nothing criteria matches DBNull cells; otherwise DBNull
    ''' cells are skipped and other cells are compared with the late-bound = operator.
    ''' </summary>
    Public Sub FindFirst(ByVal columnName As String, ByVal criteria As Object)
        Try
            found = False
            index = 0
            While (Not found) And (index < dset.Tables(0).Rows.Count)
                If criteria Is Nothing Then
                    If IsDBNull(dset.Tables(0).Rows(index).Item(columnName)) Then
                        found = True
                    Else
                        index += 1
                    End If
                Else
                    If IsDBNull(dset.Tables(0).Rows(index).Item(columnName)) Then
                        index += 1
                    Else
                        If dset.Tables(0).Rows(index).Item(columnName) = criteria Then
                            found = True
                        Else
                            index += 1
                        End If
                    End If
                End If
            End While
            ' Counts the first hit and each later one through FindNext. With matches at rows 2, 5
            ' and 7 of 10, the counter ends at 3 and index goes back to 2.
            If found Then
                foundrecords_counter = 0
                Dim RowPosition As Long = index
                While Not NoMatch
                    'Do while Exists
                    foundrecords_counter += 1
                    FindNext(columnName, criteria)
                End While
                index = RowPosition
                ' Reset because the last FindNext in the loop left found False.
                found = True
            Else
                foundrecords_counter = 0
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors FindFirst from the last row toward row 0, so the same criteria give the same
    ''' RecordsFound count.
    ''' </summary>
    Public Sub FindLast(ByVal columnName As String, ByVal criteria As Object)
        Try
            found = False
            index = dset.Tables(0).Rows.Count - 1
            While (Not found) And (index > -1)
                If criteria Is Nothing Then
                    If IsDBNull(dset.Tables(0).Rows(index).Item(columnName)) Then
                        found = True
                    Else
                        index -= 1
                    End If
                Else
                    If IsDBNull(dset.Tables(0).Rows(index).Item(columnName)) Then
                        index -= 1
                    Else
                        If dset.Tables(0).Rows(index).Item(columnName) = criteria Then
                            found = True
                        Else
                            index -= 1
                        End If
                    End If
                End If
            End While
            If found Then
                foundrecords_counter = 0
                Dim RowPosition As Long = index
                While Not NoMatch
                    'Do while Exists
                    foundrecords_counter += 1
                    FindPrevious(columnName, criteria)
                End While
                index = RowPosition
                found = True
            Else
                foundrecords_counter = 0
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub
    Public Sub FindPrevious(ByVal columnName As String, ByVal criteria As Object)
        Try
            ' Starts one row above the current one, so repeated calls walk back through earlier
            ' matches; with no match index ends at -1 and BOF is true.
            index -= 1
            found = False
            While (Not found) And (index > -1)
                If criteria Is Nothing Then
                    If IsDBNull(dset.Tables(0).Rows(index).Item(columnName)) Then
                        found = True
                    Else
                        index -= 1
                    End If
                Else
                    If IsDBNull(dset.Tables(0).Rows(index).Item(columnName)) Then
                        index -= 1
                    Else
                        If dset.Tables(0).Rows(index).Item(columnName) = criteria Then
                            found = True
                        Else
                            index -= 1
                        End If
                    End If
                End If
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub
    Public Sub FindNext(ByVal columnName As String, ByVal criteria As Object)
        Try
            ' Starts one row past the current one; with no match index ends at the row count, past
            ' the last row. RecordsFound is not changed here.
            index += 1
            found = False
            While (Not found) And (index < dset.Tables(0).Rows.Count)
                If criteria Is Nothing Then
                    If IsDBNull(dset.Tables(0).Rows(index).Item(columnName)) Then
                        found = True
                    Else
                        index += 1
                    End If
                Else
                    If IsDBNull(dset.Tables(0).Rows(index).Item(columnName)) Then
                        index += 1
                    Else
                        If dset.Tables(0).Rows(index).Item(columnName) = criteria Then
                            found = True
                        Else
                            index += 1
                        End If
                    End If
                End If
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
        End Try
    End Sub

    ''' <summary>
    ''' Reruns the stored query into a fresh "Table" and clears any filter, so the cursor and
    ''' counters start over.
    ''' </summary>
    Public Function Requery() As Boolean 'Uguale a Requery(SQLQuery)
        Try
            operation_finished = False
            dadapter = New OleDbDataAdapter(SQLQuery, conn)
            dadapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            dadapter.MissingMappingAction = MissingMappingAction.Passthrough
            ' Removing the old table first lets Tables.Add below reuse the name "Table".
            If dset.Tables.Contains("Table") Then dset.Tables.Remove("Table")
            dtable = dset.Tables.Add("Table")
            Filtered = False
            dadapter.Fill(dset, "Table")
            operation_finished = True
            If dset.Tables(0).Rows.Count = 0 Then
                index = -1
            Else
                index = 0
            End If
            newRow = False
            foundrecords_counter = 0
            Return True
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
            Return False
        End Try
    End Function
    Public Sub Filter(ByVal fltStr As String)
        Dim dv As DataView
        ' Restoring the full table first keeps filters from stacking: Filter("A=1") then
        ' Filter("B=2") applies B=2 to all rows, not to the A=1 rows.
        If Filtered Then
            dtable = fdTable
        End If
        ' An empty expression only clears the flag, since dtable was already restored above.
        If fltStr = "" Then
            Filtered = False
        Else
            fdTable = dtable
            dv = fdTable.DefaultView
            dv.RowStateFilter = DataViewRowState.CurrentRows
            dv.RowFilter = fltStr
            ' Captured from the same view that ToTable copies, so the positions of fdRows and the
            ' copy line up.
            fdRows = (From v As DataRowView In dv Select v.Row).ToArray()
            ' ToTable returns a detached copy outside dset, so reads and EOF now follow only the
            ' matching rows.
            dtable = dv.ToTable
            Filtered = True
        End If
        ' Index 0 even when nothing matches; EOF is then true.
        MoveFirst()
    End Sub
    ''' <summary>
    ''' Replaces the stored query first, so a later parameterless Requery reruns this one.
    ''' </summary>
    Public Function Requery(ByVal SQLstr As String) As Boolean 'Uguale a OpenRecordSet(SQLstr)
        Try
            SQLQuery = SQLstr
            operation_finished = False
            dadapter = New OleDbDataAdapter(SQLQuery, conn)
            dadapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            dadapter.MissingMappingAction = MissingMappingAction.Passthrough
            If dset.Tables.Contains("Table") Then dset.Tables.Remove("Table")
            dtable = dset.Tables.Add("Table")
            Filtered = False
            dadapter.Fill(dset, "Table")
            operation_finished = True
            If dset.Tables(0).Rows.Count = 0 Then
                index = -1
            Else
                index = 0
            End If
            newRow = False
            foundrecords_counter = 0
            Return True
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
            Return False
        End Try
    End Function
    
#Region "Properties"
    ''' <summary>
    ''' Reflects the most recent Find call; after FindFirst or FindLast it is False whenever a match
    ''' was found, since their counting loops end by setting found back to True.
    ''' </summary>
    Public ReadOnly Property NoMatch() As Boolean
        Get
            If found Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Property AbsolutePosition() As Object
        Get
            Return index
        End Get
        Set(ByVal value As Object)
            ' The Object value is converted to Long with no range check.
            index = value
        End Set
    End Property
    Public ReadOnly Property BOF() As Boolean
        Get
            ' True only below 0, for example after MovePrevious from row 0 or after loading 0
            ' rows.
            If index < 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property EOF() As Boolean
        Get
            ' Measured against dtable, so under a filter it uses the filtered row count. On an
            ' empty table, index -1 gives False here while BOF is True; after MoveFirst, index 0
            ' gives True.
            If index > dtable.Rows.Count - 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Default Public Property FieldValue(ByVal columnName As String) As Object
        Get
            Try
                ' An out-of-range index or unknown column returns Nothing instead of throwing; a
                ' null cell returns DBNull.Value, not Nothing.
                Return dtable.Rows(index).Item(columnName)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal value As Object)
            Try
                ' While an AddNew is pending, writes go to the new row and never to the row at
                ' index. Under a filter the row at index is written in the copy and in the full
                ' table that Update saves.
                If newRow Then
                    drow.Item(columnName) = value
                Else
                    If Filtered Then fdRows(index).Item(columnName) = value
                    dtable.Rows(index).Item(columnName) = value
                End If
            Catch ex As Exception
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Same rules as the by-name indexer, but it addresses the column by its zero-based ordinal.
    ''' </summary>
    Default Public Property FieldValue(ByVal columnIndex As Integer) As Object
        Get
            Try
                Return dtable.Rows(index).Item(columnIndex)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal value As Object)
            Try
                If newRow Then
                    drow.Item(columnIndex) = value
                Else
                    If Filtered Then fdRows(index).Item(columnIndex) = value
                    dtable.Rows(index).Item(columnIndex) = value
                End If
            Catch ex As Exception
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "ADO.NET RecordSet Library Error")
            End Try
        End Set
    End Property
    Public ReadOnly Property RecordsFound() As Long
        Get
            ' Set only by FindFirst and FindLast, and reset to 0 by each load.
            Return foundrecords_counter
        End Get
    End Property
    Public ReadOnly Property RecordsCount() As Long
        Get
            ' Under a filter this is the filtered row count, while the Find methods and MoveLast
            ' count the full table.
            Return dtable.Rows.Count
        End Get
    End Property
    Public ReadOnly Property IsLoadingFinnished() As Boolean
        Get
            ' Stays True after later calls that do not reload.
            Return operation_finished
        End Get
    End Property

    Public ReadOnly Property Fields() As DataColumnCollection
        Get
            ' Columns of the data set's table, so a filter does not change them; after
            ' OpenRecordSetSchema they carry the key information.
            Return dset.Tables(0).Columns
        End Get
    End Property

#End Region
End Class
