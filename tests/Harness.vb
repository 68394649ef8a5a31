' Test helpers: one UI thread for the program's forms, answers for their dialogs, a fresh settings
' folder and database for every test, and a host that runs the program in a process of its own.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui

    Private mMarshal As Form
    Private mTimer As Timer
    Private ReadOnly mHandled As New HashSet(Of Form)

    ''' <summary>Texts of the message boxes shown since the last Reset.</summary>
    Public Messages As New List(Of String)
    ''' <summary>Answers for the next message boxes; when empty the first button (OK or Yes) is pressed.</summary>
    Public Answers As New Queue(Of DialogResult)
    ''' <summary>Answers any other modal form; returns True when it did.</summary>
    Public Dialog As Func(Of Form, Boolean)

    Public ReadOnly AppDir As String = IO.Path.GetDirectoryName(GetType(Ui).Assembly.Location)

    ''' <summary>Starts the auto-answer timer on the current thread (it answers during modal loops).</summary>
    Public Sub StartAnswering(Optional echo As Boolean = False)
        mTimer = New Timer With {.Interval = 50}
        AddHandler mTimer.Tick, Sub() AnswerOpenForms(echo)
        mTimer.Start()
    End Sub

    Private Sub AnswerOpenForms(echo As Boolean)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not f.Visible OrElse Not f.Modal OrElse mHandled.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                mHandled.Add(f)
                Dim strText As String = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                Messages.Add(strText)
                If echo Then Console.WriteLine("MSG:" & strText.Replace(vbCrLf, " ").Replace(vbLf, " "))
                Dim buttons = CType(f.GetType().GetField("msgbox_buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                If Answers.Count > 0 Then
                    f.DialogResult = Answers.Dequeue()
                Else
                    f.DialogResult = If(buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel, DialogResult.Yes, DialogResult.OK)
                End If
            ElseIf Dialog IsNot Nothing AndAlso Dialog(f) Then
                mHandled.Add(f)
            Else
                mHandled.Add(f)
                Messages.Add("unanswered dialog " & f.GetType().Name)
                f.DialogResult = DialogResult.Cancel
            End If
        Next
        mHandled.RemoveWhere(Function(f) Not f.Visible)
    End Sub

    ''' <summary>Runs the action on the UI thread (started on first use).</summary>
    Public Sub Run(action As Action)
        If mMarshal Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            Dim t As New Threading.Thread(Sub()
                                              mMarshal = New Form()
                                              Dim h = mMarshal.Handle
                                              StartAnswering()
                                              ready.Set()
                                              Application.Run()
                                          End Sub)
            t.IsBackground = True
            t.SetApartmentState(Threading.ApartmentState.STA)
            t.Start()
            ready.WaitOne()
        End If
        Dim err As Exception = Nothing
        mMarshal.Invoke(New MethodInvoker(Sub()
                                              Try
                                                  action()
                                              Catch ex As Exception
                                                  err = ex
                                              End Try
                                          End Sub))
        If err IsNot Nothing Then Throw New Exception("on the UI thread: " & err.ToString(), err)
    End Sub

    Public Function Run(Of T)(f As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = f())
        Return result
    End Function

    ''' <summary>Lets the UI thread handle its messages for a while.</summary>
    Public Sub Pump(Optional ms As Integer = 200)
        Run(Sub()
                Dim tEnd = Now.AddMilliseconds(ms)
                Do
                    Application.DoEvents()
                    Threading.Thread.Sleep(5)
                Loop While Now < tEnd
            End Sub)
    End Sub

    ''' <summary>Presses keys with xdotool (e.g. "type 123", "key Return") over the top form and lets them be handled.</summary>
    Public Sub Keys(strKeys As String)
        Dim h As IntPtr = Run(Function() Application.OpenForms.Cast(Of Form)().Last(Function(f) f.Visible).Handle)
        Process.Start("xdotool", "windowfocus --sync " & h.ToInt64()).WaitForExit()
        Run(Sub()
                Dim frm = Application.OpenForms.Cast(Of Form)().Last(Function(f) f.Visible)
                Dim ctl As Control = frm.ActiveControl
                Do While TypeOf ctl Is ContainerControl AndAlso CType(ctl, ContainerControl).ActiveControl IsNot Nothing
                    ctl = CType(ctl, ContainerControl).ActiveControl
                Loop
                frm.Activate()
                If ctl IsNot Nothing AndAlso Not ctl.Focused Then ctl.Focus()
            End Sub)
        Pump(50)
        Process.Start("xdotool", strKeys).WaitForExit()
        Pump(300)
        ' A key handled by the main loop may open a dialog; these calls then run inside the
        ' dialog's own loop, and the code after the dialog (focus moves, registration) has not run
        ' yet even when the dialog was answered: pump until the UI thread is out of it.
        For i = 1 To 250
            If Not InDialog() Then Exit For
            Pump(20)
        Next
        Pump(100)
    End Sub

    ''' <summary>True while the UI thread runs a dialog's message loop (a second Application.RunLoop).</summary>
    Private Function InDialog() As Boolean
        Return Run(Function() New StackTrace().GetFrames().Count(Function(f) f.GetMethod().Name = "RunLoop") > 1)
    End Function

    Public Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

End Module
