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
    End Sub

    ''' <summary>Clicks the named button or link of the form, as the user does.</summary>
    Public Shared Sub Click(ByVal Form As Form, ByVal ControlName As String)
        Dim target As Control = Form.Controls.Find(ControlName, True).Single()
        If TypeOf target Is LinkLabel Then
            Dim link = DirectCast(target, LinkLabel)
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        Else
            DirectCast(target, IButtonControl).PerformClick()
        End If
    End Sub

End Class
