' Hosts the rich text editor XamRichTextEditor1 in a WPF user control and attaches handlers to its
' mouse events.
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class UC_TextEditor
    Inherits UserControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' PreviewMouseDown is a tunneling event, so this handler runs before the editor itself handles
    ''' the click.
    ''' </summary>
    Private Sub XamRichTextEditor1_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles XamRichTextEditor1.PreviewMouseDown

    End Sub

    Private Sub XamRichTextEditor1_MouseMove(sender As Object, e As MouseEventArgs) Handles XamRichTextEditor1.MouseMove

    End Sub
End Class
