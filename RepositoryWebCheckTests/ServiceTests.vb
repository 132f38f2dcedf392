Imports Repository_WebCheckConfigTool
Imports Repository_WebCheckService

Public Class ServiceTests
    Inherits FolderTest

    Private Class StartedService
        Inherits Service1
        Sub Start()
            OnStart(New String() {})
        End Sub
        Sub Halt()
            OnStop()
        End Sub
    End Class

    ' What Form1 saves beside the service's exe is what its start puts into the globals,
    ' and the start and stop are logged; without the file the globals stay and that is logged.
    <Test> Public Sub StartReadsTheSettingsThatForm1Saved()
        Dim exefolder As String = Path.GetDirectoryName(GetType(Service1).Assembly.Location)
        Dim form As New Form1
        form.Show()
        form.TextBoxFolder.Text = exefolder
        Form1Tests.FillFields(form)
        form.ButtonSave.PerformClick()
        form.Close()
        Dim service As New StartedService
        service.Start()
        File.Delete(Path.Combine(exefolder, SettingsFileName))
        Assert.AreSame(service.EventLog, EventlogMod)
        StringAssert.Contains("started, using database webcheck on MySQL server db.example", LastEntry(EventlogMod))
        Assert.AreEqual({"db.example", "webcheck", "checker", "pa ss", "MySQL"}, {sqlserver, sqldatabase, sqlusername, sqlpassword, sqlservertype})
        Assert.AreEqual({90, 7, 64, 4, 30}, {ReloadingTimeThorough, ReloadingTimeShallow, TransmissionBuffer, MaintenanceHour, MaintenanceMinute})
        Assert.AreEqual({True, False, True, True}, {RetransmitAlways, CompressionEnabled, SMTPAuthenticate, SMTPEnabled})
        Assert.AreEqual({"smtp.example", "out@example.com", "mailer", "mailpass"}, {SMTPServer, SMTPOutboundEmail, SMTPUsername, SMTPPassword})
        service.Halt()
        StringAssert.Contains("Service stopped.", LastEntry(EventlogMod))

        sqldatabase = "it-repository3"
        service.Start()
        Assert.AreEqual("it-repository3", sqldatabase)
        Dim entries As EventLogEntryCollection = EventlogMod.Entries
        StringAssert.Contains("could not be read, the defaults stay", entries(entries.Count - 2).Message)
    End Sub

    Private Function LastEntry(ByVal log As EventLog) As String
        Return log.Entries(log.Entries.Count - 1).Message
    End Function

    ' A message reaches the event log; a debug message only in DebugMode.
    <Test> Public Sub ShowmessageWritesToTheEventLogAndDebugOnlyInDebugMode()
        EventlogMod = New EventLog("Application", ".", "RepositoryWebCheckTests")
        DebugMode = False
        showmessage(False, "plain " & folder)
        Assert.AreEqual("Web Check Service: plain " & folder, LastEntry(EventlogMod))
        showmessage(True, "debug " & folder)
        Assert.AreEqual("Web Check Service: plain " & folder, LastEntry(EventlogMod))
        DebugMode = True
        showmessage(True, "debug " & folder)
        DebugMode = False
        Assert.AreEqual("Web Check Service: debug " & folder, LastEntry(EventlogMod))
    End Sub

    ' The gzip round trip, with the default target name built as written.
    <Test> Public Sub GzipRoundTripWithTheDefaultName()
        Dim source As String = Path.Combine(folder, "data.txt")
        Dim bytes() As Byte = Enumerable.Range(0, 5000).Select(Function(i) CByte(i Mod 7)).ToArray()
        File.WriteAllBytes(source, bytes)
        Assert.IsTrue(ZipFileGZIP(source))
        ' The default name is the folder, "\", the name without its extension and ".gzip".
        Dim target As String = folder & "\data.gzip"
        Assert.IsTrue(File.Exists(target))
        Assert.IsTrue(UnzipFileGZIP(target, Path.Combine(folder, "back.txt")))
        CollectionAssert.AreEqual(bytes, File.ReadAllBytes(Path.Combine(folder, "back.txt")))
        Assert.IsFalse(UnzipFileGZIP(source, Path.Combine(folder, "bad.txt")))
        File.Delete(target)
    End Sub

    ' ZipFileMS and ZipFile write archives that SharpZipLib opens; unzipfile and
    ' ExtractArchive give the same bytes back.
    <Test> Public Sub ZipAndExtractGiveTheSameBytes()
        Dim source As String = Path.Combine(folder, "data.bin")
        Dim bytes() As Byte = Enumerable.Range(0, 20000).Select(Function(i) CByte(i * 31 Mod 251)).ToArray()
        File.WriteAllBytes(source, bytes)
        ZipFileMS(source, Path.Combine(folder, "ms.zip"))
        ZipFile(source, Path.Combine(folder, "lvl.zip"), 9, 4096)
        For Each archive As String In {"ms.zip", "lvl.zip"}
            Using zip As New ICSharpCode.SharpZipLib.Zip.ZipFile(Path.Combine(folder, archive))
                Assert.AreEqual(1, zip.Count)
                Assert.AreEqual("data.bin", zip(0).Name)
            End Using
            Dim target As String = Path.Combine(folder, "out-" & archive)
            ' A longer file of the same name is replaced whole.
            Directory.CreateDirectory(target)
            File.WriteAllBytes(Path.Combine(target, "data.bin"), New Byte(30000) {})
            ExtractArchive(Path.Combine(folder, archive), target)
            CollectionAssert.AreEqual(bytes, File.ReadAllBytes(Path.Combine(target, "data.bin")))
        Next
        ' unzipfile writes the entry to the given file, or under its own name in the working folder.
        unzipfile(Path.Combine(folder, "ms.zip"), Path.Combine(folder, "dest.bin"))
        CollectionAssert.AreEqual(bytes, File.ReadAllBytes(Path.Combine(folder, "dest.bin")))
        Dim keep As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(folder, "cwd")).FullName
        Try
            unzipfile(Path.Combine(folder, "ms.zip"), "")
            CollectionAssert.AreEqual(bytes, File.ReadAllBytes(Path.Combine(folder, "cwd", "data.bin")))
        Finally
            Environment.CurrentDirectory = keep
        End Try
    End Sub

    ' An entry that points outside the target is refused by unzipfile and skipped by
    ' ExtractArchive, which still extracts the others.
    <Test> Public Sub EntriesOutsideTheTargetAreRefusedOrSkipped()
        Dim archive As String = Path.Combine(folder, "evil.zip")
        Using zip As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(archive))
            For Each name As String In {"../escaped.txt", "inside.txt"}
                zip.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(name))
                zip.Write(New Byte() {1, 2, 3}, 0, 3)
            Next
        End Using
        Dim target As String = Path.Combine(folder, "x", "y")
        ExtractArchive(archive, target)
        Assert.IsTrue(File.Exists(Path.Combine(target, "inside.txt")))
        Assert.IsFalse(File.Exists(Path.Combine(folder, "x", "escaped.txt")))
        Assert.Throws(Of IOException)(Sub() unzipfile(archive, ""))
    End Sub

    ' Both parts' encrypt give the same bytes back; the wrong password or a missing file fails.
    <Test> Public Sub EncryptRoundTripOnlyWithTheRightPassword()
        Dim source As String = Path.Combine(folder, "plain.txt")
        Dim bytes() As Byte = Enumerable.Range(0, 3000).Select(Function(i) CByte(i Mod 256)).ToArray()
        File.WriteAllBytes(source, bytes)
        Dim service As New Repository_WebCheckService.encrypt
        Dim tool As New Repository_WebCheckConfigTool.encrypt
        service.Encrypt_File("secret", source, Path.Combine(folder, "enc"))
        CollectionAssert.AreNotEqual(bytes, File.ReadAllBytes(Path.Combine(folder, "enc")))
        ' The tool decrypts what the service encrypted: the two share the settings file.
        tool.Decrypt_File("secret", Path.Combine(folder, "enc"), Path.Combine(folder, "back"))
        CollectionAssert.AreEqual(bytes, File.ReadAllBytes(Path.Combine(folder, "back")))
        Assert.Throws(Of Security.Cryptography.CryptographicException)(Sub() service.Decrypt_File("wrong", Path.Combine(folder, "enc"), Path.Combine(folder, "bad")))
        Assert.Throws(Of Security.Cryptography.CryptographicException)(Sub() tool.Decrypt_File("wrong", Path.Combine(folder, "enc"), Path.Combine(folder, "bad")))
        Assert.Throws(Of FileNotFoundException)(Sub() service.Encrypt_File("secret", Path.Combine(folder, "none"), Path.Combine(folder, "enc")))
    End Sub
End Class
