Imports Repository_WebCheckService

' Against the FTP server that .ci/run starts on 127.0.0.1, port 21, user webcheck.
Public Class FtpTests
    ''' <summary>
    ''' Logs in separately and joins XDir's rows, each an ArrayList of columns, with spaces, and the
    ''' rows with line feeds. The assertions can then search the server's current listing as text.
    ''' </summary>
    Private Function Listing() As String
        Dim connection As New FTPClient.FTPConnection
        connection.Open("127.0.0.1", "webcheck", "webcheck", FTPClient.FTPMode.Passive)
        Return String.Join(vbLf, connection.XDir().Cast(Of ArrayList)().Select(Function(row) String.Join(" ", row.ToArray())))
    End Function

    <Test> Public Sub OpenConnectionLearnsTheColumnsAndRemovesItsFiles()
        Dim probe As New MyFTPConnectionClass
        probe.MyFTPConnection = New FTPClient.FTPConnection
        ' Columns count from zero after splitting on whitespace: mode 0, links 1, owner 2, group
        ' 3, size 4, month 5, day 6, time 7, name 8, giving nine columns.
        probe.OpenConnection("127.0.0.1", "webcheck", "webcheck")
        ' A LIST line here: "-rw-r--r-- 1 owner group 156 Dec 15 10:00 testftpconnection.txt"
        Assert.AreEqual(8, probe.ColumnFileName)
        Assert.AreEqual(4, probe.ColumnFileSize)
        Assert.AreEqual(9, probe.ColumnCount)
        Assert.IsTrue(probe.CaseSensitive)
        StringAssert.DoesNotContain("testftpconnection.txt", Listing())
        StringAssert.DoesNotContain("myftptestdirectory", Listing())
    End Sub

    <Test> Public Sub AServerThatDoesNotAnswerIsLogged()
        EventlogMod = New EventLog("Application", ".", "RepositoryWebCheckTests")
        Dim probe As New MyFTPConnectionClass
        probe.MyFTPConnection = New FTPClient.FTPConnection
        probe.OpenConnection("127.0.0.2", "webcheck", "webcheck")
        StringAssert.StartsWith("Web Check Service: Both active and passive connection attempts to ""127.0.0.2"" failed", EventlogMod.Entries(EventlogMod.Entries.Count - 1).Message)
    End Sub
End Class
