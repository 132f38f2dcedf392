Imports System.IO
Imports System.Xml.Serialization

Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBoxFolder.Text = Application.StartupPath
        read_settings()
    End Sub

    ''' <summary>
    ''' Starts from the module-level defaults. The whole object is replaced only when the settings
    ''' file exists and both decryption and deserialization succeed. Any failure inside the Try
    ''' shows the message box and leaves the defaults, so the fields are always filled.
    ''' </summary>
    Private Sub read_settings()
        Dim myconfig As New config
        myconfig.server = sqlserver
        myconfig.database = sqldatabase
        myconfig.username = sqlusername
        myconfig.password = sqlpassword
        myconfig.servertype = sqlservertype
        myconfig.ReloadingTimeThorough = ReloadingTimeThorough
        myconfig.ReloadingTimeShallow = ReloadingTimeShallow
        myconfig.RetransmitAlways = RetransmitAlways
        myconfig.TransmissionBuffer = TransmissionBuffer
        myconfig.CompressionEnabled = CompressionEnabled
        myconfig.SMTPServer = SMTPServer
        myconfig.SMTPOutboundEmail = SMTPOutboundEmail
        myconfig.SMTPAuthenticate = SMTPAuthenticate
        myconfig.SMTPUsername = SMTPUsername
        myconfig.SMTPPassword = SMTPPassword
        myconfig.SMTPEnabled = SMTPEnabled
        myconfig.MaintenanceHour = MaintenanceHour
        myconfig.MaintenanceMinute = MaintenanceMinute

        Dim settingsfile As String = Path.Combine(TextBoxFolder.Text, SettingsFileName)
        If File.Exists(settingsfile) Then
            ' GetTempFileName creates an empty file that receives the decrypted XML for the
            ' deserializer to read. The Delete after the Try removes it whether reading worked or
            ' not.
            Dim tempfile As String = Path.GetTempFileName()
            Dim myencrypt As New encrypt
            Try
                myencrypt.Decrypt_File(SettingsPassword, settingsfile, tempfile)
                Using reader As New StreamReader(tempfile)
                    ' Deserialize replaces myconfig as a whole. An element missing from the file
                    ' therefore takes the config class's own initial value, not the module
                    ' default.
                    myconfig = CType(New XmlSerializer(GetType(config)).Deserialize(reader), config)
                End Using
            Catch ex As Exception
                MsgBox("The settings file " & settingsfile & " could not be read: " & ex.Message)
            End Try
            File.Delete(tempfile)
        End If

        ' These assignments lie outside the Try. A stored number outside a NumericUpDown's Minimum
        ' to Maximum range raises ArgumentOutOfRangeException here instead of reaching the message
        ' box.
        TextBoxServer.Text = myconfig.server
        TextBoxDatabase.Text = myconfig.database
        TextBoxUsername.Text = myconfig.username
        TextBoxPassword.Text = myconfig.password
        ComboBoxServertype.Text = myconfig.servertype
        NumericUpDownReloadingTimeThorough.Value = myconfig.ReloadingTimeThorough
        NumericUpDownReloadingTimeShallow.Value = myconfig.ReloadingTimeShallow
        CheckBoxRetransmitAlways.Checked = myconfig.RetransmitAlways
        NumericUpDownTransmissionBuffer.Value = myconfig.TransmissionBuffer
        CheckBoxCompressionEnabled.Checked = myconfig.CompressionEnabled
        TextBoxSMTPServer.Text = myconfig.SMTPServer
        TextBoxSMTPOutboundEmail.Text = myconfig.SMTPOutboundEmail
        CheckBoxSMTPAuthenticate.Checked = myconfig.SMTPAuthenticate
        TextBoxSMTPUsername.Text = myconfig.SMTPUsername
        TextBoxSMTPPassword.Text = myconfig.SMTPPassword
        CheckBoxSMTPEnabled.Checked = myconfig.SMTPEnabled
        NumericUpDownMaintenanceHour.Value = myconfig.MaintenanceHour
        NumericUpDownMaintenanceMinute.Value = myconfig.MaintenanceMinute
    End Sub

    ''' <summary>
    ''' Puts every field into a new config, serializes it to a temporary plain XML file, then
    ''' encrypts that file into SettingsFileName in the chosen folder with SettingsPassword.
    ''' read_settings and the service's start undo these steps in reverse, so all three must agree
    ''' on file name, password and config shape.
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim myconfig As New config
        myconfig.server = TextBoxServer.Text
        myconfig.database = TextBoxDatabase.Text
        myconfig.username = TextBoxUsername.Text
        myconfig.password = TextBoxPassword.Text
        myconfig.servertype = ComboBoxServertype.Text
        myconfig.ReloadingTimeThorough = NumericUpDownReloadingTimeThorough.Value
        myconfig.ReloadingTimeShallow = NumericUpDownReloadingTimeShallow.Value
        myconfig.RetransmitAlways = CheckBoxRetransmitAlways.Checked
        myconfig.TransmissionBuffer = NumericUpDownTransmissionBuffer.Value
        myconfig.CompressionEnabled = CheckBoxCompressionEnabled.Checked
        myconfig.SMTPServer = TextBoxSMTPServer.Text
        myconfig.SMTPOutboundEmail = TextBoxSMTPOutboundEmail.Text
        myconfig.SMTPAuthenticate = CheckBoxSMTPAuthenticate.Checked
        myconfig.SMTPUsername = TextBoxSMTPUsername.Text
        myconfig.SMTPPassword = TextBoxSMTPPassword.Text
        myconfig.SMTPEnabled = CheckBoxSMTPEnabled.Checked
        myconfig.MaintenanceHour = NumericUpDownMaintenanceHour.Value
        myconfig.MaintenanceMinute = NumericUpDownMaintenanceMinute.Value

        ' Serialization sits outside the Try, so only the encryption step reports a failure, for
        ' example a folder that does not exist. The plain temp file is deleted either way.
        Dim tempfile As String = Path.GetTempFileName()
        Using writer As New StreamWriter(tempfile)
            Call New XmlSerializer(GetType(config)).Serialize(writer, myconfig)
        End Using
        Dim myencrypt As New encrypt
        Try
            myencrypt.Encrypt_File(SettingsPassword, tempfile, Path.Combine(TextBoxFolder.Text, SettingsFileName))
        Catch ex As Exception
            MsgBox("The settings file " & Path.Combine(TextBoxFolder.Text, SettingsFileName) & " could not be saved: " & ex.Message)
        End Try
        File.Delete(tempfile)
    End Sub

    ''' <summary>
    ''' After OK the new folder is read at once, so the fields show that folder's settings or the
    ''' defaults. Cancel leaves the folder and the fields as they were.
    ''' </summary>
    Private Sub ButtonBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowse.Click
        Dim mydialog As New FolderDialog
        mydialog.Description = "Choose the folder that holds the settings file."
        mydialog.startdir = TextBoxFolder.Text
        mydialog.StartLocation = FolderDialog.FolderBrowserFolder.MyComputer
        If mydialog.ShowDialog() = DialogResult.OK Then
            TextBoxFolder.Text = mydialog.DirectoryPath
            read_settings()
        End If
    End Sub

    ''' <summary>
    ''' Copies the connection fields into the shared globals without saving them. The license dialog
    ''' therefore works against what is typed, not against what is on disk.
    ''' </summary>
    Private Sub ButtonLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLicense.Click
        sqlserver = TextBoxServer.Text
        sqldatabase = TextBoxDatabase.Text
        sqlusername = TextBoxUsername.Text
        sqlpassword = TextBoxPassword.Text
        sqlservertype = ComboBoxServertype.Text
        ' Any server type other than exactly "MySQL" gets the PostgreSQL driver, and only that
        ' branch names a port.
        If sqlservertype = "MySQL" Then
            MyConString = "Driver={MariaDB Unicode};Server=" & sqlserver & ";Database=" & sqldatabase & ";Uid=" & sqlusername & ";Pwd=" & sqlpassword & ";"
        Else
            MyConString = "Driver={PostgreSQL Unicode};Server=" & sqlserver & ";Port=5432;Database=" & sqldatabase & ";Uid=" & sqlusername & ";Pwd=" & sqlpassword & ";"
        End If
        ' The dialog keeps this form as mother. The form stays hidden and disabled until the
        ' dialog restores it, as the license tests check after Cancel and Exit.
        Dim mylicense As New Enter_License
        mylicense.mother = Me
        Me.Enabled = False
        Me.Hide()
        mylicense.Show()
    End Sub
End Class
