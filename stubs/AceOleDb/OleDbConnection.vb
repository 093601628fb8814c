' Stand-in for the ACE OLE DB provider (Microsoft.ACE.OLEDB.12.0) over SQLite (Mono.Data.Sqlite): the
' connection. The .accdb files are SQLite files; an "Excel ..." connection is an in-memory database
' into which each [sheet$] the SQL names is loaded from the workbook (ClosedXML), header row as columns.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits Common.DbConnection

        Friend Db As Mono.Data.Sqlite.SqliteConnection
        Private _source As String = ""
        Private Workbook As String
        Private ReadOnly Sheets As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String = ""

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return _source
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' With no open connection this fails on the null Db, where System.Data.OleDb
                ' throws InvalidOperationException; once open, it reports SQLite's version.
                Return Db.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ' A relative path is taken from the current folder; "\" is a separator.
        Friend Shared Function FullPath(path As String) As String
            Return IO.Path.GetFullPath(path.Replace("\"c, "/"c))
        End Function

        ''' <summary>
        ''' Calling Open on an open connection here just opens a new SQLite connection into Db,
        ''' where System.Data.OleDb throws InvalidOperationException.
        ''' </summary>
        Public Overrides Sub Open()
            Dim cs As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim ext As Object = Nothing
            _source = FullPath(cs("Data Source").ToString())
            Dim file As String = _source
            Workbook = Nothing
            If cs.TryGetValue("Extended Properties", ext) AndAlso ext.ToString().StartsWith("Excel") Then
                If Not IO.File.Exists(_source) Then Throw New IO.FileNotFoundException("Could not find file '" & _source & "'.", _source)
                Workbook = _source
                Sheets.Clear()
                file = ":memory:"
            End If
            Db = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
            Db.Open()
        End Sub

        Public Overrides Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' Always throws in this stub, unlike System.Data.OleDb, which starts a transaction on an
        ''' Access database.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As Common.DbTransaction
            Throw New NotSupportedException()
        End Function

        Protected Overrides Function CreateDbCommand() As Common.DbCommand
            Return New OleDbCommand("", Me)
        End Function

        Friend Function Run(text As String, ParamArray values() As Object) As Integer
            Using cmd = Db.CreateCommand()
                cmd.CommandText = text
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@v" & i, values(i))
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ' Loads each [name$] the SQL names (once per open) from the workbook of an Excel connection.
        Friend Sub LoadSheets(sql As String)
            If Workbook Is Nothing Then Return
            For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(sql, "\[([^\]]+)\$\]")
                Dim name As String = m.Groups(1).Value
                If Not Sheets.Add(name) Then Continue For
                Using wb As New ClosedXML.Excel.XLWorkbook(Workbook)
                    Dim used = wb.Worksheet(name).RangeUsed()
                    Dim cols = used.FirstRow().Cells().Select(Function(c, i) "[" & If(c.GetString() = "", "F" & (i + 1), c.GetString()) & "]").ToList()
                    Run("CREATE TABLE [" & name & "$] (" & String.Join(",", cols) & ")")
                    Dim insert As String = "INSERT INTO [" & name & "$] VALUES (" & String.Join(",", cols.Select(Function(c, i) "@v" & i)) & ")"
                    For Each row In used.Rows().Skip(1)
                        Run(insert, Enumerable.Range(1, cols.Count).Select(Function(i) If(row.Cell(i).IsEmpty(), DBNull.Value, row.Cell(i).Value)).ToArray())
                    Next
                End Using
            Next
        End Sub

    End Class

End Namespace
