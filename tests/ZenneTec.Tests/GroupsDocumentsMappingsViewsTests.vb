Imports System.Reflection
Imports ZenneTec

<Collection("program")>
Public Class GroupsDocumentsMappingsViewsTests
    Private ReadOnly oFixture As ProgramFixture

    Public Sub New(oFixture As ProgramFixture)
        Me.oFixture = oFixture
    End Sub

    ''' <summary>
    ''' Runs the action on the first visible form of type T once the program opens it (also inside
    ''' the program's modal loop).
    ''' </summary>
    Private Shared Sub WhenShown(Of T As Form)(oAction As Action(Of T))
        Dim oTimer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler oTimer.Tick, Sub()
                                    Dim oForm = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                    If oForm Is Nothing Then Return
                                    oTimer.Dispose()
                                    oAction(oForm)
                                End Sub
        oTimer.Start()
    End Sub

    <Fact>
    Public Sub ReportBuilder_ListsTheAccountGroupsItSaved()
        oFixture.RunSql("AGDB", "INSERT INTO ACCOUNT (ID, DESCRIPTION, TYPE, SUMMARY_ACCOUNT, PARENT_ACCT_ID, ACTIVE_FLAG) VALUES ('1000', 'Current assets', 'A', 'Y', NULL, 'Y'), ('1100', 'Petty cash', 'A', 'N', '1000', 'Y')")
        Using oForm As New FReportBuilder
            oForm.CMBO_DATABASES.DataSource = {"AGDB"}
            oForm.CMBO_DATABASES.Text = "AGDB"
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show(), "FReportsList")
            ' Two groups, one after the other: the list is bound again to more rows.
            For Each sLabel In {"Cash accounts", "Petty cash"}
                oMessages.AddRange(ProgramFixture.AnswerMessageBoxes(Sub()
                                                                         oForm.Btn_ClearCustomTree.PerformClick()
                                                                         oForm.Btn_New_Acc_Group.PerformClick()
                                                                         oForm.TREE_CUSTOM.Nodes(0).Cells("oTEXT").Value = sLabel
                                                                         oForm.TREE_CUSTOM.ActiveNode = oForm.TREE_CUSTOM.Nodes(0)
                                                                         oForm.TREE_COA.ActiveNode = oForm.TREE_COA.GetNodeByKey("1100")
                                                                         oForm.Btn_Copy_Selected_Acc_To_CustomTree.PerformClick()
                                                                     End Sub))
                oMessages.AddRange(ProgramFixture.ClickTool(oForm, "Save", Function() True))
            Next

            Assert.True(oMessages.SequenceEqual({"Account Groups saved...", "Account Groups saved..."}), String.Join(" | ", oMessages))
            Assert.Equal({"Cash accounts", "Petty cash"}, oForm.DGV_ACC_GROUPS.Rows.Select(Function(r) CStr(r.Cells("GROUP_LABEL").Value)))
            Assert.All(oForm.DGV_ACC_GROUPS.Rows, Sub(r) Assert.Equal(1, CInt(r.Cells("Count").Value)))
        End Using
    End Sub

    <Fact>
    Public Sub GeneralLedger_OpensTheJournalOfADocumentWithItsLines()
        oFixture.RunSql("ERPDB", "INSERT INTO GJ (ID, DESCRIPTION) VALUES ('GJ41', 'Accrual')",
                        "INSERT INTO GJ_DIST (GJ_ID, GL_ACCOUNT_ID, AMOUNT_TYPE, AMOUNT) VALUES ('GJ41', '5000', 'DR', 80), ('GJ41', '2100', 'CR', 80), ('GJ42', '5000', 'DR', 9)")
        Dim oShown As DataTable = Nothing
        Using oForm As New FGeneralLedger
            ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show())
            Dim oDetail = oForm.DsGL.DETAILS.NewDETAILSRow
            oDetail.BATCH_TYPE = "General Journal"
            oDetail.DOC_ID = "GJ41"
            oForm.DsGL.DETAILS.AddDETAILSRow(oDetail)
            oForm.DGV_DETAILS_GL.ActiveCell = oForm.DGV_DETAILS_GL.Rows(0).Cells("DOC_ID")
            Dim oView = oForm.DGV_DETAILS_GL.Controls.OfType(Of DataGridView).Single(Function(v) v.CurrentCell IsNot Nothing)

            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub()
                                                                  WhenShown(Of FReportViewer)(Sub(f)
                                                                                                  oShown = CType(f.ReportViewer1.LocalReport.DataSources.Single().Value, DataTable)
                                                                                                  f.Close()
                                                                                              End Sub)
                                                                  ' The user double-clicks the document id.
                                                                  GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oView, {New DataGridViewCellEventArgs(oView.CurrentCell.ColumnIndex, oView.CurrentCell.RowIndex)})
                                                              End Sub)

            Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
        End Using
        Assert.Equal({"2100 CR 80 Accrual", "5000 DR 80 Accrual"}, oShown.Rows.Cast(Of DataRow).Select(Function(r) r("GL_ACCOUNT_ID") & " " & r("AMOUNT_TYPE") & " " & CDec(r("AMOUNT")).ToString("0") & " " & r("DESCRIPTION")))
    End Sub

    <Fact>
    Public Sub Consolidator_AddsAnExcelMappingAndSavesItsWorkbook()
        Dim oMessages As List(Of String)
        Using oForm As New FConsolidator
            oMessages = ProgramFixture.AnswerMessageBoxes(Sub() oForm.Show())
            oMessages.AddRange(ProgramFixture.ClickTool(oForm, "Add Excel Mapping", Function() True))
            Dim oMapper = CType(oForm.TAB_CONTROL.ActiveTab.TabPage.Controls("UC_Mapper"), UC_ExcelMapper)
            oMessages.AddRange(ProgramFixture.AnswerMessageBoxes(Sub()
                                                                     oMapper.CMBO_DATABASES_MASTER.Value = "ERPDB"
                                                                     oMapper.TB_SEC_FRIENDLY_NAME.Text = "Budget"
                                                                 End Sub))
            oMessages.AddRange(ProgramFixture.ClickTool(oForm, "Save", Function() True))
        End Using

        Assert.Equal({"Excel Mapping Budget saved."}, oMessages)
        Dim oSheet = Infragistics.Documents.Excel.Workbook.Load(Module1.oCONSOLIDATION_EXCEL_FILES & "\Budget.xlsx").Worksheets(0)
        Assert.Equal({"Account Id", "Excel Account", "Period 1", "Period 12"}, {0, 2, 3, 14}.Select(Function(c) CStr(oSheet.Rows(0).Cells(c).Value)))
    End Sub

    <Fact>
    Public Sub SalesAnalysis_SavesTheBacklogViewAndLoadsItBack()
        oFixture.RunSql("SVDB", "INSERT INTO CUSTOMER_ORDER (ID, CUSTOMER_ID, STATUS, CURRENCY_ID, SELL_RATE, PROMISE_DATE) VALUES ('SO9', 'C9', 'R', 'USD', 1, NULL)",
                        "INSERT INTO CUST_ORDER_LINE (CUST_ORDER_ID, LINE_NO, PART_ID, ORDER_QTY, TOTAL_SHIPPED_QTY, UNIT_PRICE, TRADE_DISC_PERCENT, PROMISE_DATE) VALUES ('SO9', 1, 'P9', 3, 0, 5, 0, '2024-02-01')")
        Using oForm As New FSalesAnalysis
            Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub()
                                                                  oForm.Show()
                                                                  oForm.CMBO_DATABASES.Text = "SVDB"
                                                              End Sub)
            oMessages.AddRange(ProgramFixture.ClickTool(oForm, "Refresh", Function() oForm.DGV_BACKLOG.Rows.Count > 0))
            Dim oColumns = oForm.DGV_BACKLOG.DisplayLayout.Bands(0).Columns

            oColumns("PART_DESC").Hidden = True
            WhenShown(Of TorroRo.FSmartViewsCommon)(Sub(f)
                                                        f.Controls.OfType(Of TextBox).Single().Text = "Without part"
                                                        f.Controls.OfType(Of Button).Single().PerformClick()
                                                    End Sub)
            oMessages.AddRange(ProgramFixture.ClickTool(oForm, "BtnSaveView", Function() True))
            oColumns("PART_DESC").Hidden = False
            WhenShown(Of TorroRo.FSmartViewsCommon)(Sub(f)
                                                        Dim oList = f.Controls.OfType(Of ListBox).Single()
                                                        oList.SelectedIndex = oList.FindStringExact("Without part")
                                                        f.Controls.OfType(Of Button).Single().PerformClick()
                                                    End Sub)
            oMessages.AddRange(ProgramFixture.ClickTool(oForm, "BtnLoadView", Function() True))

            Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
            Assert.True(oForm.DGV_BACKLOG.DisplayLayout.Bands(0).Columns("PART_DESC").Hidden)
            Assert.Equal("SO9", oForm.DGV_BACKLOG.Rows.Single().Cells("CUST_ORDER_ID").Value)
        End Using
    End Sub
End Class
