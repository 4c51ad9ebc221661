' Stand-in for the framework's VelmeNex.ZennoRia.Win32.Fusion wrapper of the Windows global assembly cache:
' installed assemblies are kept in a folder of its own, one folder per name, version, culture and key token.

Namespace VelmeNex.ZennoRia.Win32.Fusion

    Public Enum AssemblyCommitFlags
        Force = 2
    End Enum

    Public Enum AssemblyCacheUninstallDisposition
        Uninstalled = 1
        AlreadyUninstalled = 3
    End Enum

    ''' <summary>The reference schemes of the Windows assembly cache (FUSION_REFCOUNT_*_GUID).</summary>
    Public NotInheritable Class InstallReferenceGuid
        Public Shared ReadOnly UninstallSubkeyGuid As New Guid("8cedc215-ac4b-488b-93c0-a50a49cb2fb8")
        Public Shared ReadOnly FilePathGuid As New Guid("b02f9d65-fb77-4f7a-afa5-b391309f11c9")
        Public Shared ReadOnly OpaqueGuid As New Guid("2ec93463-b0c3-45e1-8364-327e96aea856")
        Public Shared ReadOnly MsiGuid As New Guid("25df0fc1-7f97-4070-add7-4b13bbfd7cb8")
        Public Shared ReadOnly OsInstallGuid As New Guid("d16d444c-56d8-11d5-882d-0080c847b195")
    End Class

    ''' <summary>Who holds an installed assembly.</summary>
    Public Class InstallReference
        Public Sub New(ByVal GuidScheme As Guid, ByVal Identifier As String, ByVal Description As String)
        End Sub
    End Class

    Public NotInheritable Class AssemblyCache

        ' The cache folder: the user's local application data, VelmeNex.ZennoRia\GAC.
        Private Shared ReadOnly CachePath As String =
            IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "VelmeNex.ZennoRia", "GAC")

        ''' <summary>Copies a strong-named assembly into the cache; an assembly already there is replaced only with Force.</summary>
        Public Shared Sub InstallAssembly(ByVal AssemblyPath As String, ByVal Reference As InstallReference, ByVal Flags As AssemblyCommitFlags)
            Dim name As AssemblyName = AssemblyName.GetAssemblyName(AssemblyPath)
            If name.GetPublicKeyToken() Is Nothing OrElse name.GetPublicKeyToken().Length = 0 Then
                Throw New ArgumentException("Only an assembly with a strong name can be installed in the assembly cache.", NameOf(AssemblyPath))
            End If
            Dim target As String = IO.Path.Combine(FolderOf(name), name.Name & ".dll")
            If IO.File.Exists(target) AndAlso Flags <> AssemblyCommitFlags.Force Then Return
            IO.Directory.CreateDirectory(FolderOf(name))
            IO.File.Copy(AssemblyPath, target, True)
        End Sub

        ''' <summary>Removes the assembly that the full display name names.</summary>
        Public Shared Sub UninstallAssembly(ByVal AssemblyDisplayName As String, ByVal Reference As InstallReference, ByRef Disposition As AssemblyCacheUninstallDisposition)
            Dim folder As String = FolderOf(New AssemblyName(AssemblyDisplayName))
            If IO.Directory.Exists(folder) Then
                IO.Directory.Delete(folder, True)
                Disposition = AssemblyCacheUninstallDisposition.Uninstalled
            Else
                Disposition = AssemblyCacheUninstallDisposition.AlreadyUninstalled
            End If
        End Sub

        ' <cache>\<name>\<version>_<culture>_<public key token>
        Private Shared Function FolderOf(ByVal Name As AssemblyName) As String
            Dim token As String = BitConverter.ToString(If(Name.GetPublicKeyToken(), New Byte() {})).Replace("-", String.Empty).ToLowerInvariant()
            Dim culture As String = If(Name.CultureInfo Is Nothing, String.Empty, Name.CultureInfo.Name)
            Return IO.Path.Combine(CachePath, Name.Name, Name.Version.ToString() & "_" & culture & "_" & token)
        End Function

    End Class

End Namespace
