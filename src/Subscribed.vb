Public Class Subscribed
    ' 0 lists the months that have a data file, 1 the months that have none.
    Public ListType As Integer

    Private Sub Subscribed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ListType = 0 Then
            Me.Text = "Available Subscription"
        Else
            Me.Text = "Not Subscribed"
        End If

        Dim dt As New DataTable
        Dim cn As New OleDb.OleDbConnection(obrezaConstring)
        Dim da As New OleDb.OleDbDataAdapter("Select [Month], [Year], [completepath] from [Month] order by [ID]", cn)
        da.Fill(dt)
        For Each row As DataRow In dt.Rows
            ' A month has data when its export or its import file exists, as in GetMonths.
            Dim hasData As Boolean = System.IO.File.Exists(Application.StartupPath & "\App_Data\Data\E" & row("completepath").ToString) Or System.IO.File.Exists(Application.StartupPath & "\App_Data\Data\I" & row("completepath").ToString)
            If hasData = (ListType = 0) Then
                ListBox1.Items.Add(row("Month").ToString & " " & row("Year").ToString)
            End If
        Next
        da.Dispose()
        cn.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
