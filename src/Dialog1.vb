''' <summary>
''' Shows a message and closes with OK. Its checkbox stores the saved-message setting in
''' Globals.MsgState and in the database. Its link opens the Excel data folder, creating the folder
''' first if needed.
''' </summary>
Public Class Dialog1
    ''' <summary>
    ''' Must be set before ShowDialog, because Load copies it into Label1 only once.
    ''' </summary>
    Public _message As String

    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = _message
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same as frmOptions' CheckBox1: checked turns the file-saved message off (msgState 1).
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Globals.MsgState = 1
        Else
            Globals.MsgState = 0
        End If

        Dim myconn As New OleDb.OleDbConnection(obrezaConstring)
        ' With no WHERE clause, every row of AppSettings gets the new value.
        Dim command1 As New OleDb.OleDbCommand("UPDATE AppSettings SET [msgState] = ?", myconn)
        command1.Parameters.AddWithValue("@msgState", Globals.MsgState)
        myconn.Open()
        command1.ExecuteNonQuery()
        myconn.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim targetFolder As String = Application.StartupPath & "\Data In Excel"
        ' CreateDirectory does nothing when the folder already exists, so Explorer always gets a
        ' real path.
        IO.Directory.CreateDirectory(targetFolder)
        ' Quoted, as the folder name has spaces.
        System.Diagnostics.Process.Start("explorer.exe", """" & targetFolder & """")
    End Sub
End Class
