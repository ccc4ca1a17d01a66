Imports System.IO
Imports BMScommon
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Saves the grid's layout as a smart view under a name, or loads one of the grid's smart views
''' without the filters saved with it. oLOAD_or_SAVE ("Load" or "Save") and oDGV are set before it
''' is shown.
''' </summary>
Public Class FSmartViewsCommon
	Inherits Form

	Public oLOAD_or_SAVE As String = "Load"
	Public oDGV As UltraGrid
	Private ReadOnly DsSmartViews1 As New DsSmartViews
	Private WithEvents ListSmartViews As New ListBox With {.Dock = DockStyle.Fill, .DisplayMember = "SMARTVIEW_NAME", .ValueMember = "FILE_PATH"}
	Private ReadOnly TbSmartViewName As New TextBox With {.Dock = DockStyle.Top}
	Private WithEvents BtnOk As New Button With {.Dock = DockStyle.Bottom}

	Public Sub New()
		ClientSize = New Size(320, 300)
		StartPosition = FormStartPosition.CenterParent
		Controls.AddRange(New Control() {ListSmartViews, TbSmartViewName, BtnOk})
	End Sub

	Private Sub FSmartViewsCommon_Load(sender As Object, e As EventArgs) Handles Me.Load
		Text = oLOAD_or_SAVE & " Smart View"
		BtnOk.Text = oLOAD_or_SAVE
		TbSmartViewName.Visible = (oLOAD_or_SAVE = "Save")
		For Each sFile As String In InfraWinHelper.GetSmartViewsListForGrid(oDGV)
			DsSmartViews1.SMART_VEWS.AddSMART_VEWSRow(Path.GetFileNameWithoutExtension(sFile), sFile)
		Next
		ListSmartViews.DataSource = DsSmartViews1.SMART_VEWS
	End Sub

	''' <summary>
	''' Picking an existing smart view while saving overwrites it.
	''' </summary>
	Private Sub ListSmartViews_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListSmartViews.SelectedIndexChanged
		TbSmartViewName.Text = ListSmartViews.Text
	End Sub

	Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
		Try
			If oLOAD_or_SAVE = "Save" Then
				If String.IsNullOrWhiteSpace(TbSmartViewName.Text) Then
					MsgBox("Enter a name for the Smart View.", MsgBoxStyle.Information, "TORSATRA365")
					Exit Sub
				End If
				Dim sFolder As String = Path.Combine(TorsatraSharedData.GridSmartViewsFolder, oDGV.Name)
				Directory.CreateDirectory(sFolder)
				oDGV.DisplayLayout.SaveAsXml(Path.Combine(sFolder, TbSmartViewName.Text.Trim & ".lyt"), PropertyCategories.All)
			ElseIf Not IsNothing(ListSmartViews.SelectedValue) Then
				InfraWinHelper.ApplySmartViewToGrid(oDGV, CStr(ListSmartViews.SelectedValue), False)
			End If
			Close()
		Catch ex As Exception
			MsgBox("Error while " & oLOAD_or_SAVE & " Smart View" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub
End Class
