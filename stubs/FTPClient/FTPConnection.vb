' Stand-in for the FTPClient library that MyFTPConnectionClass uses: no registry serves it.
' Only the members that MyFTPConnectionClass calls; the protocol is handed on to FluentFTP.
Imports FluentFTP

Public Enum FTPMode
    Active
    Passive
End Enum

Public Enum FTPFileTransferType
    ASCII
    Binary
End Enum

Public Class FTPConnection
    Private client As Global.FluentFTP.FtpClient

    ''' <summary>Logs on; bufferSize, where given, is the transfer chunk size in bytes.</summary>
    Public Sub Open(ByVal server As String, ByVal user As String, ByVal password As String, ByVal mode As FTPMode, Optional ByVal bufferSize As Integer = 0)
        client = New Global.FluentFTP.FtpClient(server, user, password)
        client.Config.DataConnectionType = If(mode = FTPMode.Passive, FtpDataConnectionType.PASV, FtpDataConnectionType.PORT)
        If bufferSize > 0 Then client.Config.TransferChunkSize = bufferSize
        client.Connect()
    End Sub

    Public Sub SendFile(ByVal file As String, ByVal type As FTPFileTransferType)
        client.Config.UploadDataType = If(type = FTPFileTransferType.Binary, FtpDataType.Binary, FtpDataType.ASCII)
        client.UploadFile(file, System.IO.Path.GetFileName(file))
    End Sub

    Public Sub MakeDir(ByVal dir As String)
        client.CreateDirectory(dir)
    End Sub

    ''' <summary>The server's LIST of the current folder: an ArrayList a line, of its whitespace-separated columns.</summary>
    Public Function XDir() As ArrayList
        Dim lines As New ArrayList
        For Each item As FtpListItem In client.GetListing("", FtpListOption.ForceList)
            lines.Add(New ArrayList(item.Input.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)))
        Next
        Return lines
    End Function

    Public Sub RemoveDir(ByVal dir As String)
        client.DeleteDirectory(dir)
    End Sub

    Public Sub DeleteFile(ByVal file As String)
        client.DeleteFile(file)
    End Sub
End Class
