''' <summary>
''' Lets the user pick codes from ChapterDetails by prefix and returns the picks through
''' addAdvSearch. Loading the form and every edit of TextBox1 rerun LoadCodes, which refills the
''' list and rechecks codes already in checkedCodes. ItemCheck keeps checkedCodes in step with the
''' boxes, so picks survive refilling. OK joins the picks and Cancel clears addAdvSearch.
''' </summary>
Public Class frmITC
    ' Codes checked so far, kept while the list is narrowed and widened again.
    Private checkedCodes As New List(Of String)

    Private Sub frmITC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCodes()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        LoadCodes()
    End Sub

    ''' <summary>
    ''' Lists the codes of ChapterDetails that start with TextBox1's text.
    ''' </summary>
    Private Sub LoadCodes()
        Dim dt As New DataTable
        Dim cn As New OleDb.OleDbConnection(itchsConstring)
        Dim da As New OleDb.OleDbDataAdapter("Select Distinct [Obreza Code] from ChapterDetails where [Obreza Code] like ? order by [Obreza Code] Asc", cn)
        ' Prefix match: " 84 " becomes "84%", which matches 8471 but not 1840; empty text gives
        ' "%" and lists every code.
        da.SelectCommand.Parameters.AddWithValue("?", TextBox1.Text.Trim & "%")
        da.Fill(dt)
        CheckedListBox1.Items.Clear()
        For Each row As DataRow In dt.Rows
            CheckedListBox1.Items.Add(row(0).ToString, checkedCodes.Contains(row(0).ToString))
        Next
        da.Dispose()
        cn.Dispose()
    End Sub

    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        Dim code As String = CheckedListBox1.Items(e.Index).ToString
        If e.NewValue = CheckState.Checked Then
            ' The guard stops duplicates, so each code appears once in the joined result.
            If Not checkedCodes.Contains(code) Then checkedCodes.Add(code)
        Else
            checkedCodes.Remove(code)
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Picks keep their checking order, so checking 8517 then 8471 gives "8517,8471"; no picks
        ' gives an empty string.
        addAdvSearch = String.Join(",", checkedCodes)
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        addAdvSearch = ""
        Me.Close()
    End Sub
End Class
