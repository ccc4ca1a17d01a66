' Dialog for editing a report line's format. The constructor copies background color, font color,
' bold, underline and font size from the given object into the controls. The apply button writes
' them back to that object and closes, while cancel closes without writing.
Imports BravoBex

''' <summary>
''' Define report line format as background color, font color, font size,...
''' </summary>
Public Class FCellFormat
    Private ReadOnly oReportLineExtraInfo As FinBoard.ReportLineExtraInfo 'cause we need to reset ReportLineExtraInfo if any modification

    Public Sub New(ByVal obj As FinBoard.ReportLineExtraInfo)
        Try
            InitializeComponent()
            oReportLineExtraInfo = obj
            CP_Background.Value = oReportLineExtraInfo.BackGroundColor
            CP_FontColor.Value = oReportLineExtraInfo.FontColor
            CHK_BOLD.Checked = oReportLineExtraInfo.IsFontBold
            CHK_UNDERLINED.Checked = oReportLineExtraInfo.IsUnderlined

            ' A font size of 0 leaves the chooser at its designer default instead of setting it to
            ' 0.
            If oReportLineExtraInfo.FontSize <> 0 Then
                FontSizeChooser.Value = oReportLineExtraInfo.FontSize
            End If
        Catch ex As Exception
            ' Errors are only reported, so the form still opens with whichever controls were set
            ' before the failure.
            MsgBox("Error while opening  cell format form " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub

    ''' <summary>
    ''' Apply the chosen format to the report line object, and close form
    ''' </summary>
    Private Sub BtnCloseApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCloseApply.Click
        Try
            ' Each non-empty picker value is written back and flags the line as user-modified,
            ' while an empty value keeps the line's current setting.
            If Not IsNothing(CP_Background.Value) Then
                oReportLineExtraInfo.BackGroundColor = CP_Background.Value
                oReportLineExtraInfo.HasBeenModifiedByUser = True
            End If

            If Not IsNothing(CP_FontColor.Value) Then
                oReportLineExtraInfo.FontColor = CP_FontColor.Value
                oReportLineExtraInfo.HasBeenModifiedByUser = True
            End If

            If Not IsNothing(FontSizeChooser.Value) Then
                oReportLineExtraInfo.FontSize = FontSizeChooser.Value
                oReportLineExtraInfo.HasBeenModifiedByUser = True
            End If

            ' Bold and underline are always copied but do not set the modified flag themselves.
            oReportLineExtraInfo.IsFontBold = CHK_BOLD.Checked
            oReportLineExtraInfo.IsUnderlined = CHK_UNDERLINED.Checked
        Catch ex As Exception
            MsgBox("Error while changing color" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

        ' Close runs even after an error, so fields written before the failure stay changed.
        Me.Close()
    End Sub

    Private Sub BtnCancell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancell.Click
        Me.Close()
    End Sub
End Class
