Imports System.Net.Mail

Public Class clsSendEmail


    ''' <summary>
    ''' Sends mail according to the params.
    ''' 
    ''' </summary>
    ''' <param name="EmailTo">Recepients separated by comma</param>
    ''' <param name="EmailBcc">BCC list separated by comma</param>
    ''' <param name="EmailCC">CC list separated by comma</param>
    ''' <param name="EmailFrom">Sender's Email Addres</param>
    ''' <param name="MailSubject">Mail Subject</param>
    ''' <param name="MessageBody">Mailbody</param>
    ''' <param name="arrAttachment">List of attachments. An Arraylist containing the connonical paths to the attachments. Make sure that each of these exist.</param>
    ''' <param name="HostName">SMTP Server Name</param>
    ''' <param name="strPortNo">SMTP Port Number</param>
    ''' <param name="strUserName">UserName</param>
    ''' <param name="strPwd">Password for sending</param>
    ''' <param name="EnabledSSL">True if SMTP server needs SSL</param>
    ''' <param name="SenderName">If the Sender's name needs to be attached to sender's email e.g. sender@example.com (Sender Name)</param>
    Public Shared Function SendEmail(ByVal EmailTo As String, ByVal EmailBcc As String, ByVal EmailCC As String, ByVal EmailFrom As String, ByVal MailSubject As String, ByVal MessageBody As String, ByVal arrAttachment As ArrayList, ByVal HostName As String, ByVal strPortNo As String, ByVal strUserName As String, ByVal strPwd As String, ByVal EnabledSSL As Boolean, Optional ByVal SenderName As String = Nothing) As String
        ' Failures are not thrown. The full exception goes to the server log and only its message
        ' is returned, so an empty string means the message was sent.
        Try
            Using objMessage As MailMessage = New MailMessage, objAttachments As AttachmentCollection = objMessage.Attachments

            'Set Sender's email address.
            If SenderName Is Nothing Or SenderName = "" Then
                objMessage.From = New MailAddress(EmailFrom)
            Else
                objMessage.From = New MailAddress(EmailFrom, SenderName)
            End If


            'Get Recepients
            Dim arStr() As String = EmailTo.Split(",")
            Dim i As Int16
            ' Each comma-separated part becomes one address, so an empty part, such as one left by
            ' a trailing comma, fails the whole send. The Int16 counter limits each list to 32767
            ' entries.
            For i = 0 To arStr.Length - 1
                objMessage.[To].Add(New MailAddress(arStr(i)))
            Next

            'Set BCC list
            If EmailBcc <> "" Then
                Dim bct() As String = EmailBcc.Split(",")
                Dim kb As Int16
                For kb = 0 To bct.Length - 1
                    objMessage.Bcc.Add(New MailAddress(bct(kb)))
                Next
            End If

            'Set CC list
            If EmailCC <> "" Then
                Dim cc() As String = EmailCC.Split(",")
                Dim kc As Int16
                For kc = 0 To cc.Length - 1
                    objMessage.CC.Add(New MailAddress(cc(kc)))
                Next
            End If

            'Set Subject
            objMessage.Subject = MailSubject

            'Set MailBody
            objMessage.Body = MessageBody


            'Attachments to be added one by one.
            If arrAttachment IsNot Nothing Then
                Dim av As Int16
                For av = 0 To arrAttachment.Count - 1
                    ' Each path is opened here, so a missing file fails the call before anything
                    ' is sent.
                    objMessage.Attachments.Add(New Attachment(arrAttachment.Item(av)))
                Next
            End If
            Using objMailer As New SmtpClient
            objMailer.Host = HostName
            objMailer.Credentials = New System.Net.NetworkCredential(strUserName, strPwd)
            ' A non-numeric port raises an error that is returned as the result.
            objMailer.Port = CInt(strPortNo)
            objMailer.EnableSsl = EnabledSSL
            ' The body is always sent as HTML, whatever its content.
            objMessage.IsBodyHtml = True
            objMailer.Send(objMessage)
            End Using
            Return ""
            End Using
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            Return ex.Message
        End Try

    End Function

End Class

''' <summary>
''' These are shared fields, so one set of mail settings is held for the whole process.
''' </summary>
Public Class SMTPSettings
    Public Shared SMTPHost, UserName, Pwd, PortNo, SenderEmail, SenderName, RecepientEmail As String
    Public Shared EnabledSSL As Boolean
    Public Shared ClientSideAlert, EnableEmailAlerts As Boolean

End Class
