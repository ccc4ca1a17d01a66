' Builds the financial statement reports and the charts of a board form, and prepares the mapping
' data that account consolidation depends on. Consolidation preparation reads a mapping file and
' keeps the first enabled visual mapping and the first enabled Excel mapping in form-level fields
' and ready flags. The statement trees are read node by node in visible order. Vertical analysis
' writes each row's share of a base account into the "C" columns, and the same walk feeds the
' income statement chart table. Printing and chart refresh both start from the tree hosted in the
' active tab. The ratio formula editor gets one named reference per account from the helper's
' account table.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Core.Layers
Imports Infragistics.Win.Printing
Imports System.Drawing.Printing
Imports Infragistics.UltraChart.Shared.Events


Partial Public Class FFinBoard
    Inherits System.Windows.Forms.Form

#Region "PRIVATE VARIABLES"

#End Region

#Region "FINANCIAL STATEMENTS"

#Region "STANDARD PROCEDURES FOR FIN STATEMENTS"
    ''' <summary>
    ''' Resets only the cells whose column type is Decimal to zero. Text and other columns keep
    ''' their values, so a node's label survives while its figures are blanked.
    ''' </summary>
    Private Sub AUX_CLEAR_CELLS(ByVal oNODE As UltraTreeNode)
        For Each oCELL As UltraTreeNodeCell In oNODE.Cells
            If oCELL.Column.DataType = Type.GetType("System.Decimal") Then
                oCELL.Value = 0
            End If
        Next
    End Sub
#End Region

