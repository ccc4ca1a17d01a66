' Shows HTML from TextToDisplay as a read-only rich-text document when the form loads.
Imports System.Text
Imports System.IO
Imports Infragistics.Documents.RichText
Imports Infragistics.Documents.RichText.Html

Public Class FPOAccrualReconciliationStepsCheatSheet
    ''' <summary>
    ''' Read only once, in the Load handler, so it must be set before the form is shown; later
    ''' changes are not displayed.
    ''' </summary>
    Public TextToDisplay As String = ""
    Private Sub FPOAccrualReconciliationStepsCheatSheet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UC_TextEditor1.XamRichTextEditor1.IsReadOnly = True
        ' The editor is read-only, so the formatting toolbar is hidden.
        UC_TextEditor1.PanelTextFormatting.Visibility = Windows.Visibility.Collapsed

        Dim rtd As RichTextDocument = New RichTextDocument
        ' UTF-8 encoding keeps non-ASCII characters intact before the HTML is parsed.
        Dim b As Byte() = System.Text.Encoding.UTF8.GetBytes(TextToDisplay.ToCharArray)
        Dim memdv As MemoryStream = New MemoryStream(b)

        ' The HTML is parsed from the in-memory byte stream, with no load options passed.
        rtd.LoadFromHtml(memdv, Nothing)

        UC_TextEditor1.XamRichTextEditor1.Document = rtd
    End Sub
End Class
