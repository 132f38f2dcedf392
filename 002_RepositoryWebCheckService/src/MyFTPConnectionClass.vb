Imports FTPClient
Imports System.Reflection
''' <summary>
''' Holds one FTP session plus the listing column positions and case rule learned by uploading a
''' test file in OpenConnection.
''' </summary>
Public Class MyFTPConnectionClass
     Public Sub New()
        ' Stays False until OpenConnection finds the test file listed with its exact lower-case
        ' name.
        _casesensitive = False
    End Sub

    Private _columndir As Integer
    Public Property ColumnDir() As Integer
        Get
            Return _columndir
        End Get
        Set(ByVal Value As Integer)
            _columndir = Value
        End Set
    End Property

    Private _columnfname As Integer
    Public Property ColumnFileName() As Integer
        Get
            Return _columnfname
        End Get
        Set(ByVal Value As Integer)
            _columnfname = Value
        End Set
    End Property

    Private _columnfsize As Integer
    Public Property ColumnFileSize() As Integer
        Get
            Return _columnfsize
        End Get
        Set(ByVal Value As Integer)
            _columnfsize = Value
        End Set
    End Property

    Private _columncount As Integer
    Public Property ColumnCount() As Integer
        Get
            Return _columncount
        End Get
        Set(ByVal Value As Integer)
            _columncount = Value
        End Set
    End Property

    Private _servername As String
    Public Property ServerName() As String
        Get
            Return _servername
        End Get
        Set(ByVal Value As String)
            _servername = Value
        End Set
    End Property

    Private _username As String
    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property

    Private _password As String
    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal Value As String)
            _password = Value
        End Set
    End Property

    Private _casesensitive As Boolean
    Public Property CaseSensitive() As Boolean
        Get
            Return _casesensitive
        End Get
        Set(ByVal Value As Boolean)
            _casesensitive = Value
        End Set
    End Property

    Private _myconnection As FTPConnection
    ''' <summary>
    ''' OpenConnection only calls Open on this object and never creates it, so assign it first.
    ''' </summary>
    Public Property MyFTPConnection() As FTPConnection
        Get
            MyFTPConnection = _myconnection
        End Get
        Set(ByVal Value As FTPConnection)
            _myconnection = Value
        End Set
    End Property

    Public Sub OpenConnection(ByVal ftpservername As String, _
        ByVal ftpusername As String, ByVal ftppassword As String)
        Dim myconnectionstatus As Boolean = True

        _servername = ftpservername
        _username = ftpusername
        _password = ftppassword

        Dim driveletter As String 'drive 
        Dim strcurrentdirectory As String
        ' ================ set the current directory ===================
        ' The working directory points at the exe's folder, where the relative
        ' "testftpconnection.txt" is read.
        strcurrentdirectory = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

        ' Where the path has a drive ("C:\Svc" gives "C"), it is changed before ChDir so the
        ' folder change applies to that drive.
        If strcurrentdirectory.IndexOf(":\") <> -1 Then
            driveletter = strcurrentdirectory.Substring(0, strcurrentdirectory.IndexOf(":\"))
            ChDrive(driveletter)
        End If
        ChDir(strcurrentdirectory)

        'If connection fails with UsePassive = True, try with False aka "normal mode"
        Try
            ' Any exception from the passive attempt leads to exactly one active retry.
            _myconnection.Open(ftpservername, ftpusername, ftppassword, FTPMode.Passive, 2048)
        Catch ex1 As System.Exception
            myconnectionstatus = False
        End Try
        Try
            If myconnectionstatus = False Then
                _myconnection.Open(ftpservername, ftpusername, ftppassword, FTPMode.Active)
            End If
        Catch ex2 As System.Exception
            ' Returns before the column fields are set, so they keep their earlier values.
            showmessage(False, "Both active and passive connection attempts to " & """" & ftpservername & """" & " failed with this error: " & ex2.Message)
            Exit Sub
        End Try
        'the following attempts to send a file to the server
        'to find out the column number(s) of the file(s) in the directory 
        'that was sucessfully uploaded (usually column 4)
        Try
            ' Upload and folder errors are ignored, and a failed SendFile skips MakeDir. Only the
            ' listing below decides success.
            Me._myconnection.SendFile("testftpconnection.txt", FTPFileTransferType.Binary)
            Me._myconnection.MakeDir("myftptestdirectory")
        Catch ex3 As System.Exception
        End Try

        Dim myvalues As New System.Collections.ArrayList
        Dim myarray As System.Collections.ArrayList = Nothing
        Dim i As Integer = 0
        ' Each entry is one listing row, an ArrayList of column strings.
        myvalues = _myconnection.XDir()
        '---------------------------------------------------------
        'the purpose of all the following lines is to find the file index that 
        'maches the file name (in this case testftpconnection.txt) with the 
        'all the files that exist in the file system associated with the server
        'in order to get the index (frt column in the array). 
        'In general each file has different from its real file name as it is indicated 
        'in the file system associated with the server. However only 1 file maches 
        'a specific file name. Therefore it is needed to get the position of this file 
        'with its real file name in the column of the array. This is reguired 
        'specifically because of case sensitive issue. For instance my file is 
        'testftpconnection.txt but in the file system connected to the server it 
        'it is indicated with this name: TESTFTPCONNECTION.TXT. Since we have an array 
        'and in general each file has different from its real 
        'file name as it is indicated in the file system associated with the server 
        'then we have to compare our file to all of the files in the array. The file 
        'that maches our file is the index=column. The other files (in different columns) 
        '(on the file system associated with the server) are in the index different 
        'to our column index.
        '--------------------------------------------------------
        _columnfname = 0
        ' These defaults remain unless a matching column overrides them.
        _columndir = 2
        _columnfsize = 1
        Dim myinloop As Boolean = False
        Dim myafterloop As Boolean = False
        Dim searchstring As String = ""
        ' Runs at most once. Exit While leaves myarray on the first row whose column contains the
        ' name as a substring. An exact lower-case hit sets CaseSensitive True, and an
        ' upper-case-only hit sets it False.
        While myinloop = False And myafterloop = False
            For Each myarray In myvalues
                If myarray.Count > 0 Then
                    For i = 0 To myarray.Count - 1
                        searchstring = CStr(myarray.Item(i))
                        If searchstring.IndexOf("testftpconnection.txt") <> -1 Then
                            _columncount = myarray.Count
                            _casesensitive = True
                            myinloop = True
                            Exit While
                        ElseIf searchstring.ToUpper.IndexOf("TESTFTPCONNECTION.TXT") <> -1 Then
                            _casesensitive = False
                            _columncount = myarray.Count
                            myinloop = True
                            Exit While
                        End If

                    Next
                End If
            Next
            myafterloop = True

        End While
        'now get the position (column) of the file testftpconnection.txt

        If myafterloop = False And myinloop = True Then
            ' The name column must equal the name, ignoring case. A later equal column overwrites
            ' an earlier one.
            For i = 0 To myarray.Count - 1
                searchstring = CStr(myarray.Item(i))
                If searchstring.ToUpper = "TESTFTPCONNECTION.TXT" Then
                    _columnfname = i
                End If
                If searchstring.ToUpper = "156" Then
                    _columnfsize = i
                End If
            Next
            ' Scans every row. The last column containing "DIR" in any case, outside the name
            ' column, becomes the folder column.
            For Each myarray In myvalues
                For i = 0 To myarray.Count - 1
                    searchstring = CStr(myarray.Item(i))
                    If i <> _columnfname Then
                        If searchstring.ToUpper.IndexOf("DIR") <> -1 Then
                            _columndir = i
                        End If
                    End If
                Next
            Next
        Else
            ' Returns before the cleanup, so the test file and folder stay on the server.
            showmessage(True, "Test file not found!")
            Exit Sub
        End If

        If Not myvalues Is Nothing Then
            myvalues.Clear()
        End If
        If Not myarray Is Nothing Then
            myarray.Clear()
        End If
        ' The folder is removed before the file. Errors here are not caught and reach the caller.
        _myconnection.RemoveDir("myftptestdirectory")
        _myconnection.DeleteFile("testftpconnection.txt")
    End Sub
End Class
