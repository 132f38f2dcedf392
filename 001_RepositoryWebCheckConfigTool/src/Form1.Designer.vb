<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelFolder = New System.Windows.Forms.Label
        Me.TextBoxFolder = New System.Windows.Forms.TextBox
        Me.ButtonBrowse = New System.Windows.Forms.Button
        Me.TextBoxServer = New System.Windows.Forms.TextBox
        Me.LabelServer = New System.Windows.Forms.Label
        Me.TextBoxDatabase = New System.Windows.Forms.TextBox
        Me.LabelDatabase = New System.Windows.Forms.Label
        Me.TextBoxUsername = New System.Windows.Forms.TextBox
        Me.LabelUsername = New System.Windows.Forms.Label
        Me.TextBoxPassword = New System.Windows.Forms.TextBox
        Me.LabelPassword = New System.Windows.Forms.Label
        Me.ComboBoxServertype = New System.Windows.Forms.ComboBox
        Me.LabelServertype = New System.Windows.Forms.Label
        Me.NumericUpDownReloadingTimeThorough = New System.Windows.Forms.NumericUpDown
        Me.LabelReloadingTimeThorough = New System.Windows.Forms.Label
        Me.NumericUpDownReloadingTimeShallow = New System.Windows.Forms.NumericUpDown
        Me.LabelReloadingTimeShallow = New System.Windows.Forms.Label
        Me.NumericUpDownTransmissionBuffer = New System.Windows.Forms.NumericUpDown
        Me.LabelTransmissionBuffer = New System.Windows.Forms.Label
        Me.NumericUpDownMaintenanceHour = New System.Windows.Forms.NumericUpDown
        Me.LabelMaintenanceHour = New System.Windows.Forms.Label
        Me.NumericUpDownMaintenanceMinute = New System.Windows.Forms.NumericUpDown
        Me.LabelMaintenanceMinute = New System.Windows.Forms.Label
        Me.CheckBoxRetransmitAlways = New System.Windows.Forms.CheckBox
        Me.CheckBoxCompressionEnabled = New System.Windows.Forms.CheckBox
        Me.TextBoxSMTPServer = New System.Windows.Forms.TextBox
        Me.LabelSMTPServer = New System.Windows.Forms.Label
        Me.TextBoxSMTPOutboundEmail = New System.Windows.Forms.TextBox
        Me.LabelSMTPOutboundEmail = New System.Windows.Forms.Label
        Me.TextBoxSMTPUsername = New System.Windows.Forms.TextBox
        Me.LabelSMTPUsername = New System.Windows.Forms.Label
        Me.TextBoxSMTPPassword = New System.Windows.Forms.TextBox
        Me.LabelSMTPPassword = New System.Windows.Forms.Label
        Me.CheckBoxSMTPAuthenticate = New System.Windows.Forms.CheckBox
        Me.CheckBoxSMTPEnabled = New System.Windows.Forms.CheckBox
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.ButtonLicense = New System.Windows.Forms.Button
        CType(Me.NumericUpDownReloadingTimeThorough, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownReloadingTimeShallow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownTransmissionBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMaintenanceHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownMaintenanceMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelFolder
        '
        Me.LabelFolder.AutoSize = True
        Me.LabelFolder.Location = New System.Drawing.Point(12, 15)
        Me.LabelFolder.Name = "LabelFolder"
        Me.LabelFolder.TabIndex = 0
        Me.LabelFolder.Text = "Settings Folder"
        '
        'TextBoxFolder
        '
        Me.TextBoxFolder.Location = New System.Drawing.Point(160, 12)
        Me.TextBoxFolder.Name = "TextBoxFolder"
        Me.TextBoxFolder.ReadOnly = True
        Me.TextBoxFolder.Size = New System.Drawing.Size(532, 20)
        Me.TextBoxFolder.TabIndex = 1
        '
        'ButtonBrowse
        '
        Me.ButtonBrowse.BackColor = System.Drawing.Color.LightBlue
        Me.ButtonBrowse.Location = New System.Drawing.Point(698, 10)
        Me.ButtonBrowse.Name = "ButtonBrowse"
        Me.ButtonBrowse.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBrowse.TabIndex = 2
        Me.ButtonBrowse.Text = "Browse"
        Me.ButtonBrowse.UseVisualStyleBackColor = False
        '
        'LabelServer
        '
        Me.LabelServer.AutoSize = True
        Me.LabelServer.Location = New System.Drawing.Point(12, 51)
        Me.LabelServer.Name = "LabelServer"
        Me.LabelServer.TabIndex = 3
        Me.LabelServer.Text = "Database Server"
        '
        'TextBoxServer
        '
        Me.TextBoxServer.Location = New System.Drawing.Point(160, 48)
        Me.TextBoxServer.Name = "TextBoxServer"
        Me.TextBoxServer.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxServer.TabIndex = 4
        '
        'LabelDatabase
        '
        Me.LabelDatabase.AutoSize = True
        Me.LabelDatabase.Location = New System.Drawing.Point(12, 77)
        Me.LabelDatabase.Name = "LabelDatabase"
        Me.LabelDatabase.TabIndex = 5
        Me.LabelDatabase.Text = "Database"
        '
        'TextBoxDatabase
        '
        Me.TextBoxDatabase.Location = New System.Drawing.Point(160, 74)
        Me.TextBoxDatabase.Name = "TextBoxDatabase"
        Me.TextBoxDatabase.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxDatabase.TabIndex = 6
        '
        'LabelUsername
        '
        Me.LabelUsername.AutoSize = True
        Me.LabelUsername.Location = New System.Drawing.Point(12, 103)
        Me.LabelUsername.Name = "LabelUsername"
        Me.LabelUsername.TabIndex = 7
        Me.LabelUsername.Text = "Username"
        '
        'TextBoxUsername
        '
        Me.TextBoxUsername.Location = New System.Drawing.Point(160, 100)
        Me.TextBoxUsername.Name = "TextBoxUsername"
        Me.TextBoxUsername.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxUsername.TabIndex = 8
        '
        'LabelPassword
        '
        Me.LabelPassword.AutoSize = True
        Me.LabelPassword.Location = New System.Drawing.Point(12, 129)
        Me.LabelPassword.Name = "LabelPassword"
        Me.LabelPassword.TabIndex = 9
        Me.LabelPassword.Text = "Password"
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Location = New System.Drawing.Point(160, 126)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxPassword.TabIndex = 10
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'LabelServertype
        '
        Me.LabelServertype.AutoSize = True
        Me.LabelServertype.Location = New System.Drawing.Point(12, 155)
        Me.LabelServertype.Name = "LabelServertype"
        Me.LabelServertype.TabIndex = 11
        Me.LabelServertype.Text = "Server Type"
        '
        'ComboBoxServertype
        '
        Me.ComboBoxServertype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxServertype.Items.AddRange(New Object() {"PostgreSQL", "MySQL"})
        Me.ComboBoxServertype.Location = New System.Drawing.Point(160, 152)
        Me.ComboBoxServertype.Name = "ComboBoxServertype"
        Me.ComboBoxServertype.Size = New System.Drawing.Size(220, 20)
        Me.ComboBoxServertype.TabIndex = 12
        '
        'LabelReloadingTimeThorough
        '
        Me.LabelReloadingTimeThorough.AutoSize = True
        Me.LabelReloadingTimeThorough.Location = New System.Drawing.Point(12, 181)
        Me.LabelReloadingTimeThorough.Name = "LabelReloadingTimeThorough"
        Me.LabelReloadingTimeThorough.TabIndex = 13
        Me.LabelReloadingTimeThorough.Text = "Reloading Time Thorough"
        '
        'NumericUpDownReloadingTimeThorough
        '
        Me.NumericUpDownReloadingTimeThorough.Location = New System.Drawing.Point(160, 178)
        Me.NumericUpDownReloadingTimeThorough.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDownReloadingTimeThorough.Name = "NumericUpDownReloadingTimeThorough"
        Me.NumericUpDownReloadingTimeThorough.Size = New System.Drawing.Size(220, 20)
        Me.NumericUpDownReloadingTimeThorough.TabIndex = 14
        '
        'LabelReloadingTimeShallow
        '
        Me.LabelReloadingTimeShallow.AutoSize = True
        Me.LabelReloadingTimeShallow.Location = New System.Drawing.Point(12, 207)
        Me.LabelReloadingTimeShallow.Name = "LabelReloadingTimeShallow"
        Me.LabelReloadingTimeShallow.TabIndex = 15
        Me.LabelReloadingTimeShallow.Text = "Reloading Time Shallow"
        '
        'NumericUpDownReloadingTimeShallow
        '
        Me.NumericUpDownReloadingTimeShallow.Location = New System.Drawing.Point(160, 204)
        Me.NumericUpDownReloadingTimeShallow.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDownReloadingTimeShallow.Name = "NumericUpDownReloadingTimeShallow"
        Me.NumericUpDownReloadingTimeShallow.Size = New System.Drawing.Size(220, 20)
        Me.NumericUpDownReloadingTimeShallow.TabIndex = 16
        '
        'LabelTransmissionBuffer
        '
        Me.LabelTransmissionBuffer.AutoSize = True
        Me.LabelTransmissionBuffer.Location = New System.Drawing.Point(12, 233)
        Me.LabelTransmissionBuffer.Name = "LabelTransmissionBuffer"
        Me.LabelTransmissionBuffer.TabIndex = 17
        Me.LabelTransmissionBuffer.Text = "Transmission Buffer"
        '
        'NumericUpDownTransmissionBuffer
        '
        Me.NumericUpDownTransmissionBuffer.Location = New System.Drawing.Point(160, 230)
        Me.NumericUpDownTransmissionBuffer.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDownTransmissionBuffer.Name = "NumericUpDownTransmissionBuffer"
        Me.NumericUpDownTransmissionBuffer.Size = New System.Drawing.Size(220, 20)
        Me.NumericUpDownTransmissionBuffer.TabIndex = 18
        '
        'LabelMaintenanceHour
        '
        Me.LabelMaintenanceHour.AutoSize = True
        Me.LabelMaintenanceHour.Location = New System.Drawing.Point(12, 259)
        Me.LabelMaintenanceHour.Name = "LabelMaintenanceHour"
        Me.LabelMaintenanceHour.TabIndex = 19
        Me.LabelMaintenanceHour.Text = "Maintenance Hour"
        '
        'NumericUpDownMaintenanceHour
        '
        Me.NumericUpDownMaintenanceHour.Location = New System.Drawing.Point(160, 256)
        Me.NumericUpDownMaintenanceHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.NumericUpDownMaintenanceHour.Name = "NumericUpDownMaintenanceHour"
        Me.NumericUpDownMaintenanceHour.Size = New System.Drawing.Size(220, 20)
        Me.NumericUpDownMaintenanceHour.TabIndex = 20
        '
        'LabelMaintenanceMinute
        '
        Me.LabelMaintenanceMinute.AutoSize = True
        Me.LabelMaintenanceMinute.Location = New System.Drawing.Point(12, 285)
        Me.LabelMaintenanceMinute.Name = "LabelMaintenanceMinute"
        Me.LabelMaintenanceMinute.TabIndex = 21
        Me.LabelMaintenanceMinute.Text = "Maintenance Minute"
        '
        'NumericUpDownMaintenanceMinute
        '
        Me.NumericUpDownMaintenanceMinute.Location = New System.Drawing.Point(160, 282)
        Me.NumericUpDownMaintenanceMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDownMaintenanceMinute.Name = "NumericUpDownMaintenanceMinute"
        Me.NumericUpDownMaintenanceMinute.Size = New System.Drawing.Size(220, 20)
        Me.NumericUpDownMaintenanceMinute.TabIndex = 22
        '
        'CheckBoxRetransmitAlways
        '
        Me.CheckBoxRetransmitAlways.AutoSize = True
        Me.CheckBoxRetransmitAlways.Location = New System.Drawing.Point(160, 310)
        Me.CheckBoxRetransmitAlways.Name = "CheckBoxRetransmitAlways"
        Me.CheckBoxRetransmitAlways.TabIndex = 23
        Me.CheckBoxRetransmitAlways.Text = "Retransmit Always"
        Me.CheckBoxRetransmitAlways.UseVisualStyleBackColor = True
        '
        'CheckBoxCompressionEnabled
        '
        Me.CheckBoxCompressionEnabled.AutoSize = True
        Me.CheckBoxCompressionEnabled.Location = New System.Drawing.Point(160, 336)
        Me.CheckBoxCompressionEnabled.Name = "CheckBoxCompressionEnabled"
        Me.CheckBoxCompressionEnabled.TabIndex = 24
        Me.CheckBoxCompressionEnabled.Text = "Compression Enabled"
        Me.CheckBoxCompressionEnabled.UseVisualStyleBackColor = True
        '
        'LabelSMTPServer
        '
        Me.LabelSMTPServer.AutoSize = True
        Me.LabelSMTPServer.Location = New System.Drawing.Point(402, 51)
        Me.LabelSMTPServer.Name = "LabelSMTPServer"
        Me.LabelSMTPServer.TabIndex = 25
        Me.LabelSMTPServer.Text = "SMTP Server"
        '
        'TextBoxSMTPServer
        '
        Me.TextBoxSMTPServer.Location = New System.Drawing.Point(550, 48)
        Me.TextBoxSMTPServer.Name = "TextBoxSMTPServer"
        Me.TextBoxSMTPServer.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxSMTPServer.TabIndex = 26
        '
        'LabelSMTPOutboundEmail
        '
        Me.LabelSMTPOutboundEmail.AutoSize = True
        Me.LabelSMTPOutboundEmail.Location = New System.Drawing.Point(402, 77)
        Me.LabelSMTPOutboundEmail.Name = "LabelSMTPOutboundEmail"
        Me.LabelSMTPOutboundEmail.TabIndex = 27
        Me.LabelSMTPOutboundEmail.Text = "SMTP Outbound Email"
        '
        'TextBoxSMTPOutboundEmail
        '
        Me.TextBoxSMTPOutboundEmail.Location = New System.Drawing.Point(550, 74)
        Me.TextBoxSMTPOutboundEmail.Name = "TextBoxSMTPOutboundEmail"
        Me.TextBoxSMTPOutboundEmail.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxSMTPOutboundEmail.TabIndex = 28
        '
        'LabelSMTPUsername
        '
        Me.LabelSMTPUsername.AutoSize = True
        Me.LabelSMTPUsername.Location = New System.Drawing.Point(402, 103)
        Me.LabelSMTPUsername.Name = "LabelSMTPUsername"
        Me.LabelSMTPUsername.TabIndex = 29
        Me.LabelSMTPUsername.Text = "SMTP Username"
        '
        'TextBoxSMTPUsername
        '
        Me.TextBoxSMTPUsername.Location = New System.Drawing.Point(550, 100)
        Me.TextBoxSMTPUsername.Name = "TextBoxSMTPUsername"
        Me.TextBoxSMTPUsername.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxSMTPUsername.TabIndex = 30
        '
        'LabelSMTPPassword
        '
        Me.LabelSMTPPassword.AutoSize = True
        Me.LabelSMTPPassword.Location = New System.Drawing.Point(402, 129)
        Me.LabelSMTPPassword.Name = "LabelSMTPPassword"
        Me.LabelSMTPPassword.TabIndex = 31
        Me.LabelSMTPPassword.Text = "SMTP Password"
        '
        'TextBoxSMTPPassword
        '
        Me.TextBoxSMTPPassword.Location = New System.Drawing.Point(550, 126)
        Me.TextBoxSMTPPassword.Name = "TextBoxSMTPPassword"
        Me.TextBoxSMTPPassword.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxSMTPPassword.TabIndex = 32
        Me.TextBoxSMTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'CheckBoxSMTPAuthenticate
        '
        Me.CheckBoxSMTPAuthenticate.AutoSize = True
        Me.CheckBoxSMTPAuthenticate.Location = New System.Drawing.Point(550, 154)
        Me.CheckBoxSMTPAuthenticate.Name = "CheckBoxSMTPAuthenticate"
        Me.CheckBoxSMTPAuthenticate.TabIndex = 33
        Me.CheckBoxSMTPAuthenticate.Text = "SMTP Authenticate"
        Me.CheckBoxSMTPAuthenticate.UseVisualStyleBackColor = True
        '
        'CheckBoxSMTPEnabled
        '
        Me.CheckBoxSMTPEnabled.AutoSize = True
        Me.CheckBoxSMTPEnabled.Location = New System.Drawing.Point(550, 180)
        Me.CheckBoxSMTPEnabled.Name = "CheckBoxSMTPEnabled"
        Me.CheckBoxSMTPEnabled.TabIndex = 34
        Me.CheckBoxSMTPEnabled.Text = "SMTP Enabled"
        Me.CheckBoxSMTPEnabled.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.BackColor = System.Drawing.Color.LightBlue
        Me.ButtonSave.Location = New System.Drawing.Point(617, 370)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSave.TabIndex = 35
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'ButtonLicense
        '
        Me.ButtonLicense.BackColor = System.Drawing.Color.LightBlue
        Me.ButtonLicense.Location = New System.Drawing.Point(698, 370)
        Me.ButtonLicense.Name = "ButtonLicense"
        Me.ButtonLicense.Size = New System.Drawing.Size(75, 23)
        Me.ButtonLicense.TabIndex = 36
        Me.ButtonLicense.Text = "License"
        Me.ButtonLicense.UseVisualStyleBackColor = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(785, 405)
        Me.Controls.Add(Me.LabelFolder)
        Me.Controls.Add(Me.TextBoxFolder)
        Me.Controls.Add(Me.ButtonBrowse)
        Me.Controls.Add(Me.LabelServer)
        Me.Controls.Add(Me.TextBoxServer)
        Me.Controls.Add(Me.LabelDatabase)
        Me.Controls.Add(Me.TextBoxDatabase)
        Me.Controls.Add(Me.LabelUsername)
        Me.Controls.Add(Me.TextBoxUsername)
        Me.Controls.Add(Me.LabelPassword)
        Me.Controls.Add(Me.TextBoxPassword)
        Me.Controls.Add(Me.LabelServertype)
        Me.Controls.Add(Me.ComboBoxServertype)
        Me.Controls.Add(Me.LabelReloadingTimeThorough)
        Me.Controls.Add(Me.NumericUpDownReloadingTimeThorough)
        Me.Controls.Add(Me.LabelReloadingTimeShallow)
        Me.Controls.Add(Me.NumericUpDownReloadingTimeShallow)
        Me.Controls.Add(Me.LabelTransmissionBuffer)
        Me.Controls.Add(Me.NumericUpDownTransmissionBuffer)
        Me.Controls.Add(Me.LabelMaintenanceHour)
        Me.Controls.Add(Me.NumericUpDownMaintenanceHour)
        Me.Controls.Add(Me.LabelMaintenanceMinute)
        Me.Controls.Add(Me.NumericUpDownMaintenanceMinute)
        Me.Controls.Add(Me.CheckBoxRetransmitAlways)
        Me.Controls.Add(Me.CheckBoxCompressionEnabled)
        Me.Controls.Add(Me.LabelSMTPServer)
        Me.Controls.Add(Me.TextBoxSMTPServer)
        Me.Controls.Add(Me.LabelSMTPOutboundEmail)
        Me.Controls.Add(Me.TextBoxSMTPOutboundEmail)
        Me.Controls.Add(Me.LabelSMTPUsername)
        Me.Controls.Add(Me.TextBoxSMTPUsername)
        Me.Controls.Add(Me.LabelSMTPPassword)
        Me.Controls.Add(Me.TextBoxSMTPPassword)
        Me.Controls.Add(Me.CheckBoxSMTPAuthenticate)
        Me.Controls.Add(Me.CheckBoxSMTPEnabled)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonLicense)
        Me.Name = "Form1"
        Me.Text = "Web Check Settings"
        CType(Me.NumericUpDownReloadingTimeThorough, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownReloadingTimeShallow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownTransmissionBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMaintenanceHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownMaintenanceMinute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelFolder As System.Windows.Forms.Label
    Friend WithEvents TextBoxFolder As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBrowse As System.Windows.Forms.Button
    Friend WithEvents LabelServer As System.Windows.Forms.Label
    Friend WithEvents TextBoxServer As System.Windows.Forms.TextBox
    Friend WithEvents LabelDatabase As System.Windows.Forms.Label
    Friend WithEvents TextBoxDatabase As System.Windows.Forms.TextBox
    Friend WithEvents LabelUsername As System.Windows.Forms.Label
    Friend WithEvents TextBoxUsername As System.Windows.Forms.TextBox
    Friend WithEvents LabelPassword As System.Windows.Forms.Label
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents LabelServertype As System.Windows.Forms.Label
    Friend WithEvents ComboBoxServertype As System.Windows.Forms.ComboBox
    Friend WithEvents LabelReloadingTimeThorough As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownReloadingTimeThorough As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelReloadingTimeShallow As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownReloadingTimeShallow As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTransmissionBuffer As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownTransmissionBuffer As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelMaintenanceHour As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMaintenanceHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelMaintenanceMinute As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMaintenanceMinute As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxRetransmitAlways As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCompressionEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSMTPServer As System.Windows.Forms.Label
    Friend WithEvents TextBoxSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents LabelSMTPOutboundEmail As System.Windows.Forms.Label
    Friend WithEvents TextBoxSMTPOutboundEmail As System.Windows.Forms.TextBox
    Friend WithEvents LabelSMTPUsername As System.Windows.Forms.Label
    Friend WithEvents TextBoxSMTPUsername As System.Windows.Forms.TextBox
    Friend WithEvents LabelSMTPPassword As System.Windows.Forms.Label
    Friend WithEvents TextBoxSMTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxSMTPAuthenticate As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSMTPEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonLicense As System.Windows.Forms.Button
End Class
