Namespace Encryption

    ''' <summary>TripleDES (CBC, PKCS7) over UTF-8 text; the cipher text is written as Base64.</summary>
    Public Class TripleDESWrapper

        Private ReadOnly _Key As Byte()
        Private ReadOnly _IV As Byte()

        Public Sub New(ByVal Key As Byte(), ByVal IV As Byte())
            _Key = Key
            _IV = IV
        End Sub

        Public Function Encrypt(ByVal PlainText As String) As String
            Using tdes = CreateAlgorithm(), encryptor = tdes.CreateEncryptor()
                Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(PlainText)
                Return Convert.ToBase64String(encryptor.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Function

        Public Function Decrypt(ByVal CipherText As String) As String
            Using tdes = CreateAlgorithm(), decryptor = tdes.CreateDecryptor()
                Dim data As Byte() = Convert.FromBase64String(CipherText)
                Return System.Text.Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Function

        ' Key and IV are set as properties, which refuse a missing or wrong-sized key; CreateEncryptor(Nothing, ...)
        ' would instead make up a random one.
        Private Function CreateAlgorithm() As System.Security.Cryptography.TripleDES
            Dim tdes As System.Security.Cryptography.TripleDES = System.Security.Cryptography.TripleDES.Create()
            tdes.Mode = System.Security.Cryptography.CipherMode.CBC
            tdes.Padding = System.Security.Cryptography.PaddingMode.PKCS7
            tdes.Key = _Key
            tdes.IV = _IV
            Return tdes
        End Function

    End Class

End Namespace
