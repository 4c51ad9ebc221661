' Stand-in for the framework's text lookup: the class VelmeNex.ZennoRia.UI.Localization and the
' module in namespace VelmeNex.ZennoRia.Localization (SecurityDialog.ItemCommands.vb imports that namespace and
' calls RetrieveTextValue bare; with the namespace present, every "Localization.RetrieveTextValue" in
' the Security project binds to the module, so both entry points give the same text).
' The texts come from the embedded resource TextsResourceName of any loaded assembly (the Security
' project ships one, Texts/Texts.tsv; its first line says how it is written).
Namespace VelmeNex.ZennoRia.UI

    Public NotInheritable Class Localization

        Friend Const TextsResourceName As String = "VelmeNex.ZennoRia.Texts.tsv"

        ''' <summary>Fields after the key, by key: the text, then for a message its caption and buttons.</summary>
        Private Shared ReadOnly _Entries As New Dictionary(Of String, String())(StringComparer.Ordinal)
        Private Shared ReadOnly _ReadAssemblies As New HashSet(Of Assembly)

        Private Sub New()
        End Sub

        ''' <summary>The text of a key from the texts file, else the default the call gives, else the key.</summary>
        Public Shared Function RetrieveTextValue(ByVal Key As String, Optional ByVal DefaultValue As String = Nothing) As String
            Dim entry As String() = FindEntry(Key)
            If entry IsNot Nothing Then Return entry(0)
            Return If(DefaultValue, Key)
        End Function

        ''' <summary>A designer control's text: the key's text where the file has one, else the text it has.</summary>
        Friend Shared Function Localize(ByVal Key As String, ByVal CurrentText As String) As String
            Return If(String.IsNullOrEmpty(Key), CurrentText, RetrieveTextValue(Key, CurrentText))
        End Function

        ''' <summary>The fields of a key (text, caption, buttons ...), Nothing when no loaded assembly has it.</summary>
        Friend Shared Function FindEntry(ByVal Key As String) As String()
            SyncLock _Entries
                For Each loaded As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                    If _ReadAssemblies.Add(loaded) AndAlso Not loaded.IsDynamic Then ReadTexts(loaded)
                Next
                Dim entry As String() = Nothing
                If Key IsNot Nothing Then _Entries.TryGetValue(Key, entry)
                Return entry
            End SyncLock
        End Function

        Private Shared Sub ReadTexts(ByVal Source As Assembly)
            Using stream As IO.Stream = Source.GetManifestResourceStream(TextsResourceName)
                If stream Is Nothing Then Return
                Using reader As New IO.StreamReader(stream, Text.Encoding.UTF8)
                    Do
                        Dim line As String = reader.ReadLine()
                        If line Is Nothing Then Exit Do
                        If line.Length = 0 OrElse line.StartsWith("#") Then Continue Do
                        Dim fields As String() = line.Split(ControlChars.Tab)
                        _Entries(fields(0)) = fields.Skip(1).Select(Function(f) f.Replace("\n", ControlChars.NewLine)).ToArray()
                    Loop
                End Using
            End Using
        End Sub

    End Class

End Namespace

Namespace VelmeNex.ZennoRia.Localization

    Public Module TextValues

        Public Function RetrieveTextValue(ByVal Key As String, Optional ByVal DefaultValue As String = Nothing) As String
            Return UI.Localization.RetrieveTextValue(Key, DefaultValue)
        End Function

    End Module

End Namespace
