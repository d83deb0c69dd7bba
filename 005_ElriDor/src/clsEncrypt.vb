Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Decrypts the Godmode passwords kept in the Settings table: Base64 text, TripleDES with the key
''' and IV taken from SHA1 hashes (of the key, and of an empty string), Unicode plain text.
''' </summary>
Public Class clsEncrypt

    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Using sha1 As New SHA1CryptoServiceProvider
            Dim hash() As Byte = sha1.ComputeHash(Encoding.Unicode.GetBytes(key))
            ReDim Preserve hash(length - 1)
            Return hash
        End Using
    End Function

    Public Function DecryptData(ByVal encryptedText As String, ByVal key As String) As String
        Using tripleDes As New TripleDESCryptoServiceProvider
            tripleDes.Key = TruncateHash(key, tripleDes.KeySize \ 8)
            tripleDes.IV = TruncateHash("", tripleDes.BlockSize \ 8)
            Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedText)
            Using ms As New IO.MemoryStream
                Using decStream As New CryptoStream(ms, tripleDes.CreateDecryptor(), CryptoStreamMode.Write)
                    decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
                    decStream.FlushFinalBlock()
                    Return Encoding.Unicode.GetString(ms.ToArray())
                End Using
            End Using
        End Using
    End Function

End Class
