Imports System.Data.Odbc
Imports Repository_SyncLib
Imports Repository_WebCheckConfigTool
Imports Repository_WebCheckService

' Against PostgreSQL's it-repository3 (user postgres, password postgres, on localhost),
' with trial rows only, written for a host name of the test's own and removed again.
Public Class LicenseTests
    Private host As String
    Private form As Form1
    Private connectionstring As String

    ''' <summary>
    ''' ODBC takes positional ? placeholders, so parameters are added unnamed in the order of
    ''' values. The result is the first column of the first row, or Nothing when no row comes back.
    ''' </summary>
    Private Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using connection As New OdbcConnection(connectionstring)
            connection.Open()
            Dim command As New OdbcCommand(sql, connection)
            For Each value As Object In values
                command.Parameters.AddWithValue("", value)
            Next
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Function Rows() As String
        ' Returns all rows of mgmlog as one string ordered by id. It is taken before and after an
        ' action to show that the action wrote nothing.
        Return CStr(Query("SELECT string_agg(concat_ws('|', id, guid, guidd, guidc, guids, lastl), ';' ORDER BY id) FROM mgmlog"))
    End Function

    ''' <summary>Clicks Form1's License with the test database and returns the dialog it opened.</summary>
    Private Function OpenDialog(ByVal database As String) As Enter_License
        ' Goes through Form1's License button so the dialog reaches the database the way a user's
        ' does, with MyConString built from these fields.
        form.TextBoxServer.Text = "localhost"
        form.TextBoxDatabase.Text = database
        form.TextBoxUsername.Text = "postgres"
        form.TextBoxPassword.Text = "postgres"
        form.ComboBoxServertype.Text = "PostgreSQL"
        form.ButtonLicense.PerformClick()
        ' The dialog just opened is the last Enter_License in OpenForms.
        Return Application.OpenForms.OfType(Of Enter_License)().Last()
    End Function

    <SetUp> Public Sub WriteTrialRows()
        ' A random host name marks this test's rows, so the listing and the clean-up ignore rows
        ' already in the shared database.
        host = "test-host-" & Path.GetRandomFileName().Replace(".", "")
        form = New Form1
        form.Show()
        ' Opening and cancelling the dialog once sets MyConString from the form and brings Form1
        ' back. The test then reuses that connection string.
        OpenDialog("it-repository3").Button4.PerformClick()
        connectionstring = MyConString
        Dim mycrypt As New LicenseCrypt(pass2)
        ' The 'J' format gives the Julian day number, a plain day count, so subtracting 10 means
        ' ten days ago.
        Dim today As Long = CLng(Query("SELECT to_char(now(),'J')::bigint"))
        For Each trial In {Tuple.Create("baselicense", today - 10), Tuple.Create("iislicense", today - 40)}
            ' guid holds the md5 of the license name, guidd the encoded start day and guids the
            ' encoded host. With starts 10 and 40 days back, step 1 lists 20 days for the first
            ' and Expired for the second.
            Query("INSERT INTO mgmlog (guid, guidd, guids) VALUES (md5(?), ?, ?)", trial.Item1, mycrypt.DoEncoding(CStr(trial.Item2)), mycrypt.DoEncoding(host))
        Next
    End Sub

    <TearDown> Public Sub RemoveTrialRows()
        ' Encoding is deterministic, so encoding the host again matches the stored guids and
        ' removes exactly this test's rows.
        Query("DELETE FROM mgmlog WHERE guids = ?", New LicenseCrypt(pass2).DoEncoding(host))
        ' ToList copies OpenForms first because closing a form removes it from that collection.
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            open.Close()
        Next
    End Sub

    Private Function Listed(ByVal dialog As Enter_License) As List(Of String)
        ' Keeps only this test's items and pairs each item's text with its second column, the days
        ' left.
        Return dialog.ListView1.Items.Cast(Of ListViewItem)().Where(Function(item) item.Text.EndsWith(host)).Select(Function(item) item.Text & " | " & item.SubItems(1).Text).ToList()
    End Function

    ' Step 1 lists the trial rows with their days left; Form1 waits hidden and
    ' disabled, and step 1's Cancel brings it back.
    <Test> Public Sub StepOneListsTheTrialsWithTheirDaysLeft()
        Dim dialog As Enter_License = OpenDialog("it-repository3")
        Assert.AreSame(form, dialog.mother)
        ' Or is false only when the form is both hidden and disabled.
        Assert.IsFalse(form.Visible Or form.Enabled)
        Assert.AreEqual({"RalriVik Standard Edition Base License - Repository Data on: " & host & " | 20 days",
                         "RalriVik IIS Synchronization Engine License - Running on: " & host & " | Expired"}, Listed(dialog))
        dialog.Button4.PerformClick()
        Assert.IsTrue(form.Visible And form.Enabled)
        Assert.IsFalse(dialog.Visible)
    End Sub

    ' A database that can't be reached gives its message.
    <Test> Public Sub ADatabaseThatCannotBeReachedGivesItsMessage()
        ' Opening the dialog against a database that does not exist must show one message that
        ' names it.
        Dim texts As List(Of String) = Answering(Sub() OpenDialog("no-such-database"))
        StringAssert.Contains("no-such-database", texts.Single())
    End Sub

    ' A pick is needed; the company and e-mail checks; the request code holds key,
    ' company, e-mail, host and count; No shows the manual-send text; Exit brings Form1 back.
    <Test> Public Sub TheRequestIsCheckedAndCoded()
        Dim dialog As Enter_License = OpenDialog("it-repository3")
        Assert.AreEqual({"Please select an item first!"}, Answering(Sub() dialog.Button2.PerformClick()))
        ' Selecting the base license row lets Button2 move on to the request tab with that product
        ' filled in.
        dialog.ListView1.Items.Cast(Of ListViewItem)().First(Function(item) item.Text.EndsWith(host) AndAlso item.Text.Contains("Base")).Selected = True
        dialog.Button2.PerformClick()
        Assert.AreSame(dialog.TabPage1, dialog.TabControl1.SelectedTab)
        Assert.AreEqual("RalriVik Standard Edition Base License - Repository Data on: " & host, dialog.TextBoxProduct.Text)

        Assert.AreEqual({"Please supply a company name."}, Answering(Sub() dialog.ButtonCalculate.PerformClick()))
        dialog.TextBoxCompanyName.Text = "Acme, Inc"
        Assert.IsEmpty(Answering(Sub() dialog.ButtonCalculate.PerformClick()))
        ' The comma becomes a space, giving two spaces in "Acme  Inc", because the request code
        ' below joins its parts with commas.
        Assert.AreEqual("Acme  Inc", dialog.TextBoxCompanyName.Text)
        ' An empty address, one with a quote, one without @ and one ending in .info each give
        ' exactly one message and leave the request code hidden.
        For Each bad As String In {"", "o'brien@example.com", "info.example.com", "info@example.info"}
            dialog.TextBoxEmailAddress.Text = bad
            Assert.AreEqual(1, Answering(Sub() dialog.ButtonCalculate.PerformClick()).Count, bad)
            Assert.IsFalse(dialog.TextBoxRequestCode.Visible, bad)
        Next
        dialog.TextBoxEmailAddress.Text = "info@example.com"
        ' Answering No to automatic transmission leads to the second message, which asks for a
        ' manual send.
        Dim texts As List(Of String) = Answering(Sub() dialog.ButtonCalculate.PerformClick(), DialogResult.No)
        Assert.AreEqual("Would you like the request code to be transmitted automatically for you?", texts(0))
        StringAssert.StartsWith("Please copy&paste the request code", texts(1))
        Assert.AreEqual(dialog.BaseLicenseKey & ",Acme  Inc,info@example.com," & Environment.MachineName & ",5",
                        New LicenseCrypt(pass2).DoDecoding(dialog.TextBoxRequestCode.Text))

        ' Once the code is shown, the same button closes the dialog and returns to Form1.
        dialog.ButtonCalculate.PerformClick()
        Assert.IsTrue(form.Visible And form.Enabled)
        Assert.IsFalse(dialog.Visible)
    End Sub

    ' A product key that is not the md5 of the serial is refused and changes nothing;
    ' Reset clears step 3 and reloads step 1; step 3's Cancel brings Form1 back.
    <Test> Public Sub AWrongProductKeyIsRefusedAndResetClears()
        Dim dialog As Enter_License = OpenDialog("it-repository3")
        dialog.TabControl1.SelectedTab = dialog.TabPage2
        dialog.TextBoxSerial.Text = "not a serial"
        dialog.TextBoxProductKey.Text = "00000000000000000000000000000000"
        Dim before As String = Rows()
        Assert.AreEqual({"Incorrect activation codes!"}, Answering(Sub() dialog.ButtonActivate.PerformClick()))
        ' The row snapshot is unchanged, so a refused activation writes nothing.
        Assert.AreEqual(before, Rows())

        ' Clearing the list first proves that Reset reloads step 1, because the two trial rows
        ' come back.
        dialog.ListView1.Items.Clear()
        dialog.ButtonReset.PerformClick()
        Assert.AreEqual("", dialog.TextBoxSerial.Text & dialog.TextBoxProductKey.Text)
        Assert.AreSame(dialog.TabPage3, dialog.TabControl1.SelectedTab)
        Assert.AreEqual(2, Listed(dialog).Count)
        dialog.TabControl1.SelectedTab = dialog.TabPage2
        dialog.ButtonCancel.PerformClick()
        Assert.IsTrue(form.Visible And form.Enabled)
    End Sub
End Class
