Imports System.IO
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

''' <summary>
''' Process-wide settings live here as public fields with their defaults, alongside helpers that
''' write and read gzip and zip files; any code in the project can read or change these fields, so a
''' change made anywhere is seen everywhere.
''' </summary>
Module ParameterModul
    Public MyConString As String
    Public MyConString2 As String
    Public MyConString3 As String
    Public RetransmitAlways As Boolean
    Public reloads As Integer = 0
    Public ReloadingTimeThorough As Integer = 60
    Public ReloadingTimeShallow As Integer = 5
    Public TransmissionBuffer As Integer = 16
    Public CompressionEnabled As Boolean = True
    Public sqlserver As String = "localhost"
    Public sqldatabase As String = "it-repository3"
    Public sqlusername As String = "postgres"
    Public sqlpassword As String = "postgres"
    Public sqlservertype As String = "PostgreSQL"
    ''' <summary>
    ''' This log must be assigned before showmessage is called; while it is Nothing, WriteEntry
    ''' throws, the exception is swallowed, and the message is silently lost.
    ''' </summary>
    Public EventlogMod As EventLog
    Public CurrentDate As Double = 0
    Public Max_Threads As Integer = 50
    Public DebugMode As Boolean = False
    Public SMTPServer As String
    Public SMTPOutboundEmail As String
    Public SMTPAuthenticate As Boolean = False
    Public SMTPUsername As String
    Public SMTPPassword As String
    Public SMTPEnabled As Boolean = False
    Public MaintenanceHour As Integer = 23
    Public MaintenanceMinute As Integer = 0
    Public iterations As Integer = 0
    ' The settings file that the tool saves and the service reads, and its password.
    Public SettingsFileName As String = "RepositoryWebCheck.cfg"
    Public SettingsPassword As String = "RepositoryWebCheckSettings"
    ''' <summary>
    ''' Writes msg to the event log with the prefix "Web Check Service: ". Messages flagged as debug
    ''' are written only when DebugMode is True, while other messages are always attempted; a
    ''' logging failure never reaches the caller.
    ''' </summary>
    Public Sub showmessage(ByVal debugmessage As Boolean, ByVal msg As String)

        Dim subj As String = "FactotumNOW Web Check Notification"
        Dim iconType As Integer

        '1= Exclamation Red
        '2= Exclamation Yellow
        '3= Information
        '4= Critical
        '5= Mail
        iconType = 4

        Try
            ' For example, showmessage(True, "x") with DebugMode False returns here without
            ' logging, while showmessage(False, "x") logs regardless of DebugMode.
            If debugmessage = True And DebugMode = False Then Exit Sub
            EventlogMod.WriteEntry("Web Check Service: " + msg)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Reads the whole source file into memory and writes it gzip-compressed. With no target given,
    ''' the output goes beside the source with the extension replaced by ".gzip". The result is True
    ''' when the source does not exist and nothing is written, and False only when an exception
    ''' occurs.
    ''' </summary>
    Public Function ZipFileGZIP(ByVal sFile As String, Optional ByVal sZipFile As String = "") As Boolean
        Dim infile As System.IO.FileStream = Nothing
        Try
            If System.IO.File.Exists(sFile) Then
                If sZipFile.Length = 0 Then
                    Dim PathAndFileName As New System.IO.FileInfo(sFile)
                    sZipFile = PathAndFileName.DirectoryName
                    If Not sZipFile.EndsWith("\") Then
                        sZipFile = sZipFile & "\"
                    End If
                    ' Strips the extension and appends ".gzip", so C:\data\log.txt becomes
                    ' C:\data\log.gzip; a name with no extension, such as "log", becomes
                    ' "log.gzip".
                    sZipFile = sZipFile & PathAndFileName.Name.Substring(0, PathAndFileName.Name.Length - PathAndFileName.Extension.Length) & ".gzip"
                    PathAndFileName = Nothing
                End If

                'Create the FileStreams
                infile = New System.IO.FileStream(sFile, IO.FileMode.Open)
                ' The upper bound is Length - 1, which gives an array of exactly Length bytes; an
                ' empty file gives an empty array.
                Dim infileContents(infile.Length - 1) As Byte
                With infile
                    'read the input file data into the array variable
                    .Read(infileContents, 0, infileContents.Length)
                    .Close()
                End With

                'create the output file
                infile = New System.IO.FileStream(sZipFile, IO.FileMode.Create)
                Dim zipStream As New System.IO.Compression.GZipStream(infile, System.IO.Compression.CompressionMode.Compress)

                With zipStream
                    'write the compressed data to the output file
                    .Write(infileContents, 0, infileContents.Length)
                    .Flush()
                    ' Closing the GZipStream writes the gzip trailer and also closes the
                    ' underlying file, so the output is complete only after this call.
                    .Close()
                End With

                'tidy up
                infile.Close()
            End If
            Return True
        Catch
            If infile IsNot Nothing Then infile.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Decompresses a gzip file into sDestFile, overwriting it, and returns True. If the source is
    ''' missing, no Return is reached and the Boolean result is the default False; an exception also
    ''' returns False.
    ''' </summary>
    Public Function UnzipFileGZIP(ByVal sZipFile As String, ByVal sDestFile As String) As Boolean
        Dim infile As System.IO.FileStream = Nothing
        Dim infileContents As Byte()
        Try
            If System.IO.File.Exists(sZipFile) Then
                infile = New System.IO.FileStream(sZipFile, IO.FileMode.Open)

                Dim zipStream As New System.IO.Compression.GZipStream(infile, System.IO.Compression.CompressionMode.Decompress)

                Dim bytesRead As Integer = 0
                Dim totalBytesRead As Integer = 0
                Do
                    ' bytesRead and totalBytesRead always hold the same value, so the array is
                    ' grown to leave room for the next read of up to 100 bytes. For example, after
                    ' 250 bytes the upper bound becomes 350, and the read starts at offset 250.
                    ReDim Preserve infileContents(totalBytesRead + 100)

                    Dim chunkSize As Integer = zipStream.Read(infileContents, bytesRead, 100)
                    If chunkSize = 0 Then Exit Do
                    bytesRead += chunkSize
                    totalBytesRead += chunkSize
                Loop
                ' Trims the array to the exact decompressed length; if nothing was decompressed,
                ' the bound of -1 gives an empty array and an empty file is written.
                ReDim Preserve infileContents(totalBytesRead - 1)

                My.Computer.FileSystem.WriteAllBytes(sDestFile, infileContents, False)

                infile.Close()
                zipStream.Close()
                Return True

            End If
        Catch
            If infile IsNot Nothing Then infile.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a zip archive holding a single entry named after the source file name without its
    ''' folder, copying the file in 8 KB blocks at the library's default compression level.
    ''' </summary>
    Public Sub ZipFileMS(ByVal source As String, ByVal dest As String)

        ' Get a zip entry from the file.

        Dim entry As New ZipEntry(Path.GetFileName(source))

        ' Get information about the file.

        Dim fileInfo As New FileInfo(source)
        entry.ExternalFileAttributes = fileInfo.Attributes
        entry.Size = fileInfo.Length

        ' Open a stream for the source file.

        Dim sourceStream As FileStream = File.OpenRead(source)

        ' Write the source file to the archive.

        Dim archiveStream As New ZipOutputStream( _
         File.Create(dest))
        ' The entry must be put before any data is written, and closing the archive stream
        ' finalizes the archive; a file left unclosed is not a complete zip.
        archiveStream.PutNextEntry(entry)
        Dim buffer(8191) As Byte
        Dim size As Integer
        Do
            size = sourceStream.Read(buffer, 0, buffer.Length)
            If size > 0 Then
                archiveStream.Write(buffer, 0, size)
            End If
        Loop While size <> 0

        ' Release the resources.

        archiveStream.Close()
        sourceStream.Close()

    End Sub
    ''' <summary>
    ''' Zips one file at the given compression level, reading it in blocks. The entry keeps the
    ''' file's name, last write time and attributes.
    ''' </summary>
    Public Sub ZipFile(ByVal strFileToZip As String, ByVal strZippedFile As String, ByVal nCompressionLevel As Integer, ByVal nBlockSize As Integer)

        Dim strmZipOutputStream As ZipOutputStream 'Zip Output Stream

        Dim strmFileStream As System.IO.FileStream 'Stream to read file

        Dim strmZipOutputZipEntry As ZipEntry   ' Zipentry

        Dim nSizeRead As Integer 'No Of Bytes read

        Dim ObjFileInfo As New IO.FileInfo(strFileToZip)

        strmFileStream = New IO.FileStream(strFileToZip, IO.FileMode.Open, IO.FileAccess.Read)

        Dim strmFile As FileStream = File.Create(strZippedFile)

        strmZipOutputStream = New ZipOutputStream(strmFile)

        strmZipOutputZipEntry = New ZipEntry(ObjFileInfo.Name)

        strmZipOutputZipEntry.DateTime = ObjFileInfo.LastWriteTime

        strmZipOutputZipEntry.ExternalFileAttributes = ObjFileInfo.Attributes

        strmZipOutputStream.PutNextEntry(strmZipOutputZipEntry)

        strmZipOutputStream.SetLevel(nCompressionLevel)

        ' VB array bounds are inclusive, so the buffer holds nBlockSize + 1 bytes; for example,
        ' 4095 gives 4096 bytes.
        Dim abyBuffer(nBlockSize) As Byte

        nSizeRead = strmFileStream.Read(abyBuffer, 0, abyBuffer.Length)

        strmZipOutputStream.Write(abyBuffer, 0, nSizeRead)

        Try
            ' Reads continue until the running byte count reaches the file length. For example, a
            ' 10000-byte file with a 4096-byte buffer takes a first read of 4096, then loop reads
            ' of 4096 and 1808.
            Do While (nSizeRead < strmFileStream.Length)
                Dim ibytesize As Integer = strmFileStream.Read(abyBuffer, 0, abyBuffer.Length)
                strmZipOutputStream.Write(abyBuffer, 0, ibytesize)
                nSizeRead += ibytesize
            Loop

        Catch ex As Exception
            Throw ex
        End Try

        ' Finish writes the archive's central directory; Close then releases the underlying output
        ' file.
        strmZipOutputStream.Finish()

        strmZipOutputStream.Close()

        strmFileStream.Close()

    End Sub
    ''' <summary>
    ''' Extracts only the first entry of the archive. With an empty destfile, the entry's own path
    ''' is resolved under the current directory and is rejected if it points outside it; otherwise
    ''' the data goes to destfile as given. The parent folder is created, and the file's creation
    ''' time is set from the entry.
    ''' </summary>
    Public Sub unzipfile(ByVal sourcefile As String, ByVal destfile As String)
        Dim s As New ZipInputStream(System.IO.File.OpenRead(sourcefile))
        Dim theEntry As ZipEntry
        Dim theDirectory As String
        Dim thefile As String

        theEntry = s.GetNextEntry()
        theDirectory = System.IO.Path.GetDirectoryName(theEntry.Name)
        thefile = System.IO.Path.GetFileName(theEntry.Name)
        Dim data As Byte()
        Dim streamWriter As FileStream = Nothing
        Dim size As Integer = 2048
        ' The buffer has 2049 bytes because the VB bound is inclusive; each read fills at most
        ' data.Length bytes.
        ReDim data(2048)

        Dim target As String = If(destfile = "", EntryPath("", theEntry.Name), destfile)
        If target Is Nothing Then
            s.Close()
            Throw New IOException("Archive entry points outside the target folder: " & theEntry.Name)
        End If

        Try
            ' GetFullPath resolves a relative target before its folder is created, so the folder
            ' is created relative to the current directory.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(target)))
            streamWriter = System.IO.File.Create(target)
            Do
                size = s.Read(data, 0, data.Length)
                If size > 0 Then
                    streamWriter.Write(data, 0, size)
                Else
                    Exit Do
                End If
            Loop
        Catch
            If streamWriter IsNot Nothing Then streamWriter.Close()
            s.Close()
            Throw
        End Try
        streamWriter.Close()

        System.IO.File.SetCreationTime(target, theEntry.DateTime)
        s.Close()
    End Sub
    ''' <summary>
    ''' Returns the absolute path of entryName under baseDir, using the current directory when
    ''' baseDir is empty, or Nothing when the entry resolves outside it. The trailing separator
    ''' stops C:\out from matching C:\outside\a.txt; for example, base C:\out with entry "..\x.txt"
    ''' gives C:\x.txt, which does not start with C:\out\, so the result is Nothing.
    ''' </summary>
    Private Function EntryPath(ByVal baseDir As String, ByVal entryName As String) As String
        Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseDir), ".", baseDir))
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            root &= Path.DirectorySeparatorChar
        End If
        Dim full As String = Path.GetFullPath(Path.Combine(root, entryName))
        If Not full.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If
        Return full
    End Function
    ''' <summary>
    ''' Extracts every entry into ExtractDir, creating the folder and any sub-folders as needed and
    ''' skipping entries that resolve outside it. Each extracted file gets the entry's time as both
    ''' its last write and creation time; on failure both streams are closed and the exception is
    ''' rethrown.
    ''' </summary>
    Public Sub ExtractArchive(ByVal zipFilename As String, ByVal ExtractDir As String)
        Dim count As Integer = 1
        Dim write As FileStream = Nothing
        Dim zipRead As New ZipInputStream( _
                New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
        Try
            Dim zipEntry As ZipEntry = zipRead.GetNextEntry()
            If Not System.IO.Directory.Exists(ExtractDir) Then
                System.IO.Directory.CreateDirectory(ExtractDir)
            End If
            While zipEntry IsNot Nothing
                Dim target As String = EntryPath(ExtractDir, zipEntry.Name)
                If target Is Nothing Then
                    ' entry resolves outside the extraction folder; skip it
                ElseIf zipEntry.IsDirectory Then
                    System.IO.Directory.CreateDirectory(target)
                Else
                    Dim targetDir As String = System.IO.Path.GetDirectoryName(target)
                    If Not System.IO.Directory.Exists(targetDir) Then
                        System.IO.Directory.CreateDirectory(targetDir)
                    End If
                    write = New FileStream(target, FileMode.Create, FileAccess.Write)
                    ' The bound of 4096 gives 4097 bytes, and only the first 4096 are used per
                    ' read.
                    Dim data As Byte() = New Byte(4096) {}
                    Dim size As Integer = zipRead.Read(data, 0, 4096)
                    While size > 0
                        write.Write(data, 0, size)
                        size = zipRead.Read(data, 0, 4096)
                    End While
                    write.Close()
                    Dim fi As New System.IO.FileInfo(target)
                    ' The times are set after the stream is closed, so writing the data does not
                    ' overwrite them.
                    fi.LastWriteTime = zipEntry.DateTime
                    fi.CreationTime = zipEntry.DateTime
                End If
                zipEntry = zipRead.GetNextEntry()
            End While
        Catch
            zipRead.Close()
            If write IsNot Nothing Then write.Close()
            Throw
        End Try
        If zipRead IsNot Nothing Then
            zipRead.Close()
        End If
        If write IsNot Nothing Then
            write.Close()
        End If
    End Sub

End Module
