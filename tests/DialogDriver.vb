<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the user of a dialog that brariNiaClass.ShowDialog opens: each step waits on a timer until
''' the window in front is the one it is for, then acts on it from the window's message loop.
''' </summary>
Friend Module DialogDriver

    Friend Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As Func(Of Form, Action)
        Return Function(front As Form) If(TypeOf front Is T, Sub() act(DirectCast(front, T)), Nothing)
    End Function

    Friend Function OnEditor(ByVal act As Action(Of frmNavEditorTest)) As Func(Of Form, Action)
        Return OnForm(act)
    End Function

    ''' <summary>
    ''' Clicks the button of that caption on the message box in front (Mono's MessageBox is a Form).
    ''' </summary>
    Friend Function Answer(ByVal caption As String) As Func(Of Form, Action)
        Return Function(front As Form)
                   Dim button As Button = front.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = caption)
                   Return If(TypeOf front Is frmNavEditorTest OrElse button Is Nothing, Nothing, New Action(AddressOf button.PerformClick))
               End Function
    End Function

    ''' <summary>
    ''' Raises the control's KeyUp for the key, as when the user lets it go (SendKeys does not reach
    ''' a window under Xvfb without a window manager).
    ''' </summary>
    Friend Sub ReleaseKey(ByVal control As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, New Object() {New KeyEventArgs(key)})
    End Sub

    Friend Function EditorBox(ByVal form As frmNavEditorTest) As MyRichTextBox
        Return DirectCast(form.LineNumbers_For_RichTextBox1.ParentRichTextBox, MyRichTextBox)
    End Function

    ''' <summary>
    ''' Shows the editor and runs the steps. A failed step, a step that waits more than ten seconds,
    ''' or a dialog still open ten seconds after the last step closes every window and is thrown
    ''' once ShowDialog has returned.
    ''' </summary>
    Friend Sub ShowAndDrive(ByVal editor As brariNiaClass, ByVal ParamArray steps As Func(Of Form, Action)())
        Dim failure As Exception = Nothing
        Dim nextStep As Integer = 0
        Dim running As Boolean = False
        Dim waited As Integer = 0
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    Dim front As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(open) open.Visible)
                    If running OrElse front Is Nothing Then Return
                    running = True
                    front.BeginInvoke(New MethodInvoker(
                        Sub()
                            running = False
                            Try
                                Dim act As Action = If(nextStep < steps.Length, steps(nextStep)(front), Nothing)
                                waited += 1
                                If act Is Nothing AndAlso waited > 100 Then Throw New TimeoutException(String.Format("waited 10 s at step {0} of {1}", nextStep, steps.Length))
                                If act IsNot Nothing Then
                                    nextStep += 1
                                    waited = 0
                                    act()
                                End If
                            Catch ex As Exception
                                failure = ex
                                nextStep = steps.Length
                                editor.TextChanged = False
                                For Each open As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToArray()
                                    open.Close()
                                Next
                            End Try
                        End Sub))
                End Sub
            timer.Start()
            editor.ShowDialog()
        End Using
        If failure IsNot Nothing Then
            System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        End If
    End Sub

End Module
