' Lets the user pick two or more PDF files, lists them keyed by full path, and merges them in list
' order with Syncfusion into one file in the folder of the picked files. The last folder used is
' kept in application settings, shown in the text box on load and used as the picker's start
' folder. The list is filled only by the picker, which also sets the shared folder field, so the
' merge handler's empty-list check ensures a folder is known before it writes.
Imports System.IO
Imports Infragistics.Win

Public Class FPDFzipper
    ''' <summary>
    ''' Folder of the accepted selection; the merged file is written here.
    ''' </summary>
    Dim oFOLDER_SELECTED As String

    Private Sub FPDFzipper_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TB_FOLDER.Text = My.Settings.LastPDFfolderUsed
    End Sub

    Private Sub MERGE_PDF1()
        Try
            Dim OFD As New OpenFileDialog
            OFD.Title = "Select PDF files...   (press the Control + A keys to select all files within a folder)"
            OFD.InitialDirectory = My.Settings.LastPDFfolderUsed
            OFD.Filter = "PDF files (*.PDF)|*.PDF"
            OFD.RestoreDirectory = False
            OFD.Multiselect = True
            If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Cancelling or picking one file leaves the current list and folder unchanged.
                If OFD.FileNames.Count < 2 Then
                    MsgBox("Please select at least 2 PDF files and try again...")
                    Exit Sub
                End If
                ' FileName is the first selected file, and one dialog selection shares a single
                ' folder.
                oFOLDER_SELECTED = Path.GetDirectoryName(OFD.FileName)
                TB_FOLDER.Text = oFOLDER_SELECTED
                My.Settings.LastPDFfolderUsed = oFOLDER_SELECTED
                My.Settings.Save()
                UltraListView1.Items.Clear()
                For Each sFile As String In OFD.FileNames
                    Dim item As New Infragistics.Win.UltraWinListView.UltraListViewItem
                    ' Key keeps the full path that the merge reads; Value is only the displayed
                    ' name.
                    item.Key = sFile.ToString
                    item.Value = Path.GetFileName(sFile.ToString)
                    item.Appearance.Image = ImageList1.Images(0)
                    Me.UltraListView1.Items.Add(item)
                Next
            End If
        Catch ex As Exception
            MsgBox("Error while merging PDF docs" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Btn_BrowseFolder_Click(sender As Object, e As EventArgs) Handles Btn_BrowseFolder.Click
        ' Browse for PDF files to merge
        Try
            MERGE_PDF1()
        Catch ex As Exception
            MsgBox("Error while searching for PDF files" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Btn_MergePDF_Click(sender As Object, e As EventArgs) Handles Btn_MergePDF.Click
        Try
            If Me.UltraListView1.Items.Count = 0 Then
                MsgBox("There are no files to merge")
                Exit Sub
            End If
            If TB_MERGE_PDF_NAME.TextLength < 1 Then
                MsgBox("Please enter a valid name for the merged PDF file")
                Exit Sub
            End If
            Dim ThingsToMerge As New List(Of String)
            Dim MergedFileName As String
            For X As Integer = 0 To UltraListView1.Items.Count - 1
                ThingsToMerge.Add(UltraListView1.Items(X).Key)
            Next
            ' Both ".pdf" and ".PDF" are removed anywhere in the text before ".pdf" is added, so
            ' "Report.PDF" becomes "Report.pdf" in the chosen folder.
            MergedFileName = oFOLDER_SELECTED & "\" & TB_MERGE_PDF_NAME.Text.Replace(".pdf", "").Replace(".PDF", "") & ".pdf"
            Dim pdf As Syncfusion.Pdf.PdfDocumentBase = Syncfusion.Pdf.PdfDocumentBase.Merge(ThingsToMerge.ToArray)
            Try
                pdf.Save(MergedFileName)
            Finally
                ' Runs even when Save throws, so the merged document is always closed.
                pdf.Close(True)
            End Try
            If MessageBox.Show("Do you want to view the PDF file?", "PDF File Created", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                ' Opens the file with the program Windows associates with PDF files.
                Process.Start(MergedFileName)
            End If
            TB_MERGE_PDF_NAME.Clear()
        Catch ex As Exception
            MsgBox("Error while merging files" & vbCrLf & ex.Message)
        End Try
    End Sub


End Class