#Region "CONSOLIDATION"
    ''' <summary>
    ''' Fills the consolidation fields in a fixed order: file, then the visual mapping, then the
    ''' Excel mapping. Any early exit unchecks the consolidation box and skips the later steps. For
    ''' example, a visual mapping whose master database differs from the selection stops the method
    ''' before the Excel mapping is looked at.
    ''' </summary>
    Private Sub CONSOLIDATION_PREPARE_TREE_STEP1()
        'NEED TO GET THE FRIENDLY NAME TO SELECT RELATED NODE
        Try
            ' The list is emptied first so that a reload does not append to mappings from an
            ' earlier run.
            oDbMappingDefenitionCollection.MappingDefinitionsList.Clear()

            If My.Computer.FileSystem.FileExists(oCONSOLIDATOR_MAPP_FILE_WITH_PATH) = False Then
                MsgBox("No Account mapping file for consolidation was found." & vbNewLine & "Consolidation will be disabled.", vbInformation, "TORSATRA365")
                Me.CHK_SHOW_CONSOLIDATION.Checked = 0
                Exit Sub
            End If

            ' An empty loaded list is treated the same as a missing file: consolidation is
            ' switched off with a message.
            oDbMappingDefenitionCollection.LoadFromFile()
            If oDbMappingDefenitionCollection.MappingDefinitionsList.Count = 0 Then
                MsgBox("No mappings for consolidation were found." & vbNewLine & "Consolidation will be disabled.", vbInformation, "TORSATRA365")
                Me.CHK_SHOW_CONSOLIDATION.Checked = 0
                Exit Sub
            End If

            'NEED FOR VISUAL DB. FIND VISUAL DEFINITION HERE
            Dim oFoundVisualMappingDefinitions = From x In oDbMappingDefenitionCollection.MappingDefinitionsList Order By x.MappedFriendlyName Where x.MappingType = MappingDefiniton.MappingTypeEnum.Visual

            ' The query is sorted by friendly name, so with several visual mappings the first
            ' alphabetically is used. For example, with "Branch B" and "Alpha" defined, "Alpha" is
            ' picked.
            If oFoundVisualMappingDefinitions.Count > 0 Then

                'HERE I NEED 1 VISUAL DEFINITION WITH RELATED CONSTR. STRING
                oCurrentVisualMappingDefinition = oFoundVisualMappingDefinitions(0)

                ' A disabled first mapping is simply skipped. The method does not go on to the
                ' next visual mapping in the sorted list.
                If oCurrentVisualMappingDefinition.IsDisabled = False Then

                    ' The mapping applies only when its master database equals the database chosen
                    ' in the combo.
                    If oCurrentVisualMappingDefinition.MasterDB <> Me.CMBO_DATABASES.Value Then
                        MsgBox("The selected database does not match with the master database for consolidation. " & vbNewLine & "Consolidation will be disabled.", vbInformation, "TORSATRA365")
                        Me.CHK_SHOW_CONSOLIDATION.Checked = 0
                        Exit Sub
                    End If

                    'MAIN DATABASE
                    'CONSTR. STR
                    oCONEXSTRING_SYSADM_FB_MAPPED_DB = _
                    "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & oCurrentVisualMappingDefinition.MappedDB & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"
                    ' Entity, currency and friendly name are copied into form fields so later
                    ' consolidation steps can use them without this definition object.
                    oMappedEntityId = oCurrentVisualMappingDefinition.MappedEntityId
                    oMappedCurrencyId = oCurrentVisualMappingDefinition.MappedCurrencyId
                    oMappedVisualFriendlyName = oCurrentVisualMappingDefinition.MappedFriendlyName

                    ' The ready flag is set last, after the connection string and ids are in
                    ' place.
                    oReadyForVisualConsolidation = True
                End If
            End If


            'HERE LOOKING FOR EXCEL DB DEFINITION TOO
            Dim oFoundExcelMappingDefinitions = From x In oDbMappingDefenitionCollection.MappingDefinitionsList Order By x.MappedFriendlyName Where x.MappingType = MappingDefiniton.MappingTypeEnum.Excel

            ' The Excel mapping follows the same rules as the visual one: first by friendly name,
            ' skipped when disabled, and rejected when its master database differs.
            If oFoundExcelMappingDefinitions.Count > 0 Then

                'HERE I NEED 1 EXCEL DEFINITION
                oCurrentExcelMappingDefinition = oFoundExcelMappingDefinitions(0)

                If oCurrentExcelMappingDefinition.IsDisabled = False Then

                    If oCurrentExcelMappingDefinition.MasterDB <> Me.CMBO_DATABASES.Value Then
                        MsgBox("The selected database does not match with the master database for consolidation. " & vbNewLine & "Consolidation will be disabled.", vbInformation, "TORSATRA365")
                        Me.CHK_SHOW_CONSOLIDATION.Checked = 0
                        Exit Sub
                    End If

                    oMappedExcelFriendlyName = oCurrentExcelMappingDefinition.MappedFriendlyName
                    oReadyForExcelConsolidation = True
                End If
            End If

        Catch ex As Exception
            ' Failures while loading or querying are shown in a message. Flags that were already
            ' set before the failure stay set.
            MsgBox("Error while preparing for consolidation step 1 " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
#End Region



    ''' <summary>
    ''' For each month column "1" to "12", every visible node's value is divided by the base
    ''' account's value for that month and stored in "C" plus the month. For example, a base of 200
    ''' and a node value of 50 give 0.25 in that node's C cell. The walk starts at the node after
    ''' the first root node, so that first node gets no percentage. Collapsed children are not
    ''' visible, so they are skipped too.
    ''' </summary>
    Private Sub RUN_VERTICAL_ANALYSIS(ByVal oTREE As MyTree)
        Try
            ' An empty base account id, or one with no node in the tree, leaves the tree
            ' unchanged.
            If oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId = "" Then Exit Sub
            If IsNothing(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId)) Then Exit Sub
            Dim oFOUND_NODE_FOR_VERTICAL_ANALYSIS As New UltraTreeNode
            oFOUND_NODE_FOR_VERTICAL_ANALYSIS = oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId)

            Dim oTREE_NODE As MyTreeNode
            Dim oBASE_ACCOUNT_VALUE As Decimal = Nothing

            ' The node cursor is reset to the start of the tree for each month, because the inner
            ' walk leaves it at the end.
            For i As Integer = 1 To 12
                oTREE_NODE = oTREE.Nodes(0).NextVisibleNode
                oBASE_ACCOUNT_VALUE = Nothing
                ' A month whose base value is Nothing is left untouched.
                If Not IsNothing(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId).Cells(i.ToString).Value) Then
                    oBASE_ACCOUNT_VALUE = CType(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId).Cells(i.ToString).Value, Decimal)
                    ' A zero base skips only that month, avoiding a division by zero. Earlier C
                    ' values in that month column are left as they were.
                    If oBASE_ACCOUNT_VALUE = 0 Then Continue For
                    While IsNothing(oTREE_NODE) = False
                        oTREE_NODE.Cells("C" & i.ToString).Value = oTREE_NODE.Cells(i.ToString).Value / oBASE_ACCOUNT_VALUE
                        If oTREE_NODE.Key = oFOUND_NODE_FOR_VERTICAL_ANALYSIS.Key Then
                            ' The base account's own cell, which always computes to 1, is marked
                            ' with an icon so the reader can see which row the percentages refer
                            ' to.
                            oTREE_NODE.Cells("C" & i.ToString).Appearance.Image = My.Resources.eb_base_account
                        End If
                        oTREE_NODE = oTREE_NODE.NextVisibleNode
                    End While

                End If
            Next

            'YTD
            oTREE_NODE = oTREE.Nodes(0).NextVisibleNode
            ' The year-to-date column follows the same rule as the months. Here a zero base ends
            ' the method, but nothing comes after it anyway.
            oBASE_ACCOUNT_VALUE = Nothing
            If Not IsNothing(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId).Cells("YTD").Value) Then
                oBASE_ACCOUNT_VALUE = CType(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId).Cells("YTD").Value, Decimal)
                If oBASE_ACCOUNT_VALUE = 0 Then Exit Sub
                While IsNothing(oTREE_NODE) = False
                    oTREE_NODE.Cells("C_YTD").Value = oTREE_NODE.Cells("YTD").Value / oBASE_ACCOUNT_VALUE
                    If oTREE_NODE.Key = oFOUND_NODE_FOR_VERTICAL_ANALYSIS.Key Then
                        oTREE_NODE.Cells("C_YTD").Appearance.Image = My.Resources.eb_base_account
                    End If
                    oTREE_NODE = oTREE_NODE.NextVisibleNode
                End While
            End If
        Catch ex As Exception
            MsgBox("Error while running vertical Analysis " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the current-year vertical analysis on the previous-year columns. It reads
    ''' "PrevYear_" plus the month and writes "PrevYear_C" plus the month, with the same skipping
    ''' rules for empty or zero bases.
    ''' </summary>
    Private Sub RUN_VERTICAL_ANALYSIS_PREV_YEAR(ByVal oTREE As MyTree)
        Try
            If oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId = "" Then Exit Sub
            If IsNothing(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId)) Then Exit Sub
            Dim oFOUND_NODE_FOR_VERTICAL_ANALYSIS As New UltraTreeNode
            oFOUND_NODE_FOR_VERTICAL_ANALYSIS = oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId)

            Dim oTREE_NODE As MyTreeNode
            Dim oBASE_ACCOUNT_VALUE As Decimal = Nothing


            For i As Integer = 1 To 12
                oTREE_NODE = oTREE.Nodes(0).NextVisibleNode
                oBASE_ACCOUNT_VALUE = Nothing
                ' The base value is taken from the base account's previous-year cell, not its
                ' current-year one. Each year's percentages are therefore relative to that same
                ' year's base.
                If Not IsNothing(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId).Cells("PrevYear_" & i.ToString).Value) Then
                    oBASE_ACCOUNT_VALUE = CType(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId).Cells("PrevYear_" & i.ToString).Value, Decimal)
                    If oBASE_ACCOUNT_VALUE = 0 Then Continue For
                    While IsNothing(oTREE_NODE) = False
                        oTREE_NODE.Cells("PrevYear_C" & i.ToString).Value = oTREE_NODE.Cells("PrevYear_" & i.ToString).Value / oBASE_ACCOUNT_VALUE
                        If oTREE_NODE.Key = oFOUND_NODE_FOR_VERTICAL_ANALYSIS.Key Then
                            oTREE_NODE.Cells("PrevYear_C" & i.ToString).Appearance.Image = My.Resources.eb_base_account
                        End If
                        oTREE_NODE = oTREE_NODE.NextVisibleNode
                    End While

                End If
            Next

            'YTD
            oTREE_NODE = oTREE.Nodes(0).NextVisibleNode
            oBASE_ACCOUNT_VALUE = Nothing
            ' The previous-year YTD percentage is written to "PrevYear_C_YTD". A zero base ends
            ' the method here.
            If Not IsNothing(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId).Cells("PrevYear_YTD").Value) Then
                oBASE_ACCOUNT_VALUE = CType(oTREE.GetNodeByKey(oTREE.oTorsatraFinancialReport.VerticalAnalysisBaseAccId).Cells("PrevYear_YTD").Value, Decimal)
                If oBASE_ACCOUNT_VALUE = 0 Then Exit Sub
                While IsNothing(oTREE_NODE) = False
                    oTREE_NODE.Cells("PrevYear_C_YTD").Value = oTREE_NODE.Cells("PrevYear_YTD").Value / oBASE_ACCOUNT_VALUE
                    If oTREE_NODE.Key = oFOUND_NODE_FOR_VERTICAL_ANALYSIS.Key Then
                        oTREE_NODE.Cells("PrevYear_C_YTD").Appearance.Image = My.Resources.eb_base_account
                    End If
                    oTREE_NODE = oTREE_NODE.NextVisibleNode
                End While
            End If

        Catch ex As Exception
            MsgBox("Error while running vertical Analysis Previours Year " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

#Region "PRINT"
    ''' <summary>
    ''' Printing is allowed only when the active tab is tagged "CUSTOM_TREE". Tabs without a tag,
    ''' and other tabs, are ignored without a message.
    ''' </summary>
    Private Sub PRINT_TREE_AUX()
        Try
            'FIGURE OUT WICH TREE TO PRINT
            If IsNothing(Me.TAB_CONTROL.ActiveTab) = True Then Exit Sub
            If IsNothing(Me.TAB_CONTROL.ActiveTab.Tag) = True Then Exit Sub
            If Not Me.TAB_CONTROL.ActiveTab.Tag.ToString = "CUSTOM_TREE" Then Exit Sub
            If Me.TAB_CONTROL.ActiveTab.Tag.ToString = "CUSTOM_TREE" Then

                ' The tree is found through a child control named "oUC_Tree1" on the tab page. If
                ' that control is missing or of another type, TryCast yields Nothing, the member
                ' access throws, and the catch shows the error.
                Dim oTREE As MyTree = TryCast(Me.TAB_CONTROL.ActiveTab.TabPage.Controls("oUC_Tree1"), UC_CustomTree).CUSTOM_TREE

                PRINT_TREE(oTREE)
            End If
        Catch ex As Exception
            MsgBox("Error while preparing for printing..." & vbNewLine & ex.Message, vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a modal print preview of the given tree. The Using blocks dispose the preview dialog
    ''' and the print document once the preview is closed.
    ''' </summary>
    Private Sub PRINT_TREE(ByVal oTREE_PRINT As MyTree)
        Try
            Using document As New UltraTreePrintDocument
                document.Tree = oTREE_PRINT
                document.DefaultPageSettings.Landscape = True
                ' Page margins are in hundredths of an inch, so the sides and bottom are a quarter
                ' inch and the top is half an inch.
                document.DefaultPageSettings.Margins.Left = 25
                document.DefaultPageSettings.Margins.Right = 25
                document.DefaultPageSettings.Margins.Top = 50
                document.DefaultPageSettings.Margins.Bottom = 25

                'SET PAGE SIZE
                Dim custPaperSize As New PaperSize("Legal", 850, 1400)
                custPaperSize.PaperName = PaperKind.Legal
                document.DefaultPageSettings.PaperSize = custPaperSize

                Using dialog As New UltraPrintPreviewDialog
                    dialog.AutoSize = True
                    dialog.ThumbnailAreaVisible = False
                    dialog.Width = 850
                    dialog.Document = document
                    dialog.ShowDialog()
                End Using

            End Using

        Catch ex As Exception
            MsgBox("Error while printing Report " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
#End Region

#End Region

#Region "CHARTS"

#Region "BALANCE SHEET"
    ''' <summary>
    ''' Clears the temporary balance sheet chart table before the chart is rebuilt.
    ''' </summary>
    Private Sub REFRESH_CHART_BAL_SHEET()
        Try


            Me.DsAccountBalances.TEMP_FOR_CHART_BAL_SHEET.Clear()
            Dim s As String
            For o As Integer = 1 To 12
                s = o.ToString
            Next

            'DELETE LAST ROW
            If Me.DsAccountBalances.TEMP_FOR_CHART_BAL_SHEET.Rows.Count > 0 AndAlso Me.DsAccountBalances.TEMP_FOR_CHART_BAL_SHEET(Me.DsAccountBalances.TEMP_FOR_CHART_BAL_SHEET.Rows.Count - 1)("ACCOUNT").ToString = "Control" Then
                Me.DsAccountBalances.TEMP_FOR_CHART_BAL_SHEET(Me.DsAccountBalances.TEMP_FOR_CHART_BAL_SHEET.Rows.Count - 1).Delete()
            End If

            ' Setting columns colors brushes

            Dim columnColors As Color() = {Color.Violet, Color.Green, Color.Blue, Color.Gold, Color.Fuchsia}
        Catch ex As Exception
            MsgBox("Error while refreshing Chart Balance Sheet." & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the chart's invalid-data text with a prompt to refresh. The font is sized to fit
    ''' and colored light so it shows on the chart background.
    ''' </summary>
    Private Sub CHART_BAL_SHEET_InvalidDataReceived(ByVal sender As Object, ByVal e As ChartDataInvalidEventArgs)
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True
        e.LabelStyle.FontColor = Color.WhiteSmoke
    End Sub

#End Region

#Region "INCOME STMT"
    ''' <summary>
    ''' Rebuilds the income statement chart table from the report in the active tab. It adds one row
    ''' per visible node whose CHART cell is True, with that node's twelve monthly values and its
    ''' "oTEXT" label.
    ''' </summary>
    Private Sub REFRESH_CHART_INCOME_STMT()
        Try
            'MAKE COPY OF THE VISIBLE CHECKED NODES AND ADD THEM TO CHART DATASET
            Me.DsAccountBalances.TEMP_FOR_CHART_INCOME_STMT.Clear()
            Dim s As String

            ' The walk starts at the first node of the report in the active tab, as printing does.
            Dim oNODE As UltraTreeNode = TryCast(Me.TAB_CONTROL.ActiveTab.TabPage.Controls("oUC_Tree1"), UC_CustomTree).CUSTOM_TREE.Nodes(0)

            ' The first node's CHART flag is forced to False before the walk, so that node never
            ' becomes a chart row.
            oNODE.Cells("CHART").Value = False

            While IsNothing(oNODE) = False
                If oNODE.Cells("CHART").Value = True Then
                    Dim oROW As dsAccountBalances.TEMP_FOR_CHART_INCOME_STMTRow = CType(Me.DsAccountBalances.TEMP_FOR_CHART_INCOME_STMT.NewRow, dsAccountBalances.TEMP_FOR_CHART_INCOME_STMTRow)

                    ' Month values are written by column position i, so the chart table must have
                    ' its month columns at positions 1 to 12. Cells holding Nothing are not added.
                    For i As Integer = 1 To 12
                        s = i.ToString
                        If IsNothing(oNODE.Cells(s).Value) = False Then
                            oROW.Item(i) += oNODE.Cells(s).Value
                        End If
                    Next

                    oROW.ACCOUNT = oNODE.Cells("oTEXT").Value
                    Me.DsAccountBalances.TEMP_FOR_CHART_INCOME_STMT.Rows.Add(oROW)
                    oROW = Nothing
                End If
                ' Only visible nodes are read, so checked accounts under a collapsed parent are
                ' left out of the chart.
                oNODE = oNODE.NextVisibleNode
            End While

            For o As Integer = 1 To 12
                s = o.ToString
            Next

            ' Setting columns colors brushes

            Dim columnColors As Color() = {Color.Purple, Color.Green, Color.Yellow, Color.BlanchedAlmond, Color.Magenta}
        Catch ex As Exception
            ' Errors here, including when the active tab holds no report tree, are shown in a
            ' message.
            MsgBox("Error while updating Chart Income Statement. " & vbNewLine & ex.Message)
        End Try
    End Sub
    Private Sub CHART_INCOME_STMT_InvalidDataReceived(ByVal sender As Object, ByVal e As ChartDataInvalidEventArgs)
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True
        e.LabelStyle.FontColor = Color.WhiteSmoke
    End Sub
#End Region

    Private Sub FIX_LABELS_FORMATTING_IN_CHARTS()
        Dim _hash As New Hashtable
        _hash.Add("LABELS", New Labels)
    End Sub

#Region "FINANCIAL RATIOS"
    ''' <summary>
    ''' This rebuilds the ratio chart rows from three text boxes found by key in the list view. An
    ''' exception here is shown in a message. A non-numeric text makes CDec throw, so the rows after it are
    ''' not added and the palette is not set.
    ''' </summary>
    Private Sub REFRESH_CHART_RATIOS()
        Try
            Dim ColorPalette() As System.Drawing.Color

            Me.DsCharts.AUX_CHART_RATIOS.Clear()
            If IsNothing(Me.LIST_VIEW_FINANCIAL_RATIOS.Controls("TB_Inventory").Text) = False Then
                Dim oROW As dsCharts.AUX_CHART_RATIOSRow = CType(Me.DsCharts.AUX_CHART_RATIOS.NewRow, dsCharts.AUX_CHART_RATIOSRow)
                oROW.ELEMENT_TO_CHART = "Inventory"
                oROW.ELEMENT_VALUE = CDec(Me.LIST_VIEW_FINANCIAL_RATIOS.Controls("TB_Inventory").Text)
                Me.DsCharts.AUX_CHART_RATIOS.Rows.Add(oROW)
            End If

            If IsNothing(Me.LIST_VIEW_FINANCIAL_RATIOS.Controls("TB_Operating Expenses").Text) = False Then
                Dim oROW As dsCharts.AUX_CHART_RATIOSRow = CType(Me.DsCharts.AUX_CHART_RATIOS.NewRow, dsCharts.AUX_CHART_RATIOSRow)
                oROW.ELEMENT_TO_CHART = "Operating Expenses"
                oROW.ELEMENT_VALUE = CDec(Me.LIST_VIEW_FINANCIAL_RATIOS.Controls("TB_Operating Expenses").Text)
                Me.DsCharts.AUX_CHART_RATIOS.Rows.Add(oROW)
            End If

            If IsNothing(Me.LIST_VIEW_FINANCIAL_RATIOS.Controls("TB_Throughput").Text) = False Then
                Dim oROW As dsCharts.AUX_CHART_RATIOSRow = CType(Me.DsCharts.AUX_CHART_RATIOS.NewRow, dsCharts.AUX_CHART_RATIOSRow)
                oROW.ELEMENT_TO_CHART = "Throughput"
                oROW.ELEMENT_VALUE = CDec(Me.LIST_VIEW_FINANCIAL_RATIOS.Controls("TB_Throughput").Text)
                Me.DsCharts.AUX_CHART_RATIOS.Rows.Add(oROW)
            End If

            ' Colors are applied by position. When all three rows are present, Inventory is green,
            ' Operating Expenses red and Throughput blue.
            ColorPalette = New Color() {Color.Green, Color.Red, Color.Blue}

            CHART_RATIOS1.ColorModel.CustomPalette = ColorPalette

        Catch ex As Exception
            MsgBox("Error while refreshing Chart Financial Ratios." & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Same refresh prompt as the other charts. This one is wired to the ratio chart through its
    ''' Handles clause.
    ''' </summary>
    Private Sub CHART_RATIOS1_InvalidDataReceived(ByVal sender As Object, ByVal e As ChartDataInvalidEventArgs) Handles CHART_RATIOS1.InvalidDataReceived
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True
        e.LabelStyle.FontColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Rebuilds the formula engine's named references, one per account, under the category "GL
    ''' Accounts". Nothing is rebuilt while the ratios tab is hidden.
    ''' </summary>
    Private Sub AddAccountsToFinancialRatiosFormulaEditor()
        If Me.TAB_CONTROL.Tabs("TAB_FIN_RATIOS").Visible = False Then Exit Sub
        ' The references are cleared before the account count is checked, so an empty account
        ' table leaves the editor with no account references at all.
        Me.UltraCalcManagerFinancialRatios.NamedReferences.Clear()
        If oFinBoardHelper.AccountTable.Count <= 0 Then Exit Sub
        For i As Integer = 0 To oFinBoardHelper.AccountTable.Count - 1
            'Create Formula Engine Reference
            Dim NamedRef As New Infragistics.Win.UltraWinCalcManager.NamedReference()
            NamedRef.Category = "GL Accounts"
            'Set Tag from Account Table
            Dim strID As String = oFinBoardHelper.AccountTable(i).ID
            NamedRef.Tag = strID
            ' The key joins id and description with a dash, while the tag keeps the bare id. For
            ' example, id "4000" with description "Sales" gives key "4000-Sales" and tag "4000".
            NamedRef.Key = strID & "-" & oFinBoardHelper.AccountTable(i).DESCRIPTION
            Me.UltraCalcManagerFinancialRatios.NamedReferences.Add(NamedRef)
        Next
    End Sub


    ''' <summary>
    ''' Runs before each new ratio row is created. It sets the column defaults so that a new row
    ''' starts with an empty formula and description, the Decimal data type and zero decimal places.
    ''' </summary>
    Private Sub DGV_FINANCIAL_FORMULAS_BeforeRowInsert(ByVal sender As Object, ByVal e As BeforeRowInsertEventArgs) Handles DGV_FINANCIAL_RATIOS_LIST.BeforeRowInsert
        Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.Bands(0).Columns("FORMULA_EXPRESSION").DefaultCellValue = ""
        Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.Bands(0).Columns("DATA_TYPE").DefaultCellValue = "Decimal"
        Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.Bands(0).Columns("DECIMAL_PLACES").DefaultCellValue = 0
        Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.Bands(0).Columns("DESCRIPTION").DefaultCellValue = ""
    End Sub
#End Region

#End Region

End Class
