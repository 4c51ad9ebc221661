' Stand-in for the framework's text lookup: the class VelmeNex.ZennoRia.UI.Localization and the
' module in namespace VelmeNex.ZennoRia.Localization (SecurityDialog.2.vb imports that namespace and
' calls RetrieveTextValue bare; with the namespace present, every "Localization.RetrieveTextValue" in
' the Security project binds to the module, so both entry points give the same text).
Namespace VelmeNex.ZennoRia.UI

    Public NotInheritable Class Localization

        Private Sub New()
        End Sub

        ''' <summary>The text of a key. Until the texts file is read (issue 7) that is the default the call
        ''' gives, else the key itself.</summary>
        Public Shared Function RetrieveTextValue(ByVal Key As String, Optional ByVal DefaultValue As String = Nothing) As String
            Return If(DefaultValue, Key)
        End Function

    End Class

End Namespace

Namespace VelmeNex.ZennoRia.Localization

    Public Module TextValues

        Public Function RetrieveTextValue(ByVal Key As String, Optional ByVal DefaultValue As String = Nothing) As String
            Return UI.Localization.RetrieveTextValue(Key, DefaultValue)
        End Function

    End Module

End Namespace
