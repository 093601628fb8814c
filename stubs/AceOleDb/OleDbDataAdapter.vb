' Stand-in for the ACE OLE DB provider (Microsoft.ACE.OLEDB.12.0) over SQLite (Mono.Data.Sqlite): the
' data adapter and the command builder (its INSERT/UPDATE/DELETE use [quoted] names and "?" markers).
Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Inherits Common.DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            MyBase.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            MyBase.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows ReadOnly Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
        End Property

    End Class

    Public Class OleDbCommandBuilder
        Inherits Common.DbCommandBuilder

        Public Sub New(adapter As OleDbDataAdapter)
            QuotePrefix = "["
            QuoteSuffix = "]"
            DataAdapter = adapter
        End Sub

        Protected Overrides Sub ApplyParameterInfo(parameter As Common.DbParameter, row As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "?"
        End Function

        ''' <summary>
        ''' Empty in this stub, so the builder never fills in missing commands during Update, unlike
        ''' System.Data.OleDb, where it hooks the adapter's RowUpdating event.
        ''' </summary>
        Protected Overrides Sub SetRowUpdatingHandler(adapter As Common.DbDataAdapter)
        End Sub

    End Class

End Namespace
