' Extension methods for Infragistics UltraGrid that apply shared formatting, wrap a grid in a
' panel with a toolbar strip, and write row counts to a label or to the band header. The strip's
' Dashboard and Menu buttons and its Smart Views combo each store the grid in their Tag. The
' private handlers read the grid back from that Tag, so one handler serves every wrapped grid.
' Each public method catches any exception and shows it in a critical message box instead of
' rethrowing it.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports BMScommon
Imports BravoBex
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.AppStyling
Imports Infragistics.Win.AppStyling.Runtime
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolTip
Imports QuaveTra

Public Module InfraWinHelperExtensions

	''' <summary>
	''' These fields are shared by the module, and each call of TorsatraAddMagicToDgv assigns new
	''' instances to them, so they hold the instances from the latest call.
	''' </summary>
	Friend WithEvents InboxControlStyler1 As InboxControlStyler
	Friend WithEvents UltraToolTipManager1 As UltraToolTipManager

#Region " apply formatt to Grids "
	<System.Runtime.CompilerServices.Extension()>
	Public Sub BmsApplyFormat(oDGV As UltraGrid, Optional AddExcelBehaviour As Boolean = False, Optional UpdateRowCountLabelMethod As Action = Nothing)
		Try

			' Any exception from the shared routine ends up in the message box below, so callers
			' never see it thrown.
			Format_DGV_and_Summaries_Common(oDGV, AddExcelBehaviour, UpdateRowCountLabelMethod)

		Catch ex As Exception
			MsgBox("Error while applying format to grid" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
		End Try

	End Sub
#End Region

#Region " apply magic "
	<System.Runtime.CompilerServices.Extension()>
	Public Sub TorsatraAddMagicToDgv(oDGV As UltraGrid, Optional oRowCountLabel As Label = Nothing)
		Try
			' One Appearance object is shared by both buttons and the combo, so the 7-point font
			' applies to all three.
			Dim LabelAppearance As New Infragistics.Win.Appearance ' change font sixt for buttons and combos
			LabelAppearance.FontData.SizeInPoints = 7

			Dim BorderPanel As New Panel
			Dim MainPanel As New Panel
			Dim TopLeftPanel As New FlowLayoutPanel
			Dim TopRightPanel As New FlowLayoutPanel

			' The grid's layout settings are copied so that the wrapper panel takes over the
			' grid's place on the form.
			Dim myloc As Point = oDGV.Location
			Dim myachor As AnchorStyles = oDGV.Anchor
			Dim mysize As Size = oDGV.Size
			Dim mydock As DockStyle = oDGV.Dock

			BorderPanel.Location = myloc
			BorderPanel.Anchor = myachor
			BorderPanel.Size = mysize
			BorderPanel.Dock = mydock

			' The grid's name is added so that each wrapped grid gets a differently named panel.
			BorderPanel.Name = "MagickPanel" & oDGV.Name

			BorderPanel.Controls.Add(MainPanel)
			MainPanel.Controls.Add(TopLeftPanel)
			MainPanel.Controls.Add(TopRightPanel)

			TopLeftPanel.Dock = DockStyle.Left
			TopRightPanel.Dock = DockStyle.Fill

			TopLeftPanel.FlowDirection = FlowDirection.LeftToRight
			' Right-to-left flow puts the first control added (Dashboard) at the far right,
			' followed leftwards by Menu, the combo and the label.
			TopRightPanel.FlowDirection = FlowDirection.RightToLeft

			TopLeftPanel.MinimumSize = New Size(300, 23)

			MainPanel.BorderStyle = BorderStyle.FixedSingle
			MainPanel.Dock = DockStyle.Top
			MainPanel.Height = 23
			MainPanel.BackColor = Color.Transparent

			' The wrapper must join the grid's parent before the grid moves into it, because a
			' WinForms control has only one parent and adding it to BorderPanel removes it from
			' the old one. Bringing the fill-docked grid to the front makes it take only the space
			' left below the 23-pixel top strip.
			oDGV.Parent.Controls.Add(BorderPanel)
			BorderPanel.Controls.Add(oDGV)
			oDGV.Dock = DockStyle.Fill
			oDGV.BringToFront()
			BorderPanel.BringToFront()

			'Show Dashboard Button
			InboxControlStyler1 = New InboxControlStyler()
			UltraToolTipManager1 = New UltraToolTipManager()

			Dim BtnShowDashboard As New UltraButton
			AddHandler BtnShowDashboard.Click, AddressOf BtnShowDashboard_Click
			' The grid is kept in Tag so that the shared click handler can find it.
			BtnShowDashboard.Tag = oDGV
			BtnShowDashboard.Text = "Dashboard"
			BtnShowDashboard.Appearance = LabelAppearance
			BtnShowDashboard.Size = New Size(100, 17)
			BtnShowDashboard.AutoSize = True

			BtnShowDashboard.ShowFocusRect = False
			BtnShowDashboard.ShowOutline = False

			TopRightPanel.Controls.Add(BtnShowDashboard)

			'Context Menu
			Dim BtnContextMenu As New UltraButton
			AddHandler BtnContextMenu.Click, AddressOf BtnContextMenu_Click
			BtnContextMenu.Tag = oDGV
			BtnContextMenu.Text = "Menu"
			BtnContextMenu.Appearance = LabelAppearance
			BtnContextMenu.Size = New Size(100, 17)
			BtnContextMenu.AutoSize = True

			BtnContextMenu.ShowFocusRect = False
			BtnContextMenu.ShowOutline = False

			TopRightPanel.Controls.Add(BtnContextMenu)

			'Smart Views Combo 
			Dim ComboSmartViews As New UltraComboEditor
			AddHandler ComboSmartViews.ValueChanged, AddressOf ComboSmartViews_ValueChanged
			ComboSmartViews.Tag = oDGV
			ComboSmartViews.Appearance = LabelAppearance
			' With AutoSize off, the 16-pixel height set below is kept.
			ComboSmartViews.AutoSize = False 'to take the height of the LabelAppearance'
			ComboSmartViews.Name = "ComboSmartViews"
			ComboSmartViews.Size = New Size(180, 16)
			TopRightPanel.Controls.Add(ComboSmartViews)

			Dim CurrentSmartviews As List(Of String) = InfraWinHelper.GetSmartViewsListForGrid(oDGV)
			For Each yFilePath As String In CurrentSmartviews
				' Each item's value is the full path and its display text is the file name alone,
				' so a path ending in "Open orders.xml" shows as "Open orders".
				ComboSmartViews.Items.Add(yFilePath, IO.Path.GetFileNameWithoutExtension(yFilePath)) 'dont add the full path
			Next

			'Smart Views Label 
			Dim LabelSmartViews As New Label
			' With three saved views, for example, the label reads "Smart Views (3)".
			LabelSmartViews.Text = "Smart Views" & " (" & CurrentSmartviews.Count & ")"
			LabelSmartViews.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
			LabelSmartViews.Margin = New Padding(5)
			LabelSmartViews.AutoSize = True
			InboxControlStyler1.SetStyleSettings(LabelSmartViews, New InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
			TopRightPanel.Controls.Add(LabelSmartViews)

			' When no label is passed, the left side of the strip stays empty.
			If Not IsNothing(oRowCountLabel) Then
				TopLeftPanel.Controls.Add(oRowCountLabel)
				oRowCountLabel.Margin = New Padding(3)
			End If


			'Tooltip for Smart Views Combo 
			Dim EditorInfo As New UltraToolTipInfo
			EditorInfo.ToolTipText = "Loading Smart Views from this drop-down list keeps the filters that were applied to the Grid at the time of saving it. If you want to load an Smart View without filters, use the Context Menu (right-click on the Grid) "
			UltraToolTipManager1.SetUltraToolTip(ComboSmartViews, EditorInfo)

		Catch ex As Exception
			MsgBox("Error while adding extra functionality to grids " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
		End Try

	End Sub
#End Region

#Region " count Rows "
	<System.Runtime.CompilerServices.Extension()>
	Public Sub TorsatraGetDgvRowCount(oDGV As UltraGrid, LabelToUpdate As Label, Optional LabelWording As String = "Total rows: ", Optional AddGroupsCount As Boolean = False, Optional UpdateUltraGridBandZeroCaption As Boolean = False)
		Try

			Dim _sRows As String = ""

			'Label UltragridRowCount 
			If Not AddGroupsCount Then
				' FilteredInNonGroupByRowCount counts only the data rows that pass the filters and
				' leaves group-by rows out.
				_sRows = LabelWording & " (" & oDGV.Rows.FilteredInNonGroupByRowCount.ToString & ")"
			Else
				Dim groupCount As Integer = 0
				' Only the top-level row collection is scanned, so nested group levels are not
				' added to the count. With 40 rows in 5 groups, the default wording gives "Total
				' rows:  (40) - Groups (5)".
				For Each r As UltraGridRow In oDGV.Rows
					If r.IsGroupByRow Then
						groupCount += 1
					End If
				Next

				_sRows = LabelWording & " (" & oDGV.Rows.FilteredInNonGroupByRowCount.ToString & ") - Groups (" & CType(groupCount, String) & ")"
			End If

			' The label may be Nothing when the caller only wants the band caption updated.
			If Not IsNothing(LabelToUpdate) Then
				LabelToUpdate.Text = _sRows
			End If

			If UpdateUltraGridBandZeroCaption = True Then
				' The header is made visible first, otherwise the caption would not be shown.
				oDGV.DisplayLayout.Bands(0).HeaderVisible = True
				oDGV.DisplayLayout.Bands(0).Header.Caption = _sRows
			End If

		Catch ex As Exception
			MsgBox("Error while updating count of rows." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
		End Try
	End Sub
#End Region

#Region " Private "
	Private Sub BtnShowDashboard_Click(sender As Object, e As EventArgs)
		' The grid comes from the Tag set in TorsatraAddMagicToDgv.
		Dim oDgv As UltraGrid = TryCast(TryCast(sender, UltraButton).Tag, UltraGrid)
		CreateQuickDashboardFromUltragrid_Common(oDgv, Nothing)
	End Sub

	Private Sub BtnContextMenu_Click(sender As Object, e As EventArgs)
		Dim oDgv As UltraGrid = TryCast(TryCast(sender, UltraButton).Tag, UltraGrid)
		' The grid's own context menu opens at a fixed offset of 100, 80 inside the grid, so this
		' needs a ContextMenuStrip to have been assigned to the grid.
		oDgv.ContextMenuStrip.Show(oDgv, New Point(100, 80))

	End Sub

	Private Sub ComboSmartViews_ValueChanged(sender As Object, e As EventArgs)
		Dim oDgv As UltraGrid = TryCast(TryCast(sender, UltraComboEditor).Tag, UltraGrid)
		Dim ComboSmartViews As UltraComboEditor = TryCast(sender, UltraComboEditor)
		' The combo's value is the full file path stored when the items were added, not the short
		' name that is displayed.
		ApplySmartViewToGrid(oDgv, CStr(ComboSmartViews.Value), True)
	End Sub

#End Region
End Module
