' Toolbar handlers for an Infragistics rich text editor, each acting on the selection of the
' editor's active document view. The font, size, text colour and highlight combo boxes share one
' drop-down-closed handler that tells them apart by their Tag string. The bold, italic, underline,
' grow, shrink and indent buttons each forward a single command to that selection. A separate
' button selects the whole document and reapplies the size and font currently chosen in the
' combos.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Infragistics.Controls.Editors
Imports Infragistics.Documents.RichText

Public Class UC_TextEditor

    ''' <summary>
    ''' Every combo wired here needs a non-null Tag, since Equals is called on it. A change is
    ''' applied only when SelectedItem has the expected runtime type; otherwise the closed drop-down
    ''' changes nothing.
    ''' </summary>
    Private Sub cb_DropDownClosed(sender As Object, e As EventArgs)
        If TypeOf sender Is ComboBox Then
            Dim cb = CType(sender, ComboBox)
            If cb.Tag.Equals("cbFont") Then
                Dim selectedObj = cb.SelectedItem
                If TypeOf selectedObj Is String Then
                    Dim fontSelected = CStr(selectedObj)
                    Me.XamRichTextEditor1.ActiveDocumentView.Selection.ApplyFont(fontSelected)
                End If
            End If
            If cb.Tag.Equals("cbSize") Then
                Dim selectedObj = cb.SelectedItem
                ' Size items must be boxed Integers: an item of 14 applies size 14, while a Double
                ' or String item is skipped.
                If TypeOf selectedObj Is Integer Then
                    Dim sizeSelected = CInt(selectedObj)
                    Me.XamRichTextEditor1.ActiveDocumentView.Selection.ApplyFontSize(sizeSelected)
                End If
            End If

            ' The text-colour and highlight branches are exclusive through ElseIf, and the Return
            ' only leaves early after the text colour is applied.
            If cb.Tag.Equals("cbFColor") Then
                Dim selectedObj = cb.SelectedItem
                If TypeOf selectedObj Is Color Then
                    Dim color As Color = CType(selectedObj, Color)
                    Me.XamRichTextEditor1.ActiveDocumentView.Selection.ApplyTextForecolor(color)
                    Return
                End If
            ElseIf cb.Tag.Equals("cbBColor") Then
                Dim selectedObj = cb.SelectedItem
                ' Highlight takes HighlightColor rather than a Media Color, so the background
                ' combo must hold HighlightColor values.
                If TypeOf selectedObj Is HighlightColor Then
                    Dim color As HighlightColor = CType(selectedObj, HighlightColor)
                    Me.XamRichTextEditor1.ActiveDocumentView.Selection.ApplyTextHighlightColor(color)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Toggle commands flip the formatting of the current selection, so a second click undoes the
    ''' first.
    ''' </summary>
    Private Sub BtnBold_Click(sender As Object, e As RoutedEventArgs) Handles BtnBold.Click
        Me.XamRichTextEditor1.ActiveDocumentView.Selection.ToggleBoldFormatting()
    End Sub

    Private Sub BtnItalic_Click(sender As Object, e As RoutedEventArgs) Handles BtnItalic.Click
        Me.XamRichTextEditor1.ActiveDocumentView.Selection.ToggleItalicFormatting()
    End Sub

    Private Sub BtnGrowFont_Click(sender As Object, e As RoutedEventArgs) Handles BtnGrowFont.Click
        Me.XamRichTextEditor1.ActiveDocumentView.Selection.GrowFont()
    End Sub

    Private Sub BtnShrinkFont_Click(sender As Object, e As RoutedEventArgs) Handles BtnShrinkFont.Click
        Me.XamRichTextEditor1.ActiveDocumentView.Selection.ShrinkFont()
    End Sub

    Private Sub BtnUnderline_Click(sender As Object, e As RoutedEventArgs) Handles BtnUnderline.Click
        Me.XamRichTextEditor1.ActiveDocumentView.Selection.ToggleSingleUnderlineFormatting()
    End Sub

    Private Sub BtnDecreaseIndentLevel_Click(sender As Object, e As RoutedEventArgs) Handles BtnDecreaseIndentLevel.Click
        Me.XamRichTextEditor1.ActiveDocumentView.Selection.DecreaseParagraphOrListIndent()
    End Sub

    Private Sub BtnIncreaseIndentLevel_Click(sender As Object, e As RoutedEventArgs) Handles BtnIncreaseIndentLevel.Click
        Me.XamRichTextEditor1.ActiveDocumentView.Selection.IncreaseParagraphOrListIndent()
    End Sub

    ''' <summary>
    ''' SelectAll must run first so that the following Apply calls reach the whole document; the
    ''' document stays fully selected afterwards.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.XamRichTextEditor1.ActiveDocumentView.Selection.SelectAll()
        ' Reads the combos' current selections; an empty or mistyped selection leaves that
        ' attribute unchanged.
        Dim selectedObj = Me.cbSize.SelectedItem
        If TypeOf selectedObj Is Integer Then
            Dim sizeSelected = CInt(selectedObj)
            Me.XamRichTextEditor1.ActiveDocumentView.Selection.ApplyFontSize(sizeSelected)
        End If
        Dim selectedObj2 = Me.cbFont.SelectedItem
        If TypeOf selectedObj2 Is String Then
            Dim fontSelected = CStr(selectedObj2)
            Me.XamRichTextEditor1.ActiveDocumentView.Selection.ApplyFont(fontSelected)
        End If
    End Sub
End Class
