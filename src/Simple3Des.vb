Imports System.Security.Cryptography
Imports System.IO

''' <summary>
''' TripleDES with the key and IV taken from SHA1 hashes, giving Base64 text. Settings that must
''' not be stored plainly (the FTP password and host name) go through this, keyed with Key.
''' </summary>
Public NotInheritable Class Simple3Des
    Private TripleDes As New TripleDESCryptoServiceProvider

    ''' <summary>
    ''' SHA1 of the text, cut or padded with zeros to length bytes.
    ''' </summary>
    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim sha1 As New SHA1CryptoServiceProvider
        Dim hash() As Byte = sha1.ComputeHash(System.Text.Encoding.Unicode.GetBytes(key))
        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    Public Sub New(ByVal key As String)
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)
        Dim ms As New MemoryStream
        Dim encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), CryptoStreamMode.Write)
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        encStream.FlushFinalBlock()
        Return Convert.ToBase64String(ms.ToArray)
    End Function

    ''' <summary>
    ''' Throws when the text is not Base64 or was not encrypted with the same key.
    ''' </summary>
    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
        Dim ms As New MemoryStream
        Dim decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()
        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
    End Function
End Class
