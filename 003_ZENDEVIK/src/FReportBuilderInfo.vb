''' <summary>
''' Tells where the report templates are kept and opens that folder, so they can be edited with
''' Microsoft Report Builder.
''' </summary>
Public Class FReportBuilderInfo
    Inherits System.Windows.Forms.Form

    Private ReadOnly LabelInfo As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(12)}
    Private WithEvents BtnOpenFolder As New Button With {.Text = "Open templates folder", .Dock = DockStyle.Bottom}

    Public Sub New()
        Me.Text = "Ms Report Builder"
        Me.ClientSize = New Size(460, 170)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Controls.Add(LabelInfo)
        Me.Controls.Add(BtnOpenFolder)
    End Sub

    Private Sub FReportBuilderInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelInfo.Text = "The documents are printed from the report templates (.rdl files) in:" & vbCrLf &
                         BMScommon.TorsatraSharedData.RdlFilesFolder & vbCrLf & vbCrLf &
                         "Open a template with Microsoft Report Builder to change its layout. A copy in a subfolder named after a customer's or vendor's 'RDL Subfolder' is used for that customer or vendor."
    End Sub

    Private Sub BtnOpenFolder_Click(sender As Object, e As EventArgs) Handles BtnOpenFolder.Click
        Try
            Process.Start(BMScommon.TorsatraSharedData.RdlFilesFolder)
        Catch ex As Exception
            MsgBox("Error while opening the templates folder." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
