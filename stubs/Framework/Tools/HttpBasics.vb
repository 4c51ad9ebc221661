' Stand-in for the framework's VelmeNex.ZennoRia.Tools.HttpBasics, which packs data for text requests.

Namespace VelmeNex.ZennoRia.Tools

    Public NotInheritable Class HttpBasics

        ''' <summary>The table as XML with its schema, UTF-8 encoded, in Base64 (no "|" in it, so it fits a "|"-separated request).</summary>
        Public Shared Function DataTableToBase64(ByVal Table As DataTable) As String
            Using buffer As New IO.MemoryStream
                Table.WriteXml(buffer, XmlWriteMode.WriteSchema)
                Return Convert.ToBase64String(buffer.ToArray())
            End Using
        End Function

    End Class

End Namespace
