' Stand-in for the framework's VelmeNex.ZennoRia.Messaging: messages shown by key, and the button the
' user pressed.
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

    Public NotInheritable Class MessageForm

        Private Sub New()
        End Sub

        ''' <summary>Shows the message defined under a key (text with {n} placeholders for Args, caption,
        ''' buttons) modally and returns the button pressed.</summary>
        Public Shared Function ShowMessageByKey(ByVal Key As String, ByVal ParamArray Args() As Object) As MessageFunctionType
            Throw New NotImplementedException("MessageForm.ShowMessageByKey(""" & Key & """): the message definitions and their dialog are issue 7.")
        End Function

    End Class

End Namespace
