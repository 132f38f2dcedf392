Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Turns a text into a code and back with a password. The same text and password always give
''' the same code: Base64 of a TripleDES transform keyed from the password, as encrypt keys its
''' files, so a code is safe inside an SQL string literal, a text box and an e-mail.
''' </summary>
Public Class LicenseCrypt
    Private key() As Byte
    Private iv() As Byte

    Public Sub New(ByVal password As String)
        Dim crypto_provider As New TripleDESCryptoServiceProvider()
        Dim pwd_bytes As New PasswordDeriveBytes(password, Nothing, "SHA384", 1000)
        key = pwd_bytes.GetBytes(crypto_provider.KeySize \ 8)
        iv = pwd_bytes.GetBytes(crypto_provider.BlockSize \ 8)
    End Sub

    Public Function DoEncoding(ByVal text As String) As String
        Dim bytes_in() As Byte = Encoding.UTF8.GetBytes(text)
        Dim crypto_transform As ICryptoTransform = New TripleDESCryptoServiceProvider().CreateEncryptor(key, iv)
        Return Convert.ToBase64String(crypto_transform.TransformFinalBlock(bytes_in, 0, bytes_in.Length))
    End Function

    Public Function DoDecoding(ByVal code As String) As String
        If code = "" Then Return ""
        Dim bytes_in() As Byte = Convert.FromBase64String(code)
        Dim crypto_transform As ICryptoTransform = New TripleDESCryptoServiceProvider().CreateDecryptor(key, iv)
        Return Encoding.UTF8.GetString(crypto_transform.TransformFinalBlock(bytes_in, 0, bytes_in.Length))
    End Function
End Class
