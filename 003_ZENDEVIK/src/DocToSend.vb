' Sends a batch of documents by email through either Outlook automation or SMTP, as one email per
' document or one per customer/vendor. Callers fill DocList with DocToSend items and call
' SendEmailByOutlookOrSmtp. That method checks the module settings, sorts the documents by
' customer/vendor id and then document id, and walks them to build GenericEmailObject instances
' from the settings and each document. A group closes when the next document has a different
' customer/vendor id or the list ends. The group's PDFs are then attached one by one or merged
' into one file in a temporary folder for this call, which is removed afterwards. Outlook delivery
' goes through SendEmailUsingOutlook with an optional send/receive at the end, SMTP delivery goes
' through EmailSenderNoOutlook, and the first failed send ends the batch.
Imports Microsoft.Office.Interop

Public Class EmailSender
    ''' <summary>
    ''' Filled by the caller before SendEmailByOutlookOrSmtp; sending only reads it through a sorted
    ''' query and does not change the list.
    ''' </summary>
    Public Property DocList As List(Of DocToSend) = New List(Of DocToSend)
    ''' <summary>
    ''' Returns True after telling the user which setting is missing, so the caller stops before
    ''' building any email. SMTP needs a host, a reply-to address and, unless default credentials
    ''' are used, both a user name and a password; Outlook needs only the preferred account address.
    ''' Nothing and an empty string both count as missing.
    ''' </summary>
    Private Function IsMissingEmailSetting(oModuleSettings As VelviDex.Settings.GenericModuleSettings) As Boolean
        Try
            If oModuleSettings.UseSmtpInsteadOfOutlook Then
                If IsNothing(oModuleSettings.SmtpServerHost) OrElse oModuleSettings.SmtpServerHost = "" Then
                    MsgBox("There is no Smtp Server Host defined for this module under settings. " & vbNewLine &
                                                "Please verify and try again.", MsgBoxStyle.Information, "Paperless")
                    Return True
                End If
                If Not oModuleSettings.SmtpUsedefaultCredentials Then
                    If IsNothing(oModuleSettings.SmtpUserName) OrElse oModuleSettings.SmtpUserName = "" Then
                        MsgBox("There is no Smtp User Name defined for this module under settings. " & vbNewLine &
                                                                "Please verify and try again. Alternatively set Use Default Credentials = True", MsgBoxStyle.Information, "Paperless")
                        Return True
                    End If
                    If IsNothing(oModuleSettings.SmtpPassword) OrElse oModuleSettings.SmtpPassword = "" Then
                        MsgBox("There is no Password defined for this module under settings. " & vbNewLine &
                                                "Please verify and try again. Alternatively set Use Default Credentials = True", MsgBoxStyle.Information, "Paperless")
                        Return True
                    End If
                End If
                If IsNothing(oModuleSettings.SmtpReplyTo) OrElse oModuleSettings.SmtpReplyTo = "" Then
                    MsgBox("There is no Reply to for this module under settings. " & vbNewLine &
                                                                "Please verify and try again.", MsgBoxStyle.Information, "Paperless")
                    Return True
                End If
            Else
                If IsNothing(oModuleSettings.EmailAccount) OrElse oModuleSettings.EmailAccount = "" Then
                    MsgBox("There is no preferred email account defined for this module under settings. " & vbNewLine &
                                                           "Please verify and try again.", MsgBoxStyle.Information, "Paperless")
                    Return True
                End If
            End If
        Catch ex As Exception
            ' Any exception during the checks is reported and the method returns False, so the
            ' caller goes on as if the settings were complete.
            MsgBox("Error while verifying email settings " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns "Ok" when every document was processed. Otherwise it returns a text: "-1" for
    ''' missing settings, the SMTP sender's reply for the first failed SMTP send, or the error text
    ''' built in Catch. ConsolidateEmailByRecipient groups documents by CustomerOrVendorId into one
    ''' email; MergePDFFiles decides whether a group's PDFs become one merged attachment.
    ''' </summary>
    Public Function SendEmailByOutlookOrSmtp(oModuleSettings As VelviDex.Settings.GenericModuleSettings, ConsolidateEmailByRecipient As Boolean, MergePDFFiles As Boolean) As String
        Dim tempMergedPDFDir As String = ""
        Try
            ' The String return type turns -1 into the text "-1".
            If IsMissingEmailSetting(oModuleSettings) Then Return -1
            ' Subject and body templates are set to empty strings on the shared settings object,
            ' so the text builders never receive Nothing.
            If IsNothing(oModuleSettings.EmailSubject) Then oModuleSettings.EmailSubject = ""
            If IsNothing(oModuleSettings.EmailBody) Then oModuleSettings.EmailBody = ""
            ' A GUID subfolder keeps this call's merged files apart from other runs. It is created
            ' only when a merge happens and is deleted both at the end and in Finally.
            tempMergedPDFDir = AppSettings.MainAppSettingsNotInGrid.SuggestedPdfFolderPath & "\Temp Merged PDF\" & Guid.NewGuid.ToString
            Dim prevRecipient As String = ""
            Dim prevDocId As String = ""
            Dim lastDocTrigger As Boolean = False
            Dim sendNowTrigger As Boolean = False
            Dim MergeFileList As New List(Of String)
            Dim CountDocs As Integer = 0
            Dim oEmailObject As GenericEmailObject = Nothing
            Dim AttachmentPath As String
            ' Ordering by CustomerOrVendorId first puts all documents of one recipient next to
            ' each other, which the grouping needs because it only compares neighbours. E.g.
            ' C2/10, C1/7, C1/3 become C1/3, C1/7, C2/10. The ids are strings, so the order is
            ' textual.
            Dim SortedDocs = From D In DocList Select D.DocId, D.CustomerOrVendorId, D.CustomerOrVendorName, D.SendTo, D.CompletePathToFile, D.OtherReference, D.ReferencedDocumentsFromVisual, D.CompletePathToXmlFile, D.CompleteDocRow Order By CustomerOrVendorId, DocId
            'This is for the case when we consolidate by recipient
            Dim AllDocIdsForThisConsolidatedEmail As String = ""
            For i As Integer = 0 To SortedDocs.Count - 1


                'step 1 process triggers . trigger when next cell is different 
                'or if the subsequent cell (one below) needs to be 
                If Not ConsolidateEmailByRecipient OrElse i = 0 OrElse prevRecipient <> SortedDocs(i).CustomerOrVendorId Then
                    ' A new email starts at every document when not consolidating; otherwise it
                    ' starts at the first document and whenever the customer/vendor id changes.
                    ' For C1/3, C1/7, C2/10 consolidated: C1/3 starts an email, C1/7 joins it
                    ' giving ids "3, 7", and C2/10 starts the next one.
                    sendNowTrigger = False
                    MergeFileList.Clear()
                    CountDocs = 1
                    oEmailObject = New GenericEmailObject
                    AllDocIdsForThisConsolidatedEmail = SortedDocs(i).DocId
                Else
                    ' Continuing the current group: the document id is appended to the
                    ' comma-separated list that the subject and body builders receive.
                    CountDocs += 1
                    AllDocIdsForThisConsolidatedEmail = AllDocIdsForThisConsolidatedEmail & ", " & SortedDocs(i).DocId
                End If

                prevRecipient = SortedDocs(i).CustomerOrVendorId
                prevDocId = SortedDocs(i).DocId
                ' Each document of a group overwrites these, so the email goes to the SendTo of
                ' the group's last document and its texts use that document's row.
                oEmailObject.Recipients = SortedDocs(i).SendTo
                oEmailObject.CompleteDocRow = SortedDocs(i).CompleteDocRow

                ' Only existing files ending in .pdf (any case) are gathered for merging; other
                ' files are left out without notice.
                If oModuleSettings.AttachPdfFile AndAlso SortedDocs(i).CompletePathToFile.ToUpper.EndsWith(".PDF") AndAlso IO.File.Exists(SortedDocs(i).CompletePathToFile) Then
                    MergeFileList.Add(SortedDocs(i).CompletePathToFile)
                End If

                ' lastDocTrigger marks the final document; sendNowTrigger marks a document whose
                ' successor has another customer/vendor id. Either one closes the current group.
                ' sendNowTrigger is cleared only when a new group starts.
                If i = SortedDocs.Count - 1 Then
                    lastDocTrigger = True
                ElseIf SortedDocs(i).CustomerOrVendorId <> SortedDocs(i + 1).CustomerOrVendorId Then
                    sendNowTrigger = True
                End If

                'final actions
                Dim thisAction As String = ""
                ' Subject and body are built once per email, at the document that closes the
                ' group, or for every document when not consolidating.
                If lastDocTrigger OrElse sendNowTrigger OrElse Not ConsolidateEmailByRecipient Then
                    'build consolidated email object to send
                    Dim oEtb As New EmailTextBuilder2 With {.oEmailSubjectOrBodyFromAppSettings = oModuleSettings.EmailSubject, .oDocCompleteDocRow = SortedDocs(i).CompleteDocRow, .AllDocIds = AllDocIdsForThisConsolidatedEmail}
                    oEmailObject.Subject = oEtb.ToString
                    Dim oEtbBody As New EmailTextBuilder2 With {.oEmailSubjectOrBodyFromAppSettings = oModuleSettings.EmailBody, .oDocCompleteDocRow = SortedDocs(i).CompleteDocRow, .AllDocIds = AllDocIdsForThisConsolidatedEmail}
                    oEmailObject.Body = oEtbBody.ToString

                    If MergePDFFiles Then
                        ' Merging happens only with two or more collected PDFs. With one
                        ' collected PDF, that file is attached as it is.
                        If MergeFileList.Count > 1 Then
                            'consolidated email
                            thisAction = "Merge Files"
                        Else
                            'only one attachment
                            thisAction = ""
                            ' A single collected PDF is attached directly without a merge; with
                            ' none collected, nothing is attached here.
                            If MergeFileList.Count = 1 Then oEmailObject.Attachments.Add(MergeFileList(0))
                        End If

                    Else
                        ' Without merging, the closing document's PDF is attached below in the
                        ' same way as every earlier one in the group.
                        thisAction = "Attach Individual"
                    End If

                ElseIf MergePDFFiles = False Then
                    'if the settings ask for separate emails for each pdf, 
                    'there is no need to consolidate attachments even when the triggers are not ok
                    thisAction = "Attach Individual"
                End If

                ' "Merge Files" happens only at a group's closing document with at least two PDFs.
                ' "Attach Individual" happens for every document when not merging, so a
                ' consolidated email without merging gathers one PDF per document. The action
                ' stays empty while merging waits for the group to close.
                Select Case thisAction
                    Case "Merge Files"

                        'consolidated email with merged file
                        AttachmentPath = tempMergedPDFDir & "\Multiple Documents.pdf"
                        ' The merged file name follows the module; modules not named here keep
                        ' "Multiple Documents.pdf". Every merge of the same module in this call
                        ' writes to the same path in the shared folder.
                        If oModuleSettings.ModuleName = VelviDex.Settings.AppModule.Invoices Then
                            AttachmentPath = tempMergedPDFDir & "\Multiple Invoices.pdf"
                        ElseIf oModuleSettings.ModuleName = VelviDex.Settings.AppModule.COAck Then
                            AttachmentPath = tempMergedPDFDir & "\Multiple Customer Orders.pdf"
                        ElseIf oModuleSettings.ModuleName = VelviDex.Settings.AppModule.POAck Then
                            AttachmentPath = tempMergedPDFDir & "\Multiple Purchase Orders.pdf"
                        ElseIf oModuleSettings.ModuleName = VelviDex.Settings.AppModule.PaymentNotications Then
                            AttachmentPath = tempMergedPDFDir & "\Multiple Payment Notifications.pdf"
                        ElseIf oModuleSettings.ModuleName = VelviDex.Settings.AppModule.Quotes Then
                            AttachmentPath = tempMergedPDFDir & "\Multiple Quotes.pdf"
                        ElseIf oModuleSettings.ModuleName = VelviDex.Settings.AppModule.Packlists Then
                            AttachmentPath = tempMergedPDFDir & "\Multiple Packlists.pdf"
                        ElseIf oModuleSettings.ModuleName = VelviDex.Settings.AppModule.Invoices Then
                        ElseIf oModuleSettings.ModuleName = VelviDex.Settings.AppModule.VendorInvoices Then
                        End If

                        ' The folder is created just before the save; CreateDirectory does nothing
                        ' if it already exists.
                        IO.Directory.CreateDirectory(tempMergedPDFDir)
                        Dim merge As New Syncfusion.Pdf.PdfDocument()
                        ' Merge builds one document from the files in list order, which is the
                        ' sorted document order of the group.
                        merge = Syncfusion.Pdf.PdfDocumentBase.Merge(MergeFileList.ToArray)
                        merge.Save(AttachmentPath)
                        oEmailObject.Attachments.Add(AttachmentPath)
                        ' Close(True) releases the merged document after saving; the saved file
                        ' stays on disk for the attachment.
                        merge.Close(True)

                    Case "Attach Individual"

                        ' send as separate emails (one per 
                        If oModuleSettings.AttachPdfFile AndAlso SortedDocs(i).CompletePathToFile.ToUpper.EndsWith(".PDF") AndAlso IO.File.Exists(SortedDocs(i).CompletePathToFile) Then
                            ' Same PDF and existence filter as the merge collection, applied to
                            ' the current document only.
                            oEmailObject.Attachments.Add(SortedDocs(i).CompletePathToFile)
                        End If
                End Select

                ' Referenced files get neither the PDF filter nor an existence check. Paths
                ' already attached to this email are skipped, so a file referenced by several
                ' documents of one group is attached once.
                If Not IsNothing(SortedDocs(i).ReferencedDocumentsFromVisual) Then
                    'used for customer/vendor invoices - replicates the document file(s) for each referenced item
                    For Each ref In SortedDocs(i).ReferencedDocumentsFromVisual
                        If Not oEmailObject.Attachments.Contains(ref) Then
                            oEmailObject.Attachments.Add(ref)
                        End If
                    Next
                End If

                ' The XML file is added at every document, even while its email is still being
                ' collected. A path never set compares equal to "" in VB and is skipped.
                If SortedDocs(i).CompletePathToXmlFile <> "" Then
                    oEmailObject.Attachments.Add(SortedDocs(i).CompletePathToXmlFile)
                End If

                ' Same condition as the action block above, written with Or. Sending happens once
                ' per group at its closing document, or at every document when not consolidating.
                If Not ConsolidateEmailByRecipient Or sendNowTrigger Or lastDocTrigger Then
                    'send now
                    If oModuleSettings.UseSmtpInsteadOfOutlook Then
                        ' A reply that does not start with "Ok" ends the batch at once. Earlier
                        ' emails are already sent, later documents are not processed, and Finally
                        ' still removes the temporary folder.
                        Dim res As String = EmailSenderNoOutlook.SendSmtpEmail(oModuleSettings, oEmailObject)
                        If Not res.StartsWith("Ok") Then
                            'error
                            Return res
                        End If
                    Else
                        ' Outlook failures are reported inside SendEmailUsingOutlook and then
                        ' passed on, which stops the batch here.
                        SendEmailUsingOutlook(oModuleSettings, oEmailObject)
                    End If

                End If

                ' The pause runs after every document, not only after sent emails. Values above
                ' 5000 ms are written back as 5000 into the shared settings, e.g. 8000 becomes a
                ' 5-second pause for this and later calls.
                If Not IsNothing(AppSettings.MainAppSettings.EmailDelayBetweenDocs) AndAlso AppSettings.MainAppSettings.EmailDelayBetweenDocs > 0 Then
                    If AppSettings.MainAppSettings.EmailDelayBetweenDocs > 5000 Then 'we don't want to put the app beyond 5 secs to the 
                        'main settings allows for up to 2500 but we don't want to change that.
                        AppSettings.MainAppSettings.EmailDelayBetweenDocs = 5000
                    End If
                    Threading.Thread.Sleep(AppSettings.MainAppSettings.EmailDelayBetweenDocs)
                End If
                ' prevDocId holds the current document's id, so each invoice is flagged as it is
                ' processed; in consolidated mode this happens before its group's email is handed
                ' over.
                If AppSettings.InvoiceSettings.FlagInvoicesAsProcessedAsSoonAsAnEmailGetsCreated AndAlso oModuleSettings.ModuleName = VelviDex.Settings.AppModule.Invoices Then
                    'flag it as processed as soon as the email gets sent to outlook.
                    FlagIndividualInvoiceAsProcessed(prevDocId)
                End If

            Next

            ' Only for Outlook with emails sent automatically. The question defaults to No, and
            ' Yes starts a send/receive for all accounts.
            If Not oModuleSettings.UseSmtpInsteadOfOutlook AndAlso Not oModuleSettings.KeepEmailsOpen AndAlso oModuleSettings.ForceSendReceiveAfterProcessing Then
                If MessageBox.Show("All emails are in the outbox." & vbNewLine & "Do you want to send them out?", "Paperless", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    SendAndReceive()
                End If
            End If

            ' The Return below still runs Finally, whose cleanup then finds the folder already
            ' gone.
            If MergePDFFiles AndAlso IO.Directory.Exists(tempMergedPDFDir) Then
                IO.Directory.Delete(tempMergedPDFDir, True)
            End If
            Return "Ok"
        Catch ex As Exception
            ' An Outlook failure reaches here after SendEmailUsingOutlook has shown its own
            ' message, so this adds a second message for the same error.
            Dim res As String
            If oModuleSettings.UseSmtpInsteadOfOutlook Then
                res = "Error while sending email using smtp." & vbNewLine & ex.Message
            Else
                res = "Error while sending Outlook email... " & vbNewLine &
                      "Please check the available accounts on the local machine (Admin menu). If  one of the accounts does not have a smtp address, try moving it to the  bottom in the account list within Outlook. This usually happens when the Paperless app can’t find the ‘Preferred Account’ in Outlook." & vbNewLine & ex.Message
            End If

            LOG_TO_FILE(res)
            MsgBox(res, MsgBoxStyle.Critical, "Paperless")
            Return res
        Finally
            ' Cleanup errors are swallowed so they cannot replace the method's result or
            ' exception.
            Try
                If MergePDFFiles AndAlso tempMergedPDFDir <> "" AndAlso IO.Directory.Exists(tempMergedPDFDir) Then
                    IO.Directory.Delete(tempMergedPDFDir, True)
                End If
            Catch
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Builds one Outlook message from an email object and sends it, or leaves it open. On any
    ''' error it shows and logs the message, then rethrows so SendEmailByOutlookOrSmtp stops the
    ''' batch.
    ''' </summary>
    Private Sub SendEmailUsingOutlook(oModuleSettings As VelviDex.Settings.GenericModuleSettings, oEmailObject As GenericEmailObject)

        Try
            Dim OutlookApp As New Microsoft.Office.Interop.Outlook.Application

            Dim myAccount As Microsoft.Office.Interop.Outlook.Account = Nothing
            Dim objMsg As Microsoft.Office.Interop.Outlook.MailItem = Nothing
            Dim signature As Object = Nothing

            Dim Accounts As Microsoft.Office.Interop.Outlook.Accounts = OutlookApp.Session.Accounts
            ' Addresses are compared in upper case; if several accounts match, the last one wins.
            ' Accounts without an SMTP address are skipped.
            For Each a As Outlook.Account In Accounts
                If Not IsNothing(a.SmtpAddress) Then
                    If a.SmtpAddress.ToUpper = oModuleSettings.EmailAccount.ToUpper Then
                        myAccount = a
                    End If
                End If
            Next

            objMsg = OutlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)


            ' When no logged-on account matches, the message uses Outlook's default account and
            ' carries the configured address as the sent-on-behalf-of name.
            If Not IsNothing(myAccount) Then
                objMsg.SendUsingAccount = myAccount
            Else
                'an account with the name configured in settings was not found.
                'Other accounts may be logged onto the Outlook app, but would not send the current item as preferred from the settings
                'therefore we don't set the preferred account here
                objMsg.SentOnBehalfOfName = oModuleSettings.EmailAccount
            End If
            ' Display(False) opens the message window without blocking. Outlook puts the default
            ' signature into a displayed new message, which is why HTMLBody is read right after.
            objMsg.Display(False)

            If oModuleSettings.IncludeDefaultSignature Then
                signature = objMsg.HTMLBody
            End If
            objMsg.To = oEmailObject.Recipients
            objMsg.Subject = oEmailObject.Subject
            If Not IsNothing(oModuleSettings.OutlookCC) Then
                objMsg.CC = oModuleSettings.OutlookCC
            End If
            If Not IsNothing(oModuleSettings.OutlookBCC) Then
                objMsg.BCC = oModuleSettings.OutlookBCC
            End If

            ' Plain-text mode sets Body. Otherwise each carriage return becomes a <BR> tag so line
            ' breaks show in HTML, e.g. "Dear X" & vbCrLf & "Thanks" becomes "Dear X<BR>" & vbLf &
            ' "Thanks".
            If oModuleSettings.OutlookPainTextInsteadOfHtml Then
                If oEmailObject.Body IsNot Nothing Then
                    objMsg.Body = oEmailObject.Body
                End If
            Else
                If oEmailObject.Body IsNot Nothing Then
                    objMsg.HTMLBody = oEmailObject.Body.Replace(Chr(13), "<BR>")
                End If
            End If

            ' The signature captured before the body was replaced is added after it, so the body
            ' text sits above the signature.
            If oModuleSettings.IncludeDefaultSignature Then
                objMsg.HTMLBody = objMsg.HTMLBody & vbNewLine & signature
            End If

            ' Missing files are skipped without notice; each file is attached by value at position
            ' 1 under its own file name.
            For Each strFile As String In oEmailObject.Attachments
                If System.IO.File.Exists(strFile) Then
                    objMsg.Attachments.Add(strFile, Outlook.OlAttachmentType.olByValue, 1, System.IO.Path.GetFileName(strFile))
                End If
            Next

            ' With KeepEmailsOpen the message stays open in its window for the user to send.
            If Not oModuleSettings.KeepEmailsOpen Then objMsg.Send()

            ' CompleteDocRow must hold a DataRow here. The time is written into it only when its
            ' table has the TempEmailSentTimeStamp column, and this also happens for messages kept
            ' open.
            Dim row As DataRow = oEmailObject.CompleteDocRow
            If row.Table.Columns.Contains("TempEmailSentTimeStamp") Then
                row("TempEmailSentTimeStamp") = Now
            End If
            If AppSettings.MainAppSettings.EnableLogging Then
                ' If(Subject, "") keeps the log line from failing on a Nothing subject.
                Dim sub1 As String = If(oEmailObject.Subject, "")
                LOG_TO_FILE(oModuleSettings.ModuleName.ToString & " - Sent email using Outlook. Recipients " & oEmailObject.Recipients & " - Subject: " & sub1)
            End If

        Catch ex As Exception
            MsgBox(String.Format("Error while sending email using Outlook: {0}", oEmailObject.Subject) & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            LOG_TO_FILE("Error while sending email using Outlook " & vbNewLine & ex.Message)
            ' Throw passes the original exception and stack to the caller's Catch.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Starts a send/receive for Outlook's group named "All Accounts" so messages waiting in the
    ''' outbox go out. Failures are only shown to the user, not passed on.
    ''' </summary>
    Private Sub SendAndReceive()
        Try
            Dim outlookApp As New Microsoft.Office.Interop.Outlook.Application
            Dim oNamespace As Microsoft.Office.Interop.Outlook.NameSpace = outlookApp.GetNamespace("mapi")
            Dim SyncObject As Outlook.SyncObject = oNamespace.SyncObjects("All Accounts")

            If Not IsNothing(SyncObject) Then
                SyncObject.Start()
            Else
                MsgBox("The application can't perform the send/receive procedure. Please verify the local email accounts and ensure none is empty.", MsgBoxStyle.Information)
            End If

            SyncObject = Nothing
            oNamespace = Nothing
        Catch ex As Exception
            MsgBox("Error while sending and receiving emails" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
''' <summary>
''' Carries one document to be emailed: its recipient, grouping id, file paths and the data row used
''' to fill the email texts. The string setters store "" when given Nothing, so EmailSender can
''' compare and uppercase the values; a property never assigned still returns Nothing.
''' </summary>
Public Class DocToSend
    Public Property SendTo As String
        Get
            Return _SendTo
        End Get
        Set(value As String)
            If IsNothing(value) Then
                _SendTo = ""
            Else
                _SendTo = value
            End If
        End Set
    End Property
    Public Property DocId As String
        Get
            Return _DocId
        End Get
        Set(value As String)
            If IsNothing(value) Then
                _DocId = ""
            Else
                _DocId = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Used as the sort and grouping key; storing "" for Nothing puts all such documents into one
    ''' group together.
    ''' </summary>
    Public Property CustomerOrVendorId As String
        Get
            Return _CustomerOrVendorId
        End Get
        Set(value As String)
            If IsNothing(value) Then
                _CustomerOrVendorId = ""
            Else
                _CustomerOrVendorId = value
            End If
        End Set
    End Property
    Public Property CustomerOrVendorName As String
        Get
            Return _CustomerOrVendorName
        End Get
        Set(value As String)
            If IsNothing(value) Then
                _CustomerOrVendorName = ""
            Else
                _CustomerOrVendorName = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' EmailSender calls ToUpper on this path and checks that the file exists, so it must hold a
    ''' string.
    ''' </summary>
    Public Property CompletePathToFile As String
        Get
            Return _CompletePathToFile
        End Get
        Set(value As String)
            If IsNothing(value) Then
                _CompletePathToFile = ""
            Else
                _CompletePathToFile = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' An empty path means no XML attachment for this document.
    ''' </summary>
    Public Property CompletePathToXmlFile As String
        Get
            Return _CompletePathToXmlFile
        End Get
        Set(value As String)
            If IsNothing(value) Then
                _CompletePathToXmlFile = ""
            Else
                _CompletePathToXmlFile = value
            End If
        End Set
    End Property
    Public Property OtherReference As String
        Get
            Return _OtherReference
        End Get
        Set(value As String)
            If IsNothing(value) Then
                _OtherReference = ""
            Else
                _OtherReference = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' May stay Nothing; EmailSender checks for that before adding these paths as attachments.
    ''' </summary>
    Public Property ReferencedDocumentsFromVisual As List(Of String)
        Get
            Return _ReferencedDocumentsFromVisual
        End Get
        Set(value As List(Of String))
            _ReferencedDocumentsFromVisual = value
        End Set
    End Property
    ''' <summary>
    ''' Declared as Object but read as a DataRow when sending through Outlook; it is also handed to
    ''' the subject and body builders.
    ''' </summary>
    Public Property CompleteDocRow As Object
        Get
            Return _CompleteDocRow
        End Get
        Set(value As Object)
            _CompleteDocRow = value
        End Set
    End Property

    ''' <summary>
    ''' Backing fields stay Nothing until the matching property is set.
    ''' </summary>
    Private _SendTo As String
    Private _DocId As String
    Private _CustomerOrVendorId As String
    Private _CustomerOrVendorName As String
    Private _CompletePathToFile As String
    Private _CompletePathToXmlFile As String
    Private _OtherReference As String
    Private _ReferencedDocumentsFromVisual As List(Of String)
    Private _CompleteDocRow As Object
End Class
