' Shows a local report file chosen by the caller through CompletePathToReport. It also finds
' sibling "variation" files named base~name with the same extension and lists them in a combo so
' the user can switch between them. The report on screen can be rendered to PDF and either saved
' to disk or attached to an Outlook mail. For the SYSADM user, it can open the report's folder or
' file and create a new variation by copying the main report. The caller must set both public
' fields before Load, because Load and every later action read them.
Imports Microsoft.Reporting.WinForms
Imports Infragistics.Win.UltraWinEditors
Imports Microsoft.Office.Interop
Imports System.IO
Imports BMScommon

Public Class FSsrsReportViewerForGrids
    ''' <summary>
    ''' Caption for the path label and base of the PDF file name. When it is empty, the label falls
    ''' back to the report's file name.
    ''' </summary>
    Public GridText As String = ""
    ''' <summary>
    ''' Full path of the main report. Its directory is scanned for variations, and index 0 of the
    ''' combo always maps back to this path.
    ''' </summary>
    Public CompletePathToReport As String = ""

    Private Sub FSsrsReportViewerForGrids_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The combo is rebuilt first so it is shown or hidden before the report loads. The
            ' assignment below then sets the main report whatever the combo did.
            RefreshComboReportVariations()

            ' For example, an empty GridText with C:\R\Orders.rdlc gives the label "Orders".
            LblPathToSSRS.Text = If(
                String.IsNullOrEmpty(GridText),
                Path.GetFileNameWithoutExtension(CompletePathToReport),
                GridText
            )

            ReportViewer1.LocalReport.ReportPath = CompletePathToReport
            ReportViewer1.RefreshReport()

        Catch ex As Exception
            MsgBox("Error while opening reports for grids " & vbCrLf &
             ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub ComboReportVariations_ValueChanged(sender As Object, e As EventArgs) Handles ComboReportVariations.ValueChanged
        ' SelectedIndex is -1 when nothing is selected, for example while the items are being
        ' cleared, so there is no path to load.
        If ComboReportVariations.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' Index 0 is the "Main Report" entry that RefreshComboReportVariations adds before any
        ' variation.
        If ComboReportVariations.SelectedIndex = 0 Then
            ReportViewer1.LocalReport.ReportPath = CompletePathToReport
        Else
            Dim ReportVariationSelected = ComboReportVariations.SelectedItem.ToString()

            Dim pathVariation As String = System.IO.Path.GetExtension(CompletePathToReport)
            ' This reverses the name parsing in RefreshComboReportVariations: C:\R\Orders.rdlc
            ' with "Summary" becomes C:\R\Orders~Summary.rdlc.
            Dim completePathToReportVariation = Path.GetDirectoryName(CompletePathToReport) & "\" & Path.GetFileNameWithoutExtension(CompletePathToReport) & "~" & ReportVariationSelected & pathVariation
            ReportViewer1.LocalReport.ReportPath = completePathToReportVariation
        End If

        ReportViewer1.RefreshReport()
    End Sub

    Private Sub RefreshComboReportVariations()
        ' Clearing first keeps repeated calls, such as the one after a variation is created, from
        ' duplicating entries.
        ComboReportVariations.Items.Clear()

        Dim directoryPath = Path.GetDirectoryName(CompletePathToReport)
        Dim fileName = Path.GetFileNameWithoutExtension(CompletePathToReport)
        Dim fileExtension = Path.GetExtension(CompletePathToReport)

        ' A file counts as a variation only if it has the same extension and a name that starts
        ' with the main report's name followed by "~".
        Dim finalResults = Directory.GetFiles(directoryPath).Where(Function(file) Path.GetExtension(file) = fileExtension AndAlso Path.GetFileNameWithoutExtension(file).StartsWith(fileName & "~"))

        ' Count enumerates the lazy Where query, and the For Each below runs it again, so the
        ' directory is read twice.
        If finalResults.Count = 0 Then
            ' With no variations, the combo and its label are hidden and only the main report is
            ' shown.
            ComboReportVariations.Visible = False
            LblVariations.Visible = False
            Exit Sub
        End If

        ComboReportVariations.Visible = True
        LblVariations.Visible = True
        ComboReportVariations.Items.Add("Main Report")
        For Each item In finalResults
            ' The text after the main report's name and its "~" is the variation name, so
            ' Orders~Summary gives "Summary".
            Dim ReportVariation = Path.GetFileNameWithoutExtension(item).Substring(fileName.Length + 1)
            ComboReportVariations.Items.Add(ReportVariation)
        Next

        ' Each rebuild returns the selection to the main report.
        ComboReportVariations.SelectedIndex = 0
    End Sub

    Private Sub SaveReportAsPDF()
        Dim mimeType As String = String.Empty
        Dim encoding As String = String.Empty
        Dim extension As String = String.Empty
        Dim streamIds As String() = Nothing
        Dim warnings As Warning() = Nothing

        ' Rendering uses the current ReportPath, so whichever variation is on screen is exported.
        ' The ByRef outputs are filled by the call but not used here.
        Dim renderedBytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamIds, warnings)

        Using saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "PDF files (*.pdf)|*.pdf"
            saveFileDialog.DefaultExt = "pdf"
            ' Characters that are awkward in file names are replaced: "Sales: North/Q1.v2" becomes
            ' "Sales  North_Q1_v2.pdf".
            saveFileDialog.FileName = GridText.Replace(":"c, " "c).Replace("/"c, "_"c).Replace("."c, "_"c) & ".pdf"

            ' The report is rendered before the dialog opens, so cancelling still costs a render.
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                File.WriteAllBytes(saveFileDialog.FileName, renderedBytes)

                ' Open the file with the default PDF viewer
                Try
                    ' Starting a .pdf path relies on the shell's file association to pick the
                    ' viewer.
                    Process.Start(saveFileDialog.FileName)
                Catch ex As Exception
                    MessageBox.Show("Unable to open the PDF file." + vbCrLf + ex.Message, "TORSATRA365", MessageBoxButtons.OK)
                End Try
            End If
        End Using
    End Sub

    Private Sub SendReportAsPDFEmail()
        Try
            Dim warnings As Warning() = Nothing
            Dim streamIds As String() = Nothing
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim extension As String = Nothing

            ' Same PDF render as SaveReportAsPDF, taken from the report currently loaded.
            Dim renderedBytes As Byte() = ReportViewer1.LocalReport.Render("PDF", Nothing, mimeType, encoding, extension, streamIds, warnings)

            Dim pdfFileName As String = GridText.Replace(":"c, " "c).Replace("/"c, "_"c).Replace("."c, "_"c) & ".pdf"
            ' The PDF is written to the temp folder only to serve as the attachment source, and it
            ' is removed in the Finally block below.
            Dim pdfFilePath As String = Path.GetTempPath() & "\" & pdfFileName
            File.WriteAllBytes(pdfFilePath, renderedBytes)
            Try
                ' Outlook is detected only by process name. Exit Sub here still runs the Finally
                ' block, so the temp file is deleted.
                If Not IsOutlookRunning() Then
                    MsgBox("Please open Outlook and try again.", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If
                ' Send the email with the PDF attached
                Dim app As Outlook.Application = New Outlook.Application()
                ' A new mail item is created through the Outlook COM interop.
                Dim mail As Outlook._MailItem = CType(app.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
                Dim recipientEmail As Object = Nothing
                mail.To = "EnterEmail@xyz.com"
                mail.Subject = "PDF from TORSATRA - " & pdfFileName
                mail.HTMLBody = mail.HTMLBody + vbCrLf & recipientEmail
                mail.Importance = Outlook.OlImportance.olImportanceNormal

                ' Attach the PDF file
                mail.Attachments.Add(pdfFilePath, Outlook.OlAttachmentType.olEmbeddeditem, 1, pdfFileName)

                ' Display the email for review
                mail.Display(True)

                ' Send the email
                mail.Send()

            Finally
                ' Delete the temporary PDF file
                If File.Exists(pdfFilePath) Then
                    ' This runs on success, on error and on the early exit above. By then Outlook
                    ' has already taken the attachment from the path.
                    File.Delete(pdfFilePath)
                End If
            End Try

        Catch ex As Exception
            ' Catches render and file-write errors as well as any exception that passes through
            ' the inner Finally.
            MsgBox("Error while generating pdf from grid " & vbCrLf &
                   ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the folder that holds the report and its variations.
    ''' </summary>
    Private Sub ToolStripSplitButton1_ButtonClick(sender As Object, e As EventArgs) Handles BtnOpenFolder.ButtonClick
        ' Upper-casing makes the SYSADM check case-insensitive. The same check guards creating
        ' variations and opening the report file.
        If TorsatraSharedData.CurrentUser.ToUpper() <> "SYSADM" Then
            MsgBox("You have to be logged in as SYSADM to open the report's folder", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If

        ' Get the directory path from the complete file path
        Dim directoryPath As String = Path.GetDirectoryName(CompletePathToReport)

        ' Open the folder using the default file explorer
        Process.Start("explorer.exe", directoryPath)
    End Sub
    Private Sub BtnCreateReportVariation_Click(sender As Object, e As EventArgs) Handles BtnCreateReportVariation.Click
        Try
            If TorsatraSharedData.CurrentUser.ToUpper() <> "SYSADM" Then
                MsgBox("You have to be logged in as SYSADM to create a new variation", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim originalFilePath As String = CompletePathToReport

            ' Extract necessary components from the original file path
            Dim fileNameWithoutExt As String = Path.GetFileNameWithoutExtension(originalFilePath)
            Dim extension As String = Path.GetExtension(originalFilePath)
            Dim directory As String = Path.GetDirectoryName(originalFilePath)

            ' Prompt the user to enter the name of the variation
            Dim variationName As String = InputBox("Enter the name of the variation:", "New Report Variation")

            ' Handle the case when the user cancels the input
            If variationName = "" Then
                ' InputBox returns an empty string both on Cancel and when OK is pressed with no
                ' text, so both cases end here.
                Return
            End If

            ' Construct the new file name by appending the variation name
            Dim newFileName As String = fileNameWithoutExt & "~" & variationName & extension

            ' Construct the complete file path for the new file
            Dim newFilePath As String = Path.Combine(directory, newFileName)

            ' Check if the file already exists
            If File.Exists(newFilePath) Then
                ' After the message, the handler calls itself to prompt again. Each retry is a
                ' nested call that ends with the Exit Sub below.
                MsgBox("A report variation with the same name already exists.", MsgBoxStyle.Information, "TORSATRA365")
                BtnCreateReportVariation_Click(sender, e)
                Exit Sub
            End If

            ' Copy the original file to the new file path
            File.Copy(originalFilePath, newFilePath)

            ' Rebuilding lists the new copy as a variation and switches the view back to the main
            ' report.
            RefreshComboReportVariations()
        Catch ex As Exception
            MsgBox("Error while creating report variation " & vbCrLf &
             ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub LblPathToSSRS_DoubleClick(sender As Object, e As EventArgs) Handles LblPathToSSRS.DoubleClick
        If TorsatraSharedData.CurrentUser.ToUpper() <> "SYSADM" Then
            MsgBox("You have to be logged in as SYSADM to open the report", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If

        ' Explorer receives the report file itself, not its folder, so the file opens with its
        ' associated program.
        Process.Start("explorer.exe", CompletePathToReport)
    End Sub

    Private Sub BtnSaveAsPdf_Click(sender As Object, e As EventArgs) Handles BtnSaveAsPdf.Click
        SaveReportAsPDF()
    End Sub

    Private Sub BtnSendPdfByEmail_Click(sender As Object, e As EventArgs) Handles BtnSendPdfByEmail.Click
        SendReportAsPDFEmail()
    End Sub
    ''' <summary>
    ''' Returns True when at least one process named Outlook exists, whatever its state.
    ''' </summary>
    Private Shared Function IsOutlookRunning() As Boolean
        If Process.GetProcessesByName("Outlook").Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
