' Partial form class that builds and maintains the financial ratios tab and handles the report
' toolbar. Formulas are read from the file at oFORMULA_FILE_WITH_PATH into DsFormulas. Each
' formula becomes a bold label and a numeric editor registered with
' UltraCalcManagerFinancialRatios, and then RE_EVALUATE_FORMULAS refreshes the named references
' and the ratio chart. Saving the grid writes DsFormulas back to the same file and rebuilds the
' panel, while export copies each label and editor pair into a workbook. The rest holds a
' SQL-based balance lookup, a child-node summer for custom groups, toolbar dispatch, and
' decimal-place buttons that keep the shared oDECIMAL_PLACES between 0 and 2 across every custom
' tree tab.
Partial Public Class FFinBoard
    Inherits System.Windows.Forms.Form


#Region " Form Level Variables"


#End Region

    ''' <summary>
    ''' Opens the formula builder only when a grid row is active. The current TB_FORMULA text is
    ''' attached to the hidden TB_AUX_PLACEHOLDER_FOR_FORMULA control, so the calc manager can hand
    ''' the dialog a formula provider for it. Any error is shown in a message box.
    ''' </summary>
    Private Sub Btn_Formula_Assistant_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Formula_Assistant.Click

        Try

            If Not IsNothing(DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.ActiveRow) Then

                Dim settings As New Infragistics.Win.UltraWinCalcManager.CalcSettings()

                ' PropertyName tells the calc manager which property of the control receives the
                ' computed result.
                settings.PropertyName = "Text"   'Note, the property IS specified

                settings.Formula = Me.TB_FORMULA.Text


                ' Set settings desired for the formula to be built.


                UltraCalcManagerFinancialRatios.SetCalcSettings(TB_AUX_PLACEHOLDER_FOR_FORMULA, settings)

                'Display the The Formula Builder Dialog.
                ShowFormulaBuilderDialog(UltraCalcManagerFinancialRatios.GetCalcSettings(TB_AUX_PLACEHOLDER_FOR_FORMULA))

            End If


        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Takes any IFormulaProvider. The Using block disposes the dialog even if ShowDialog throws.
    ''' Any result other than Cancel copies the built formula into TB_FORMULA.
    ''' </summary>
    Private Sub ShowFormulaBuilderDialog(ByVal formulaProvider As Infragistics.Win.CalcEngine.IFormulaProvider)

        ' It's often convenient to encapsulate the Formula Builder functionality
        ' in a reusable function. 


        Using form As Infragistics.Win.UltraWinCalcManager.FormulaBuilder.FormulaBuilderDialog = _
            New Infragistics.Win.UltraWinCalcManager.FormulaBuilder.FormulaBuilderDialog(formulaProvider)

            ' Pop the Formula Builder Dialog.
            If form.ShowDialog(Me) <> DialogResult.Cancel Then

                Me.TB_FORMULA.Text = form.Formula

            End If
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the whole ratio panel from the formula file every time it is called. It does
    ''' nothing while the ratios tab is hidden, and any failure, such as a missing or malformed
    ''' file, ends in a message box.
    ''' </summary>
    Private Sub LoadFinancialRatios()

        Try

            If Not Me.TAB_CONTROL.Tabs("TAB_FIN_RATIOS").Visible Then
                Exit Sub
            End If

            ' Walks backwards because disposing a control removes it from the Controls collection,
            ' which shifts later indices; a forward loop would skip every other control. Each
            ' label's font comes from its own New Font, so it is captured first and disposed after
            ' the label, unless it is the panel's own font.
            For j As Integer = Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Count - 1 To 0 Step -1
                Dim oOLD As Control = Me.LIST_VIEW_FINANCIAL_RATIOS.Controls(j)
                Dim oOLD_FONT As Font = Nothing
                If TypeOf oOLD Is Label AndAlso oOLD.Font IsNot Me.LIST_VIEW_FINANCIAL_RATIOS.Font Then oOLD_FONT = oOLD.Font
                oOLD.Dispose()
                If oOLD_FONT IsNot Nothing Then oOLD_FONT.Dispose()
            Next

            Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Clear()

            ' Clearing first keeps ReadXml from adding the file's rows on top of those from an
            ' earlier load.
            Me.DsFormulas.FINANCIAL_FORMULAS.Clear()

            Me.DsFormulas.FINANCIAL_FORMULAS.ReadXml(oFORMULA_FILE_WITH_PATH)

            ' Layout starts at (40, 40). Each editor sits 140 px right of its label, and rows step
            ' 30 px down, so the third formula (i = 2) lands at y = 100.
            Dim hLBL As Integer = 40
            Dim vLBL As Integer = 40
            Dim oLACATION As New Point(hLBL, vLBL)

            If Me.DsFormulas.FINANCIAL_FORMULAS.Count > 0 Then

                For i As Integer = 0 To Me.DsFormulas.FINANCIAL_FORMULAS.Count - 1


                    Dim oLABEL As New Label()

                    ' Labels are named LB_ plus the formula name and editors TB_ plus the same
                    ' name. EXPORT_FORMULAS_TO_EXCEL relies on this pairing to find each label's
                    ' editor.
                    oLABEL.Name = "LB_" & Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).FORMULA_NAME
                    oLABEL.Text = Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).FORMULA_NAME & ":"
                    oLABEL.Width = 130
                    oLABEL.TextAlign = ContentAlignment.MiddleRight
                    oLABEL.Location = New Point(hLBL, vLBL)
                    oLABEL.BackColor = Color.Transparent
                    oLABEL.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

                    Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Add(oLABEL)

                    Dim oTEXT As New Infragistics.Win.UltraWinEditors.UltraNumericEditor()

                    oTEXT.Name = "TB_" & Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).FORMULA_NAME
                    oTEXT.Location = New Point(hLBL + 140, vLBL)
                    oTEXT.Size = New Size(100, 21)

                    ' Builds a .NET numeric format from DATA_TYPE. For example, Decimal with
                    ' DECIMAL_PLACES 2 gives "N2", Percent with 1 gives "P1", and Currency with 0
                    ' gives "C0". Integer is always "N0". Any other type leaves the editor's
                    ' default format.
                    Select Case Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).DATA_TYPE

                        Case "Decimal"


                            oTEXT.FormatString = "N" & Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).DECIMAL_PLACES


                        Case "Integer"

                            oTEXT.FormatString = "N0"

                        Case "Percent"

                            oTEXT.FormatString = "P" & Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).DECIMAL_PLACES


                        Case "Currency"


                            oTEXT.FormatString = "C" & Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).DECIMAL_PLACES

                    End Select

                    Dim settings As New Infragistics.Win.UltraWinCalcManager.CalcSettings()

                    settings.PropertyName = "Text"   'Note, the property IS specified

                    settings.Formula = Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).FORMULA_EXPRESSION

                    ' Registering the editor with the calc manager makes its Text the computed
                    ' value of FORMULA_EXPRESSION.
                    Me.UltraCalcManagerFinancialRatios.SetCalcSettings(oTEXT, settings)

                    Dim tip As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("test", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)

                    ' Overwrites the placeholder text given to the constructor. It strips "//" and
                    ' turns brackets into spaces, so "[A]/[B]" shows as " A / B ".
                    tip.ToolTipText = Me.DsFormulas.FINANCIAL_FORMULAS.Item(i).FORMULA_EXPRESSION.ToString.Replace("//", "").Replace("[", " ").Replace("]", " ")

                    Me.UltraToolTipManager1.SetUltraToolTip(oTEXT, tip)

                    Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Add(oTEXT)

                    vLBL = vLBL + 30

                Next

            End If

            ' Runs after every editor is registered, so the refreshed named references and chart
            ' see the new controls.
            RE_EVALUATE_FORMULAS()

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Exits while the ratios tab is hidden or no named references exist. In both cases the chart
    ''' refresh is skipped as well.
    ''' </summary>
    Private Sub RE_EVALUATE_FORMULAS()


        Try


            If Not Me.TAB_CONTROL.Tabs("TAB_FIN_RATIOS").Visible Then
                Exit Sub
            End If

            If Me.UltraCalcManagerFinancialRatios.NamedReferences.Count < 1 Then Exit Sub

            For i As Integer = 0 To Me.UltraCalcManagerFinancialRatios.NamedReferences.Count - 1

                ' Each reference's Tag is passed as an account ID, and whatever
                ' ACCOUNT_AMNT_FOR_FORMULAS returns becomes that reference's formula.
                Me.UltraCalcManagerFinancialRatios.NamedReferences(i).Formula = ACCOUNT_AMNT_FOR_FORMULAS(Me.UltraCalcManagerFinancialRatios.NamedReferences(i).Tag)

            Next

            REFRESH_CHART_RATIOS()

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Writes one worksheet with a title, the export date and one row per ratio. The workbook is
    ''' built before the save dialog opens, so cancelling discards it without a message.
    ''' </summary>
    Private Sub EXPORT_FORMULAS_TO_EXCEL()

        Try


            ' Create Workbook
            Dim myExcelWorkbook As New Infragistics.Documents.Excel.Workbook

            ' Create worksheets.
            Dim myXS_WORKSHEET_FIN_RATIOS As Infragistics.Documents.Excel.Worksheet = myExcelWorkbook.Worksheets.Add("Financial Ratios")

            ' Row 1 holds the title and row 2 the date. pop_row is incremented before each write,
            ' so ratios start at row 4.
            Dim pop_row As Integer = 3

            myXS_WORKSHEET_FIN_RATIOS.Rows(1).Cells(0).Value = "Financial Ratios"
            myXS_WORKSHEET_FIN_RATIOS.Rows(1).Cells(0).CellFormat.Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
            ' Excel font heights are in twentieths of a point: 240 is 12 pt and 200 is 10 pt.
            myXS_WORKSHEET_FIN_RATIOS.Rows(1).Cells(0).CellFormat.Font.Height = 240

            myXS_WORKSHEET_FIN_RATIOS.Rows(2).Cells(0).Value = "Updated: " & Now.Date
            myXS_WORKSHEET_FIN_RATIOS.Rows(2).Cells(0).CellFormat.Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
            myXS_WORKSHEET_FIN_RATIOS.Rows(2).Cells(0).CellFormat.Font.Height = 200

            Dim oTB_NAME As String

            For i As Integer = 0 To Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Count - 1

                ' Only labels drive the rows. The matching editor is then looked up by name, so
                ' each ratio is written exactly once, with its label text (including the trailing
                ' colon) and the editor's current Text.
                If Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Item(i).Name.StartsWith("LB") Then

                    pop_row = pop_row + 1

                    myXS_WORKSHEET_FIN_RATIOS.Rows(pop_row).Cells(0).Value = Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Item(i).Text

                    ' Maps a label name to its editor's name, for example LB_Margin to TB_Margin.
                    oTB_NAME = Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Item(i).Name.Replace("LB", "TB")

                    myXS_WORKSHEET_FIN_RATIOS.Rows(pop_row).Cells(1).Value = Me.LIST_VIEW_FINANCIAL_RATIOS.Controls.Item(oTB_NAME).Text()

                End If

            Next


            ' Column width is in 1/256ths of a character, so 256 * 20 gives 20 characters.
            myXS_WORKSHEET_FIN_RATIOS.Columns(0).Width = 256 * 20  '20 characters wide
            myXS_WORKSHEET_FIN_RATIOS.Columns(1).Width = 256 * 15  '15 characters wide

            myXS_WORKSHEET_FIN_RATIOS.Columns(1).CellFormat.Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right

            Using oSAVE_DIALOG As New SaveFileDialog()
                oSAVE_DIALOG.FileName = "Finboard.xls"
                oSAVE_DIALOG.Filter = "Excel Workbook (*.xls)|*.xls"
                If oSAVE_DIALOG.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                myExcelWorkbook.Save(oSAVE_DIALOG.FileName)
            End Using

            MsgBox("Export Complete")

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The new row lives only in the bound data until Btn_Save_Formulas writes the file.
    ''' </summary>
    Private Sub Btn_Add_Formula_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Add_Formula.Click

        Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.Bands(0).AddNew()

    End Sub

    Private Sub Btn_Delete_Field_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Delete_Field.Click

        If Not IsNothing(Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.ActiveRow) Then
            Me.DGV_FINANCIAL_RATIOS_LIST.DisplayLayout.ActiveRow.Delete()
        End If

    End Sub

    ''' <summary>
    ''' EndEdit commits any pending cell edit into DsFormulas first; otherwise a row still being
    ''' edited would be left out of the file. IgnoreSchema writes only the data, which ReadXml in
    ''' LoadFinancialRatios reads back into the typed table. The reload then rebuilds the panel from
    ''' what was saved.
    ''' </summary>
    Private Sub Btn_Save_Formulas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Save_Formulas.Click

        Try

            Me.FINANCIAL_FORMULASBindingSource.EndEdit()
            Me.FINANCIAL_FORMULASBindingSource.MoveFirst()
            Me.DsFormulas.FINANCIAL_FORMULAS.WriteXml(oFORMULA_FILE_WITH_PATH, System.Data.XmlWriteMode.IgnoreSchema, False)

            MsgBox("Financial Formulas file successfully saved as: " & oFORMULA_FILE_WITH_PATH)

            LoadFinancialRatios()

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Returns one account's balance divided by the CMBO_DIVISOR value. For the income statement
    ''' tree it is the single requested period; for the balance sheet tree it is cumulative through
    ''' that period. Other tree types return 0. Before DbVersion 709 rows are filtered by entity,
    ''' and from 709 on by the site list. Errors show a message and return 0.
    ''' </summary>
    Private Function PREV_YEAR_ACCT_BAL_FOR_IS_OR_BS(oYEAR As Integer, oPERIOD As Integer, oACC As String, oENTITY As String, oCURR As String, oSITES As String, _
                                    oTREE_TYPE As MyTree.TreeTypeEnum, oCstringToUse As String) As Decimal

        Try

            Dim oSqlCommandString As String

            Dim oComm As New SqlClient.SqlCommand

            Dim oTotalDt As New DataTable
            oTotalDt.TableName = "Prev Year Balances"

            Select Case oTREE_TYPE

                Case MyTree.TreeTypeEnum.IncomeStatementTree

                    If oVisualInfoAllApps.DbVersion < 709 Then

                        ' The XCData wrapper lets a multi-line SQL literal sit in the source, and
                        ' Value returns it as plain text. Sign rule: TYPE 'A' or 'E' gives debit
                        ' minus credit, other types give credit minus debit. So debit 500 and
                        ' credit 200 yield 300 for an asset and -300 for other types.
                        Dim oxElementWithSqlCommand As New XElement("s", _
                           New XCData("

               SELECT     ISNULL((CASE WHEN (TYPE = 'A' OR
                      TYPE = 'E') THEN (DEBIT_AMOUNT - CREDIT_AMOUNT) ELSE (CREDIT_AMOUNT - DEBIT_AMOUNT) END), 0) / @oDIVISOR AS CALC_BALANCE
FROM         ACCOUNT_BALANCE INNER JOIN
                      ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID
WHERE     (ACCOUNT_BALANCE.ENTITY_ID = @oENTITY_ID) AND (ACCOUNT_BALANCE.ACCT_YEAR = @oACCT_YEAR) AND
                      (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT_BALANCE.ACCT_PERIOD = @oACCT_PERIOD) AND
                      (ACCOUNT_BALANCE.ACCOUNT_ID = @oACCOUNT_ID)

 "))

                        oSqlCommandString = oxElementWithSqlCommand.Value

                    Else

                        Dim oxElementWithSqlCommand As New XElement("s", _
                        New XCData("

SELECT        ISNULL(SUM(ISNULL((CASE WHEN (TYPE = 'A' OR
                         TYPE = 'E') THEN (DEBIT_AMOUNT - CREDIT_AMOUNT) ELSE (CREDIT_AMOUNT - DEBIT_AMOUNT) END), 0) / @oDIVISOR), 0) AS CALC_BALANCE
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID
WHERE        (ACCOUNT_BALANCE.ACCT_YEAR = @oACCT_YEAR) AND (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT_BALANCE.ACCT_PERIOD = @oACCT_PERIOD) AND
                         (ACCOUNT_BALANCE.ACCOUNT_ID = @oACCOUNT_ID) AND (ACCOUNT_BALANCE.SITE_ID IN (@oSITES))

 "))

                        oSqlCommandString = oxElementWithSqlCommand.Value

                    End If

                    oComm.Parameters.Add("@oACCT_YEAR", SqlDbType.Int)
                    oComm.Parameters.Add("@oACCT_PERIOD", SqlDbType.Int)

                    oComm.Parameters("@oACCT_YEAR").Value = oYEAR
                    oComm.Parameters("@oACCT_PERIOD").Value = oPERIOD

                Case MyTree.TreeTypeEnum.BalanceSheetTree

                    ' Throws for a period outside 1 to 12; the Catch then reports it and returns
                    ' 0. The SQL DATEADD maps each balance row to the first day of its own year
                    ' and period, so <= this date takes every period up to and including the
                    ' requested one.
                    Dim oDateAsOfWhichCalcIsNeeded As Date = New Date(oYEAR, oPERIOD, 1)

                    If oVisualInfoAllApps.DbVersion < 709 Then

                        Dim oxElementWithSqlCommand As New XElement("s", _
                       New XCData("

                                 SELECT        SUM(ISNULL((CASE WHEN (TYPE = 'A' OR
                         TYPE = 'E') THEN (DEBIT_AMOUNT - CREDIT_AMOUNT) ELSE (CREDIT_AMOUNT - DEBIT_AMOUNT) END), 0) / @oDIVISOR) AS CALC_BALANCE
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID
WHERE        (ACCOUNT_BALANCE.ACCOUNT_ID = @oACCOUNT_ID) AND (ACCOUNT_BALANCE.ENTITY_ID = @oENTITY_ID) AND
                         (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (DATEADD(mm, (ACCOUNT_BALANCE.ACCT_YEAR - 1900)
                         * 12 + ACCOUNT_BALANCE.ACCT_PERIOD - 1, 0) <= @ACCT_PERIOD_AS_DATE)

 "))

                        oSqlCommandString = oxElementWithSqlCommand.Value

                    Else

                        Dim oxElementWithSqlCommand As New XElement("s", _
                        New XCData("

SELECT        ISNULL(SUM(ISNULL((CASE WHEN (TYPE = 'A' OR
                         TYPE = 'E') THEN (DEBIT_AMOUNT - CREDIT_AMOUNT) ELSE (CREDIT_AMOUNT - DEBIT_AMOUNT) END), 0) / @oDIVISOR), 0) AS CALC_BALANCE
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID
WHERE        (ACCOUNT_BALANCE.ACCOUNT_ID = @oACCOUNT_ID) AND (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (DATEADD(mm, (ACCOUNT_BALANCE.ACCT_YEAR - 1900)
                         * 12 + ACCOUNT_BALANCE.ACCT_PERIOD - 1, 0) <= @ACCT_PERIOD_AS_DATE) AND (ACCOUNT_BALANCE.SITE_ID IN (@oSITES))

 "))

                        oSqlCommandString = oxElementWithSqlCommand.Value

                    End If


                    oComm.Parameters.Add("@ACCT_PERIOD_AS_DATE", SqlDbType.DateTime)

                    oComm.Parameters("@ACCT_PERIOD_AS_DATE").Value = oDateAsOfWhichCalcIsNeeded

                Case Else

                    Return 0

            End Select

            ' Parameters shared by both tree types. The balance is divided in SQL, so a divisor of
            ' 1000 turns 250000 into 250.
            oComm.Parameters.Add("@oDIVISOR", SqlDbType.Decimal)
            oComm.Parameters.Add("@oACCOUNT_ID", SqlDbType.VarChar)
            oComm.Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)

            oComm.Parameters("@oDIVISOR").Value = CType(Me.CMBO_DIVISOR.Value, Decimal)
            oComm.Parameters("@oACCOUNT_ID").Value = oACC
            oComm.Parameters("@oCURRENCY_ID").Value = oCURR

            If oVisualInfoAllApps.DbVersion < 709 Then

                oComm.Parameters.Add("@oENTITY_ID", SqlDbType.VarChar)
                oComm.Parameters("@oENTITY_ID").Value = oENTITY
            Else

                ' From version 709 an empty site list returns 0 without querying. The list is
                ' spliced into the SQL text because a single parameter inside IN would be matched
                ' as one value.
                If oSITES = "" Then
                    Return 0
                End If

                oSqlCommandString = oSqlCommandString.Replace("@oSITES", oSITES)

            End If


            oComm.CommandText = oSqlCommandString

            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(oTotalDt, oComm, oCstringToUse, True)

            oComm = Nothing

            ' No rows, or a NULL total, yields 0. The pre-709 income statement query has no SUM,
            ' so it returns no row when the account has no balance.
            If oTotalDt.Rows.Count > 0 AndAlso Not IsDBNull(oTotalDt(0).Item("CALC_BALANCE")) Then

                Return oTotalDt(0).Item("CALC_BALANCE")
            Else
                Return 0
            End If

        Catch ex As Exception

            MsgBox("Error while calculating previous year balance..." & vbCrLf & ex.Message)

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Looks up the account's TYPE in oFinBoardHelper.AccountTable through a DataView row filter.
    ''' An unknown ID or any exception returns 0.
    ''' </summary>
    Private Function ACCOUNT_AMNT_FOR_FORMULAS(ByVal oACCOUNT_ID As String) As Object

        Try

            Dim oDataView As New DataView(oFinBoardHelper.AccountTable)

            ' An ID containing a single quote makes the filter expression invalid, and the Catch
            ' turns that into 0.
            oDataView.RowFilter = "ID ='" & oACCOUNT_ID & "'"

            Dim oACCOUNT_TYPE As String

            If oDataView.Count > 0 Then

                oACCOUNT_TYPE = oDataView.Item(0).Item("TYPE")

            Else
                Return 0

            End If

            Return 0

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Sums the oCOLUMN cell over direct children only. Subtract-signed children are subtracted
    ''' except in columns whose name starts with "Var". For example, children 100 (add) and 30
    ''' (subtract) give 70 in "Actual" and 130 in "Var...". No children gives 0. After an error the
    ''' message shows and the function ends without a Return, so it yields 0.
    ''' </summary>
    Private Function CALCULATED_TOTAL_FOR_NODE(aNODE As MyTreeNode, oCOLUMN As String) As Decimal


        Try

            Dim oABC As Decimal = 0

            If aNODE.Nodes.Count > 0 Then


                Dim oNodeEnumerator = aNODE.Nodes.GetEnumerator


                Do While oNodeEnumerator.MoveNext

                    Dim oNODE As MyTreeNode = CType(oNodeEnumerator.Current, MyTreeNode)

                    If oNODE.NodeSign = MyTreeNode.NodeSignEnum.Subtract AndAlso Not oCOLUMN.StartsWith("Var") Then

                        oABC = oABC - oNODE.Cells(oCOLUMN).Value

                    Else

                        oABC = oABC + oNODE.Cells(oCOLUMN).Value

                    End If

                Loop

                Return oABC

            Else
                Return oABC


            End If


        Catch ex As Exception

            MsgBox("Error while calculating figures for custom groups..." & vbCrLf & ex.Message)
        End Try


    End Function

    ''' <summary>
    ''' Dispatches on the clicked tool's key. A refresh acts only when the active tab has a tag
    ''' equal to "CUSTOM_TREE". It builds a new MyTree that copies the report from that tab's tree
    ''' control and the form's current site list, then hands it to
    ''' Step_01_CreateNewOrRefreshExistingReport.
    ''' </summary>
    Private Sub ultraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick

        Select Case e.Tool.Key

            Case "Btn_ShowReportList1"

                ShowReportsList(Me.CMBO_DATABASES.Value)

            Case "Btn_Refresh_ActiveTree1"

                If IsNothing(Me.TAB_CONTROL.ActiveTab) Then Exit Sub

                If IsNothing(Me.TAB_CONTROL.ActiveTab.Tag) Then Exit Sub

                Dim oTAB_TAG As String
                oTAB_TAG = Me.TAB_CONTROL.ActiveTab.Tag.ToString()

                If oTAB_TAG = "CUSTOM_TREE" Then

                    Dim oUC_TREE As UC_CustomTree = TryCast(Me.TAB_CONTROL.ActiveTab.TabPage.Controls.Item("oUC_Tree1"), UC_CustomTree)

                    Dim oTREE_IS As New MyTree With {.oTorsatraFinancialReport = oUC_TREE.CUSTOM_TREE.oTorsatraFinancialReport, _
                   .SelectedSitesStringForInClauseSql = Me.SelectedSitesStringForInClauseSqlFinBoard}

                    Step_01_CreateNewOrRefreshExistingReport(oTREE_IS)

                End If

            Case "Btn_ExportReportToExcel1"
                ExportTreeToExcelMainRoutine()

            Case "Btn_Print_Report1"

                PRINT_TREE_AUX()

        End Select

    End Sub

    ''' <summary>
    ''' Caps oDECIMAL_PLACES at 2. The new value is pushed to the tree control of every tab tagged
    ''' CUSTOM_TREE, not just the active one.
    ''' </summary>
    Private Sub Btn_Increase_Dec_Places_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Increase_Dec_Places.Click

        Try


            If Me.oDECIMAL_PLACES = 2 Then Exit Sub

            Me.oDECIMAL_PLACES = Me.oDECIMAL_PLACES + 1

            For Each oTAB As Infragistics.Win.UltraWinTabControl.UltraTab In Me.TAB_CONTROL.Tabs

                If oTAB.Tag = "CUSTOM_TREE" Then

                    Dim oUC_TREE As UC_CustomTree = TryCast(oTAB.TabPage.Controls.Item("oUC_Tree1"), UC_CustomTree)
                    oUC_TREE.CUSTOM_TREE.DecimalPlaces = Me.oDECIMAL_PLACES

                End If

            Next

        Catch ex As Exception

            MsgBox("Error while decreasing decimal places" & vbCrLf & ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Floors oDECIMAL_PLACES at 0 and updates every custom tree tab the same way as the increase
    ''' button.
    ''' </summary>
    Private Sub Btn_Decrease_Dec_Places_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Decrease_Dec_Places.Click


        Try

            If Me.oDECIMAL_PLACES = 0 Then Exit Sub

            Me.oDECIMAL_PLACES = Me.oDECIMAL_PLACES - 1

            For Each oTAB As Infragistics.Win.UltraWinTabControl.UltraTab In Me.TAB_CONTROL.Tabs

                If oTAB.Tag = "CUSTOM_TREE" Then

                    Dim oUC_TREE As UC_CustomTree = TryCast(oTAB.TabPage.Controls.Item("oUC_Tree1"), UC_CustomTree)
                    oUC_TREE.CUSTOM_TREE.DecimalPlaces = Me.oDECIMAL_PLACES

                End If

            Next

        Catch ex As Exception

            MsgBox("Error while decreasing decimal places" & vbCrLf & ex.Message)

        End Try

    End Sub

    Private Sub Btn_Refresh_CHART_INCOME_STMT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Refresh_CHART_INCOME_STMT.Click

        REFRESH_CHART_INCOME_STMT()


    End Sub

    Private Sub Btn_ExportFormulaToExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ExportFormulaToExcel.Click

        EXPORT_FORMULAS_TO_EXCEL()

    End Sub

    ''' <summary>
    ''' Re-evaluates the existing controls without rereading the formula file.
    ''' </summary>
    Private Sub Btn_ReevaluateRatios_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ReevaluateRatios.Click

        RE_EVALUATE_FORMULAS()

    End Sub
End Class
