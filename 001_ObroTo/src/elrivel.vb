Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Symmetric string cipher for stored secrets: user passwords in acc_user, the e-mail password in
''' options, the serial in DataModel\Serial.txt and on the dongle. AES with a 256-bit key and the
''' IV both taken from the key text by hashing, so the same key and text always give the same
''' Base64 result. A text written with another key, or one that is not Base64, throws
''' CryptographicException on DecryptData.
''' </summary>
Public NotInheritable Class elrivel
    Private ReadOnly kelid() As Byte
    Private ReadOnly iv() As Byte

    Sub New(ByVal key As String)
        Dim key_bytes() As Byte = Encoding.UTF8.GetBytes(If(key, ""))
        Using sha As SHA256 = SHA256.Create()
            kelid = sha.ComputeHash(key_bytes)
        End Using
        Using md5_hash As MD5 = MD5.Create()
            iv = md5_hash.ComputeHash(key_bytes)
        End Using
    End Sub

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim data() As Byte = Encoding.UTF8.GetBytes(If(plaintext, ""))
        Using aes_alg As Aes = Aes.Create()
            Using enc As ICryptoTransform = aes_alg.CreateEncryptor(kelid, iv)
                Return Convert.ToBase64String(enc.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Using
    End Function

    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim data() As Byte
        Try
            data = Convert.FromBase64String(Trim(If(encryptedtext, "")))
        Catch ex As FormatException
            Throw New CryptographicException("متن رمز شده معتبر نیست", ex)
        End Try
        Using aes_alg As Aes = Aes.Create()
            Using dec As ICryptoTransform = aes_alg.CreateDecryptor(kelid, iv)
                Return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Using
    End Function
End Class
