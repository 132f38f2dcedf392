Imports Repository_WebCheckConfigTool
Imports Repository_WebCheckService

Public Class Form1Tests
    Inherits FolderTest

    ''' <summary>Fills every field of a shown Form1 with values that are no defaults.</summary>
    Friend Shared Sub FillFields(ByVal form As Form1)
        ' Every value differs from the module defaults, and the password holds a space. A field
        ' that is not saved or not read back therefore fails the comparison at the end.
        form.TextBoxServer.Text = "db.example"
        form.TextBoxDatabase.Text = "webcheck"
        form.TextBoxUsername.Text = "checker"
        form.TextBoxPassword.Text = "pa ss"
        form.ComboBoxServertype.Text = "MySQL"
        form.NumericUpDownReloadingTimeThorough.Value = 90
        form.NumericUpDownReloadingTimeShallow.Value = 7
        form.CheckBoxRetransmitAlways.Checked = True
        form.NumericUpDownTransmissionBuffer.Value = 64
        form.CheckBoxCompressionEnabled.Checked = False
        form.TextBoxSMTPServer.Text = "smtp.example"
        form.TextBoxSMTPOutboundEmail.Text = "out@example.com"
        form.CheckBoxSMTPAuthenticate.Checked = True
        form.TextBoxSMTPUsername.Text = "mailer"
        form.TextBoxSMTPPassword.Text = "mailpass"
        form.CheckBoxSMTPEnabled.Checked = True
        form.NumericUpDownMaintenanceHour.Value = 4
        form.NumericUpDownMaintenanceMinute.Value = 30
    End Sub

    ''' <summary>Runs open and answers the folder dialog that it shows with OK; returns its description.</summary>
    Private Function BrowseOK(ByVal open As Action) As String
        Dim shown As String = Nothing
        ' A Windows Forms timer ticks on the UI thread, and the modal dialog's message loop keeps
        ' it ticking. This lets the handler find the dialog while open() has not yet returned.
        Dim ticker As New Timer With {.Interval = 100}
        AddHandler ticker.Tick, Sub()
                                    For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If dialog.Text = "Browse For Folder" Then
                                            ticker.Stop()
                                            ' The first label carries the description, which is
                                            ' returned so the caller can check which dialog
                                            ' opened. shown stays Nothing if no dialog with that
                                            ' title appeared.
                                            shown = dialog.Controls.OfType(Of Label)().First().Text
                                            dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                        End If
                                    Next
                                End Sub
        ticker.Start()
        open()
        Return shown
    End Function

    ' The defaults where there is no file; a folder that can't be written is reported;
    ' saved fields come back unchanged when the folder dialog, opened at the folder, is answered with OK.
    <Test> Public Sub SavedFieldsComeBackThroughTheFolderDialog()
        Dim saving As New Form1
        saving.Show()
        saving.TextBoxFolder.Text = folder
        FillFields(saving)
        saving.ButtonSave.PerformClick()
        ' A subfolder that does not exist makes the encryption step fail, so the save must show
        ' exactly one message.
        saving.TextBoxFolder.Text = Path.Combine(folder, "none")
        StringAssert.Contains("could not be saved", Answering(AddressOf saving.ButtonSave.PerformClick).Single())
        saving.Close()
        ' The saved file is encrypted, so the plain server name must not appear in it.
        Dim saved As String = File.ReadAllText(Path.Combine(folder, SettingsFileName))
        StringAssert.DoesNotContain("db.example", saved)

        Dim reading As New Form1
        reading.Show()
        ' A new form reads from the start-up path. These checks assume no settings file there, so
        ' the fields show the module defaults.
        Assert.AreEqual(Application.StartupPath, reading.TextBoxFolder.Text)
        Assert.AreEqual(sqldatabase, reading.TextBoxDatabase.Text)
        Assert.AreEqual(ReloadingTimeThorough, reading.NumericUpDownReloadingTimeThorough.Value)
        Assert.AreEqual(CompressionEnabled, reading.CheckBoxCompressionEnabled.Checked)
        ' Setting the folder first makes the dialog open there. OK then returns the same folder,
        ' and read_settings loads the values saved above.
        reading.TextBoxFolder.Text = folder
        Assert.AreEqual("Choose the folder that holds the settings file.", BrowseOK(AddressOf reading.ButtonBrowse.PerformClick))
        Assert.AreEqual(folder, reading.TextBoxFolder.Text)
        ' A StartLocation that has no SpecialFolder of its own still opens.
        Dim printers As New FolderDialog With {.Description = "Printers", .StartLocation = FolderDialog.FolderBrowserFolder.Printers}
        Assert.AreEqual("Printers", BrowseOK(Sub() printers.ShowDialog()))
        Dim expected As New Form1
        expected.Show()
        FillFields(expected)
        For Each field As Control In expected.Controls
            ' AndAlso binds tighter than OrElse, so only the folder box is excluded. The loop sees
            ' top-level controls only and compares number boxes by their text.
            If TypeOf field Is TextBox AndAlso field IsNot expected.TextBoxFolder OrElse TypeOf field Is ComboBox OrElse TypeOf field Is NumericUpDown Then
                Assert.AreEqual(field.Text, reading.Controls(field.Name).Text, field.Name)
            ElseIf TypeOf field Is CheckBox Then
                Assert.AreEqual(CType(field, CheckBox).Checked, CType(reading.Controls(field.Name), CheckBox).Checked, field.Name)
            End If
        Next
        expected.Close()
        reading.Close()
    End Sub
End Class
