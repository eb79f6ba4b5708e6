''' <summary>
''' Decrypts Base64 text with AES, keyed by the UTF-8 bytes of the enckey app setting, and returns
''' the plaintext as UTF-8.
''' </summary>
Public Class oath_enc
    Public Shared Function strDecrypt(ByVal str As String) As String
        Try
            Dim key = Text.Encoding.UTF8.GetBytes(Configuration.ConfigurationManager.AppSettings("enckey"))
            Dim data = Convert.FromBase64String(str)
            Return Text.Encoding.UTF8.GetString(Security.Cryptography.Aes.Create().CreateDecryptor(key, key).TransformFinalBlock(data, 0, data.Length))
        Catch
            ' A missing setting, bad Base64, a wrong key length or a padding error all end here
            ' and give an empty string.
            Return ""
        End Try
    End Function
End Class
