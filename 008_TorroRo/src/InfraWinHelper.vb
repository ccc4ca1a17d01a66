Imports System.IO
Imports BMScommon
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.SupportDialogs.FilterUIProvider
Imports Microsoft.Office.Interop
Imports Microsoft.Reporting.WinForms
Imports Reveal.Sdk

''' <summary>
''' The grid helpers that every program calls: formats and summaries, the grid's context menu,
''' layouts per user and grid, smart views, calculated fields, Excel export, reports and dashboards.
''' </summary>
Public Module InfraWinHelper

	''' <summary>
	''' Set by the programs at start; exports are tracked through it.
	''' </summary>
	Public oChiv As Chiv
	''' <summary>
	''' The grid that a program's Print tool previews.
	''' </summary>
	Public oDGV_For_Printing_Common As UltraGrid

#Region " formats and summaries "
	''' <summary>
	''' Gives the grid its tag object, formats its columns and summaries (again each time data is
	''' bound), calls UpdateRowCountLabelMethod when the filters change and, with
	''' AddExcelBehaviour, adds the Excel-like filters, summaries and context menu.
	''' </summary>
	Public Sub Format_DGV_and_Summaries_Common(oDGV As UltraGrid, AddExcelBehaviour As Boolean, Optional UpdateRowCountLabelMethod As Action = Nothing)
		Try
			' An existing tag object is kept, so a name set by the caller survives formatting again.
			If Not TypeOf oDGV.Tag Is TorsatraUltraGridTagObject Then oDGV.Tag = New TorsatraUltraGridTagObject
			If Not IsNothing(UpdateRowCountLabelMethod) Then TryCast(oDGV.Tag, TorsatraUltraGridTagObject).UpdateRowCountLabelMethodAction = UpdateRowCountLabelMethod

			FormatColumnsAndSummaries(oDGV)
			RemoveHandler oDGV.InitializeLayout, AddressOf DGV_InitializeLayout
			AddHandler oDGV.InitializeLayout, AddressOf DGV_InitializeLayout
			RemoveHandler oDGV.AfterRowFilterChanged, AddressOf DGV_AfterRowFilterChanged
			AddHandler oDGV.AfterRowFilterChanged, AddressOf DGV_AfterRowFilterChanged

			If AddExcelBehaviour Then
				With oDGV.DisplayLayout.Override
					.AllowRowFiltering = DefaultableBoolean.True
					.FilterUIProvider = New UltraGridFilterUIProvider
					.AllowRowSummaries = AllowRowSummaries.BasedOnDataType
					.HeaderClickAction = HeaderClickAction.SortMulti
				End With
				If IsNothing(oDGV.ContextMenuStrip) Then oDGV.ContextMenuStrip = GridContextMenu(oDGV)
			End If
		Catch ex As Exception
			MsgBox("Error while formatting grid " & oDGV.Name & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	''' <summary>
	''' Adds the grid's saved calculated fields, gives unformatted decimal and date columns a format,
	''' right-aligns numbers, and shows each summary in its column's format.
	''' </summary>
	Private Sub FormatColumnsAndSummaries(oDGV As UltraGrid)
		If oDGV.DisplayLayout.Bands.Count > 0 AndAlso File.Exists(CompletePathToCalculatedFieldsFileCommon(oDGV)) Then AddCalculatedFieldsToControlCommon(oDGV, New DsFormulas)
		For Each oBand As UltraGridBand In oDGV.DisplayLayout.Bands
			For Each oCol As UltraGridColumn In oBand.Columns
				Select Case Type.GetTypeCode(oCol.DataType)
					Case TypeCode.Decimal, TypeCode.Double, TypeCode.Single
						If String.IsNullOrEmpty(oCol.Format) Then oCol.Format = "#,##0.00"
						oCol.CellAppearance.TextHAlign = HAlign.Right
					Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64
						oCol.CellAppearance.TextHAlign = HAlign.Right
					Case TypeCode.DateTime
						If String.IsNullOrEmpty(oCol.Format) Then oCol.Format = "d"
				End Select
			Next
			For Each oSummary As SummarySettings In oBand.Summaries
				If String.IsNullOrEmpty(oSummary.DisplayFormat) AndAlso oSummary.SummaryType <> SummaryType.Count AndAlso Not String.IsNullOrEmpty(oSummary.SourceColumn?.Format) Then oSummary.DisplayFormat = "{0:" & oSummary.SourceColumn.Format & "}"
				oSummary.Appearance.TextHAlign = HAlign.Right
				oSummary.Appearance.FontData.Bold = DefaultableBoolean.True
			Next
		Next
	End Sub

	Private Sub DGV_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs)
		FormatColumnsAndSummaries(DirectCast(sender, UltraGrid))
	End Sub

	Private Sub DGV_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs)
		Dim oAction As Action = TryCast(TryCast(DirectCast(sender, UltraGrid).Tag, TorsatraUltraGridTagObject)?.UpdateRowCountLabelMethodAction, Action)
		oAction?.Invoke()
	End Sub

	''' <summary>
	''' The menu that the programs' "Menu" buttons show, with the grid jobs of this module.
	''' </summary>
	Private Function GridContextMenu(oDGV As UltraGrid) As ContextMenuStrip
		Dim oMenu As New ContextMenuStrip
		AddMenuItem(oMenu, "Export to Excel", My.Resources.excel_icon1, Sub() ExcelExporterCommon(oDGV))
		AddMenuItem(oMenu, "Export to Excel and e-mail", My.Resources.axExcelToEmail, Sub() ExcelExporterCommon(oDGV, "", True))
		AddMenuItem(oMenu, "Auto size columns", My.Resources.AutoSizeColumns, Sub() AutoSize_DGV_Common(oDGV, False))
		AddMenuItem(oMenu, "Remove filters", My.Resources.FilterRemove, Sub() oDGV.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters())
		AddMenuItem(oMenu, "Expand all", My.Resources.ExpandAll, Sub() oDGV.Rows.ExpandAll(True))
		AddMenuItem(oMenu, "Collapse all", My.Resources.CollapseAll, Sub() oDGV.Rows.CollapseAll(True))
		AddMenuItem(oMenu, "Save Smart View", My.Resources.Save, Sub() Call New FSmartViewsCommon With {.oLOAD_or_SAVE = "Save", .oDGV = oDGV}.ShowDialog())
		AddMenuItem(oMenu, "Load Smart View (without filters)", My.Resources.LoadView, Sub() Call New FSmartViewsCommon With {.oLOAD_or_SAVE = "Load", .oDGV = oDGV}.ShowDialog())
		AddMenuItem(oMenu, "Calculated fields", My.Resources.CalculatedField, Sub() Call New FFormulaBuilder With {.ControlToApplyFormulas = oDGV, .CalculatedFieldsFolderPath = TorsatraSharedData.GridCalculatedFieldsFolder}.ShowDialog())
		AddMenuItem(oMenu, "Logic Extender", My.Resources.Magic_wand, Sub()
																			  TryCast(oDGV.Tag, TorsatraUltraGridTagObject).ExtendedQueriesForThisGrid.LoadFromSqlite(oDGV.Name)
																			  Call New LogicExtender.FLogicExtenderForGridsCommon With {.oDGV = oDGV}.ShowDialog()
																		  End Sub)
		AddMenuItem(oMenu, "Report", My.Resources.Pdf, Sub() CreateSsrsReportFromUltraGrid(oDGV))
		AddMenuItem(oMenu, "Dashboard", My.Resources.eb_dashboard3, Sub() CreateQuickDashboardFromUltragrid_Common(oDGV, Nothing))
		Return oMenu
	End Function

	Private Sub AddMenuItem(oMenu As ContextMenuStrip, sText As String, oImage As Image, oJob As Action)
		oMenu.Items.Add(sText, oImage, Sub()
										   Try
											   oJob()
										   Catch ex As Exception
											   MsgBox("Error in " & sText & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
										   End Try
									   End Sub)
	End Sub

	''' <summary>
	''' Sizes the columns to their contents.
	''' </summary>
	Public Sub AutoSize_DGV_Common(oDGV As UltraGrid, SizeHiddenColumns As Boolean)
		Try
			For Each oCol As UltraGridColumn In oDGV.DisplayLayout.Bands(0).Columns
				If SizeHiddenColumns OrElse Not oCol.Hidden Then oCol.PerformAutoResize()
			Next
		Catch ex As Exception
			MsgBox("Error while resizing columns" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	''' <summary>
	''' Captions the columns with the ERP's friendly names.
	''' </summary>
	Public Sub AddFriendlyColumnNames(oDGV As UltraGrid)
		For Each oCol As UltraGridColumn In oDGV.DisplayLayout.Bands(0).Columns
			oCol.Header.Caption = ColumnsFriendlyNamesDictionary.FriendlyName(oCol.Key)
		Next
	End Sub
#End Region

#Region " count rows "
	Public Sub GetDgvRowCount_Common(LabelToUpdate As Label, LabelWording As String, oDGV As UltraGrid, AddGroupsCount As Boolean, UpdateUltraGridBandZeroCaption As Boolean, Optional AddSelectedRowsCount As Boolean = False)
		TorsatraGetDgvRowCount(oDGV, LabelToUpdate, LabelWording, AddGroupsCount, UpdateUltraGridBandZeroCaption)
		If AddSelectedRowsCount Then LabelToUpdate.Text &= " - Selected (" & oDGV.Selected.Rows.Count & ")"
	End Sub

	''' <summary>
	''' As GetDgvRowCount_Common, for a caption that is no label (a tab's text).
	''' </summary>
	Public Sub GetDgvRowCount_Common2(ByRef TextToUpdate As String, LabelWording As String, oDGV As UltraGrid, AddGroupsCount As Boolean, UpdateUltraGridBandZeroCaption As Boolean, Optional AddSelectedRowsCount As Boolean = False)
		Dim oLabel As New Label
		GetDgvRowCount_Common(oLabel, LabelWording, oDGV, AddGroupsCount, UpdateUltraGridBandZeroCaption, AddSelectedRowsCount)
		TextToUpdate = oLabel.Text
	End Sub
#End Region

#Region " layouts and smart views "
	''' <summary>
	''' The current user's layout file of the grid: GridLayoutsFolder\user\form.grid.xml.
	''' </summary>
	Private Function GridLayoutFile(oDGV As UltraGrid) As String
		Return Path.Combine(TorsatraSharedData.GridLayoutsFolder, "" & TorsatraSharedData.CurrentUser, GridFileName(oDGV, ".xml"))
	End Function

	Private Function GridFileName(oControl As Control, sExtension As String) As String
		Return oControl.FindForm()?.Name & "." & oControl.Name & sExtension
	End Function

	Public Sub SaveGridLayoutCommon(oDGV As UltraGrid)
		Try
			Directory.CreateDirectory(Path.GetDirectoryName(GridLayoutFile(oDGV)))
			oDGV.DisplayLayout.SaveAsXml(GridLayoutFile(oDGV), PropertyCategories.All)
		Catch ex As Exception
			MsgBox("Error while saving grid layout" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	Public Sub LoadGridLayoutCommon(oDGV As UltraGrid)
		Try
			If File.Exists(GridLayoutFile(oDGV)) Then oDGV.DisplayLayout.LoadFromXml(GridLayoutFile(oDGV), PropertyCategories.All)
		Catch ex As Exception
			MsgBox("Error while loading grid layout" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	Public Sub DeleteGridLayoutForSpecificGrid(oDGV As UltraGrid)
		Try
			File.Delete(GridLayoutFile(oDGV))
		Catch ex As Exception
			MsgBox("Error while deleting grid layout" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	''' <summary>
	''' Called by the programs when their grid layout version changes.
	''' </summary>
	Public Sub DeleteAllGridLayoutFilesForAllUsers()
		Try
			If Not Directory.Exists(TorsatraSharedData.GridLayoutsFolder) Then Exit Sub
			For Each sFile As String In Directory.GetFiles(TorsatraSharedData.GridLayoutsFolder, "*.xml", SearchOption.AllDirectories)
				File.Delete(sFile)
			Next
		Catch ex As Exception
			MsgBox("Error while deleting grid layouts" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	''' <summary>
	''' The smart views (.lyt layouts) saved for the grid, in GridSmartViewsFolder\grid name.
	''' </summary>
	Public Function GetSmartViewsListForGrid(oDGV As UltraGrid) As List(Of String)
		Dim sFolder As String = Path.Combine(TorsatraSharedData.GridSmartViewsFolder, oDGV.Name)
		Return If(Directory.Exists(sFolder), Directory.GetFiles(sFolder, "*.lyt").OrderBy(Function(x) x).ToList(), New List(Of String))
	End Function

	Public Sub ApplySmartViewToGrid(oDGV As UltraGrid, CompletePathToSmartView As String, WithFilters As Boolean)
		Try
			If Not File.Exists(CompletePathToSmartView) Then Exit Sub
			oDGV.DisplayLayout.LoadFromXml(CompletePathToSmartView, If(WithFilters, PropertyCategories.All, PropertyCategories.All And Not PropertyCategories.ColumnFilters))
		Catch ex As Exception
			MsgBox("Error while loading Smart View" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub
#End Region

#Region " calculated fields "
	Public Function CompletePathToCalculatedFieldsFileCommon(oControl As Control) As String
		Return Path.Combine(TorsatraSharedData.GridCalculatedFieldsFolder, GridFileName(oControl, ".xml"))
	End Function

	''' <summary>
	''' Reads the control's calculated fields into oDsFormulas and, on a grid, adds each as a
	''' formula column with its type, decimals, description and position.
	''' </summary>
	Public Sub AddCalculatedFieldsToControlCommon(oControl As Control, oDsFormulas As DsFormulas)
		Try
			oDsFormulas.Formulas.Clear()
			If File.Exists(CompletePathToCalculatedFieldsFileCommon(oControl)) Then oDsFormulas.Formulas.ReadXml(CompletePathToCalculatedFieldsFileCommon(oControl))
			Dim oDGV As UltraGrid = TryCast(oControl, UltraGrid)
			If IsNothing(oDGV) Then Exit Sub

			For Each oFormula As DsFormulas.FormulasRow In oDsFormulas.Formulas
				If Not oDGV.DisplayLayout.Bands(0).Columns.Exists(oFormula.FormulaName) Then oDGV.DisplayLayout.Bands(0).Columns.Add(oFormula.FormulaName)
				With oDGV.DisplayLayout.Bands(0).Columns(oFormula.FormulaName)
					Dim sDecimals As String = If(oFormula.IsDecimalPlacesNull, "2", oFormula.DecimalPlaces)
					Select Case If(oFormula.IsDataTypeNull, "", oFormula.DataType)
						Case "Percent" : .DataType = GetType(Double) : .Format = "P" & sDecimals
						Case "Decimal" : .DataType = GetType(Decimal) : .Format = "N" & sDecimals
						Case "Integer" : .DataType = GetType(Integer) : .Format = "N0"
						Case "Date" : .DataType = GetType(Date) : .Format = "d"
						Case "Bit" : .DataType = GetType(Boolean)
					End Select
					If Not oFormula.IsDescriptionNull Then .Header.ToolTipText = oFormula.Description
					.Header.VisiblePosition = oFormula.PositionInGrid
					.Formula = If(oFormula.IsFormulaExpressionNull, "", oFormula.FormulaExpression)
				End With
			Next
		Catch ex As Exception
			MsgBox("Error while adding calculated fields" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub
#End Region

#Region " Excel, reports and dashboards "
	''' <summary>
	''' Exports the grid as shown (visible columns with their captions, filtered rows) to an .xlsx
	''' file: to oFileName when it is a full path, else where the user saves it (oFileName, or the
	''' grid's caption, is the proposed name). Then the file is attached to a new e-mail, opened, or
	''' offered to open.
	''' </summary>
	Public Sub ExcelExporterCommon(oDGV As UltraGrid, Optional oFileName As String = "", Optional oSendByEmail As Boolean = False, Optional oOpenFileAfterExport As Boolean = False)
		Try
			Dim sFile As String = oFileName
			If Not Path.IsPathRooted(sFile) Then
				Using oSaveDia As New SaveFileDialog With {.Filter = "Excel Files|*.xlsx", .AddExtension = True, .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)}
					oSaveDia.FileName = If(String.IsNullOrEmpty(oFileName), GridCaption(oDGV), oFileName).Replace(":", " ").Replace("/", "_").Replace(".", "_")
					If oSaveDia.ShowDialog() <> DialogResult.OK Then Exit Sub
					sFile = oSaveDia.FileName
				End Using
			End If

			Using oExporter As New UltraGridExcelExporter
				oExporter.Export(oDGV, sFile)
			End Using
			oChiv?.TE("Export to Excel")

			If oSendByEmail Then
				Dim oMail As Outlook.MailItem = CType(New Outlook.Application().CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
				oMail.Subject = GridCaption(oDGV)
				oMail.Attachments.Add(sFile)
				oMail.Display()
			ElseIf oOpenFileAfterExport OrElse MsgBox("Export finished." & vbCrLf & "Do you want to open the file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TORSATRA365") = MsgBoxResult.Yes Then
				Process.Start(sFile)
			End If
		Catch ex As Exception
			MsgBox("Error while exporting to Excel" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	''' <summary>
	''' The name that describes the grid in files, reports and dashboards.
	''' </summary>
	Private Function GridCaption(oDGV As UltraGrid) As String
		Dim sName As String = TryCast(oDGV.Tag, TorsatraUltraGridTagObject)?.GridFriendlyAndDescriptiveName
		Return If(Not String.IsNullOrEmpty(sName), sName, If(Not String.IsNullOrEmpty(oDGV.Text), oDGV.Text, oDGV.Name))
	End Function

	''' <summary>
	''' The rows behind the grid as a table: the bound table itself, or one built from the bound list.
	''' </summary>
	Public Function GetDatatableFromUltraGridDataSourceCommon(oDGV As UltraGrid) As DataTable
		If IsNothing(oDGV.DataSource) Then Return Nothing
		Dim oSource As New BindingSource(oDGV.DataSource, oDGV.DataMember)
		If TypeOf oSource.List Is DataView Then Return DirectCast(oSource.List, DataView).Table

		Dim oTable As New DataTable(oDGV.Name)
		Dim oProperties As ComponentModel.PropertyDescriptorCollection = oSource.GetItemProperties(Nothing)
		For Each oProperty As ComponentModel.PropertyDescriptor In oProperties
			oTable.Columns.Add(oProperty.Name, If(Nullable.GetUnderlyingType(oProperty.PropertyType), oProperty.PropertyType))
		Next
		For Each oItem As Object In oSource.List
			oTable.Rows.Add(oProperties.Cast(Of ComponentModel.PropertyDescriptor).Select(Function(p) If(p.GetValue(oItem), DBNull.Value)).ToArray())
		Next
		Return oTable
	End Function

	''' <summary>
	''' Opens the grid's report (GridSsrsForGridsFolder\grid name.rdl) with the grid's rows as the
	''' data of each of its data sets.
	''' </summary>
	Public Sub CreateSsrsReportFromUltraGrid(oDGV As UltraGrid)
		Try
			Dim sReport As String = Path.Combine(TorsatraSharedData.GridSsrsForGridsFolder, oDGV.Name & ".rdl")
			If Not File.Exists(sReport) Then
				MsgBox("There is no report for this grid:" & vbCrLf & sReport, MsgBoxStyle.Information, "TORSATRA365")
				Exit Sub
			End If
			Dim oForm As New FSsrsReportViewerForGrids With {.GridText = GridCaption(oDGV), .CompletePathToReport = sReport}
			oForm.ReportViewer1.LocalReport.ReportPath = sReport
			For Each sDataSet As String In oForm.ReportViewer1.LocalReport.GetDataSourceNames()
				oForm.ReportViewer1.LocalReport.DataSources.Add(New ReportDataSource With {.Name = sDataSet, .Value = GetDatatableFromUltraGridDataSourceCommon(oDGV)})
			Next
			oForm.Show()
		Catch ex As Exception
			MsgBox("Error while creating report from grid" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub

	''' <summary>
	''' Shows a dashboard of the grid's rows (the given one, or one built from the grid) in
	''' QuaveTra's viewer for grids; QuaveTra references this library, so the viewer is found by name.
	''' </summary>
	Public Sub CreateQuickDashboardFromUltragrid_Common(oDGV As UltraGrid, oDashboard As RVDashboard)
		Try
			Dim oViewer As Object = Activator.CreateInstance(Type.GetType("QuaveTra.UI.UcRevealViewerFromGrid, QuaveTra", True))
			oViewer.Dock = DockStyle.Fill
			oViewer.Grid = oDGV
			oViewer.DashboardFromAppResource = oDashboard
			Dim oForm As New Form With {.Text = GridCaption(oDGV), .WindowState = FormWindowState.Maximized}
			oForm.Controls.Add(CType(oViewer, Control))
			oForm.Show()
			oViewer.RebuildDashboardFromGrid()
		Catch ex As Exception
			MsgBox("Error while creating dashboard from grid" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
		End Try
	End Sub
#End Region

End Module
