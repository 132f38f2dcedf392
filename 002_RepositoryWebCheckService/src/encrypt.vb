Imports System.IO
Imports System.Security.Cryptography

Public Class encrypt
    Private Sub CryptFile(ByVal password As String, _
     ByVal in_file As String, ByVal out_file As String, ByVal encrypt As Boolean)

        ' Open the files.
        Dim in_fs As FileStream
        Dim out_fs As FileStream
        Try
            in_fs = New FileStream( _
                in_file, FileMode.Open, FileAccess.Read)
            out_fs = New FileStream( _
                out_file, FileMode.Create, FileAccess.Write)
        Catch ex As Exception
            If in_fs IsNot Nothing Then in_fs.Close()
            Throw
        End Try

        Try
            ' Create the triple DES object.
            Dim des As New TripleDESCryptoServiceProvider

            ' Find the largest key size the algorithm can use.
            Dim key_size As Integer = 0
            For test_size As Integer = 1024 To 1 Step -1
                If des.ValidKeySize(test_size) = True Then
                    key_size = test_size
                    Exit For
                End If
            Next test_size

            Dim block_size As Integer = des.BlockSize

            ' Make the key and initialization vector.
            Dim key() As Byte = Nothing
            Dim iv() As Byte = Nothing
            MakeKeyAndIV(password, key_size, block_size, key, iv)

            ' Create the file encryptor or decryptor.
            Dim crypto_transform As ICryptoTransform
            If encrypt Then
                crypto_transform = des.CreateEncryptor(key, iv)
            Else
                crypto_transform = des.CreateDecryptor(key, iv)
            End If

            Dim crypto_stream As New CryptoStream( _
                out_fs, crypto_transform, CryptoStreamMode.Write)

            ' Read from the input file and write to
            ' the encrypted file.
            Dim bytes_in() As Byte = New Byte(1024) {}
            Dim num_read As Integer
            Do
                num_read = in_fs.Read(bytes_in, 0, 1024)
                If num_read = 0 Then Exit Do
                crypto_stream.Write(bytes_in, 0, num_read)
            Loop

            ' Close the output stream to flush its buffer
            ' into the file.
            crypto_stream.Close()
        Catch ex As Exception
            in_fs.Close()
            out_fs.Close()
            Throw
        End Try

        ' Close the files.
        in_fs.Close()
        out_fs.Close()
    End Sub


    Private Sub MakeKeyAndIV(ByVal password As String, _
     ByVal key_size_bits As Integer, ByVal block_size_bits As Integer, _
     ByRef key() As Byte, ByRef iv() As Byte)

        ' Convert the password into bytes and use them to make an RBG.
        Dim pwd_bytes As New PasswordDeriveBytes( _
            password, Nothing, "SHA384", 1000)

        ' Extract the key and IV.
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
