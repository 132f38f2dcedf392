Public Module SyncLibModul
    ' The passwords of the licence codes: pass2 for the request and trial codes, pass1 for the
    ' activation serial.
    Public Const pass1 As String = "RepositorySync-Activation"
    Public Const pass2 As String = "RepositorySync-Request"

    ''' <summary>
    ''' Escapes what MySQL's mysql_escape_string escapes: backslash, both quotes, NUL, CR, LF and
    ''' Ctrl-Z.
    ''' </summary>
    Public Function mysql_escape_string(ByVal text As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In text
            Select Case ch
                Case "\"c : sb.Append("\\")
                Case "'"c : sb.Append("\'")
                Case """"c : sb.Append("\""")
                Case ChrW(0) : sb.Append("\0")
                Case vbCr : sb.Append("\r")
                Case vbLf : sb.Append("\n")
                Case ChrW(26) : sb.Append("\Z")
                Case Else : sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function
End Module
