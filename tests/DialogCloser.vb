' Under Mono a WinForms timer may tick in another thread's message loop, where a dialog test's timer misses its
' own dialog (seen with two dialog tests at once): the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' libgdiplus is not safe against the finalizer thread freeing fonts and images while a form paints (seen as heap
' corruption and aborts in GdipDeleteFont): the garbage of each closed dialog and finished test is finalized while
' the test's thread waits.

''' <summary>
''' Answers a modal dialog in a test as its user would. A WinForms timer starts on the test's thread before the
''' dialog is shown; the dialog's message loop makes it tick, and the first tick that finds a visible form of
''' type T made on this thread hands it to the reply, which clicks a control or closes the form.
''' </summary>
Public NotInheritable Class DialogCloser

    Public Shared Sub Answer(Of T As Form)(ByVal Show As Action, ByVal Reply As Action(Of T))
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso Not f.InvokeRequired)
                                       If dialog Is Nothing Then Return
                                       timer.Stop()
                                       Reply(dialog)
                                   End Sub
            timer.Start()
            Show()
        End Using
        FinalizeGarbage()
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal Form As Form, ByVal Name As String) As T
        Return DirectCast(Form.Controls.Find(Name, True).Single(), T)
    End Function

    Public Shared Sub FinalizeGarbage()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>Answers the message box that Show brings up with the named button (cmdOK, cmdCancel, cmdYes, cmdNo)
    ''' and returns the message it showed.</summary>
    Public Shared Function AnswerMessage(ByVal Show As Action, ByVal ButtonName As String) As String
        Dim message As String = Nothing
        Answer(Of VelmeNex.ZennoRia.Messaging.MessageForm)(Show, Sub(box)
                                                                    message = box.Controls("lblMessage").Text
                                                                    Click(box, ButtonName)
                                                                End Sub)
        Return message
    End Function

    ''' <summary>Types a text into the named control of the form.</summary>
    Public Shared Sub Enter(ByVal Form As Form, ByVal ControlName As String, ByVal Text As String)
        Find(Of Control)(Form, ControlName).Text = Text
    End Sub

    ''' <summary>Lets the form's messages run until the condition holds, ten seconds at the most.</summary>
    Public Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim giveUp As Date = Date.Now.AddSeconds(10)
        Do Until Condition() OrElse Date.Now > giveUp
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>The error mark that an error provider of the form shows at the named control, "" where there is none.</summary>
    Public Shared Function ErrorText(ByVal Form As Form, ByVal ControlName As String) As String
        Dim target As Control = Find(Of Control)(Form, ControlName)
        Dim formType As Type = Form.GetType()
        Do While formType IsNot Nothing
            For Each field As Reflection.FieldInfo In formType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
                Dim provider As ErrorProvider = TryCast(field.GetValue(Form), ErrorProvider)
                If provider IsNot Nothing AndAlso provider.GetError(target).Length > 0 Then Return provider.GetError(target)
            Next
            formType = formType.BaseType
        Loop
        Return String.Empty
    End Function

    ''' <summary>Clicks the named button or link of the form, as the user does.</summary>
    Public Shared Sub Click(ByVal Form As Form, ByVal ControlName As String)
        Dim target As Control = Find(Of Control)(Form, ControlName)
        If TypeOf target Is LinkLabel Then
            Dim link = DirectCast(target, LinkLabel)
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        Else
            DirectCast(target, IButtonControl).PerformClick()
        End If
    End Sub

    ''' <summary>Puts an input message for the window into this thread's queue as the window system does, for the
    ''' message loop to take (WinForms has no public call for it; Mono's is XplatUI.PostMessage).</summary>
    Public Shared Sub Post(ByVal Window As Form, ByVal Message As Integer, ByVal Key As Keys)
        Dim postMessage As Reflection.MethodInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethods(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Single(Function(m) m.Name = "PostMessage" AndAlso m.GetParameters().Length = 4)
        postMessage.Invoke(Nothing, {Window.Handle, [Enum].ToObject(postMessage.GetParameters()(1).ParameterType, Message), New IntPtr(Key), IntPtr.Zero})
    End Sub

End Class
