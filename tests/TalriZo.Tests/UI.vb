<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread with a message loop, as the program does, and answers the
''' modal dialogs the code opens: the next queued answer names the button to click (after
''' "=text" for a text box) or is an action run on the dialog, which stays open; a dialog with
''' no answer queued is closed. What each dialog said is kept in Shown.
''' </summary>
Public Module UI
    Private host As Form
    Private hostThread As Threading.Thread
    Private ReadOnly answers As New Queue(Of Object)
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

    ''' <summary>Queues an action to run on the next modal dialog (to set its fields).</summary>
    Public Sub Answer(action As Action(Of Form))
        SyncLock answers
            answers.Enqueue(action)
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

    ' Mono takes Application.StartupPath from the process's first argument (here the test host):
    ' it is set to the program's exe in the output folder, as when the program runs.
    <Runtime.InteropServices.DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(argc As Integer, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPArray, ArraySubType:=Runtime.InteropServices.UnmanagedType.LPStr)> argv() As String) As Integer
    End Function

    Private Sub Start()
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        mono_runtime_set_main_args(1, {Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TalriZo.exe")})
        Dim ready As New Threading.ManualResetEvent(False)
        hostThread = New Threading.Thread(Sub()
                                          host = New Form
                                          Dim h = host.Handle
                                          Dim timer As New Timer With {.Interval = 150}
                                          AddHandler timer.Tick, AddressOf Tick
                                          timer.Start()
                                          ready.Set()
                                          ' Application.Exit (the program's Exit) ends a loop: the next runs on this same
                                          ' thread, to which Mono's WindowsFormsSynchronizationContext posts for good.
                                          Do
                                              Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
                                              Application.Run()
                                          Loop
                                      End Sub)
        hostThread.SetApartmentState(Threading.ApartmentState.STA)
        hostThread.IsBackground = True
        hostThread.Start()
        ready.WaitOne()
    End Sub

    ' Only the innermost modal dialog is answered, and its answer runs after the tick returns:
    ' Mono fires no tick while one runs, so a dialog opened by the answer gets its own tick.
    Private Sub Tick(sender As Object, e As EventArgs)
        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing Then Return
        Dim texts As New List(Of String) From {f.Text}
        Dim field = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field IsNot Nothing Then texts.Add(CStr(field.GetValue(f)))
        Dim buttons As New List(Of Button), boxes As New List(Of TextBox)
        Collect(f, texts, buttons, boxes)
        ' A dialog whose buttons are all hidden is busy (a progress window): left until it shows one.
        If buttons.Count > 0 AndAlso Not buttons.Exists(Function(x) x.Visible) Then Return
        Shown.Add(String.Join(" | ", texts))
        Dim answer As Object = Nothing
        SyncLock answers
            If answers.Count > 0 Then answer = answers.Dequeue
        End SyncLock
        If TypeOf answer Is Action(Of Form) Then
            f.BeginInvoke(CType(answer, Action(Of Form)), f)
            Return
        End If
        Dim parts = If(CStr(answer), "").Split("="c)
        If parts.Length > 1 AndAlso boxes.Count > 0 Then boxes(0).Text = parts(1)
        Dim b = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = parts(0))
        If b Is Nothing Then f.Close() Else f.BeginInvoke(New Action(AddressOf b.PerformClick))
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
