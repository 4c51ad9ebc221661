''' <summary>A security operation could not complete.</summary>
Public Class SecurityException
    Inherits Exception

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
