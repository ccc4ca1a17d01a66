' Exports the currently shown part of a MyTree to an Excel workbook, then opens the saved file.
' The tree is first flattened into a DataTable. Each expanded branch becomes a Header row, its
' children, a Subtotal row and a Blank row, and each leaf or collapsed node becomes one Detail
' row. The table is bound to an off-screen UltraGrid, which is formatted from the tree's column
' settings. The UltraGridExcelExporter writes that grid to the file. Its event handlers add title
' lines above the table, turn row types into borders, indent descriptions by level and freeze the
' first two columns.
Imports ZenneTec.AccountMapping_Common
Imports ZenneTec.BalanceSheet
Imports ZenneTec.Chart_BudgetEntries_Grid
Imports ZenneTec.MyTree
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTree
Imports System.Data.OleDb
Imports System.ComponentModel

Public Class TreeExporter

    ''' <summary>
    ''' Shared by the three steps: built in Step_01, filled in Step_02 and bound to the grid in
    ''' Step_03. It is replaced on every export.
    ''' </summary>
    Dim dt As DataTable
    ''' <summary>
    ''' WithEvents means that assigning new instances in Step_01 re-attaches the Handles methods
    ''' below to the new exporter.
    ''' </summary>
    Friend WithEvents oDGV As UltraGrid
    Friend WithEvents oExcelExporter As UltraGridExcelExporter

    Public oTreeToExport As MyTree
    ''' <summary>
    ''' Worksheet row index where the grid's table starts. Rows 0 to 4 hold the title lines written
    ''' in ExportStarted, and row 5 stays empty.
    ''' </summary>
    Const oRowToStartTable As Integer = 6

    Public Sub ExportTreeToExcel(oTree As MyTree)

        ' The steps must run in this order. Step_03 sets oDGV.Text, which the file name below
        ' relies on. After Step_02 a trailing Blank row is dropped, so the sheet does not end with
        ' an empty line.
        Try
            'Store locally
            oTreeToExport = oTree

            'Create table from tree
            Call Step_01_CreateTableFromTree()

            'Populate table with tree data
            Call Step_02_PopulateTableWithTreeValues(oTree.Nodes(0), 0)
            'Remove last blank
            If dt.Rows.Count > 0 AndAlso dt.Rows(dt.Rows.Count - 1)("oROW_TYPE") = "Blank" Then dt.Rows.RemoveAt(dt.Rows.Count - 1)

            'Perform basic formatting
            Call Step_03_InitialBasicGridFormatting()

            ' Offers only Excel extensions, starts in My Documents and suggests the grid caption
            ' as the file name.
            Dim oSaveDia As New SaveFileDialog
            oSaveDia.Filter = "Excel Files|*.xlsx;*.xls"
            oSaveDia.FilterIndex = 1
            oSaveDia.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' Characters that could break the file name are replaced, so a caption such as "Q1/Q2:
            ' Totals" becomes "Q1_Q2  Totals".
            oSaveDia.FileName = oDGV.Text.Replace(":", " ").Replace("/", "_").Replace(".", "_").Replace("'", " ")
            oSaveDia.AddExtension = True

            If oSaveDia.ShowDialog() = DialogResult.OK Then

                Dim oStrFile As String = oSaveDia.FileName
                ' Export raises ExportStarted, InitializeColumn, CellExported and ExportEnding,
                ' which add the headings and borders. The saved file is then opened with the
                ' system's default program for that extension.
                oExcelExporter.Export(oDGV, oStrFile) 'Instant Export
                Process.Start(oStrFile)

            End If

        Catch ex As Exception
            ' Catches any exception thrown here in ExportTreeToExcel and shows it to the user
            ' instead of rethrowing. Each step method also catches its own errors.
            MsgBox("Error while exporting tree to Excel" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Creates a fresh grid and exporter and defines the table schema. The schema is six fixed
    ''' helper and identity columns plus one column per visible tree column.
    ''' </summary>
    Private Sub Step_01_CreateTableFromTree()
        Try

            'Create the grid
            oDGV = New UltraGrid
            ' A grid that is never placed on a form has no binding context, so one is supplied for
            ' the DataSource assignment in Step_03 to bind.
            oDGV.BindingContext = New System.Windows.Forms.BindingContext
            oExcelExporter = New UltraGridExcelExporter

            'Table columns
            dt = New DataTable
            ' Holds the node's cloned Appearance object, which Step_03 applies to the whole grid
            ' row.
            dt.Columns.Add("Appearance", GetType(System.Object))
            ' Rows address this column as "oROW". The DataTable resolves the name
            ' case-insensitively because only one column matches.
            dt.Columns.Add("oRow", GetType(System.Int32))
            dt.Columns.Add("oLEVEL", GetType(System.Int32))
            dt.Columns.Add("oROW_TYPE", GetType(System.String))
            dt.Columns.Add("ACCOUNT_ID", GetType(System.String))
            dt.Columns.Add("DESCRIPTION", GetType(System.String))


            ' Only visible tree columns become table columns, keyed by the tree column key, so
            ' Step_02 can copy cell values by key. Hidden tree columns never reach the export.
            For Each oCOL As UltraTreeNodeColumn In oTreeToExport.ColumnSettings.RootColumnSet.Columns
                If oCOL.Visible Then
                    Dim oColumn As New DataColumn
                    oColumn.DataType = oCOL.DataType
                    oColumn.ColumnName = oCOL.Key
                    oColumn.Caption = oCOL.Text

                    dt.Columns.Add(oColumn)

                End If

            Next


        Catch ex As Exception
            MsgBox("Error while creating table from tree " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Walks oNODE's children depth-first and adds rows in display order. For example, an expanded
    ''' group G holding accounts A and B yields Header G, Detail A, Detail B, Subtotal G, then
    ''' Blank. oROW is a sequence number stored in each row.
    ''' </summary>
    Private Sub Step_02_PopulateTableWithTreeValues(ByVal oNODE As MyTreeNode, ByVal oROW As Integer)

        Try

            For Each TNode As MyTreeNode In oNODE.Nodes

                ' Children of a collapsed parent are skipped. This matters for the first call,
                ' where a collapsed root node exports no rows at all.
                If TNode.Parent.Expanded = False Then GoTo NextNode

                ' Only expanded nodes with children produce the Header, Subtotal and Blank group.
                ' A collapsed node with children is written as a single Detail row that carries
                ' its own numeric cells.
                If TNode.HasNodes AndAlso TNode.Expanded Then

                    'Add Header
                    Dim oNewDT3 As DataRow = dt.NewRow
                    oNewDT3.Item("oROW") = oROW : oROW += 1
                    oNewDT3.Item("oLEVEL") = TNode.Level
                    oNewDT3.Item("oROW_TYPE") = "Header"
                    ' The node's own appearance is cloned, so later font changes on the grid row
                    ' do not alter the tree node.
                    If TNode.Override.HasNodeAppearance Then oNewDT3.Item("Appearance") = TNode.Override.NodeAppearance.Clone

                    ' Root and Control nodes get only a description, with no account number or
                    ' mapped-account values.
                    If Not (TNode.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or
                       TNode.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or
                       TNode.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or
                       TNode.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or
                       TNode.NodeType = MyTreeNode.NodeTypeEnum.Control) Then
                        oNewDT3.Item("ACCOUNT_ID") = TNode.Key
                        ' Mapped values are copied only when that tree column is visible, because
                        ' Step_01 adds only visible columns to the table.
                        If oNewDT3.Table.Columns.Contains("VisualMappedAccId") Then oNewDT3.Item("VisualMappedAccId") = TNode.Cells("VisualMappedAccId").Value
                        If oNewDT3.Table.Columns.Contains("VisualMappedAccDesc") Then oNewDT3.Item("VisualMappedAccDesc") = TNode.Cells("VisualMappedAccDesc").Value
                        If oNewDT3.Table.Columns.Contains("EXCEL_ACCOUNT") Then oNewDT3.Item("EXCEL_ACCOUNT") = TNode.Cells("EXCEL_ACCOUNT").Value
                    End If
                    oNewDT3.Item("DESCRIPTION") = TNode.Description
                    dt.Rows.Add(oNewDT3)


                    ' ---------------- Populate Branch -----------------
                    Call Step_02_PopulateTableWithTreeValues(TNode, oROW)
                    ' ---------------- Populate Branch -----------------

                    'Add Subtotal
                    Dim oNewDT As DataRow = dt.NewRow
                    oNewDT.Item("oROW") = oROW : oROW += 1
                    oNewDT.Item("oLEVEL") = TNode.Level
                    oNewDT.Item("oROW_TYPE") = "Subtotal"
                    If TNode.Override.HasNodeAppearance Then oNewDT.Item("Appearance") = TNode.Override.NodeAppearance.Clone

                    If Not (TNode.NodeType = MyTreeNode.NodeTypeEnum.RootBalanceSheet Or
                      TNode.NodeType = MyTreeNode.NodeTypeEnum.RootIncomeStatement Or
                      TNode.NodeType = MyTreeNode.NodeTypeEnum.RootAccountGroup Or
                      TNode.NodeType = MyTreeNode.NodeTypeEnum.RootCustomGroup Or
                      TNode.NodeType = MyTreeNode.NodeTypeEnum.Control) Then
                        oNewDT.Item("ACCOUNT_ID") = TNode.Key
                        If oNewDT.Table.Columns.Contains("VisualMappedAccId") Then oNewDT.Item("VisualMappedAccId") = TNode.Cells("VisualMappedAccId").Value
                        If oNewDT.Table.Columns.Contains("VisualMappedAccDesc") Then oNewDT.Item("VisualMappedAccDesc") = TNode.Cells("VisualMappedAccDesc").Value
                        If oNewDT.Table.Columns.Contains("EXCEL_ACCOUNT") Then oNewDT.Item("EXCEL_ACCOUNT") = TNode.Cells("EXCEL_ACCOUNT").Value
                    End If
                    oNewDT.Item("DESCRIPTION") = TNode.Description


                    ' Amounts go on the Subtotal row only, and the Header row stays without
                    ' numbers. IsNumeric skips text cell values, which leaves those table cells
                    ' DBNull.
                    For Each CELL As UltraTreeNodeCell In TNode.Cells
                        If IsNumeric(CELL.Value) AndAlso oNewDT.Table.Columns.Contains(CELL.Key) Then
                            oNewDT.Item(CELL.Key) = CELL.Value
                        End If
                    Next
                    dt.Rows.Add(oNewDT)


                    'Add Blank
                    Dim oNewDT2 As DataRow = dt.NewRow
                    ' The Blank row has no oLEVEL, so CellExported skips indenting it.
                    oNewDT2.Item("oROW") = oROW
                    oNewDT2.Item("oROW_TYPE") = "Blank"
                    oROW += 1
                    dt.Rows.Add(oNewDT2)


                Else


                    'Add Detail
                    Dim oNewDT3 As DataRow = dt.NewRow
                    oNewDT3.Item("oROW") = oROW : oROW += 1
                    oNewDT3.Item("oLEVEL") = TNode.Level
                    oNewDT3.Item("oROW_TYPE") = "Detail"
                    If TNode.Override.HasNodeAppearance Then oNewDT3.Item("Appearance") = TNode.Override.NodeAppearance.Clone


                    ' Blank-type nodes keep an empty account number but still get a description.
                    If TNode.NodeType <> MyTreeNode.NodeTypeEnum.Blank Then
                        oNewDT3.Item("ACCOUNT_ID") = TNode.Key
                    End If

                    ' Detail rows copy mapped values for every node type, unlike headers and
                    ' subtotals.
                    If oNewDT3.Table.Columns.Contains("VisualMappedAccId") Then oNewDT3.Item("VisualMappedAccId") = TNode.Cells("VisualMappedAccId").Value
                    If oNewDT3.Table.Columns.Contains("VisualMappedAccDesc") Then oNewDT3.Item("VisualMappedAccDesc") = TNode.Cells("VisualMappedAccDesc").Value
                    If oNewDT3.Table.Columns.Contains("EXCEL_ACCOUNT") Then oNewDT3.Item("EXCEL_ACCOUNT") = TNode.Cells("EXCEL_ACCOUNT").Value
                    oNewDT3.Item("DESCRIPTION") = TNode.Description

                    For Each CELL As UltraTreeNodeCell In TNode.Cells
                        If IsNumeric(CELL.Value) AndAlso oNewDT3.Table.Columns.Contains(CELL.Key) Then
                            oNewDT3.Item(CELL.Key) = CELL.Value
                        End If
                    Next

                    dt.Rows.Add(oNewDT3)


                End If

NextNode:
            Next

        Catch ex As Exception
            MsgBox("Error while populating table from tree " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Binds the table to the grid and applies the styling, number formats and column order that
    ''' the exporter carries into the workbook. It also sets the grid caption used for the file
    ''' name.
    ''' </summary>
    Private Sub Step_03_InitialBasicGridFormatting()

        Try
            'Set data source
            oDGV.DataSource = dt
            oDGV.UseAppStyling = False
            oDGV.UseOsThemes = DefaultableBoolean.False
            oDGV.Font = New System.Drawing.Font("calibri", 11)
            oDGV.UseFlatMode = DefaultableBoolean.True

            'Set look and feel options
            Dim oHeaderAPP As New Appearance
            oHeaderAPP.BackColor = Color.FromArgb(22, 100, 113)
            oHeaderAPP.FontData.BoldAsString = "True"
            oHeaderAPP.ForeColor = Color.White
            oHeaderAPP.TextVAlign = VAlign.Middle
            oDGV.DisplayLayout.Override.HeaderAppearance = oHeaderAPP

            ' Grid borders are switched off. Lines in the workbook come only from the CellExported
            ' handler.
            oDGV.DisplayLayout.BorderStyle = UIElementBorderStyle.None
            oDGV.DisplayLayout.Override.BorderStyleHeader = UIElementBorderStyle.None
            oDGV.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None
            oDGV.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.None
            oDGV.DisplayLayout.Override.BorderStyleRowSelector = UIElementBorderStyle.None


            'Value based apperance
            Dim oAPP As Appearance

            oAPP = New Appearance
            oAPP.BackColor = Color.Red
            oAPP.ForeColor = Color.Yellow
            ' Highlights with red background and yellow text when the LessThan 0 condition holds.
            ' It is applied to columns whose key starts with "Var ".
            Dim oVALAPP As New ConditionValueAppearance(New ICondition() {New OperatorCondition(ConditionOperator.LessThan, "0", False, GetType(String))}, New Appearance() {oAPP})

            Dim oAPPCHANGE As New Appearance
            oAPPCHANGE.ForeColor = Color.Red
            ' The same condition as above, but it only turns the text red. It is used for every
            ' Decimal and Integer column.
            Dim oCHANGEVALAPP As New ConditionValueAppearance(New ICondition() {New OperatorCondition(ConditionOperator.LessThan, "0", False, GetType(String))}, New Appearance() {oAPPCHANGE})


            ' The root node's cells list every tree column, so their keys are used to copy each
            ' column's hidden state, caption and colors onto the matching grid column.
            For Each oCELLCOL As UltraTreeNodeCell In oTreeToExport.Nodes(0).Cells
                If oDGV.DisplayLayout.Bands(0).Columns.Exists(oCELLCOL.Key) Then
                    oDGV.DisplayLayout.Bands(0).Columns(oCELLCOL.Key).Hidden = Not oCELLCOL.Column.Visible
                    oDGV.DisplayLayout.Bands(0).Columns(oCELLCOL.Key).Header.Caption = oCELLCOL.Column.Text

                    'Format
                    oDGV.DisplayLayout.Bands(0).Columns(oCELLCOL.Key).Header.Appearance.BackColor = oCELLCOL.Column.HeaderAppearance.BackColor
                    oDGV.DisplayLayout.Bands(0).Columns(oCELLCOL.Key).Header.Appearance.ForeColor = oCELLCOL.Column.HeaderAppearance.ForeColor
                    oDGV.DisplayLayout.Bands(0).Columns(oCELLCOL.Key).CellAppearance.BackColor = oCELLCOL.Column.CellAppearance.BackColor


                End If

            Next

            'Format for columns
            For Each oCOL As UltraGridColumn In oDGV.DisplayLayout.Bands(0).Columns

                ' Numeric columns are right-aligned, 110 pixels wide and show negatives in red.
                ' Integer helper columns are also matched here but are hidden further down.
                If oCOL.DataType Is GetType(Decimal) Or oCOL.DataType Is GetType(Integer) Then
                    oCOL.Header.Appearance.TextHAlign = HAlign.Right
                    oCOL.CellAppearance.TextHAlign = HAlign.Right
                    oCOL.Width = 110
                    oCOL.ValueBasedAppearance = oCHANGEVALAPP

                Else
                    oCOL.Header.Appearance.TextHAlign = HAlign.Left
                    oCOL.CellAppearance.TextHAlign = HAlign.Left
                End If


                ' DecimalPlaces chooses 0, 1 or 2 decimals, and any other value leaves the column
                ' unformatted. Negatives appear in parentheses, so -1234.5 with 1 decimal shows as
                ' (1,234.5). Keys starting with "C" or "PrevYear_C" use percent, so 0.125 shows as
                ' 12.5%.
                If oCOL.DataType Is GetType(Decimal) Then
                    Select Case oTreeToExport.DecimalPlaces
                        Case 0
                            oCOL.Format = "##,###,##0;(##,###,##0)"
                            If oCOL.Key.StartsWith("C") Then oCOL.Format = "#,##0%"
                            If oCOL.Key.StartsWith("PrevYear_C") Then oCOL.Format = "#,##0%"
                        Case 1
                            oCOL.Format = "##,###,##0.0;(##,###,##0.0)"
                            If oCOL.Key.StartsWith("C") Then oCOL.Format = "#,##0.0%"
                            If oCOL.Key.StartsWith("PrevYear_C") Then oCOL.Format = "#,##0.0%"
                        Case 2
                            oCOL.Format = "##,###,##0.00;(##,###,##0.00)"
                            If oCOL.Key.StartsWith("C") Then oCOL.Format = "#,##0.00%"
                            If oCOL.Key.StartsWith("PrevYear_C") Then oCOL.Format = "#,##0.00%"
                    End Select
                End If

                Select Case oCOL.Key
                    ' Helper columns stay hidden, so they are not shown in the grid.
                    Case "oRow", "oLEVEL", "oROW_TYPE", "oTEXT", "CHART", "Appearance"
                        oCOL.Hidden = True
                    Case "ACCOUNT_ID"
                        oCOL.Header.Caption = "Account #"
                        oCOL.Width = 120
                        oCOL.Header.VisiblePosition = 0
                    Case "DESCRIPTION"
                        oCOL.Header.Caption = "Account Description"
                        oCOL.Width = 300
                        oCOL.Header.VisiblePosition = 1
                End Select

                ' Runs after the numeric rule in the same pass, so "Var " columns end up with the
                ' stronger red and yellow highlight.
                If oCOL.Key.ToString.StartsWith("Var ") Then oCOL.ValueBasedAppearance = oVALAPP


            Next

            ' Columns without a layout origin (OriginX = -1) get sequence numbers from 1000 in
            ' encounter order, which places them after every positioned column.
            Dim intOrigIndex As Integer = 1000
            Dim aListOfColumns As New List(Of ColumnSeq)

            For Each oCELL As UltraTreeNodeCell In oTreeToExport.Nodes(0).Cells

                Dim oColStartSeq As New ColumnSeq
                If oCELL.Column.LayoutInfo.OriginX = -1 Then
                    oColStartSeq.OringialSequence = intOrigIndex
                    intOrigIndex += 1
                Else
                    oColStartSeq.OringialSequence = oCELL.Column.LayoutInfo.OriginX
                End If
                oColStartSeq.ColKey = oCELL.Key
                aListOfColumns.Add(oColStartSeq)
            Next

            'order by Origial Sequence
            Dim oStartIndex As Integer = 2
            ' Visible positions start at 2 because ACCOUNT_ID and DESCRIPTION hold 0 and 1. For
            ' example, origins 4, -1 and 0 sort as 0, 4, then 1000 and get positions 2, 3 and 4.
            ' Keys missing from the grid use no position.
            For Each oColSeq In aListOfColumns.OrderBy(Function(x) x.OringialSequence)
                If Not (oColSeq.ColKey = "oTEXT" Or oColSeq.ColKey = "CHART") Then
                    If oDGV.DisplayLayout.Bands(0).Columns.Exists(oColSeq.ColKey) Then
                        oDGV.DisplayLayout.Bands(0).Columns(oColSeq.ColKey).Header.VisiblePosition = oStartIndex
                        oStartIndex += 1
                    End If
                End If
            Next


            'Set appropriate captions
            oDGV.Text = oTreeToExport.Nodes(0).Text


            'Color Rows and Columns
            For Each row As UltraGridRow In oDGV.Rows

                ' When a row's node carried an appearance, it becomes the row's appearance, with
                ' its font raised to at least 11 points.
                If Not IsDBNull(row.Cells("Appearance").Value) Then
                    row.Appearance = row.Cells("Appearance").Value
                    If row.Appearance.FontData.SizeInPoints <= 11 Then row.Appearance.FontData.SizeInPoints = 11
                End If

                ' Header and Subtotal rows are made bold and at least 12 points.
                Select Case row.Cells("oROW_TYPE").Value
                    Case "Header", "Subtotal"

                        row.Appearance.FontData.Bold = DefaultableBoolean.True
                        If row.Appearance.FontData.SizeInPoints <= 12 Then row.Appearance.FontData.SizeInPoints = 12

                End Select

            Next

            Dim oFRM As New Form

        Catch ex As Exception
            MsgBox("Error while formatting grid before exporting " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the title block into rows 0 to 4, then moves the exporter's start row so the grid
    ''' lands below it.
    ''' </summary>
    Private Sub oExcelExporter_ExportStarted(sender As Object, e As ExportStartedEventArgs) Handles oExcelExporter.ExportStarted
        'Add headers lines to top of the report
        e.CurrentWorksheet.Rows(0).Cells(0).Value = oTreeToExport.Company_Name

        ' With either consolidation option on, the title names the mapped database it is
        ' consolidated with.
        If oTreeToExport.EnableVisualConsolidation Or oTreeToExport.EnableExcelConsolidation Then
            e.CurrentWorksheet.Rows(1).Cells(0).Value = oTreeToExport.oTorsatraFinancialReport.Title & " " & "Consolidated with" & " " & oTreeToExport.MappedDatabaseFriendlyName
        Else
            e.CurrentWorksheet.Rows(1).Cells(0).Value = oTreeToExport.oTorsatraFinancialReport.Title
        End If

        e.CurrentWorksheet.Rows(2).Cells(0).Value = "Fiscal Year: " & oTreeToExport.Year & "   -   Currency: " & oTreeToExport.CurrencyId

        ' Other ShownPeriods values leave row 3 empty.
        Select Case oTreeToExport.ShownPeriods
            Case "Select Month"
                e.CurrentWorksheet.Rows(3).Cells(0).Value = "Fiscal Period: " & oTreeToExport.CutOffMonthCaption
            Case "Last 3 Months"
                e.CurrentWorksheet.Rows(3).Cells(0).Value = "Fiscal Period: Last 3 Months. "
            Case "12 Months"
                e.CurrentWorksheet.Rows(3).Cells(0).Value = "Fiscal Periods: 12 Months"
        End Select

        e.CurrentWorksheet.Rows(4).Cells(0).Value = "Export time: " & Now.ToLocalTime

        'make the font in the first 2 rows bold and size = 12
        e.CurrentWorksheet.Rows(0).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
        ' Excel font height is measured in twentieths of a point, so 12 * 20 = 240 gives a
        ' 12-point font.
        e.CurrentWorksheet.Rows(0).CellFormat.Font.Height = 12 * 20

        e.CurrentWorksheet.Rows(1).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
        e.CurrentWorksheet.Rows(1).CellFormat.Font.Height = 12 * 20

        'Make the font bold in the 3rd and 4th row
        e.CurrentWorksheet.Rows(2).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
        e.CurrentWorksheet.Rows(3).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
        e.CurrentWorksheet.Rows(4).CellFormat.Font.Bold = ExcelDefaultableBoolean.True

        'start the row index from 6 for the rest of the rows
        e.CurrentRowIndex = oRowToStartTable

    End Sub

    ''' <summary>
    ''' Runs after each cell is written. It turns underlines and Subtotal rows into worksheet
    ''' borders by reading the formats of the cell directly above.
    ''' </summary>
    Private Sub oExcelExporter_CellExporting(sender As Object, e As CellExportedEventArgs) Handles oExcelExporter.CellExported

        Dim oCellFormat As IWorksheetCellFormat
        oCellFormat = e.CurrentWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).CellFormat

        ' The first two worksheet columns never keep an underline.
        If e.CurrentColumnIndex <= 1 Then
            oCellFormat.Font.UnderlineStyle = Infragistics.Documents.Excel.FontUnderlineStyle.None
        End If

        ' An underline on the cell above becomes a thin top border on this cell, and that
        ' underline is removed.
        If e.CurrentColumnIndex > 1 AndAlso e.CurrentWorksheet.Rows(e.CurrentRowIndex - 1).Cells(e.CurrentColumnIndex).CellFormat.Font.UnderlineStyle = FontUnderlineStyle.Single Then
            oCellFormat.TopBorderStyle = CellBorderLineStyle.Thin
            e.CurrentWorksheet.Rows(e.CurrentRowIndex - 1).Cells(e.CurrentColumnIndex).CellFormat.Font.UnderlineStyle = FontUnderlineStyle.None
        Else
            oCellFormat.TopBorderStyle = CellBorderLineStyle.None
        End If

        ' A cell below a Subtotal cell, which carries a Double top border, gets a thin top border
        ' that closes the subtotal line.
        If e.CurrentWorksheet.Rows(e.CurrentRowIndex - 1).Cells(e.CurrentColumnIndex).CellFormat.TopBorderStyle = CellBorderLineStyle.Double Then
            oCellFormat.TopBorderStyle = CellBorderLineStyle.Thin
        End If

        oCellFormat.BottomBorderStyle = CellBorderLineStyle.None
        oCellFormat.LeftBorderStyle = CellBorderLineStyle.None
        oCellFormat.RightBorderStyle = CellBorderLineStyle.None


        ' Overrides the top border set above: Subtotal amounts get a double line above and a thin
        ' line below, while the first two columns stay plain.
        If e.CurrentColumnIndex > 1 Then
            If e.GridRow.Cells("oROW_TYPE").Value = "Subtotal" Then
                oCellFormat.TopBorderStyle = CellBorderLineStyle.Double
                oCellFormat.BottomBorderStyle = CellBorderLineStyle.Thin
            End If
        End If


        ' Descriptions are indented by one less than the node level, so a row with oLEVEL 3 gets
        ' indent 2. Blank rows have no level and are left unindented.
        If e.GridColumn.Key = "DESCRIPTION" AndAlso Not IsDBNull(e.GridRow.Cells("oLEVEL").Value) Then e.CurrentWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).CellFormat.Indent = e.GridRow.Cells("oLEVEL").Value - 1

    End Sub


    Private Sub oExcelExporter_InitializeColumn(sender As Object, e As InitializeColumnEventArgs) Handles oExcelExporter.InitializeColumn
        ' Passes the grid column's format string, set in Step_03, to Excel, so parentheses and
        ' percent formats carry into the workbook.
        e.ExcelFormatStr = e.Column.Format
    End Sub

    Private Sub oExcelExporter_ExportEnding(sender As Object, e As ExportEndingEventArgs) Handles oExcelExporter.ExportEnding

        ' Clears borders on the table's first worksheet row, which the cell handler may have set.
        e.CurrentWorksheet.Rows(oRowToStartTable).CellFormat.BottomBorderStyle = CellBorderLineStyle.None
        e.CurrentWorksheet.Rows(oRowToStartTable).CellFormat.TopBorderStyle = CellBorderLineStyle.None
        e.CurrentWorksheet.Rows(oRowToStartTable).CellFormat.LeftBorderStyle = CellBorderLineStyle.None
        e.CurrentWorksheet.Rows(oRowToStartTable).CellFormat.RightBorderStyle = CellBorderLineStyle.None


        ' Freezes the first two worksheet columns, which hold the account number and description
        ' at visible positions 0 and 1.
        e.CurrentWorksheet.DisplayOptions.PanesAreFrozen = True
        e.CurrentWorksheet.DisplayOptions.FrozenPaneSettings.FrozenColumns = 2

    End Sub

End Class
