Imports System.IO
Imports System.Text
Imports System.Security.Cryptography


Public Class encrypt
    ' Encrypt or decrypt a file.
    Private Sub CryptFile(ByVal password As String, ByVal in_file As String, ByVal out_file As String, ByVal encrypt As Boolean)
        ' Create the file streams.
        Dim in_fs As FileStream
        Dim out_fs As FileStream
        Try
            in_fs = New FileStream(in_file, FileMode.Open, FileAccess.Read)
            out_fs = New FileStream(out_file, FileMode.Create, FileAccess.Write)
        Catch ex As Exception
            If in_fs IsNot Nothing Then in_fs.Close()
            Throw
        End Try
        Try
            ' Make the crypto service provider.
            Dim crypto_provider As New TripleDESCryptoServiceProvider()

            ' Find a valid key size for this provider.
            Dim key_size_bits As Integer = 0
            For i As Integer = 1024 To 1 Step -1
                If crypto_provider.ValidKeySize(i) Then
                    key_size_bits = i
                    Exit For
                End If
            Next i

            ' Get the block size for this provider.
            Dim block_size_bits As Integer = crypto_provider.BlockSize

            ' Make the key and initialization vector.
            Dim key() As Byte = Nothing
            Dim iv() As Byte = Nothing
            MakeKeyAndIV(password, key_size_bits, block_size_bits, key, iv)

            ' Make the encryptor or decryptor.
            Dim crypto_transform As ICryptoTransform
            If encrypt Then
                crypto_transform = crypto_provider.CreateEncryptor(key, iv)
            Else
                crypto_transform = crypto_provider.CreateDecryptor(key, iv)
            End If

            ' Create the crypto stream.
            Dim crypto_stream As New CryptoStream(out_fs, crypto_transform, CryptoStreamMode.Write)

            ' Encrypt/decrypt the input stream into the output stream.
            Dim bytes_in(1024) As Byte
            Dim num_bytes As Integer
            Do
                num_bytes = in_fs.Read(bytes_in, 0, 1024)
                If num_bytes = 0 Then Exit Do
                crypto_stream.Write(bytes_in, 0, num_bytes)
            Loop

            ' Close the streams.
            crypto_stream.Close()
        Catch ex As Exception
            in_fs.Close()
            out_fs.Close()
            Throw
        End Try
        in_fs.Close()
        out_fs.Close()
    End Sub

    ' Make an encryption key and initialization
    ' vector from the indicated password.
    Private Sub MakeKeyAndIV(ByVal password As String, ByVal key_size_bits As Integer, ByVal block_size_bits As Integer, ByRef key() As Byte, ByRef iv() As Byte)
        Dim pwd_bytes As New PasswordDeriveBytes(password, Nothing, "SHA384", 1000)
        key = pwd_bytes.GetBytes(key_size_bits \ 8)
        iv = pwd_bytes.GetBytes(block_size_bits \ 8)
    End Sub

    Public Sub Encrypt_File(ByVal pwd As String, ByVal src As String, ByVal dest As String)
        CryptFile(pwd, src, dest, True)
    End Sub

    Public Sub Decrypt_File(ByVal pwd As String, ByVal src As String, ByVal dest As String)
        CryptFile(pwd, src, dest, False)
    End Sub


End Class
