Imports Repository_SyncLib

' The rules that the licence dialog rests on.
Public Class SyncLibTests
    <Test> Public Sub CodesAreStableSafeAndDecodeOnlyWithTheirPassword()
        Dim text As String = "d1e79af51f762da828b12111a1db0b25,Acme 'Inc',info@example.com,host,5"
        Dim code As String = New LicenseCrypt(pass2).DoEncoding(text)
        ' The same text and password always give the same code, which lets the license tests find
        ' their rows again by encoding the host.
        Assert.AreEqual(code, New LicenseCrypt(pass2).DoEncoding(text))
        ' The code contains nothing that mysql_escape_string changes, so escaping leaves it as it
        ' is.
        Assert.AreEqual(code, mysql_escape_string(code))
        Assert.AreEqual(text, New LicenseCrypt(pass2).DoDecoding(code))
        Assert.AreNotEqual(code, New LicenseCrypt(pass1).DoEncoding(text))
        Assert.AreEqual("", New LicenseCrypt(pass1).DoDecoding(""))
    End Sub

    <Test> Public Sub MysqlEscapeStringEscapesWhatMysqlEscapes()
        ' Backslash, both quotes, NUL, CR, LF and character 26 are each escaped, the last as \Z.
        Assert.AreEqual("a\\b\'c\""d\0e\rf\ng\Zh", mysql_escape_string("a\b'c""d" & ChrW(0) & "e" & vbCr & "f" & vbLf & "g" & ChrW(26) & "h"))
    End Sub
End Class
