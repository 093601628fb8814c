' Stand-in for the ACE OLE DB provider (Microsoft.ACE.OLEDB.12.0) over SQLite (Mono.Data.Sqlite): the
' command. The Access SQL the program sends is rewritten for SQLite; "?" takes the parameters in order.
Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits Common.DbCommand

        Private Const Opt As Text.RegularExpressions.RegexOptions = Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline
        Private ReadOnly Params As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource
        Protected Overrides Property DbConnection As Common.DbConnection
        Protected Overrides Property DbTransaction As Common.DbTransaction

        Protected Overrides ReadOnly Property DbParameterCollection As Common.DbParameterCollection
            Get
                Return Params
            End Get
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return Params
            End Get
        End Property

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As Common.DbParameter
            Return New OleDbParameter()
        End Function

        ' Access SQL to SQLite: "DELETE t.* FROM" / "DELETE * FROM" -> "DELETE FROM"; ";)" -> ")";
        ' "SELECT [DISTINCT] TOP n ..." -> "... LIMIT n"; each ? (in order) and #date# (month first, as Access reads it) -> a parameter.
        Private Function Sql(q As String) As Mono.Data.Sqlite.SqliteCommand
            Dim conn As OleDbConnection = CType(Connection, OleDbConnection)
            conn.LoadSheets(q)
            Dim cmd = conn.Db.CreateCommand()
            Dim n As Integer = 0
            q = Text.RegularExpressions.Regex.Replace(q, "^\s*delete\s+(\S+\.)?\*\s+from\b", "DELETE FROM", Opt)
            q = Text.RegularExpressions.Regex.Replace(q, ";\s*\)", ")")
            q = Text.RegularExpressions.Regex.Replace(q, "^(\s*select\s+(?:distinct\s+)?)top\s+(\d+)\s+(.*?)[;\s]*$", "$1$3 LIMIT $2", Opt)
            cmd.CommandText = Text.RegularExpressions.Regex.Replace(q, "'[^']*'|\[[^\]]*\]|\?|#[^#]*#",
                Function(m)
                    If m.Value <> "?" AndAlso Not m.Value.StartsWith("#") Then Return m.Value
                    Dim name As String = "@p" & cmd.Parameters.Count
                    If m.Value = "?" Then
                        cmd.Parameters.AddWithValue(name, Params(n).Value)
                        n += 1
                    Else
                        cmd.Parameters.AddWithValue(name, Date.Parse(m.Value.Trim("#"c), Globalization.CultureInfo.InvariantCulture))
                    End If
                    Return name
                End Function)
            Return cmd
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As Common.DbDataReader
            Return New OleDbDataReader(Sql(CommandText).ExecuteReader(behavior))
        End Function

        ' The program's own readers take their rows at once, so an open one holds no lock on the file:
        ' in Access an open reader does not keep another connection from writing.
        Public Shadows Function ExecuteReader() As OleDbDataReader
            Dim ds As New DataSet With {.EnforceConstraints = False}
            Dim t = ds.Tables.Add()
            Using r = Sql(CommandText).ExecuteReader()
                If r.FieldCount > 0 Then t.Load(r)
            End Using
            Return New OleDbDataReader(t.CreateDataReader())
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using cmd = Sql(CommandText)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ' SELECT ... INTO [Excel ...;DATABASE=path;...].[sheet] FROM ...: a new sheet of that workbook.
        ' SELECT ... INTO [t] IN 'file' FROM ...: a new table t in that file.
        ' INSERT INTO [t] IN 'file' SELECT ...: rows into t of that file, columns named as the SELECT's.
        Public Overrides Function ExecuteNonQuery() As Integer
            Dim m = Text.RegularExpressions.Regex.Match(CommandText, "^\s*(select\s.*?)\s+into\s+\[excel[^;\]]*;database=([^;]*);[^\]]*\]\.\[([^\]]*)\]\s+(from\s.*)$", Opt)
            If m.Success Then Return ToSheet(m.Groups(1).Value & " " & m.Groups(4).Value, m.Groups(2).Value, m.Groups(3).Value)
            m = Text.RegularExpressions.Regex.Match(CommandText, "^\s*(select\s.*?)\s+into\s+\[([^\]]+)\]\s+in\s+'([^']*)'\s+(from\s.*)$", Opt)
            If m.Success Then
                Dim q As String = m.Groups(1).Value & " " & m.Groups(4).Value
                Return Attached(m.Groups(3).Value, "INSERT INTO ext.[" & m.Groups(2).Value & "] " & q, "CREATE TABLE ext.[" & m.Groups(2).Value & "] (" & Columns(q, True) & ")")
            End If
            m = Text.RegularExpressions.Regex.Match(CommandText, "^\s*insert\s+into\s+\[([^\]]+)\]\s+in\s+'([^']*)'\s+(select\s.*)$", Opt)
            If m.Success Then Return Attached(m.Groups(2).Value, "INSERT INTO ext.[" & m.Groups(1).Value & "] (" & Columns(m.Groups(3).Value, False) & ") " & m.Groups(3).Value)
            Using cmd = Sql(CommandText)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ' The SELECT's output names, with their declared types if typed.
        Private Function Columns(q As String, typed As Boolean) As String
            Using cmd = Sql(q), r = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                Return String.Join(",", Enumerable.Range(0, r.FieldCount).Select(Function(i) "[" & r.GetName(i) & "]" & If(typed, " " & r.GetDataTypeName(i), "")))
            End Using
        End Function

        ' Runs q (after create, if given) with the file attached as "ext".
        Private Function Attached(file As String, q As String, Optional create As String = Nothing) As Integer
            Dim conn As OleDbConnection = CType(Connection, OleDbConnection)
            file = OleDbConnection.FullPath(file)
            If Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("Could not find file '" & file & "'.", file)
            conn.Run("ATTACH DATABASE @v0 AS ext", file)
            Try
                If create IsNot Nothing Then conn.Run(create)
                Using cmd = Sql(q)
                    Return cmd.ExecuteNonQuery()
                End Using
            Finally
                conn.Run("DETACH DATABASE ext")
            End Try
        End Function

        Private Function ToSheet(q As String, file As String, sheet As String) As Integer
            Dim n As Integer = 0
            Using wb As New ClosedXML.Excel.XLWorkbook(OleDbConnection.FullPath(file)), cmd = Sql(q), r = cmd.ExecuteReader()
                Dim ws = wb.Worksheets.Add(sheet)
                For c As Integer = 0 To r.FieldCount - 1
                    ws.Cell(1, c + 1).SetValue(r.GetName(c))
                Next
                While r.Read()
                    n += 1
                    For c As Integer = 0 To r.FieldCount - 1
                        If Not r.IsDBNull(c) Then ws.Cell(n + 1, c + 1).SetValue(r.GetValue(c))
                    Next
                End While
                wb.Save()
            End Using
            Return n
        End Function

    End Class

End Namespace
