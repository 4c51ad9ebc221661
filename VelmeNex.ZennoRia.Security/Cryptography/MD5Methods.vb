Namespace Cryptography

    ''' <summary>MD5 digests written as hexadecimal text.</summary>
    Public NotInheritable Class MD5Methods

        ''' <summary>
        ''' Upper-case hexadecimal MD5 of the text's UTF-8 bytes, each byte written without a leading zero.
        ''' An empty text gives an empty hash.
        ''' </summary>
        Public Shared Function CreateMD5HashHex(ByVal input As String) As String
            If String.IsNullOrEmpty(input) Then Return String.Empty
            Using md5Hash As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                Dim sBuilder As New System.Text.StringBuilder()
                For Each b As Byte In md5Hash.ComputeHash(System.Text.Encoding.UTF8.GetBytes(input))
                    sBuilder.Append(Hex(b))
                Next
                Return sBuilder.ToString()
            End Using
        End Function

    End Class

End Namespace
