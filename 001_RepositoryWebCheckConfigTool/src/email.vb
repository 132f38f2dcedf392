Imports System.Net.Mail

Public Class email
    ''' <summary>
    ''' Sends one plain-text, high-priority message from a fixed sender to a fixed recipient, trying
    ''' up to three SMTP hosts in turn, and tells the user the outcome by message box.
    ''' </summary>
    Shared Sub LicenseSendRequest(ByVal subject1 As String, body1 As String)
        ' Tracks whether the latest attempt worked; each fallback resets it to True first, so the
        ' last host tried decides the result.
        Dim valid As Boolean = True
        Try
            Dim msg = New MailMessage("customers@vendor.example", "sales@vendor.example", subject1, body1)
            msg.IsBodyHtml = False
            msg.Priority = MailPriority.High
            msg.SubjectEncoding = System.Text.Encoding.GetEncoding("iso-8859-1")
            msg.BodyEncoding = System.Text.Encoding.GetEncoding("iso-8859-1")
            ' Only SmtpException moves on to the next host; any other error goes to the outer
            ' handlers and skips the remaining hosts.
            Try
                Dim client1 As SmtpClient = New SmtpClient()
                client1.Host = "mail.vendor.example"

                client1.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network

                client1.Send(msg)
            Catch ex As SmtpException
                valid = False
            End Try

            If Valid = False Then
                valid = True
                Try
                    Dim client1 As SmtpClient = New SmtpClient()
                    client1.Host = "mail.neu-telekom.de"
                    client1.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network

                    client1.Send(msg)
                Catch ex As SmtpException
                    valid = False
                End Try
            End If
            ' Runs only if the second host was tried and also failed, because a first-host success
            ' leaves this True.
            If valid = False Then
                valid = True
                Try
                    Dim client1 As SmtpClient = New SmtpClient()
                    client1.Host = "mail.neu-telekom.com"
                    client1.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network

                    client1.Send(msg)
                Catch ex As SmtpException
                    valid = False
                End Try
            End If
        Catch ex As IndexOutOfRangeException
            ' A failure while building the message, such as the encoding lookup, counts the same
            ' as a failed send.
            valid = False
        Catch ex As Exception
            valid = False
        End Try
        

        ' The success box appears only when some host accepted the message.
        If valid = False Then
            MsgBox("Message send failed. Please send the request code manually to ""sales@vendor.example"" or try again later." & vbCr & "Make sure you have a functional internet connection when you try to do this and that port 25 is not blocked on your firewall.")
            Exit Sub
        End If
        MsgBox("Transmission succedded!")

    End Sub

End Class
