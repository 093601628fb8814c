' Copies the top-level files of one folder into another on a background worker while a label shows
' an animated wait message. Load hides the button and control box, starts the timer and starts the
' worker at once, so SourceFolder, DestinationFolder and Process must be set before the form is
' shown. DoWork runs backup for Process 1 and Restore for Process 2. RunWorkerCompleted stops the
' animation, shrinks the form, shows the outcome and relabels the button OK.
Imports System.ComponentModel
Imports System.IO


Public Class CopyProgress
    
    ''' <summary>
    ''' Tick counter for the animation; it steps 0, 1, 2, 3 and then goes back to 0.
    ''' </summary>
    Public _icount As Integer = 0
    Public _sourcepath As String
    ''' <summary>
    ''' Operation selector. DoWork runs backup for 1, Restore for 2 and no copy for any other value.
    ''' </summary>
    Public _process As Integer
    Public _destpath As String

    Public Property SourceFolder() As String
        Get
            Return _sourcepath
        End Get
        Set(ByVal value As String)
            _sourcepath = value
        End Set
    End Property

    Public Property Process() As String
        Get
            Return _process
        End Get
        Set(ByVal value As String)
            _process = value
        End Set
    End Property

    Public Property DestinationFolder() As String
        Get
            Return _destpath
        End Get
        Set(ByVal value As String)
            _destpath = value
        End Set
    End Property

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        If BackgroundWorker1.CancellationPending Then e.Cancel = True
        If Process = 1 Then
            backup()

        ElseIf Process = 2 Then

            Restore()
        End If

    End Sub


    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub

    ''' <summary>
    ''' The cancelled check comes before the error check. Height 90 collapses the form to the label
    ''' and button. The OK caption makes the next click close the form through Button1_Click.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Timer1.Enabled = False
        PictureBox1.Visible = False
        Me.Height = 90
        Button1.Visible = True
        ControlBox = True
        If e.Cancelled Then
            Label2.Text = "Files Copy Cancelled"
        ElseIf e.Error IsNot Nothing Then
            Label2.Text = "Files Copy Failed"
            MessageBox.Show(e.Error.Message)
        Else
            Label2.Text = "Files Copied Succesfully"
            Me.BringToFront()
        End If

        Button1.Text = "OK"

    End Sub

    Private Sub CopyProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The timer starts before the worker, so the dots animate for the whole copy.
        Timer1.Enabled = True
        Button1.Visible = False
        ControlBox = False
        BackgroundWorker1.RunWorkerAsync()
        
    End Sub

    ''' <summary>
    ''' Each tick adds one dot, up to three. For example, tick 1 shows "Please Wait ", tick 4 shows
    ''' three dots, and tick 5 shows no dots again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If _icount = 0 Then
            Label2.Text = "Please Wait "
            _icount = _icount + 1

        ElseIf _icount = 1 Then
            _icount = _icount + 1
            Label2.Text = "Please Wait ."


        ElseIf _icount = 2 Then
            _icount = _icount + 1
            Label2.Text = "Please Wait . ."


        ElseIf _icount = 3 Then

            Label2.Text = "Please Wait . . ."
            _icount = 0
        End If

    End Sub


    ''' <summary>
    ''' Paths are built by plain concatenation, so DestinationFolder must end with a separator. For
    ''' example, "D:\bak\" and "a.txt" give "D:\bak\a.txt". When DestinationFolder is empty, nothing
    ''' is copied.
    ''' </summary>
    Public Sub backup()
        If DestinationFolder <> "" Then
            Dim sourceDir As New DirectoryInfo(SourceFolder)
            Dim fi As FileInfo() = sourceDir.GetFiles()

            For Each File As FileInfo In fi
                If System.IO.File.Exists(DestinationFolder & File.Name) Then
                    Dim answer As DialogResult = MessageBox.Show(File.Name & "exists in destination folder" & Environment.NewLine & "If you Choose Yes, the file will be overwritten." & Environment.NewLine & " If you Choose No, the File will not be copied." & Environment.NewLine & "Do you want to overwrite it ?", "File Alredy Exists", MessageBoxButtons.YesNo)
                    ' Yes deletes the existing target first, because CopyFile without the
                    ' overwrite flag throws when the target exists. No leaves that file uncopied.
                    If (answer = DialogResult.Yes) Then
                        IO.File.Delete(DestinationFolder & File.Name)
                        My.Computer.FileSystem.CopyFile(SourceFolder & File.Name, DestinationFolder & File.Name)
                    Else
                    End If
                Else
                    My.Computer.FileSystem.CopyFile(SourceFolder & File.Name, DestinationFolder & File.Name)
                End If
            Next
        End If
      
    End Sub

    ''' <summary>
    ''' Works like backup, but it inserts "\" after SourceFolder. SourceFolder is therefore given
    ''' without a trailing separator, while DestinationFolder still needs one.
    ''' </summary>
    Public Sub Restore()
        If DestinationFolder <> "" Then
            Dim sourceDir As New DirectoryInfo(SourceFolder)
            Dim fi As FileInfo() = sourceDir.GetFiles()

            For Each File As FileInfo In fi
                If System.IO.File.Exists(DestinationFolder & File.Name) Then
                    Dim answer As DialogResult = MessageBox.Show(File.Name & " exists in destination folder" & Environment.NewLine & "If you Choose Yes, the file will be overwritten." & Environment.NewLine & " If you Choose No, the File will not be copied." & Environment.NewLine & "Do you want to overwrite it ?", "File Alredy Exists", MessageBoxButtons.YesNo)
                    If (answer = DialogResult.Yes) Then
                        IO.File.Delete(DestinationFolder & File.Name)
                        My.Computer.FileSystem.CopyFile(SourceFolder & "\" & File.Name, DestinationFolder & File.Name)
                    Else
                    End If
                Else
                    My.Computer.FileSystem.CopyFile(SourceFolder & "\" & File.Name, DestinationFolder & File.Name)
                End If
            Next
        End If
     
    End Sub

    ''' <summary>
    ''' Stops the animation and then acts on the caption, ignoring case. "cancel" only requests
    ''' cancellation, and the form stays open until the worker completes. "ok" closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer1.Stop()
        Timer1.Enabled = False

        If Button1.Text.ToLower = "cancel" Then
            BackgroundWorker1.CancelAsync()
        ElseIf Button1.Text.ToLower = "ok" Then
            Me.Close()
        End If

    End Sub
End Class
