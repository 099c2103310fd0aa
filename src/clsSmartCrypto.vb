Public Class clsSmartCrypto
    ''' <summary>
    ''' The text encrypted with AES under the key set as "EncryptionKey" in Web.config, as Base64.
    ''' The same text and key always give the same result, so stored passwords can be compared.
    ''' </summary>
    Public Shared Function EncryptPassword(ByVal text As String) As String
        Using aes As Aes = Aes.Create(), hash As SHA256 = SHA256.Create(), digest As MD5 = MD5.Create()
            aes.Key = hash.ComputeHash(Encoding.UTF8.GetBytes(ConfigurationManager.AppSettings("EncryptionKey")))
            aes.IV = digest.ComputeHash(aes.Key)
            Dim plain As Byte() = Encoding.UTF8.GetBytes(text)
            Return Convert.ToBase64String(aes.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length))
        End Using
    End Function
End Class
