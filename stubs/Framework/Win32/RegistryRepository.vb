' Stand-in for the framework's VelmeNex.ZennoRia.Win32.RegistryRepository: values under one registry key
' (Mono keeps the registry in files).

Namespace VelmeNex.ZennoRia.Win32

    Public Class RegistryRepository
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        ''' <summary>The full key path, hive name first ("HKEY_CURRENT_USER\Software\..."); a trailing backslash is allowed.</summary>
        Public Property RegistryKey As String = String.Empty

        ''' <summary>The value as text, or DefaultValue when the key or the value is missing.</summary>
        Public Function ReadString(ByVal ValueName As String, ByVal DefaultValue As String) As String
            Dim value As Object = Microsoft.Win32.Registry.GetValue(RegistryKey.TrimEnd("\"c), ValueName, Nothing)
            Return If(value Is Nothing, DefaultValue, CStr(value))
        End Function

        ''' <summary>Writes the value, creating the key when it is missing.</summary>
        Public Sub WriteValue(ByVal ValueName As String, ByVal Value As Object)
            Microsoft.Win32.Registry.SetValue(RegistryKey.TrimEnd("\"c), ValueName, Value)
        End Sub

    End Class

End Namespace
