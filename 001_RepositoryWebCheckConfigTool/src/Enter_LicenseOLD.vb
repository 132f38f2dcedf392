Imports Repository_SyncLib


''' <summary>
''' Form that lists license rows from the mgmlog table, builds an encoded request code for the
''' chosen entry, turns a request code into a serial and product key, and applies a serial by
''' running the statement it carries.
''' </summary>
Public Class Enter_LicenseOLD

    ''' <summary>
    ''' Fixed keys placed in the first comma field of a request code; decode compares that field
    ''' against them to pick the product name used in its UPDATE.
    ''' </summary>
    Public IISLicenseKey As String = "94f4a1d6c5edf856d3f80ca2e112e2df"
    Public BaseLicenseKey As String = "d1dcf057b5e98a467ad9196c99e442c8"
    Public DALicenseKey As String = "4c78ed7ea524dc079f39f0442c31e094"
    Public CALLicenseKey As String = "b054ea02bceb9979273103747af672da"
    Public WebLicenseKey As String = "09dab86359d1dc6e2424a8f067ca47d3"
    Public IASLicenseKey As String = "a75341d321feb89f2781f3411ba40cef"

    ''' <summary>
    ''' Form to show and re-enable when this one closes; when it is Nothing, the close handlers only
    ''' close this form.
    ''' </summary>
    Public mother As Form
    ''' <summary>
    ''' ODBC connection string used by reload, decode and ButtonActivate_Click; it must be set
    ''' before the form loads, because Load calls reload straight away.
    ''' </summary>
    Public MyConstring As String = ""
    Public server As String = ""

    Private Sub Enter_License_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '---------------------------------------------------------------
        '--------------------PRODUCT INFO-------------------------------
        '---------------------------------------------------------------

        reload()

        '---------------------------------------------------------------
        '---------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Runs one query per license kind, picking rows whose guid column equals the MD5 of a fixed
    ''' name. For each row it decodes guidd (the activation text) and guids (the host), and lists
    ''' the row only when the activation does not equal "Fullversion+&lt;kind&gt;+&lt;host&gt;".
    ''' Activated rows are therefore hidden, and the client access entry is added every time.
    ''' </summary>
    Private Sub reload()
        Dim myConnection As System.Data.Odbc.OdbcConnection
        Dim myCommand As New System.Data.Odbc.OdbcCommand
        Dim myData As System.Data.Odbc.OdbcDataReader = Nothing
        Dim StrSQL As String
        Dim guid As String = ""
        Dim id As Int32 = 0
        Dim companyname As String = ""
        Dim customerguid As String = ""
        Dim activationkey As String = ""
        Dim productkey As String = ""

        Dim all_clients As Integer = 0

        Dim licensed_clients As String = ""

        ' pass2 is the same pass ButtonCalculate_Click uses to encode request codes and decode
        ' uses to encode guidd and guidc, so values written by one can be read by the others.
        Dim L As New LicenseCrypt(pass2)

        myConnection = New System.Data.Odbc.OdbcConnection(MyConstring)

        Try
            ' Opening happens before ListBox1 is cleared, so a failed connection leaves the
            ' previous list on screen.
            myConnection.Open()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ListBox1.Items.Clear()

        ' Columns are read by index: 0 is id, 2 is guidd (activation), 3 is guidc (client count),
        ' 4 is guids (host).
        StrSQL = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('baselicense')"

        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = (StrSQL)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Try
            myData = myCommand.ExecuteReader()
        Catch ex As Exception
        End Try

        Try
            Do While myData.Read
                ' Per-row fields are reset so a null column does not carry the previous row's
                ' value into this one.
                id = 0
                guid = ""
                activationkey = ""
                customerguid = ""
                If Not myData.IsDBNull(0) Then id = myData.GetValue(0)
                If Not myData.IsDBNull(2) Then guid = myData.GetValue(2)
                If Not myData.IsDBNull(3) Then
                    customerguid = myData.GetValue(3)
                    customerguid = L.DoDecoding(customerguid)
                    ' The decoded guidc values are summed across all base rows. For example, rows
                    ' decoding to "5" and "10" give 15. Non-numeric text makes CInt throw, which
                    ' reaches the Catch below and ends reload with a message.
                    all_clients = all_clients + CInt(customerguid)
                End If
                If Not myData.IsDBNull(4) Then licensed_clients = myData.GetValue(4)
                licensed_clients = L.DoDecoding(licensed_clients)
                activationkey = ""
                If Not guid Is Nothing And Not guid = "" Then
                    activationkey = L.DoDecoding(guid)
                End If

                ' An activated row on host SRV1 decodes to "Fullversion+baselicense+SRV1" and is
                ' skipped; any other text, including an empty guidd, lists the row.
                If Not activationkey = "Fullversion+baselicense+" & licensed_clients Then
                    ListBox1.Items.Add("RalriVik Standard Edition Base License - Repository Data on: " & licensed_clients)
                End If

            Loop
            myData.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' Added even when no base rows exist. The total is all_clients + 5, so 15 becomes "total
        ' of 20 clients". ButtonCalculate_Click reads the number between "total of " and "
        ' clients" from this text, so that wording has to stay as it is.
        ListBox1.Items.Add("RalriVik Standard Edition - 5 additional Client Access Licenses to allow a total of " & all_clients + 5 & " clients on: " & licensed_clients)


        '****************************************************************************
        StrSQL = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('iislicense')"

        ' Same read pattern for the IIS rows; guidc is not read here, so these rows do not change
        ' all_clients.
        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = (StrSQL)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Try
            myData = myCommand.ExecuteReader()
        Catch ex As Exception
        End Try

        Try
            Do While myData.Read
                id = 0
                guid = ""
                activationkey = ""
                customerguid = ""
                If Not myData.IsDBNull(0) Then id = myData.GetValue(0)
                If Not myData.IsDBNull(2) Then guid = myData.GetValue(2)
                If Not myData.IsDBNull(4) Then licensed_clients = myData.GetValue(4)
                licensed_clients = L.DoDecoding(licensed_clients)
                activationkey = ""
                If Not guid Is Nothing And Not guid = "" Then
                    activationkey = L.DoDecoding(guid)
                End If

                If Not activationkey = "Fullversion+iislicense+" & licensed_clients Then
                    ListBox1.Items.Add("RalriVik IIS Synchronization Engine License - Running on: " & licensed_clients)
                End If

            Loop
            myData.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        '****************************************************************************

        '****************************************************************************
        StrSQL = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('weblicense')"

        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = (StrSQL)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Try
            myData = myCommand.ExecuteReader()
        Catch ex As Exception
        End Try

        Try
            ' Same read pattern for the web checking agent rows.
            Do While myData.Read
                id = 0
                guid = ""
                activationkey = ""
                customerguid = ""
                If Not myData.IsDBNull(0) Then id = myData.GetValue(0)
                If Not myData.IsDBNull(2) Then guid = myData.GetValue(2)
                If Not myData.IsDBNull(4) Then licensed_clients = myData.GetValue(4)
                licensed_clients = L.DoDecoding(licensed_clients)
                activationkey = ""
                If Not guid Is Nothing And Not guid = "" Then
                    activationkey = L.DoDecoding(guid)
                End If

                If Not activationkey = "Fullversion+iislicense+" & licensed_clients Then
                    ListBox1.Items.Add("RalriVik Web Checking Agent License - Running on: " & licensed_clients)
                End If

            Loop
            myData.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        '****************************************************************************

        '****************************************************************************
        StrSQL = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('dalicense')"

        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = (StrSQL)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Try
            myData = myCommand.ExecuteReader()
        Catch ex As Exception
        End Try

        Try
            ' Same read pattern for the disk analyzer rows.
            Do While myData.Read
                id = 0
                guid = ""
                activationkey = ""
                customerguid = ""
                If Not myData.IsDBNull(0) Then id = myData.GetValue(0)
                If Not myData.IsDBNull(2) Then guid = myData.GetValue(2)
                If Not myData.IsDBNull(4) Then licensed_clients = myData.GetValue(4)
                licensed_clients = L.DoDecoding(licensed_clients)
                activationkey = ""
                If Not guid Is Nothing And Not guid = "" Then
                    activationkey = L.DoDecoding(guid)
                End If

                If Not activationkey = "Fullversion+dalicense+" & licensed_clients Then
                    ListBox1.Items.Add("RalriVik Disk Analyzer Engine License - Running on: " & licensed_clients)
                End If

            Loop
            myData.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        myCommand.Dispose()
        myConnection.Close()
        myConnection.Dispose()

        ' The button caption holds the form's state: "Generate Request" makes the next click build
        ' a code, and ButtonCalculate_Click sets it to "Exit" once a code exists.
        ButtonCalculate.Text = "Generate Request"

        ' Returns to the tab that shows ListBox1.
        TabControl1.SelectedTab = TabPage3

    End Sub

    ''' <summary>
    ''' Works in two modes chosen by the caption. "Exit" closes the form. Otherwise it validates the
    ''' inputs and encodes "key,company,email,host,count" with pass2 into TextBoxRequestCode.
    ''' </summary>
    Private Sub ButtonCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCalculate.Click
        If ButtonCalculate.Text = "Exit" Then
            If mother Is Nothing Then
            Else
                mother.Show()
                mother.Enabled = True
            End If
            Me.Close()
            Exit Sub
        End If
        If TextBoxCompanyName.Text = "" Then
            MsgBox("Please supply a company name.")
            Exit Sub
        End If
        ' Commas separate the request fields that decode splits on, so a comma in the company name
        ' would shift the parsing. It is replaced with a space and the handler exits, so the user
        ' sees the change and clicks again.
        If TextBoxCompanyName.Text.IndexOf(",") <> -1 Then
            TextBoxCompanyName.Text = TextBoxCompanyName.Text.Replace(",", " ")
            Exit Sub
        End If
        If TextBoxEmailAddress.Text = "" Then
            MsgBox("Please supply an email address.")
            Exit Sub
        End If
        ' Rejects any address that mysql_escape_string would alter, meaning it contains characters
        ' that function escapes.
        If Not mysql_escape_string(TextBoxEmailAddress.Text) = TextBoxEmailAddress.Text Then
            MsgBox("Please supply a valid email address.")
            Exit Sub
        End If
        If TextBoxEmailAddress.Text.IndexOf("@") = -1 Then
            MsgBox("Please supply a valid email address.")
            Exit Sub
        End If
        If TextBoxEmailAddress.Text.IndexOf(",") <> -1 Then
            MsgBox("Please supply a valid email address.")
            Exit Sub
        End If
        If TextBoxEmailAddress.Text.IndexOf(" ") <> -1 Then
            MsgBox("Please supply a valid email address.")
            Exit Sub
        End If
        If TextBoxEmailAddress.Text.IndexOf(".") = -1 Then
            MsgBox("Please supply a valid email address.")
            Exit Sub
        End If
        'Check for correct ending of email address: a 2 or 3 letter top-level domain
        Dim A As Integer = 0
        Dim B As Integer = 0
        Try
            A = TextBoxEmailAddress.Text.LastIndexOf(".")
            B = TextBoxEmailAddress.Text.Length - 4
            If A < B Then
                MsgBox("Please supply a valid email address.")
                Exit Sub
            End If
            If A >= B + 2 Then
                MsgBox("Please supply a valid email address.")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Please supply a valid email address.")
            Exit Sub
        End Try

        '---------------------------------------------------------------------
        '------------------------------------------------------------------
        'ENCODE REQUESt
        '------------------------------------------------------------------
        Dim l As New LicenseCrypt(pass2)
        Dim basestring As String = ""
        Dim additionalclients As Int32 = 0
        Dim CounterHome As New Int32
        Dim HomeName As String = ""

        ' For a local server the machine name is sent; otherwise the server string is sent. decode
        ' encodes this host and matches it against guids, so it must equal what reload shows.
        If server.ToUpper = "LOCALHOST" Or server.ToUpper = "127.0.0.1" Then
            HomeName = My.Computer.Name
        Else
            HomeName = server
        End If

        If TextBoxProduct.Text = "" Or TextBoxProduct.Text Is Nothing Then
            MsgBox("Please select a product first.")
            Exit Sub
        End If

        ' Each product check runs in turn, so text containing several keywords takes the last
        ' match. The base request carries a count of 5, and the IIS, web and disk analyzer
        ' requests carry 0.
        If TextBoxProduct.Text.ToString.IndexOf("Base") <> -1 Then
            TextBoxRequestCode.Text = l.DoEncoding(BaseLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & HomeName & ",5")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("IIS") <> -1 Then
            TextBoxRequestCode.Text = l.DoEncoding(IISLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & HomeName & ",0")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("Web Checking") <> -1 Then
            TextBoxRequestCode.Text = l.DoEncoding(WebLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & HomeName & ",0")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("Disk Analyzer") <> -1 Then
            TextBoxRequestCode.Text = l.DoEncoding(DALicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & HomeName & ",0")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("Client Access") <> -1 Then
            Dim myval As Int32 = 0
            Dim mystring As String = ""
            ' Parses the client access entry added by reload. "...total of 20 clients on: SRV1"
            ' becomes "20 clients on: SRV1", then "20", then myval 20. The string-to-integer
            ' assignment throws when the text lacks the expected number.
            mystring = TextBoxProduct.Text.Substring(TextBoxProduct.Text.IndexOf("total of ") + 9)
            myval = mystring.Substring(0, mystring.IndexOf(" clients"))
            TextBoxRequestCode.Text = l.DoEncoding(CALLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & HomeName & "," & CStr(myval))
        End If


        '------------------------------------------------------------------
        TextBoxRequestCode.Visible = True
        ' Shows the request code and locks the company and email fields so they stay matched to
        ' the code.
        Label6.Visible = True
        RichTextBox1.Visible = True
        ' Switches the button into its exit mode for the next click.
        ButtonCalculate.Text = "Exit"
        TextBoxCompanyName.ReadOnly = True
        TextBoxEmailAddress.ReadOnly = True

        Dim message As String = "Would you like the request code to be transmitted automatically for you?"
        ' DefaultButton2 makes No the default answer.
        Dim style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2
        Dim title As String = "Send request code now?"
        Dim result As MsgBoxResult = MsgBox(message, style, title)
        If result = MsgBoxResult.No Then
            style = MsgBoxStyle.OkOnly
            message = "Please copy&paste the request code and " & vbCr & "send it via email to: ""sales@vendor.example"""
            result = MsgBox(message, style, title)
        Else
            ' On Yes, the request code is passed as the message body to email.LicenseSendRequest.
            email.LicenseSendRequest("Please verify license request for customer", "Request Code:" & vbCr & TextBoxRequestCode.Text & vbCr & vbCr)
        End If

    End Sub

    ''' <summary>
    ''' Reverses a request code. It splits the fields, builds the UPDATE that records the
    ''' activation, appends "\\" and a request field, and encodes the result with pass1 into
    ''' TextBoxSerial. It then asks the database for the MD5 of that serial, which becomes
    ''' TextBoxProductKey; ButtonActivate_Click checks one against the other.
    ''' </summary>
    Private Sub decode(ByVal requestcode As String)
        '---------------------------------------------------------------------
        '------------------------------------------------------------------
        'DECODE REQUESt
        '------------------------------------------------------------------
        Dim l As New LicenseCrypt(pass2)
        Dim la As New LicenseCrypt(pass1)
        Dim decstring As String = ""
        Dim fromstring As String = ""
        Dim LicenseKey As String = ""
        Dim mname As String = ""
        Dim companyname As String = ""
        Dim servername As String = ""
        Dim additionalclients As String = ""
        Dim tmpconstring As String = ""
        Dim Checkname As String = ""
        Dim CounterHome As String = ""
        Dim passwd As String
        Dim SQLString As String
        Dim cmylink As String
        Dim mproduct As String = ""

        Dim myConnection As System.Data.Odbc.OdbcConnection
        Dim myData As System.Data.Odbc.OdbcDataReader = Nothing
        Dim myCommand As System.Data.Odbc.OdbcCommand
        '---------------------------------------------------------------

        Dim all_clients As Integer = 0
        Dim additional_clients As String = ""
        Dim e As String = ""
        Dim m As String = ""
        Dim newguidd As String = ""
        Dim newguidc As String = ""
        Dim newguid As String = ""
        Dim newguids As String = ""

        decstring = l.DoDecoding(requestcode)
        fromstring = decstring.Substring(0, decstring.IndexOf(","))
        decstring = decstring.Substring(decstring.IndexOf(",") + 1)
        additionalclients = decstring.Substring(decstring.LastIndexOf(",") + 1)
        decstring = decstring.Substring(0, decstring.LastIndexOf(","))
        servername = decstring.Substring(decstring.LastIndexOf(",") + 1)
        companyname = decstring.Substring(decstring.IndexOf(",") + 1, decstring.LastIndexOf(",") - decstring.IndexOf(",") - 1)
        mname = decstring.Substring(0, decstring.IndexOf(","))

        ' The base key gives 5 clients; the client access key takes the requested total through
        ' implicit conversion; the disk analyzer and IIS keys keep 0.
        If fromstring = BaseLicenseKey Then
            decstring = "baselicense"
            mproduct = decstring
            all_clients = 5
        End If
        If fromstring = DALicenseKey Then
            decstring = "dalicense"
            mproduct = decstring
        End If
        If fromstring = IISLicenseKey Then
            decstring = "iislicense"
            mproduct = decstring
        End If
        If fromstring = CALLicenseKey Then
            decstring = "callicense"
            mproduct = "baselicense"
            all_clients = additionalclients
        End If

        ' Builds the encoded activation text that reload expects in guidd. A client access request
        ' uses "baselicense" here, so it matches the base row's activation on the same host.
        mname = l.DoEncoding("Fullversion+" & mproduct & "+" & servername)
        ' The client count is stored encoded in guidc; for a base request this is 5.
        additionalclients = l.DoEncoding(all_clients)
        tmpconstring = l.DoEncoding(servername)

        SQLString = "UPDATE mgmlog SET guidd='" & mysql_escape_string(mname) & "',guidc='" & additionalclients & "' " & _
                    "WHERE guids='" & mysql_escape_string(tmpconstring) & "' AND guid=md5('" & decstring & "')"

        ' A client access request only updates guidc on the base row whose host and activation
        ' already match. It changes a row only after the base license has been activated on that
        ' host.
        If decstring = "callicense" Then
            SQLString = "UPDATE mgmlog SET guidc='" & additionalclients & "' " & _
                        "WHERE guids='" & mysql_escape_string(tmpconstring) & "' AND guidd='" & mysql_escape_string(mname) & "' AND guid=md5('baselicense')"
        End If

        ' In Visual Basic "\\" is two literal backslashes. ButtonActivate_Click splits on this
        ' separator to recover the statement and the registered text.
        SQLString = SQLString & "\\" & companyname

        ' The serial is the whole statement encoded with pass1, the pass ButtonActivate_Click
        ' decodes with.
        SQLString = la.DoEncoding(SQLString)

        myConnection = New System.Data.Odbc.OdbcConnection(MyConstring)

        myCommand = New System.Data.Odbc.OdbcCommand
        myConnection.Open()

        myCommand.Connection = myConnection

        ' The database computes the MD5 of the serial text, and that hash becomes the product key.
        myCommand.CommandText = "SELECT md5('" & SQLString & "')"

        myData = myCommand.ExecuteReader()

        Do While myData.Read

            If Not myData.IsDBNull(0) Then
                TextBoxProductKey.Text = myData.GetValue(0)
            End If

        Loop

        TextBoxSerial.Text = SQLString
        myData.Close()

        myConnection.Close()

    End Sub

    ''' <summary>
    ''' Runs decode on whatever text is in the request code box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        decode(TextBoxRequestCode.Text)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Copies the chosen list entry into TextBoxProduct; ButtonCalculate_Click picks the
        ' product by substrings of this text.
        If ListBox1.SelectedItem = "" Or ListBox1.SelectedItem Is Nothing Then
            MsgBox("Please select an item first!")
            Exit Sub
        End If
        TextBoxProduct.Text = ListBox1.SelectedItem
        TabControl1.SelectedTab = TabPage1
    End Sub

    ''' <summary>
    ''' Recomputes the MD5 of the serial and requires it to equal the product key. It then decodes
    ''' the serial, shows the text after the separator for confirmation, and runs the embedded
    ''' UPDATE.
    ''' </summary>
    Private Sub ButtonActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonActivate.Click

        Dim myConnection As System.Data.Odbc.OdbcConnection
        Dim myData As System.Data.Odbc.OdbcDataReader
        Dim myCommand As System.Data.Odbc.OdbcCommand

        Dim message As String
        Dim style As MsgBoxStyle
        Dim title As String
        Dim result As MsgBoxResult
        Dim newserial As String = ""
        Dim licenseguid As String = ""
        Dim licensedemail As String = ""
        Dim temp As String = ""
        Dim tempid As Int32 = 0

        myConnection = New System.Data.Odbc.OdbcConnection(MyConstring)
        myCommand = New System.Data.Odbc.OdbcCommand
        newserial = ""
        tempid = 0


        myConnection.Open()

        myCommand.Connection = myConnection

        ' The serial is escaped before being embedded in the MD5 query.
        myCommand.CommandText = "SELECT md5('" & mysql_escape_string(TextBoxSerial.Text) & "')"
        myData = myCommand.ExecuteReader()

        Do While myData.Read

            If Not myData.IsDBNull(0) Then
                newserial = myData.GetValue(0)
            End If
        Loop

        ' The serial and product key have to come from the same decode run, or the comparison
        ' fails.
        If Not newserial = TextBoxProductKey.Text Then
            MsgBox("Incorrect activation codes!")
            Exit Sub
        End If

        myData.Close()

        '----------------------------------------------------
        Dim l As New LicenseCrypt(pass1)

        licenseguid = l.DoDecoding(TextBoxSerial.Text)

        ' The +2 skips both separator characters; what remains is the middle request field that
        ' decode placed there.
        licensedemail = licenseguid.Substring(licenseguid.LastIndexOf("\\") + 2)

        TextBox3.Text = licensedemail
        TextBox3.Visible = True
        Label3.Visible = True

        temp = "Are you sure this is the correct license?" & vbCr & "It is registered to: """ & licensedemail & """."

        message = temp
        style = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2
        title = "Verify license?"
        result = MsgBox(message, style, title)
        If result = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Everything before the separator is the SQL statement built in decode, and it is run as
        ' given.
        licenseguid = licenseguid.Substring(0, licenseguid.LastIndexOf("\\"))

        myCommand.CommandText = licenseguid
        tempid = myCommand.ExecuteNonQuery

        ' Exactly one row must change. 0 means no row matched the host, key and activation, for
        ' example a client access serial applied before the base license.
        If Not tempid = 1 Then
            MsgBox("Corrupt serial key")
            Exit Sub
        End If


        '----------------------------------------------------
        myConnection.Close()

        MsgBox("License applied successfully")
        ' Reloading hides the entry just activated, because its activation text now matches.
        reset_view()

    End Sub

    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        reset_view()
    End Sub

    ''' <summary>
    ''' Shows the parent form if there is one, then closes.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        If mother Is Nothing Then
        Else
            mother.Show()
            mother.Enabled = True
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same close behaviour as ButtonCancel_Click.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If mother Is Nothing Then
        Else
            mother.Show()
            mother.Enabled = True
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same close behaviour as ButtonCancel_Click.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If mother Is Nothing Then
        Else
            mother.Show()
            mother.Enabled = True
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the codes, hides the request and result controls, returns to the list tab, and reruns
    ''' reload, which reopens the database and rebuilds the list.
    ''' </summary>
    Private Sub reset_view()
        TabControl1.SelectedTab = TabPage3
        TextBoxSerial.Text = ""
        TextBoxProductKey.Text = ""
        TextBoxRequestCode.Text = ""
        TextBoxRequestCode.Visible = False
        Label6.Visible = False
        RichTextBox1.Visible = False
        TextBox3.Visible = False
        Label3.Visible = False
        reload()
    End Sub

End Class
