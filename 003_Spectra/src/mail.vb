' Sends one message through an SMTP server. It builds the client and message, applies optional
' credentials and file attachments, sends synchronously, then disposes both.
Imports System.Net
Imports System.Net.Mail

Module mail
Class Mailer

    Public Shared Sub SendMail(ByVal From As String, ByVal [To] As String, ByVal Subject As String, ByVal Body As String, ByVal MailServer As String, Optional ByVal IsBodyHtml As Boolean = True, Optional ByVal MailPort As Integer = 25, Optional ByVal Attachments As String() = Nothing, Optional ByVal AuthUsername As String = Nothing, Optional ByVal AuthPassword As String = Nothing)
        Using client As New SmtpClient(MailServer, MailPort), mail As New MailMessage(From, [To], Subject, Body)
        mail.IsBodyHtml = IsBodyHtml
        ' Credentials are set only when both username and password are given; otherwise the client
        ' keeps its defaults.
        If ((Not AuthUsername Is Nothing) AndAlso (Not AuthPassword Is Nothing)) Then
            client.Credentials = New NetworkCredential(AuthUsername, AuthPassword)
        End If
        If (Not Attachments Is Nothing) Then
            For Each A As String In Attachments
                ' Each entry is a file path opened from disk, so a bad path throws before anything
                ' is sent.
                mail.Attachments.Add(New Attachment(A))
            Next
        End If
        client.Send(mail)
        End Using
    End Sub

End Class 'Mailer
End Module
