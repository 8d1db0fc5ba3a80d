Imports Forms = D_N_F多号管理器.My.MyProject

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts the program as its start does, on saved data that it writes itself, and
''' answers the dialogs that the program opens the way a user would. All windows are closed after.
''' </summary>
Public MustInherit Class Program_Test
    Implements IDisposable

    Private ReadOnly Pending As New Queue(Of Object)
    Private ReadOnly Answered As New HashSet(Of Form)
    Private ReadOnly Acting As New HashSet(Of Form)
    Private Unexpected As String
    Private Action_Pending As Boolean
    Private Unanswered_Since As Date = Date.MaxValue
    Private WithEvents Answer_Timer As New Timer With {.Interval = 50}
    ' Mono's own flag, set once a window has loaded and been shown: no dialog is answered while it loads.
    Private Shared ReadOnly Shown_Raised As Reflection.FieldInfo = GetType(Form).GetField("shown_raised", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

    Protected Sub New()
        ' An exception in the program's handlers fails the test instead of ending the program.
        AddHandler Application.ThreadException, AddressOf Record_Exception
        For Each File As String In {Code.Role_File, Code.Equip_File, Code.Data_File, Code.Alarm_File, Code.Setting_File}
            IO.File.Delete(File)
        Next
    End Sub

    Protected Function Start_Main() As MainForm
        Forms.Forms.MainForm.Show()
        Application.DoEvents()
        Return Forms.Forms.MainForm
    End Function

    Protected Function Open_Form(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).Single
    End Function

    ''' <summary>
    ''' The tests run Xvfb without a window manager, so they raise Activated as one would.
    ''' </summary>
    Protected Sub Activate(ByVal Window As Form)
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Window, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Answers the next dialogs in order: a string is typed into an InputBox and OK pressed, a
    ''' DialogResult closes a message box with that button, an Action runs on the dialog, and a
    ''' condition on the dialog (a Function) holds back the answers after it until it holds.
    ''' </summary>
    Protected Sub Answer(ParamArray Answers() As Object)
        For Each Each_Answer As Object In Answers
            Pending.Enqueue(Each_Answer)
        Next
        ' A dialog shown before the pending window messages are handled closes at once under Mono.
        Application.DoEvents()
        Answer_Timer.Start()
    End Sub

    ''' <summary>
    ''' An exception here would stop the timer for good under Mono, so it fails the test instead.
    ''' </summary>
    Private Sub Answer_Timer_Tick(sender As Object, e As EventArgs) Handles Answer_Timer.Tick
        Try
            Answer_Dialog()
        Catch ex As InvalidOperationException When ex.Message.StartsWith("Collection was modified")
            ' A worker thread opened or closed a window meanwhile; the next tick looks again.
        Catch ex As Exception
            Unexpected = ex.ToString
        End Try
    End Sub

    Private Sub Answer_Dialog()
        Dim Dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Shown_Raised.GetValue(f) AndAlso Not Answered.Contains(f) AndAlso Not Acting.Contains(f))
        If Dialog Is Nothing Or Action_Pending Then Exit Sub
        ' A condition is checked on each tick, not waited for: a tick may run inside a call that a
        ' worker thread waits on, and the worker must go on for the condition to hold.
        Dim Condition As [Delegate] = TryCast(If(Pending.Count = 0, Nothing, Pending.Peek), [Delegate])
        If Condition IsNot Nothing AndAlso Condition.Method.ReturnType IsNot GetType(Boolean) Then Condition = Nothing
        If Pending.Count = 0 OrElse (Condition IsNot Nothing AndAlso Not Condition.DynamicInvoke(Dialog)) Then
            ' A dialog that no answer was given for, or whose condition does not hold, is cancelled
            ' after five seconds, and fails the test.
            If Unanswered_Since = Date.MaxValue Then Unanswered_Since = Now
            If Now > Unanswered_Since.AddSeconds(5) Then
                Unexpected = String.Join(" ", Dialog.Controls.Cast(Of Control).Select(Function(c) c.Text))
                Pending.Clear()
                Answered.Add(Dialog)
                Dialog.DialogResult = DialogResult.Cancel
            End If
            Exit Sub
        End If
        Unanswered_Since = Date.MaxValue
        If Condition IsNot Nothing Then
            Pending.Dequeue()
            Exit Sub
        End If
        Dim Next_Answer As Object = Pending.Dequeue()
        If TypeOf Next_Answer Is [Delegate] Then
            ' Runs on a timer of its own after this tick, so that the dialogs it opens are answered;
            ' no other answer is given until it has started, nor to its dialog until it has ended.
            Action_Pending = True
            Dim Runner As New Timer With {.Interval = 1}
            AddHandler Runner.Tick, Sub()
                                        Runner.Dispose()
                                        Action_Pending = False
                                        Acting.Add(Dialog)
                                        Try
                                            CType(Next_Answer, [Delegate]).DynamicInvoke(Dialog)
                                        Finally
                                            Acting.Remove(Dialog)
                                        End Try
                                    End Sub
            Runner.Start()
            Exit Sub
        End If
        Answered.Add(Dialog)
        If Dialog.InvokeRequired Then
            ' A message box that a worker thread shows is closed on that thread.
            Dialog.BeginInvoke(New Action(Sub() Dialog.DialogResult = Next_Answer))
        ElseIf TypeOf Next_Answer Is String Then
            Dialog.Controls.OfType(Of TextBox).Single.Text = Next_Answer
            Dialog.DialogResult = DialogResult.OK
        Else
            Dialog.DialogResult = Next_Answer
        End If
    End Sub

    ''' <summary>Lets the program run until the condition holds, at most ten seconds.</summary>
    Protected Sub Wait_For(ByVal Condition As Func(Of Boolean))
        Dim Deadline As Date = Now.AddSeconds(10)
        Do Until Condition() Or Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(Condition())
    End Sub

    Private Sub Record_Exception(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Unexpected = e.Exception.ToString
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.ThreadException, AddressOf Record_Exception
        Answer_Timer.Dispose()
        ' Setting a default instance to Nothing disposes it, hidden dialogs too.
        For Each Default_Instance As Reflection.PropertyInfo In Forms.Forms.GetType.GetProperties
            Default_Instance.SetValue(Forms.Forms, Nothing)
        Next
        Assert.Null(Unexpected)
        Assert.Empty(Pending)
    End Sub
End Class
