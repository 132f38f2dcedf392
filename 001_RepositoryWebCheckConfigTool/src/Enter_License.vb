Imports System
Imports System.Data
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Repository_SyncLib

''' <summary>
''' Lets the user request, inspect and apply product licenses stored in the mgmlog table. On load,
''' reload queries one row set per license kind, decodes each row with a LicenseCrypt keyed by pass2
''' and lists the row's host and either "Licensed" or the trial days left from calc_normdate.
''' Choosing a row copies its text to TextBoxProduct, and ButtonCalculate_Click encodes a
''' comma-separated request code from it. decode turns a request code into a serial (an encoded
''' UPDATE statement plus the requester's email) and a product key (the database's md5 of that
''' serial). ButtonActivate_Click checks that pair, runs the decoded statement and calls reset_view,
''' which redraws the list through reload.
''' </summary>
Public Class Enter_License
    ''' <summary>
    ''' Product keys that form the first field of every request code; decode compares that field
    ''' against them to pick the license kind, so each must stay distinct and be identical on both
    ''' sides.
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
    Private Sub Enter_License_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        reload()
    End Sub

    ''' <summary>
    ''' Turns the start value stored for a trial license into the days left of a 30-day period. The
    ''' database computes 30 minus (today's Julian day number minus normstring). For example, a
    ''' start of N with today at N+12 gives 18, shown as "18 days", while today at N+31 gives -1,
    ''' which the leading minus sign turns into "Expired". If the connection fails, the message is
    ''' shown and an empty string is returned.
    ''' </summary>
    Private Function calc_normdate(ByVal normstring As String) As String
        Dim erststring As String = ""
        Dim preststring As String = ""
        Dim readstring As String = "Expired"
        Dim z As Integer = 0
        Dim myconnection As Odbc.OdbcConnection = New Odbc.OdbcConnection(MyConString)
        Dim mycommand As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            myconnection.Open()
        Catch ex1 As Exception
            MsgBox(ex1.Message)
            Return erststring
        End Try
        Try
            mycommand.Connection = myconnection
            ' CLng runs inside the Try, so a non-numeric normstring is caught here and readstring
            ' keeps its initial value.
            mycommand.CommandText = "SELECT 30-(to_char(now(),'J')::bigint-" & CLng(normstring) & ")"
            readstring = mycommand.ExecuteScalar
        Catch ex2 As Exception
        End Try
        If readstring <> "" Then
            erststring = readstring & " days"
        End If
        ' A leading "-" means more than 30 days have passed, so the day count is replaced.
        If readstring.Substring(0, 1) = "-" Then
            erststring = "Expired"
        End If
        Try
            myconnection.Close()
            mycommand.Dispose()
            myconnection.Dispose()
        Catch ex4 As Exception
        End Try
        Return erststring
    End Function
    ''' <summary>
    ''' Rebuilds ListView1 from the database, with one row per mgmlog entry for the base, IIS, IAS,
    ''' web-checking and disk-analyzer licenses, plus an optional client-access row. Each block has
    ''' the same shape: query by md5 of the kind name, decode the host from column 4, decode column
    ''' 2, and show "Licensed" when the decoded text is the full-version marker for that kind and
    ''' host, or else the trial days from calc_normdate.
    ''' </summary>
    Private Sub reload()
        Dim myconnection As Odbc.OdbcConnection = New Odbc.OdbcConnection(MyConString)
        Dim mycommand As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Dim myreader As Odbc.OdbcDataReader = Nothing
        Dim mycommandstring As String
        Dim extras As Integer
        Dim c As Integer = 0
        Dim md As String = ""
        Dim mp As String = ""
        Dim mt As String = ""
        Dim mpr As String = ""
        Dim mp2 As String = ""
        Dim mv As String = ""
        Dim cals As Integer = 0

        ' One LicenseCrypt keyed by pass2 decodes every column here; ButtonCalculate_Click and
        ' decode use the same key, so their values must stay readable by it.
        Dim mycrypt As Repository_SyncLib.LicenseCrypt
        mycrypt = New Repository_SyncLib.LicenseCrypt(pass2)


        ' Holds the License and Expiration cells, and is reused for every row added to the list.
        Dim items(2) As String
        Dim lvi2 As ListViewItem
        Try

            myconnection.Open()
        Catch ex0 As Exception
            MsgBox(ex0.Message)
            Exit Sub
        End Try

        ' Clearing the columns as well as the items lets reset_view call reload again without
        ' adding duplicate headers.
        ListView1.Clear()
        ListView1.Items.Clear()
        ListView1.Columns.Clear()
        ListView1.View = View.Details
        ListView1.LabelEdit = False
        ListView1.GridLines = True
        ListView1.FullRowSelect = True
        ListView1.Columns.Add("License", 550)
        ListView1.Columns.Add("Expiration", 200)


        ' Column order is id, guid, guidd, guidc, guids, lastl, so indexes 2, 3 and 4 below are
        ' guidd, guidc and guids.
        mycommandstring = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('baselicense')"
        Try
            mycommand.Connection = myconnection
            mycommand.CommandText = mycommandstring
        Catch ex1 As Exception
            MsgBox(ex1.Message)
            Exit Sub
        End Try
        Try
            myreader = mycommand.ExecuteReader
        Catch ex2 As Exception
        End Try
        Try
            While myreader.Read
                ' Clears the per-row values so that a NULL column does not carry over a value from
                ' the previous row.
                c = 0
                md = ""
                mt = ""
                mp2 = ""
                If Not myreader.IsDBNull(0) Then
                    c = myreader.GetValue(0)
                End If
                If Not myreader.IsDBNull(2) Then
                    md = myreader.GetValue(2)
                End If
                ' Only base rows hold client-access counts; each row's decoded guidc is added to
                ' cals, which feeds the total offered below.
                If Not myreader.IsDBNull(3) Then
                    mp2 = myreader.GetValue(3)
                    mp2 = mycrypt.DoDecoding(mp2)
                    cals = cals + CInt(mp2)
                End If
                If Not myreader.IsDBNull(4) Then
                    mpr = myreader.GetValue(4)
                End If
                mpr = mycrypt.DoDecoding(mpr)

                mt = ""
                ' An empty guidd leaves mt empty, and that text is passed to calc_normdate unless
                ' it equals the marker.
                If Not md Is Nothing And md <> "" Then
                    mt = mycrypt.DoDecoding(md)
                End If
                items(0) = "RalriVik Standard Edition Base License - Repository Data on: " & mpr
                ' The marker has the form "Fullversion+<kind>+<host>", which is the same text
                ' decode encodes into guidd.
                If mt <> "Fullversion+baselicense+" & mpr Then
                    items(1) = calc_normdate(mt)
                Else
                    items(1) = "Licensed"
                End If
                lvi2 = New ListViewItem(items)
                ListView1.Items.Add(lvi2)

            End While
            myreader.Close()
        Catch ex3 As Exception
            MsgBox(ex3.Message)
            Exit Sub
        End Try
        ' items still holds the last base row read, so the extra row appears only when that row is
        ' licensed; with no base rows items(1) is Nothing and no row is added.
        If items(1) = "Licensed" Then
            ' The text "total of N clients" is parsed back by ButtonCalculate_Click. For example,
            ' with 10 extra CALs already applied, cals is 10 and the text reads "total of 15
            ' clients".
            items(0) = "RalriVik Standard Edition - 5 additional Client Access Licenses to allow a total of " & cals + 5 & " clients on: " & mpr
            items(1) = "Optional"
            lvi2 = New ListViewItem(items)
            ListView1.Items.Add(lvi2)
        End If

        ' The IIS block mirrors the base block but does not read guidc.
        mycommandstring = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('iislicense')"
        Try
            mycommand.Connection = myconnection
            mycommand.CommandText = mycommandstring
        Catch ex1 As Exception
            MsgBox(ex1.Message)
            Exit Sub
        End Try

        Try
            myreader = mycommand.ExecuteReader
        Catch ex2 As Exception
        End Try
        Try
            While myreader.Read
                c = 0
                md = ""
                mt = ""
                mp2 = ""
                If Not myreader.IsDBNull(0) Then
                    c = myreader.GetValue(0)
                End If
                If Not myreader.IsDBNull(2) Then
                    md = myreader.GetValue(2)
                End If

                If Not myreader.IsDBNull(4) Then
                    mpr = myreader.GetValue(4)
                End If
                mpr = mycrypt.DoDecoding(mpr)

                mt = ""
                If Not md Is Nothing And md <> "" Then
                    mt = mycrypt.DoDecoding(md)
                End If
                items(0) = "RalriVik IIS Synchronization Engine License - Running on: " & mpr
                If mt <> "Fullversion+iislicense+" & mpr Then
                    items(1) = calc_normdate(mt)
                Else
                    items(1) = "Licensed"
                End If
                lvi2 = New ListViewItem(items)
                ListView1.Items.Add(lvi2)

            End While
            myreader.Close()
        Catch ex3 As Exception
            MsgBox(ex3.Message)
            Exit Sub
        End Try

        ' Same steps as the IIS block, for rows stored under md5('iaslicense').
        mycommandstring = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('iaslicense')"
        Try
            mycommand.Connection = myconnection
            mycommand.CommandText = mycommandstring
        Catch ex1 As Exception
            MsgBox(ex1.Message)
            Exit Sub
        End Try

        Try
            myreader = mycommand.ExecuteReader
        Catch ex2 As Exception
        End Try
        Try
            While myreader.Read
                c = 0
                md = ""
                mt = ""
                mp2 = ""
                If Not myreader.IsDBNull(0) Then
                    c = myreader.GetValue(0)
                End If
                If Not myreader.IsDBNull(2) Then
                    md = myreader.GetValue(2)
                End If

                If Not myreader.IsDBNull(4) Then
                    mpr = myreader.GetValue(4)
                End If
                mpr = mycrypt.DoDecoding(mpr)

                mt = ""
                If Not md Is Nothing And md <> "" Then
                    mt = mycrypt.DoDecoding(md)
                End If
                items(0) = "RalriVik IAS Synchronization Engine License - Running on: " & mpr
                If mt <> "Fullversion+iaslicense+" & mpr Then
                    items(1) = calc_normdate(mt)
                Else
                    items(1) = "Licensed"
                End If
                lvi2 = New ListViewItem(items)
                ListView1.Items.Add(lvi2)

            End While
            myreader.Close()
        Catch ex3 As Exception
            MsgBox(ex3.Message)
            Exit Sub
        End Try
        ' Same steps as the IIS block, for rows stored under md5('weblicense').
        mycommandstring = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('weblicense')"
        Try
            mycommand.Connection = myconnection
            mycommand.CommandText = mycommandstring
        Catch ex1 As Exception
            MsgBox(ex1.Message)
            Exit Sub
        End Try

        Try
            myreader = mycommand.ExecuteReader
        Catch ex2 As Exception
        End Try
        Try
            While myreader.Read
                c = 0
                md = ""
                mt = ""
                mp2 = ""
                If Not myreader.IsDBNull(0) Then
                    c = myreader.GetValue(0)
                End If
                If Not myreader.IsDBNull(2) Then
                    md = myreader.GetValue(2)
                End If

                If Not myreader.IsDBNull(4) Then
                    mpr = myreader.GetValue(4)
                End If
                mpr = mycrypt.DoDecoding(mpr)

                mt = ""
                If Not md Is Nothing And md <> "" Then
                    mt = mycrypt.DoDecoding(md)
                End If
                items(0) = "RalriVik Web Checking Agent License - Running on: " & mpr
                If mt <> "Fullversion+iislicense+" & mpr Then
                    items(1) = calc_normdate(mt)
                Else
                    items(1) = "Licensed"
                End If
                lvi2 = New ListViewItem(items)
                ListView1.Items.Add(lvi2)

            End While
            myreader.Close()
        Catch ex3 As Exception
            MsgBox(ex3.Message)
            Exit Sub
        End Try
        ' Same steps as the IIS block, for rows stored under md5('dalicense').
        mycommandstring = "SELECT id,guid,guidd,guidc,guids,lastl FROM mgmlog where guid=md5('dalicense')"
        Try
            mycommand.Connection = myconnection
            mycommand.CommandText = mycommandstring
        Catch ex1 As Exception
            MsgBox(ex1.Message)
            Exit Sub
        End Try

        Try
            myreader = mycommand.ExecuteReader
        Catch ex2 As Exception
        End Try
        Try
            While myreader.Read
                c = 0
                md = ""
                mt = ""
                mp2 = ""
                If Not myreader.IsDBNull(0) Then
                    c = myreader.GetValue(0)
                End If
                If Not myreader.IsDBNull(2) Then
                    md = myreader.GetValue(2)
                End If

                If Not myreader.IsDBNull(4) Then
                    mpr = myreader.GetValue(4)
                End If
                mpr = mycrypt.DoDecoding(mpr)

                mt = ""
                If Not md Is Nothing And md <> "" Then
                    mt = mycrypt.DoDecoding(md)
                End If
                items(0) = "RalriVik Disk Analyzer Engine License - Running on: " & mpr
                If mt <> "Fullversion+dalicense+" & mpr Then
                    items(1) = calc_normdate(mt)
                Else
                    items(1) = "Licensed"
                End If
                lvi2 = New ListViewItem(items)
                ListView1.Items.Add(lvi2)

            End While
            myreader.Close()
        Catch ex3 As Exception
            MsgBox(ex3.Message)
            Exit Sub
        End Try

        ' Every block above uses Exit Sub on error, so these releases and the button text are
        ' reached only when all five queries succeed.
        mycommand.Dispose()
        myconnection.Close()
        myconnection.Dispose()
        ' This button serves for two steps; its text decides the branch taken in
        ' ButtonCalculate_Click.
        ButtonCalculate.Text = "Generate Request"
        TabControl1.SelectedTab = TabPage3

    End Sub

    ''' <summary>
    ''' Validates the company and email fields, then builds a request code for the product in
    ''' TextBoxProduct. The request code is the pass2 encoding of
    ''' "productkey,company,email,host,count", which decode takes apart field by field.
    ''' </summary>
    Private Sub ButtonCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCalculate.Click
        ' After a request has been generated, the same button closes the form.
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

        ' Commas separate the request fields, so they are replaced with spaces and the handler
        ' stops; the user has to click again to continue.
        If TextBoxCompanyName.Text.IndexOf(",") <> -1 Then
            TextBoxCompanyName.Text = TextBoxCompanyName.Text.Replace(",", " ")
            Exit Sub
        End If

        If TextBoxEmailAddress.Text = "" Then
            MsgBox("Please supply an email address.")
            Exit Sub
        End If
        ' The email goes into a database statement built by decode, so any text that escaping
        ' would change is rejected.
        If mysql_escape_string(TextBoxEmailAddress.Text) <> TextBoxEmailAddress.Text Then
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

        ' The last dot must be at index Length-4 or Length-3, which allows only a three- or
        ' two-character ending. For example, a 7-character text with its last dot at index 3
        ' passes, while an 8-character text with its last dot at index 3 fails, because 3 is less
        ' than 4.
        Dim myi As Integer = 0
        Dim myi2 As Integer = 0
        Try
            myi = TextBoxEmailAddress.Text.LastIndexOf(".")
            myi2 = TextBoxEmailAddress.Text.Length - 4
            If myi < myi2 Then
                MsgBox("Please supply a valid email address.")
                Exit Sub
            End If
            If myi >= myi2 + 2 Then
                MsgBox("Please supply a valid email address.")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Please supply a valid email address.")
            Exit Sub
        End Try

        Dim mycrypt As Repository_SyncLib.LicenseCrypt
        mycrypt = New Repository_SyncLib.LicenseCrypt(pass2)
        Dim csn As String = ""
        Dim cals As Integer = 0
        Dim calpoints As Integer = 0
        ' A local server name is replaced by this machine's name, so the host in the request
        ' matches the host that the rows' guids values identify.
        If sqlserver.ToUpper = "LOCALHOST" Or sqlserver.ToUpper = "127.0.0.1" Then
            csn = My.Computer.Name
        Else
            csn = sqlserver
        End If

        If TextBoxProduct.Text = "" Or TextBoxProduct.Text Is Nothing Then
            MsgBox("Please select a product first.")
            Exit Sub
        End If


        ' The checks run in order, and a later match overwrites TextBoxRequestCode. The base
        ' request asks for 5 client seats, the engine requests ask for 0, and the client-access
        ' request asks for the parsed total.
        If TextBoxProduct.Text.ToString.IndexOf("Base") <> -1 Then
            TextBoxRequestCode.Text = mycrypt.DoEncoding(BaseLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & csn & ",5")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("IIS") <> -1 Then
            TextBoxRequestCode.Text = mycrypt.DoEncoding(IISLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & csn & ",0")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("IAS") <> -1 Then
            TextBoxRequestCode.Text = mycrypt.DoEncoding(IASLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & csn & ",0")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("Web Checking") <> -1 Then
            TextBoxRequestCode.Text = mycrypt.DoEncoding(WebLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & csn & ",0")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("Disk Analyzer") <> -1 Then
            TextBoxRequestCode.Text = mycrypt.DoEncoding(DALicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & csn & ",0")
        End If
        If TextBoxProduct.Text.ToString.IndexOf("Client Access") <> -1 Then
            Dim cpoints As Integer = 0
            Dim sxy As String = ""
            ' Takes the number between "total of " and " clients" in the row text built by reload.
            ' For "...total of 15 clients on: host" this gives 15.
            sxy = TextBoxProduct.Text.Substring(TextBoxProduct.Text.IndexOf("total of ") + 9)
            cpoints = CInt(sxy.Substring(0, sxy.IndexOf(" clients")))
            TextBoxRequestCode.Text = mycrypt.DoEncoding(CALLicenseKey & "," & TextBoxCompanyName.Text & "," & TextBoxEmailAddress.Text & "," & csn & "," & cpoints)

        End If
        ' Reveals the code and its instructions, then switches the button to Exit and locks the
        ' inputs that were encoded into the request.
        TextBoxRequestCode.Visible = True
        Label6.Visible = True
        RichTextBox1.Visible = True

        ButtonCalculate.Text = "Exit"

        TextBoxCompanyName.ReadOnly = True
        TextBoxEmailAddress.ReadOnly = True

        Dim myMessageBoxString As String = "Would you like the request code to be transmitted automatically for you?"
        Dim myMsgBoxStyle As MsgBoxStyle = MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
        Dim myMsgBoxTitleBarString As String = "Send request code now?"
        Dim mymsgboxresponse As MsgBoxResult = MsgBox(myMessageBoxString, myMsgBoxStyle, myMsgBoxTitleBarString)
        ' With No, only the manual-send instructions are shown. With Yes, the code is passed to
        ' email.LicenseSendRequest inside the message body.
        If mymsgboxresponse = MsgBoxResult.No Then
            myMsgBoxStyle = MsgBoxStyle.OkOnly
            myMessageBoxString = "Please copy&paste the request code and " & vbCr & _
            "send it via email to: ""sales@ralrivik.com"""

            mymsgboxresponse = MsgBox(myMessageBoxString, myMsgBoxStyle, myMsgBoxTitleBarString)
        Else
            email.LicenseSendRequest("Please verify license request for customer", "Request Code:" & vbCr & TextBoxRequestCode.Text & vbCr & vbCr)
        End If

    End Sub
    ''' <summary>
    ''' Reverses a request code into activation values. It splits off the product key (first field)
    ''' and the count (last field), then takes the host as sc, the email as sd and the company as se
    ''' from the rest. It builds an UPDATE for that host's row, appends the email and encodes the
    ''' result with pass1 to form TextBoxSerial. TextBoxProductKey gets the database md5 of that
    ''' serial, which ButtonActivate_Click checks again.
    ''' </summary>
    Private Sub decode(ByVal requestcode As String)

        Dim mycrypt As Repository_SyncLib.LicenseCrypt
        mycrypt = New Repository_SyncLib.LicenseCrypt(pass2)
        Dim mycrypt_cwp As Repository_SyncLib.LicenseCrypt
        mycrypt_cwp = New Repository_SyncLib.LicenseCrypt(pass1)
        Dim sa As String = ""
        Dim productkey As String = ""
        Dim calstring As String = ""
        Dim sc As String = ""
        Dim sd As String = ""
        Dim se As String = ""
        Dim myconnection As Odbc.OdbcConnection
        Dim mycommand As Odbc.OdbcCommand
        Dim myreader As Odbc.OdbcDataReader
        Dim cals As Integer = 0
        Dim mycode As String = ""
        Dim ids As String = ""
        Dim cvs As String = ""
        Dim myd As String = ""
        Dim myt As String = ""
        Dim myp As String = ""

        ' The split assumes five fields; commas have been removed from the company and email by
        ' ButtonCalculate_Click, so the fields can be found by the first and last comma.
        sa = mycrypt.DoDecoding(requestcode)
        productkey = sa.Substring(0, sa.IndexOf(","))
        sa = sa.Substring(sa.IndexOf(",") + 1)

        calstring = sa.Substring(sa.LastIndexOf(",") + 1)
        sa = sa.Substring(0, sa.LastIndexOf(","))

        sc = sa.Substring(sa.LastIndexOf(",") + 1)
        sd = sa.Substring(sa.IndexOf(",") + 1, sa.LastIndexOf(",") - sa.IndexOf(",") - 1)
        se = sa.Substring(0, sa.IndexOf(","))

        ' ids names the row whose marker is written. A client-access request targets the base row,
        ' and its count comes from the request rather than the fixed 5.
        If productkey = BaseLicenseKey Then 'calc activation code from basekey|sd|sc
            sa = "baselicense"
            ids = sa
            cals = 5
        End If
        If productkey = DALicenseKey Then 'calc activation code from basekey|sd|sc
            sa = "dalicense"
            ids = sa
        End If
        If productkey = IASLicenseKey Then 'calc activation code from basekey|sd|sc
            sa = "iaslicense"
            ids = sa
        End If
        If productkey = IISLicenseKey Then 'calc activation code from basekey|sd|sc
            sa = "iislicense"
            ids = sa
        End If
        If productkey = CALLicenseKey Then 'calc activation code from basekey|sd|sc
            sa = "callicense"
            ids = "baselicense"
            cals = CInt(calstring)
        End If

        ' These values repeat the encodings that reload decodes: guidd becomes the full-version
        ' marker, guidc the seat count and guids the host. The WHERE clause matches only if
        ' DoEncoding(sc) reproduces the stored guids.
        myd = mycrypt.DoEncoding("Fullversion+" & ids & "+" & sc)
        calstring = mycrypt.DoEncoding(CStr(cals))
        myp = mycrypt.DoEncoding(sc)

        mycode = "UPDATE mgmlog SET guidd='" & mysql_escape_string(myd) & "',guidc='" & mysql_escape_string(calstring) & "' WHERE guids='" & mysql_escape_string(myp) & "' AND guid=md5('" & sa & "')"
        ' A client-access activation changes only the seat count, and only on a base row that
        ' already holds the full-version marker for this host.
        If sa = "callicense" Then
            mycode = "UPDATE mgmlog SET guidc='" & mysql_escape_string(calstring) & "' WHERE guids='" & mysql_escape_string(myp) & "' AND guidd='" & mysql_escape_string(myd) & "' AND guid=md5('baselicense')"
        End If
        ' The VB literal "\\" is two backslash characters; ButtonActivate_Click splits on the last
        ' occurrence and skips 2 characters to read back sd.
        mycode = mycode & "\\" & sd
        mycode = mycrypt_cwp.DoEncoding(mycode)

        myconnection = New Odbc.OdbcConnection(MyConString)
        mycommand = New Odbc.OdbcCommand
        myconnection.Open()
        mycommand.Connection = myconnection
        ' The product key is computed by the database's md5 over the escaped serial;
        ' ButtonActivate_Click repeats exactly this query, so the two values match when the serial
        ' text is unchanged.
        mycommand.CommandText = "SELECT md5('" & mysql_escape_string(mycode) & "')"

        myreader = mycommand.ExecuteReader
        While myreader.Read
            If Not myreader.IsDBNull(0) Then
                Me.TextBoxProductKey.Text = myreader.GetValue(0)

            End If
        End While
        Me.TextBoxSerial.Text = mycode

        myreader.Close()
        myconnection.Close()

    End Sub
    ''' <summary>
    ''' Fills TextBoxSerial and TextBoxProductKey from the code currently in TextBoxRequestCode.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        decode(TextBoxRequestCode.Text)
    End Sub

    ''' <summary>
    ''' Copies the selected row's License text into TextBoxProduct; ButtonCalculate_Click looks for
    ''' keywords and the "total of N clients" phrase in that text.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim myitem As ListViewItem = Nothing
        Try
            myitem = ListView1.SelectedItems(0)
        Catch ex As Exception

        End Try
        If myitem Is Nothing Then
            MsgBox("Please select an item first!")
            Exit Sub
        End If
        TextBoxProduct.Text = myitem.SubItems(0).Text()
        TabControl1.SelectedTab = TabPage1
    End Sub

    ''' <summary>
    ''' Applies an activation. It recomputes md5 of TextBoxSerial and requires it to equal
    ''' TextBoxProductKey. It then decodes the serial with pass1, shows the email part for
    ''' confirmation and runs the remaining text as a statement that must change exactly one row.
    ''' </summary>
    Private Sub ButtonActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonActivate.Click
        Dim mycommand As Odbc.OdbcCommand
        Dim myconnection As Odbc.OdbcConnection = New Odbc.OdbcConnection(MyConString)
        Dim myreader As Odbc.OdbcDataReader
        Dim mykey As String = ""
        Dim myserial As String = ""
        Dim myreadkey As String = ""
        Dim myuser As String = ""
        Dim myid As Integer = 0
        mycommand = New Odbc.OdbcCommand
        myconnection.Open()
        mycommand.Connection = myconnection
        mycommand.CommandText = "SELECT md5('" & mysql_escape_string(TextBoxSerial.Text) & "')"
        myreader = mycommand.ExecuteReader
        While myreader.Read
            If Not myreader.IsDBNull(0) Then

                mykey = myreader.GetValue(0)
            End If
        End While
        ' On a mismatch the handler returns before anything is decoded or executed.
        If mykey <> TextBoxProductKey.Text Then
            MsgBox("Incorrect activation codes!")
            Exit Sub
        End If

        myreader.Close()
        Dim mycrypt As Repository_SyncLib.LicenseCrypt
        mycrypt = New Repository_SyncLib.LicenseCrypt(pass1)
        ' pass1 is the key decode used for the serial; pass2 would not reverse it.
        mykey = mycrypt.DoDecoding(TextBoxSerial.Text)

        ' Text after the last two-character "\\" separator is the email that decode appended.
        myuser = mykey.Substring(mykey.LastIndexOf("\\") + 2)
        TextBox3.Text = myuser
        TextBox3.Visible = True
        Label3.Visible = True
        myserial = "Are you sure this is the correct license?" & vbCr & "It is registered to: """ & myuser & """."

        Dim myMessageBoxString As String = myserial
        Dim myMsgBoxStyle As MsgBoxStyle = MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
        Dim myMsgBoxTitleBarString As String = "Verify license?"
        Dim mymsgboxresponse As MsgBoxResult = MsgBox(myMessageBoxString, myMsgBoxStyle, myMsgBoxTitleBarString)
        If mymsgboxresponse = MsgBoxResult.No Then
            Exit Sub
        End If

        'trim trailing \\user from key
        mykey = mykey.Substring(0, mykey.LastIndexOf("\\"))
        ' The decoded UPDATE runs on the same open connection; it changes one row only when the
        ' guids and guid conditions built in decode find this host's entry.
        mycommand.CommandText = mykey
        myid = mycommand.ExecuteNonQuery
        ' Zero affected rows means no row matched that host and kind, for example a serial made
        ' for another server.
        If myid <> 1 Then
            MsgBox("Corrupt serial key")
            Exit Sub
        End If
        myconnection.Close()
        MsgBox("License applied successfully")
        ' reset_view reloads the list, so the applied license now shows as "Licensed" or with an
        ' updated seat total.
        reset_view()

    End Sub

    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        reset_view()
    End Sub
    ''' <summary>
    ''' Each of the three close buttons restores the caller form in the same way before closing.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        If mother Is Nothing Then
        Else
            mother.Show()
            mother.Enabled = True
        End If
        Me.Close()
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If mother Is Nothing Then
        Else
            mother.Show()
            mother.Enabled = True
        End If
        Me.Close()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If mother Is Nothing Then
        Else
            mother.Show()
            mother.Enabled = True
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns the form to the license list: it clears the request, serial and product-key fields,
    ''' hides the widgets shown during a request or activation, and rebuilds the list through
    ''' reload, which also restores the button text to "Generate Request".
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
