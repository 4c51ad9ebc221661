' Stand-in for the framework's string helpers VelmeNex.ZennoRia.Strings.StringBasics.

Namespace VelmeNex.ZennoRia.Strings

    Public NotInheritable Class StringBasics

        ''' <summary>The path with a trailing backslash; an empty path stays empty.</summary>
        Public Shared Function AddBS(ByVal Path As String) As String
            If String.IsNullOrEmpty(Path) OrElse Path.EndsWith("\") Then Return If(Path, String.Empty)
            Return Path & "\"
        End Function

    End Class

End Namespace
