' Sends one email through an SMTP server, built from module settings and a GenericEmailObject,
' without going through Outlook. SendSmtpEmail sets up the client, then adds the reply-to, CC and
' BCC lists and the delivery flags from the settings. It then adds attachments, sender,
' recipients, subject and body from the email object and sends. After sending it stamps the
' document row and may log. It reports the outcome as text: a string starting with "Ok." on
' success, or a failure message after showing a message box.
Imports System.Net.Mail
Imports VelviDex
Imports BravoBex

Public Class EmailSenderNoOutlook


    ''' <summary>
    ''' Used When we need to send the automated emails
    ''' </summary>
    Public Shared Function SendSmtpEmail(oModuleSettings As VelviDex.Settings.GenericModuleSettings, oEmailObject As GenericEmailObject) As String

        ' Created outside the Try so that the Catch can dispose it too.
        Dim oMail As New System.Net.Mail.MailMessage

        Try


            Dim oSmtpClient As New SmtpClient
            oSmtpClient.Host = oModuleSettings.SmtpServerHost
            oSmtpClient.Port = oModuleSettings.SmtpPort

            ' Either the process's default credentials or the configured user name and password
            ' are used, never both.
            If oModuleSettings.SmtpUsedefaultCredentials = True Then
                oSmtpClient.UseDefaultCredentials = True
            Else
                oSmtpClient.Credentials = New System.Net.NetworkCredential(oModuleSettings.SmtpUserName, oModuleSettings.SmtpPassword)
            End If
            oSmtpClient.EnableSsl = oModuleSettings.SmtpServerEnableSsl

            ' Reply To
            If Not IsNothing(oModuleSettings.SmtpReplyTo) AndAlso oModuleSettings.SmtpReplyTo <> "" Then
                ' Semicolons and commas both separate addresses here. An empty entry, such as one
                ' left by a trailing separator, makes MailAddress throw, and the Catch handles it.
                For Each tmpTo As String In oModuleSettings.SmtpReplyTo.Replace(";", ",").Split(","c)
                    oMail.ReplyToList.Add(New MailAddress(tmpTo))
                Next
            End If

            ' CC
            If Not IsNothing(oModuleSettings.SmtpCc) AndAlso oModuleSettings.SmtpCc <> "" Then
                For Each tmpTo As String In oModuleSettings.SmtpCc.Replace(";", ",").Split(","c)
                    oMail.CC.Add(New MailAddress(tmpTo))
                Next
            End If


            ' Bcc
            If Not IsNothing(oModuleSettings.SmtpBcc) AndAlso oModuleSettings.SmtpBcc <> "" Then
                For Each tmpTo As String In oModuleSettings.SmtpBcc.Replace(";", ",").Split(","c)
                    oMail.Bcc.Add(New MailAddress(tmpTo))
                Next
            End If


            ' Starts from None only when Delay is off and both Failure and Success are on, and
            ' from OnFailure otherwise. The Delay and OnSuccess bits are then ORed on below.
            If oModuleSettings.SmtpNotifyDelay = False And oModuleSettings.SmtpNotifyOnFailure = True And oModuleSettings.SmtpNotifyOnSuccess = True Then
                oMail.DeliveryNotificationOptions = DeliveryNotificationOptions.None
            Else
                oMail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
            End If
            If oModuleSettings.SmtpNotifyDelay = True Then
                oMail.DeliveryNotificationOptions = oMail.DeliveryNotificationOptions Or DeliveryNotificationOptions.Delay
            End If
            If oModuleSettings.SmtpNotifyOnSuccess = True Then
                oMail.DeliveryNotificationOptions = oMail.DeliveryNotificationOptions Or DeliveryNotificationOptions.OnSuccess
            End If
            If oModuleSettings.SmtpReadReceipt = True Then
                ' The read receipt goes to the sending account, the same SmtpUserName used as
                ' From.
                oMail.Headers.Add("Disposition-Notification-To", oModuleSettings.SmtpUserName)
            End If

            'Here we can add the attachments
            For Each oAttachment As String In oEmailObject.Attachments
                ' Each entry is a file path. A path that cannot be opened throws, and no mail is
                ' sent.
                oMail.Attachments.Add(New Attachment(oAttachment))
            Next

            oMail.From = New System.Net.Mail.MailAddress(oModuleSettings.SmtpUserName)

            ' Trims the caller's object in place, so the trimmed text also shows up in the log and
            ' in the returned message.
            oEmailObject.Recipients = oEmailObject.Recipients.Trim

            ' Unlike CC and BCC, recipients are split only on semicolons. Blank pieces are
            ' skipped.
            For Each recipient As String In oEmailObject.Recipients.Split(";"c)
                If Not String.IsNullOrWhiteSpace(recipient) Then
                    oMail.[To].Add(recipient.Trim())
                End If
            Next

            oMail.Subject = oEmailObject.Subject

            If oModuleSettings.SmtpPainTextInsteadOfHtml = True Then
                oMail.IsBodyHtml = False
                oMail.Body = oEmailObject.Body
            Else
                ' The signature image is found under the main application folder's "Config
                ' Files\Signatures". The HTML alternate view alone carries the body, so Body and
                ' IsBodyHtml are not set in this branch.
                If Not IsNothing(oModuleSettings.SmtpSignatureFile) _
                AndAlso IO.File.Exists(AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder & "\Config Files\Signatures\" & oModuleSettings.SmtpSignatureFile) Then

                    'Add the image use html tags
                    Dim avHtml As AlternateView = _
                       AlternateView.CreateAlternateViewFromString("<br>" & oEmailObject.Body & "<br>    <img src=cid:companylogo>", _
                       Nothing, System.Net.Mime.MediaTypeNames.Text.Html)

                    ' ContentId "companylogo" must match the cid in the img tag, or the image will
                    ' not display inline.
                    Dim [theEmbeddedImage] As New LinkedResource(AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder & "\Config Files\Signatures\" & oModuleSettings.SmtpSignatureFile)

                    'Content id of image used as src='cid:companylogo'
                    [theEmbeddedImage].ContentId = "companylogo"
                    avHtml.LinkedResources.Add([theEmbeddedImage])
                    oMail.AlternateViews.Add(avHtml)
                Else
                    oMail.IsBodyHtml = True
                    oMail.Body = oEmailObject.Body
                End If
            End If

            oSmtpClient.Send(oMail)

            oMail.Dispose()
            ' CompleteDocRow must be a DataRow. Otherwise this throws after the mail has already
            ' gone, and the Catch reports a failure.
            If TryCast(oEmailObject.CompleteDocRow, DataRow).Table.Columns.Contains("TempEmailSentTimeStamp") Then
                oEmailObject.CompleteDocRow("TempEmailSentTimeStamp") = Now
            End If

            If AppSettings.MainAppSettings.EnableLogging = True Then

                ' Subject may be Nothing, so it is coalesced before being logged.
                Dim oSubject As String = If(oEmailObject.Subject, "")
                LOG_TO_FILE(oModuleSettings.ModuleName.ToString & " - Smtp email sent to: " & oEmailObject.Recipients & " - Subject: " & oSubject)

            End If

            Return "Ok. Email to " & oEmailObject.Recipients & " was sent."

        Catch ex As Exception

            oMail.Dispose()


            MsgBox("Sending Smtp Email Failed." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
            LOG_TO_FILE("Sending Smtp Email Failed." & vbCrLf & ex.Message)
            Return "Sending Non-Outlook Email Failed." & vbCrLf & ex.Message

        End Try


    End Function

End Class
