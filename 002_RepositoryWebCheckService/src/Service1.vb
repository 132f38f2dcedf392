Imports System.IO
Imports System.ServiceProcess
Imports System.Xml.Serialization

Public Class Service1
    Inherits ServiceBase

    Public Sub New()
        Me.ServiceName = "FactotumNOW Web Check Service"
    End Sub

    ''' <summary>
    ''' ServiceBase.Run hands control to the service control manager and returns only when the
    ''' service process ends.
    ''' </summary>
    Shared Sub Main()
        ServiceBase.Run(New Service1())
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        ' Set first so that showmessage, used for both the failure message and the start message
        ' below, writes to this service's own event log.
        EventlogMod = Me.EventLog
        ' The file is looked for beside the service's executable, which is the folder the config
        ' tool must save into. The service's working directory plays no part.
        Dim settingsfile As String = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), SettingsFileName)
        Dim tempfile As String = Path.GetTempFileName()
        ' Globals are assigned only after decryption and deserialization both succeed. Any failure
        ' leaves every global at its default and is logged, and the start message then reports
        ' those defaults.
        Try
            Dim myencrypt As New encrypt
            myencrypt.Decrypt_File(SettingsPassword, settingsfile, tempfile)
            Dim myconfig As config
            Using reader As New StreamReader(tempfile)
                myconfig = CType(New XmlSerializer(GetType(config)).Deserialize(reader), config)
            End Using
            sqlserver = myconfig.server
            sqlusername = myconfig.username
            sqlpassword = myconfig.password
            sqldatabase = myconfig.database
            sqlservertype = myconfig.servertype
            ReloadingTimeThorough = myconfig.ReloadingTimeThorough
            ReloadingTimeShallow = myconfig.ReloadingTimeShallow
            RetransmitAlways = myconfig.RetransmitAlways
            TransmissionBuffer = myconfig.TransmissionBuffer
            CompressionEnabled = myconfig.CompressionEnabled
            SMTPServer = myconfig.SMTPServer
            SMTPOutboundEmail = myconfig.SMTPOutboundEmail
            SMTPAuthenticate = myconfig.SMTPAuthenticate
            SMTPUsername = myconfig.SMTPUsername
            SMTPPassword = myconfig.SMTPPassword
            SMTPEnabled = myconfig.SMTPEnabled
            MaintenanceHour = myconfig.MaintenanceHour
            MaintenanceMinute = myconfig.MaintenanceMinute
        Catch ex As Exception
            showmessage(False, "The settings file " & settingsfile & " could not be read, the defaults stay: " & ex.Message)
        End Try
        File.Delete(tempfile)
        showmessage(False, "Service started, using database " & sqldatabase & " on " & sqlservertype & " server " & sqlserver & ".")
    End Sub

    Protected Overrides Sub OnStop()
        showmessage(False, "Service stopped.")
    End Sub
End Class
