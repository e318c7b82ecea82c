Imports System.Net
Imports System.Net.Mail

Namespace LORVAVEX.PROCNASA.BusinessLayer

    ''' <summary>
    ''' Sending of e-mail through an SMTP server.
    ''' </summary>
    Public Class CLS_Email

        Public Shared Function IsValidEmailAddress(ByVal Address As String) As Boolean
            Return Not String.IsNullOrWhiteSpace(Address) AndAlso
                System.Text.RegularExpressions.Regex.IsMatch(Address.Trim(), "^[^@\s;,]+@[^@\s;,]+\.[^@\s;,]+$")
        End Function

        ''' <summary>
        ''' Sends the message through the SMTP server given (a login authenticates when given; SSL as asked) from
        ''' Sender (shown as DisplayName) to each address of Recipients, with the files of Attachments.
        ''' DeliveryNotification asks the server for a delivery receipt; IsBodyHtml says that Body is HTML.
        ''' </summary>
        Public Shared Function SendEmailMessage(ByVal SmtpServer As String, ByVal SmtpPort As Integer, ByVal SmtpLogin As String, ByVal SmtpPassword As String,
                                                ByVal Sender As String, ByVal DisplayName As String, ByVal Recipients As IEnumerable(Of String),
                                                ByVal Subject As String, ByVal Body As String, ByVal DeliveryNotification As Boolean, ByVal IsBodyHtml As Boolean,
                                                ByVal Attachments As IEnumerable(Of String), ByVal EnableSsl As Boolean) As Boolean
            Using Message As New MailMessage() With {.From = New MailAddress(Sender, DisplayName), .Subject = Subject, .Body = Body, .IsBodyHtml = IsBodyHtml}
                For Each Recipient As String In Recipients
                    If Not String.IsNullOrWhiteSpace(Recipient) Then Message.To.Add(Recipient.Trim())
                Next
                If Attachments IsNot Nothing Then
                    For Each FileName As String In Attachments
                        If Not String.IsNullOrEmpty(FileName) Then Message.Attachments.Add(New Attachment(FileName))
                    Next
                End If
                If DeliveryNotification Then Message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnSuccess Or DeliveryNotificationOptions.OnFailure
                Using Client As New SmtpClient(SmtpServer, SmtpPort) With {.EnableSsl = EnableSsl}
                    If Not String.IsNullOrEmpty(SmtpLogin) Then Client.Credentials = New NetworkCredential(SmtpLogin, SmtpPassword)
                    Client.Send(Message)
                End Using
            End Using
            Return True
        End Function

    End Class

End Namespace
