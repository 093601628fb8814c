<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread with a message loop, as the program does, and answers the
''' modal dialogs the code opens: the next queued answer names the button to click (after
''' "=text" for a text box), and a dialog with no answer queued is closed. What each dialog said
''' is kept in Shown.
''' </summary>
Public Module UI
    Private host As Form
    Private hostThread As Threading.Thread
    Private ReadOnly answers As New Queue(Of String)
    Public ReadOnly Shown As New List(Of String)

    Public ReadOnly Property Main As Obreza
        Get
            Return TalriZo.My.MyProject.Forms.Obreza
        End Get
    End Property

    Public Sub Answer(ParamArray buttons() As String)
        SyncLock answers
            For Each b In buttons
                answers.Enqueue(b)
            Next
        End SyncLock
    End Sub

    ''' <summary>Runs action on the UI thread, with Obreza shown, and rethrows what it throws.</summary>
    Public Sub Run(action As Action)
        If hostThread Is Nothing OrElse Not hostThread.IsAlive Then Start()
        Dim err As Exception = Nothing
        host.Invoke(Sub()
                        Try
                            If Not Main.Visible Then Main.Show()
                            action()
                        Catch ex As Exception
                            err = ex
                        End Try
                    End Sub)
        If err IsNot Nothing Then Throw New Exception(err.ToString, err)
    End Sub

    '''<summary>Closes the main window, so that the next Run starts it anew.</summary>
    Public Sub CloseMain()
        Run(Sub()
                Main.Close()
                Main.Dispose()
            End Sub)
    End Sub

    Public Function Db(file As String, sql As String) As DataTable
        Dim dt As New DataTable
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file))
            Using da As New Mono.Data.Sqlite.SqliteDataAdapter(sql, cn)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    Private Sub Start()
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        Dim ready As New Threading.ManualResetEvent(False)
        hostThread = New Threading.Thread(Sub()
                                          host = New Form
                                          Dim h = host.Handle
                                          Dim timer As New Timer With {.Interval = 150}
                                          AddHandler timer.Tick, AddressOf Tick
                                          timer.Start()
                                          ready.Set()
                                          Application.Run()
                                      End Sub)
        hostThread.SetApartmentState(Threading.ApartmentState.STA)
        hostThread.IsBackground = True
        hostThread.Start()
        ready.WaitOne()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim texts As New List(Of String) From {f.Text}
            Dim field = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If field IsNot Nothing Then texts.Add(CStr(field.GetValue(f)))
            Dim buttons As New List(Of Button), boxes As New List(Of TextBox)
            Collect(f, texts, buttons, boxes)
            Shown.Add(String.Join(" | ", texts))
            Dim answer As String = Nothing
            SyncLock answers
                If answers.Count > 0 Then answer = answers.Dequeue
            End SyncLock
            If answer Is Nothing Then
                f.Close()
                Continue For
            End If
            Dim parts = answer.Split("="c)
            If parts.Length > 1 AndAlso boxes.Count > 0 Then boxes(0).Text = parts(1)
            Dim b = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = parts(0))
            If b Is Nothing Then f.Close() Else b.PerformClick()
        Next
    End Sub

    Private Sub Collect(c As Control, texts As List(Of String), buttons As List(Of Button), boxes As List(Of TextBox))
        For Each child As Control In c.Controls
            If TypeOf child Is Button Then buttons.Add(child)
            If TypeOf child Is TextBox Then boxes.Add(child)
            If TypeOf child Is Label Then texts.Add(child.Text)
            Collect(child, texts, buttons, boxes)
        Next
    End Sub
End Module
