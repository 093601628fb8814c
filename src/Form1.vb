''' <summary>
''' Dialog that stores a numeric value filter in shared Globals fields for the next search to read
''' after the form closes. The radio buttons choose the filter kind, and the second bound is
''' editable only for the between option. Cancel leaves any earlier filter in Globals unchanged.
''' </summary>
Public Class Form1
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        TextBox2.Enabled = RadioButton3.Checked
    End Sub

    ''' <summary>
    ''' Sets the value filter of the next search: ValueFilterType 1 less than, 2 greater than, 3 between
    ''' Value and Value2.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If RadioButton1.Checked Then
            Globals.ValueFilterType = 1
        ElseIf RadioButton2.Checked Then
            Globals.ValueFilterType = 2
        Else
            ' Any other state falls to between, including when neither of the first two options is
            ' checked.
            Globals.ValueFilterType = 3
        End If
        ' Val reads only the leading number and gives 0 for non-numeric text, so "12abc" becomes
        ' 12.
        Globals.Value = Val(TextBox1.Text)
        If Globals.ValueFilterType = 3 Then
            Globals.Value2 = Val(TextBox2.Text)
        Else
            ' Resetting to 0 means a bound from an earlier between filter does not carry over.
            Globals.Value2 = 0
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
End Class
