' Stand-in for the framework's VelmeNex.ZennoRia.Messaging: messages shown by key in a modal message
' box, and the button the user pressed. A message key's text, caption and buttons come from the texts
' file (UI.Localization).
Namespace VelmeNex.ZennoRia.Messaging

    ''' <summary>The button that closed a message; a Yes/No/Cancel message answers with the YesNoCancel_ names.</summary>
    Public Enum MessageFunctionType
        OK = 0
        Cancel = 1
        Yes = 2
        No = 3
        YesNoCancel_Yes = 4
        YesNoCancel_No = 5
        YesNoCancel_Cancel = 6
    End Enum

    ''' <summary>The message box: the text above a row of buttons (cmdOK, cmdCancel, cmdYes, cmdNo).</summary>
    Public NotInheritable Class MessageForm
        Inherits Form

        Private Const ButtonWidth As Integer = 75

        Private Sub New(ByVal Caption As String, ByVal Message As String, ByVal Buttons As MessageBoxButtons)
            Text = Caption
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
            Dim textSize As Size = TextRenderer.MeasureText(Message, Font, New Size(400, 0), TextFormatFlags.WordBreak)
            Controls.Add(New UI.Windows.Forms.Label With {.Name = "lblMessage", .Text = Message, .Bounds = New Rectangle(12, 12, textSize.Width, textSize.Height)})
            Dim results As DialogResult() = ButtonResults(Buttons)
            Dim width As Integer = Math.Max(textSize.Width, results.Length * (ButtonWidth + 6)) + 24
            Dim top As Integer = textSize.Height + 28
            For i As Integer = 0 To results.Length - 1
                Dim button As New System.Windows.Forms.Button With {.Name = "cmd" & results(i).ToString(), .Text = "&" & results(i).ToString(), .DialogResult = results(i),
                    .Bounds = New Rectangle(width - 12 - (results.Length - i) * (ButtonWidth + 6) + 6, top, ButtonWidth, 23)}
                Controls.Add(button)
                If i = 0 Then AcceptButton = button
                If results(i) = DialogResult.Cancel OrElse results.Length = 1 Then CancelButton = button
            Next
            ClientSize = New Size(width, top + 35)
        End Sub

        Private Shared Function ButtonResults(ByVal Buttons As MessageBoxButtons) As DialogResult()
            Select Case Buttons
                Case MessageBoxButtons.OKCancel : Return {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : Return {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.YesNoCancel : Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case Else : Return {DialogResult.OK}
            End Select
        End Function

        ''' <summary>Shows the message defined under a key (text with {n} placeholders for Args, caption,
        ''' buttons) modally and returns the button pressed. An unknown key shows itself with an OK button.</summary>
        Public Shared Function ShowMessageByKey(ByVal Key As String, ByVal ParamArray Args() As Object) As MessageFunctionType
            Dim entry As String() = If(UI.Localization.FindEntry(Key), {Key})
            Dim buttons As MessageBoxButtons = If(entry.Length > 2, CType([Enum].Parse(GetType(MessageBoxButtons), entry(2)), MessageBoxButtons), MessageBoxButtons.OK)
            Return ShowMessage(If(entry.Length > 1, entry(1), String.Empty), If(Args.Length > 0, String.Format(entry(0), Args), entry(0)), buttons)
        End Function

        Friend Shared Function ShowMessage(ByVal Caption As String, ByVal Message As String, ByVal Buttons As MessageBoxButtons) As MessageFunctionType
            Dim pressed As DialogResult
            Using box As New MessageForm(Caption, Message, Buttons)
                pressed = box.ShowDialog()
            End Using
            Dim withCancel As Boolean = Buttons = MessageBoxButtons.YesNoCancel
            Select Case pressed
                Case DialogResult.Yes : Return If(withCancel, MessageFunctionType.YesNoCancel_Yes, MessageFunctionType.Yes)
                Case DialogResult.No : Return If(withCancel, MessageFunctionType.YesNoCancel_No, MessageFunctionType.No)
                Case DialogResult.Cancel : Return If(withCancel, MessageFunctionType.YesNoCancel_Cancel, MessageFunctionType.Cancel)
                Case Else : Return MessageFunctionType.OK
            End Select
        End Function

    End Class

End Namespace
