' Lists saved financial report definitions in a grid and acts on the chosen one according to the
' mode the caller sets in oFReportsListCalledFrom before the form loads. In builder mode a row
' button loads a report into the attached report builder's tree; in FinBoard mode a title click
' runs the report on the attached FinBoard; in templates mode rows come from a separate templates
' file and can be cloned into the builder. The Load handler binds the data and shapes the grid,
' InitializeRow styles each row, and the buttons duplicate, delete or export. The quick filter and
' the PropertyChanged handler keep the row-count label in step.
Imports BravoBex.FinBoard
Imports TorroRo

Public Class FReportsList
    ''' <summary>
    ''' Builder form that receives loaded or duplicated reports; the caller must set it before the
    ''' builder or template modes are used.
    ''' </summary>
    Public AuxFReportBuilder As FReportBuilder
    ''' <summary>
    ''' FinBoard form that runs the report picked by a title click; only read in FinBoard mode.
    ''' </summary>
    Public AuxFFinBoard As FFinBoard
    ''' <summary>
    ''' Mode chosen by the caller; Load, ClickCell, InitializeRow and DUPLICATE_REPORT all branch on
    ''' it.
    ''' </summary>
    Public oFReportsListCalledFrom As FReportsListCalledFrom
    ''' <summary>
    ''' Only filled in templates mode, where DUPLICATE_REPORT reads from it instead of the main
    ''' report list.
    ''' </summary>
    Private ReportTemplatesCollection As TorsatraFinancialReportsCollection


    Private Sub FReportsList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Dim oFinBoardHelper As New FinBoardHelper
            ' Runs before any binding so that the report list and the permissions file read below
            ' are prepared first.
            oFinBoardHelper.VERIFY_DEFAULT_REPORTS_AND_PERMISSIONS()

            Select Case oFReportsListCalledFrom

                Case FReportsListCalledFrom.ReportBuilder
                    DGV_REPORTS.DataSource = oTorsatraFinancialReportList.ReportDefinitions


                Case FReportsListCalledFrom.FinBoard
                    Dim mc As String
                    ' SYSADM and users with Report Builder access get the pattern "*", which Like
                    ' matches against every USER_ID; any other user is matched against their own
                    ' name, compared in upper case.
                    If USUARIO.ToUpper = "SYSADM" Or HAS_PERMISSION_TO_ACCESS_MODULE("Report Builder", USUARIO) Then mc = "*" Else mc = USUARIO
                    Dim ods As New DsPermissions
                    ods.REPORTS_PERMISSION_CTROL.Clear()
                    ' The dataset is cleared before ReadXml so each load shows only the permission
                    ' rows currently in the file.
                    ods.REPORTS_PERMISSION_CTROL.ReadXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)

                    ' The join yields one row per matching report and permission pair, so a report
                    ' granted to several users appears several times when the pattern is "*".
                    Dim scodes = From R In oTorsatraFinancialReportList.ReportDefinitions
                                 Join P In ods.REPORTS_PERMISSION_CTROL
                                 On R.ReportId Equals P.REPORT_ID
                                 Where P.USER_ID.ToUpper Like mc.ToUpper
                                 Select R

                    ' Grouping on the shown fields collapses those repeats; for example a report
                    ' granted to three users becomes one row with SomeCount 3, and that count
                    ' column is hidden below.
                    Dim grouped = From S In scodes
                              Group S By S.ReportId, S.Title, S.IsStandardReport, S.ReportTypeStr Into SomeCount = Count()


                    DGV_REPORTS.DataSource = grouped.ToList
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("SomeCount").Hidden = True
                    ' Title clicks run reports in this mode, so the edit button is hidden and the
                    ' title is drawn like a link.
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("btn_LoadSelectedReport").Hidden = True

                    ''''' Apply special formatting to title 
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("Title").CellAppearance.Cursor = Cursors.Hand
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("Title").CellAppearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
                    ' Deleting and duplicating are builder tasks and are hidden from FinBoard
                    ' users.
                    Btn_DELETE_SELECTED_REPORT.Visible = False
                    Btn_DUPLICATE_SELECTED_REPORT.Visible = False

                Case FReportsListCalledFrom.ReportBuilderTemplatesOnly
                    ReportTemplatesCollection = New TorsatraFinancialReportsCollection
                    ' Templates come from their own file, so the main report list is not touched
                    ' in this mode.
                    ReportTemplatesCollection.LoadReports(oREPORTS_TEMPLATES_FILE_WITH_PATH)

                    DGV_REPORTS.DataSource = ReportTemplatesCollection.ReportDefinitions
                    ' Hides columns that do not matter when choosing a template; the duplicate
                    ' button is relabelled because cloning is this mode's only action.
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("VerticalAnalysisBaseAccId").Hidden = True
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("VerticalAnalysisBaseAccDesc").Hidden = True
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("LastModified").Hidden = True
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("LastModifiedBy").Hidden = True
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("TotalNumberOfLines").Hidden = True
                    DGV_REPORTS.DisplayLayout.Bands(0).Columns("btn_LoadSelectedReport").Hidden = True
                    Btn_DELETE_SELECTED_REPORT.Visible = False
                    Btn_DUPLICATE_SELECTED_REPORT.Text = "Clone selected Template"
                    Me.Text = "Report Templates"

            End Select

            ' Add(key, True) sorts descending, so standard reports come first and each group is
            ' then ordered by title ascending.
            DGV_REPORTS.DisplayLayout.Bands(0).SortedColumns.Clear()
            DGV_REPORTS.DisplayLayout.Bands(0).SortedColumns.Add("IsStandardReport", True)
            DGV_REPORTS.DisplayLayout.Bands(0).SortedColumns.Add("Title", False)

            ' IsStandardReport and ReportId exist in all three data sources, including the grouped
            ' rows of FinBoard mode, so they can be hidden without checking.
            DGV_REPORTS.DisplayLayout.Bands(0).Columns("IsStandardReport").Hidden = True
            DGV_REPORTS.DisplayLayout.Bands(0).Columns("ReportId").Hidden = True

            ' Folder is not among the grouped fields used in FinBoard mode, so its existence is
            ' checked before hiding it.
            If DGV_REPORTS.DisplayLayout.Bands(0).Columns.Exists("Folder") Then
                DGV_REPORTS.DisplayLayout.Bands(0).Columns("Folder").Hidden = True
            End If

            ' Sets the row-count label once after binding; later filter changes refresh it through
            ' DGV_REPORTS_PropertyChanged.
            InfraWinHelper.GetDgvRowCount_Common(LBL_REPORT_ROWS, "Available Reports", DGV_REPORTS, False, False)

            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_REPORTS, True)


        Catch ex As Exception
            MsgBox("Error while loading report list" & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try


    End Sub


    Private Sub DGV_REPORTS_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles DGV_REPORTS.InitializeRow
        Try
            ' Runs for each bound row; the id is matched against the main report list in every
            ' mode, so a template whose id is absent there only gets the TB, IS and BS styling
            ' below.
            Dim ReportId = e.Row.Cells("ReportId").Value

            Dim OTorsatraFinancialReport = Module1.oTorsatraFinancialReportList.ReportDefinitions.FirstOrDefault(Function(p) p.ReportId = ReportId)


            ' The three built-in reports get a green ball and a bold title whether or not a
            ' definition is found.
            If ReportId = "TB" _
            OrElse ReportId = "IS" _
            OrElse ReportId = "BS" Then
                e.Row.Cells("Title").Appearance.Image = My.Resources.BallGreen
                e.Row.Cells("Title").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            End If

            If IsNothing(OTorsatraFinancialReport) Then Exit Sub

            ' A row takes the colours and boldness of the report's first line when that line has
            ' extra info; in FinBoard mode a report without it is drawn in blue instead.
            If OTorsatraFinancialReport.Lines.Count > 0 Then
                If Not IsNothing(OTorsatraFinancialReport.Lines(0).LineExtraInfo) Then
                    e.Row.Appearance.BackColor = OTorsatraFinancialReport.Lines(0).LineExtraInfo.BackGroundColor
                    e.Row.Appearance.ForeColor = OTorsatraFinancialReport.Lines(0).LineExtraInfo.FontColor
                    If OTorsatraFinancialReport.Lines(0).LineExtraInfo.IsFontBold Then
                        e.Row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    Else
                        e.Row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                    End If
                ElseIf oFReportsListCalledFrom = FReportsListCalledFrom.FinBoard Then
                    e.Row.Appearance.ForeColor = Color.Blue
                End If
            End If


        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_REPORTS_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DGV_REPORTS.ClickCellButton
        Try

            ' Only the load button reacts here; other cell buttons fall through without effect.
            If e.Cell.Column.Key = "btn_LoadSelectedReport" Then
                Dim oReportId As String = e.Cell.Row.Cells("ReportId").Value 'TB IS BS 
                ' TB and BS are refused outright; IS is refused with a hint to duplicate it, which
                ' DUPLICATE_REPORT supports.
                Select Case oReportId
                    Case "TB", "BS"
                        MsgBox("The report you selected is standard and cannot be modified.", vbInformation, "TORSATRA365")
                        Exit Sub
                    Case "IS"
                        MsgBox("The report you selected is standard and cannot be modified." & vbCrLf & "Please try duplicating it and then modify the copy.", vbInformation, "TORSATRA365")
                        Exit Sub
                End Select

                ' The list closes first, and the builder fields kept on this instance are still
                ' used afterwards to load the chosen report.
                Me.Close()
                Dim oTorsatraFinancialReport As TorsatraFinancialReport = oTorsatraFinancialReportList.ReportDefinitions.FirstOrDefault(Function(p) p.ReportId = oReportId)

                AuxFReportBuilder.TB_BASE_ACC.Text = oTorsatraFinancialReport.VerticalAnalysisBaseAccDesc
                AuxFReportBuilder.TREE_CUSTOM.Nodes.Clear()
                AuxFReportBuilder.TREE_CUSTOM.oTorsatraFinancialReport = oTorsatraFinancialReport
                ' The tree is rebuilt from the definition stored on TREE_CUSTOM, and the first
                ' node's oTYPE cell then gives the tree type label.
                AuxFReportBuilder.oFinBoardHelper.BuildCustomTreeFromCustomObject2018(AuxFReportBuilder.TREE_CUSTOM, Nothing)
                AuxFReportBuilder.LBL_CUSTOM_TREE_TYPE.Text = AuxFReportBuilder.TREE_CUSTOM.Nodes(0).Cells("oTYPE").Value

            End If

        Catch ex As Exception
            MsgBox("Error while loading report for editing." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_REPORTS_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles DGV_REPORTS.ClickCell
        Try

            ' Template mode, ReportBuilder mode and None ignore title clicks; only running a report reacts here.
            If oFReportsListCalledFrom = FReportsListCalledFrom.None Then Exit Sub

            ' Together with the None check above, this leaves FinBoard mode as the only mode in
            ' which a title click runs a report.
            If oFReportsListCalledFrom = FReportsListCalledFrom.ReportBuilderTemplatesOnly OrElse oFReportsListCalledFrom = FReportsListCalledFrom.ReportBuilder Then
                Exit Sub
            End If

            If e.Cell.Column.Key = "Title" Then
                Dim ReportId As String = e.Cell.Row.Cells("ReportId").Value
                Dim oTorsatraFinancialReport = oTorsatraFinancialReportList.ReportDefinitions.FirstOrDefault(Function(p) p.ReportId = ReportId)

                ' In the light edition only standard reports may run; the list is hidden and
                ' closed before the message appears.
                If FINBOARD_LIGHT_ONLY = True AndAlso oTorsatraFinancialReport.IsStandardReport = False Then
                    Me.Opacity = 0
                    Me.Close()
                    MsgBox("The FinBoard Light version only allows running built-in reports." & vbCrLf & "Please upgrade to the full version to run other reports.", vbInformation, "TORSATRA365")
                    Exit Sub
                End If

                Dim NewTree As New MyTree
                NewTree.oTorsatraFinancialReport = oTorsatraFinancialReport
                ' The new tree carries the site selection currently set on the FinBoard, so the
                ' report is run for the same sites.
                NewTree.SelectedSitesStringForInClauseSql = AuxFFinBoard.SelectedSitesStringForInClauseSqlFinBoard

                ' Opacity is dropped before closing so the list vanishes at once while the
                ' FinBoard comes forward and builds the report.
                Me.Opacity = 0
                Me.Close()

                AuxFFinBoard.BringToFront()
                AuxFFinBoard.Step_01_CreateNewOrRefreshExistingReport(NewTree)

            End If


        Catch ex As Exception
            MsgBox("Error while loading report" & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub


    Private Sub TbQuickFilter_TextChanged(sender As Object, e As EventArgs) Handles TbQuickFilter.TextChanged

        Try
            ' An empty or blank box clears every column filter, including ones set by hand on
            ' other columns; otherwise the Title conditions are replaced by a single Contains
            ' match on the typed text.
            If String.IsNullOrWhiteSpace(TbQuickFilter.Text) Then
                DGV_REPORTS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            Else
                DGV_REPORTS.DisplayLayout.Bands(0).ColumnFilters("Title").FilterConditions.Clear()
                DGV_REPORTS.DisplayLayout.Bands(0).ColumnFilters("Title").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Contains, TbQuickFilter.Text)
            End If

        Catch ex As Exception
            MsgBox("Error while filtering report list " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try


    End Sub

    Private Sub DGV_REPORTS_PropertyChanged(ByVal sender As Object, ByVal e As Infragistics.Win.PropertyChangedEventArgs) Handles DGV_REPORTS.PropertyChanged
        ' Reacts only to column-filter changes, so the row-count label follows both the quick
        ' filter and the grid's own filter row.
        If e.ChangeInfo.ToString.Contains("UltraGridBand.ColumnFilters") Then
            InfraWinHelper.GetDgvRowCount_Common(LBL_REPORT_ROWS, "Available Reports ", DGV_REPORTS, False, False)
        End If
    End Sub


    ''' <summary>
    ''' Builds a copy in the builder tree without saving it; the user has to press Save in the
    ''' builder to keep it.
    ''' </summary>
    Private Sub DUPLICATE_REPORT()
        Try

            If IsNothing(DGV_REPORTS.ActiveRow) Then
                MsgBox("Please select a report and try again.", vbInformation, "TORSATRA365")
                Exit Sub
            End If
            ' Requires an active row, checked just above; the copy is built from the id in that
            ' row.
            Dim SelectedReportId As String = DGV_REPORTS.ActiveRow.Cells("ReportId").Value
            Select Case SelectedReportId
                Case "IS"
                    ' The builder tree is emptied only when a copy is actually built.
                    AuxFReportBuilder.TREE_CUSTOM.Nodes.Clear()
                    ' The income statement copy is rebuilt from the helper's standard structure
                    ' rather than from its stored definition.
                    AuxFReportBuilder.oFinBoardHelper.ADD_PARENTS_TO_TREE_INCOME_STMT(AuxFReportBuilder.TREE_CUSTOM, Nothing)
                    AuxFReportBuilder.LBL_CUSTOM_TREE_TYPE.Text = AuxFReportBuilder.TREE_CUSTOM.Nodes(0).Cells("oTYPE").Value
                    Dim nodito As New Infragistics.Win.UltraWinTree.UltraTreeNode
                    nodito = AuxFReportBuilder.TREE_CUSTOM.Nodes(0)
                    ' The root node takes the next free report id, so the copy gets its own
                    ' identity and its title gets " - Copy" appended.
                    nodito.Key = oTorsatraFinancialReportList.NextReportId
                    nodito.Cells("oTEXT").Value = nodito.Cells("oTEXT").Value & " - Copy"

                    ' Summary accounts become custom groups so the copy can be edited like any
                    ' custom report.
                    AuxFReportBuilder.oFinBoardHelper.ConvertSummaryAccountsToCustomGroupsInStandardReport(AuxFReportBuilder.TREE_CUSTOM)
                    MsgBox("Report successfully copied" & vbCrLf & "Please remember to press Save to preserve the new report.", vbInformation, Nothing)
                    Me.Close()
                Case "BS", "TB"
                    MsgBox("The report you selected is standard And cannot be modified.", vbInformation, "TORSATRA365")

                Case Else
                    ' Templates mode reads the definition from the templates collection, the only
                    ' mode in which that collection is loaded.
                    If oFReportsListCalledFrom = FReportsListCalledFrom.ReportBuilderTemplatesOnly Then
                        Me.Close()
                        Dim oTorsatraFinancialReport As TorsatraFinancialReport = ReportTemplatesCollection.ReportDefinitions.FirstOrDefault(Function(p) p.ReportId = SelectedReportId)

                        AuxFReportBuilder.TREE_CUSTOM.Nodes.Clear()
                        AuxFReportBuilder.TREE_CUSTOM.oTorsatraFinancialReport = oTorsatraFinancialReport

                        AuxFReportBuilder.oFinBoardHelper.BuildCustomTreeFromCustomObject2018(AuxFReportBuilder.TREE_CUSTOM, Nothing)
                        AuxFReportBuilder.LBL_CUSTOM_TREE_TYPE.Text = AuxFReportBuilder.TREE_CUSTOM.Nodes(0).Cells("oTYPE").Value

                        ' After rebuilding, the node keyed by the source id is found and its key
                        ' blanked so the copy no longer carries that id; its title gets " - Copy"
                        ' appended.
                        Dim oNodeToCopy = AuxFReportBuilder.TREE_CUSTOM.GetNodeByKey(SelectedReportId)
                        oNodeToCopy.Key = ""
                        oNodeToCopy.Cells("oTEXT").Value = oNodeToCopy.Cells("oTEXT").Value & " - Copy"
                        MsgBox("Report successfully duplicated." & vbCrLf & "Remember to save it if you want to preserve it.", vbInformation, "TORSATRA365")

                    Else
                        Me.Close()
                        ' Builder mode reads from the main list and also shows the vertical
                        ' analysis base account, which the template branch does not set.
                        Dim oTorsatraFinancialReport As TorsatraFinancialReport = oTorsatraFinancialReportList.ReportDefinitions.FirstOrDefault(Function(p) p.ReportId = SelectedReportId)
                        AuxFReportBuilder.TB_BASE_ACC.Text = oTorsatraFinancialReport.VerticalAnalysisBaseAccDesc
                        AuxFReportBuilder.TREE_CUSTOM.Nodes.Clear()
                        AuxFReportBuilder.TREE_CUSTOM.oTorsatraFinancialReport = oTorsatraFinancialReport

                        AuxFReportBuilder.oFinBoardHelper.BuildCustomTreeFromCustomObject2018(AuxFReportBuilder.TREE_CUSTOM, Nothing)
                        AuxFReportBuilder.LBL_CUSTOM_TREE_TYPE.Text = AuxFReportBuilder.TREE_CUSTOM.Nodes(0).Cells("oTYPE").Value

                        Dim oNodeToCopy = AuxFReportBuilder.TREE_CUSTOM.GetNodeByKey(SelectedReportId)
                        oNodeToCopy.Key = ""
                        oNodeToCopy.Cells("oTEXT").Value = oNodeToCopy.Cells("oTEXT").Value & " - Copy"
                        MsgBox("Report successfully duplicated." & vbCrLf & "Remember to save it if you want to preserve it.", vbInformation, "TORSATRA365")
                    End If
            End Select


        Catch ex As Exception
            MsgBox("Error While duplicating report" & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Btn_DUPLICATE_SELECTED_REPORT_Click(sender As Object, e As EventArgs) Handles Btn_DUPLICATE_SELECTED_REPORT.Click
        DUPLICATE_REPORT()
    End Sub

    Private Sub Btn_DELETE_SELECTED_REPORT_Click(sender As Object, e As EventArgs) Handles Btn_DELETE_SELECTED_REPORT.Click
        Try
            If DGV_REPORTS.ActiveRow Is Nothing Then Exit Sub

            Dim ReportId As String = DGV_REPORTS.ActiveRow.Cells("ReportId").Value
            ' Department holds the report title and is used only in the confirmation and result
            ' messages.
            Dim Department As String = DGV_REPORTS.ActiveRow.Cells("Title").Value
            Select Case ReportId
                ' The three built-in reports can never be deleted.
                Case "TB", "BS", "IS"
                    MsgBox("The report you selected cannot be deleted.", vbInformation, "TORSATRA365")
            Case Else
                    ' No is the default button, so pressing Enter does not delete.
                    If MessageBox.Show("Do you really want to delete the following report? " & vbCrLf & Department, "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' The deletion is written to the report file at once; there is no undo
                        ' step here.
                        oTorsatraFinancialReportList.DeleteReport(ReportId)
                        oTorsatraFinancialReportList.SaveReports(oREPORTS_FILE_WITH_PATH_2018)
                        MsgBox("Report " & Department & " deleted...", vbInformation, "TORSATRA365")
                    End If
            End Select

        Catch ex As Exception
            MsgBox("Error while deleting report" & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Btn_Export_Rpt_List_Click(sender As Object, e As EventArgs) Handles Btn_Export_Rpt_List.Click
        ' Exports the grid as currently shown, with its filtering applied, through the shared
        ' helper.
        InfraWinHelper.ExcelExporterCommon(DGV_REPORTS, "", False)
    End Sub

End Class
