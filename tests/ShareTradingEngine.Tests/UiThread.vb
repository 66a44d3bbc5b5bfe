<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test body on one STA thread with a WinForms message loop, so the program's My.Forms
''' default instances and its awaits stay on that thread, and answers the program's MsgBoxes.
''' </summary>
Public Module UiThread
    Private Context As SynchronizationContext
    Private ReadOnly Answers As New Queue(Of DialogResult)
    Public ReadOnly Shown As New List(Of String)

    Public ReadOnly Property Main As ShareTradingEngine.TradingEngine
        Get
            Return Global.ShareTradingEngine.My.MyProject.Forms.TradingEngine
        End Get
    End Property

    Public Sub Run(body As Func(Of Task))
        If Context Is Nothing Then
            Dim ready As New ManualResetEventSlim
            Dim t As New Thread(Sub()
                                    SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
                                    Context = SynchronizationContext.Current
                                    Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                                    AddHandler timer.Tick, AddressOf AnswerMessageBox
                                    timer.Start()
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.Wait()
        End If
        Dim done As New TaskCompletionSource(Of Boolean)
        Context.Post(Async Sub(state)
                         Try
                             Answers.Clear()
                             Shown.Clear()
                             Await body()
                             done.SetResult(True)
                         Catch ex As Exception
                             done.SetException(ex)
                         End Try
                     End Sub, Nothing)
        If Not done.Task.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("UI test did not finish")
        done.Task.GetAwaiter.GetResult()
    End Sub

    ''' <summary>
    ''' Starts from no saved settings, data or registration, with the main window loaded anew.
    ''' </summary>
    Public Sub Fresh()
        For Each folder In {RootPath, DataPath}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
        Reopen()
    End Sub

    ''' <summary>
    ''' Disposes the main window's and the registration form's default instances and shows a new
    ''' main window, which loads again as at a start.
    ''' </summary>
    Public Sub Reopen()
        Global.ShareTradingEngine.My.MyProject.Forms.TradingEngine = Nothing
        Global.ShareTradingEngine.My.MyProject.Forms.RegisterProgram = Nothing
        Main.Show()
    End Sub

    Public Async Function WaitFor(condition As Func(Of Boolean)) As Task
        For i = 1 To 600
            If condition() Then Return
            Await Task.Delay(50)
        Next
        Throw New TimeoutException("condition not met")
    End Function

    ''' <summary>Queues the answers for the next message boxes the program opens.</summary>
    Public Sub Answer(ParamArray results As DialogResult())
        For Each r In results
            Answers.Enqueue(r)
        Next
    End Sub

    Private Sub AnswerMessageBox(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                ' Mono's MessageBoxForm keeps the message in msgbox_text.
                Shown.Add(f.Text & ": " & CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
                Exit Sub
            End If
        Next
    End Sub
End Module
