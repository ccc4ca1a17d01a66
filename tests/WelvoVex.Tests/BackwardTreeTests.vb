''' <summary>
''' The backward tree: a customer-order line followed back through its shipment's FIFO source
''' into the work order, its requirement, leg and issue, and the issued lot's receipt.
''' </summary>
<Collection("App")>
Public Class BackwardTreeTests

    <Fact>
    Public Sub BackwardTree_FollowsTheCoLineBackToTheWorkOrderAndItsMaterialReceipt()
        Dim oServer = StartSqlServerStandIn("backward_tree_sql")
        Dim oDate = Today.AddDays(-5)
        Dim oDirection = WelvoVex.My.MySettings.Default.TraceTree_Back_or_For, oDocType = WelvoVex.My.MySettings.Default.OP_DOC_TYPE_Value
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                ' The shipment carries no lot, so its source comes from the FIFO distribution; the issue's lot leads to its receipt.
                Dim oInsert As New SqlClient.SqlCommand("INSERT INTO APPLICATION_GLOBAL (DBVERSION) VALUES ('7.1.2');" &
                    "INSERT INTO PART (ID, DESCRIPTION, STOCK_UM, FABRICATED, PURCHASED) VALUES ('BK-FG', 'GEAR BOX', 'EA', 'Y', 'N'), ('BK-RM', 'HOUSING', 'EA', 'N', 'Y'), ('BK-SUB', 'SHAFT', 'EA', 'Y', 'N');" &
                    "INSERT INTO CUSTOMER_ORDER (ID) VALUES ('BK-CO1');" &
                    "INSERT INTO CUST_ORDER_LINE (CUST_ORDER_ID, LINE_NO, PART_ID) VALUES ('BK-CO1', 1, 'BK-FG');" &
                    "INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID, PART_ID) VALUES ('W', 'BK-WO1', '1', '0', '0', 'BK-FG');" &
                    "INSERT INTO REQUIREMENT (WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO, SUBORD_WO_SUB_ID, PART_ID, CALC_QTY, ISSUED_QTY) VALUES " &
                    "('W', 'BK-WO1', '1', '0', '0', 10, 20, NULL, 'BK-RM', 4, 4), ('W', 'BK-WO1', '1', '0', '0', 20, 10, '1', NULL, 1, 1), ('W', 'BK-WO1', '1', '0', '1', 10, 10, NULL, 'BK-SUB', 1, 0);" &
                    "INSERT INTO INVENTORY_TRANS (TRANSACTION_ID, PART_ID, TYPE, CLASS, QTY, COSTED_QTY, TRANSACTION_DATE, PURC_ORDER_ID, PURC_ORDER_LINE_NO, CUST_ORDER_ID, CUST_ORDER_LINE_NO, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, REQ_PIECE_NO) VALUES " &
                    "(201, 'BK-RM', 'I', 'R', 4, 4, @oDate, 'BK-PO1', 1, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL), (202, 'BK-RM', 'O', 'I', 4, 4, @oDate, NULL, NULL, NULL, NULL, 'W', 'BK-WO1', '1', '0', '0', 10, 20)," &
                    "(203, 'BK-FG', 'I', 'R', 2, 2, @oDate, NULL, NULL, NULL, NULL, 'W', 'BK-WO1', '1', '0', '0', NULL, NULL), (204, 'BK-FG', 'O', 'I', 2, 2, @oDate, NULL, NULL, 'BK-CO1', 1, NULL, NULL, NULL, NULL, NULL, NULL, NULL);" &
                    "INSERT INTO INV_TRANS_DIST (IN_TRANS_ID, OUT_TRANS_ID, DIST_QTY) VALUES (201, 202, 4), (203, 204, 2);" &
                    "INSERT INTO TRACE_INV_TRANS (PART_ID, TRACE_ID, TRANSACTION_ID, QTY) VALUES ('BK-RM', 'BK-LOT', 201, 4), ('BK-RM', 'BK-LOT', 202, 4)", oConnection)
                oInsert.Parameters.AddWithValue("@oDate", oDate)
                oInsert.ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FTraceTree
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.OP_FORWARD_OR_BACKWARD.Value = "B"
                oForm.OP_DOC_TYPE_BACKWARD_TREE.Value = "CO"
                oForm.TB_DOC_ID_BACKWARD_TREE.Text = "BK-CO1"
                oForm.TB_LOT_OR_LINE_BACKWARD_TREE.Text = "1"
                oForm.Btn_Build_Tree.PerformClick()
                oWatcher.Pump(10000, Function() oForm.UC_BackwardTree.LBL_Now_Doing.Text.StartsWith("Backward tree process completed"))

                ' The tree's root stands for the order; the node texts are shown without their bold markup.
                oWatcher.Pump(300)
                Dim oShown As New List(Of String)
                Dim oNode = DirectCast(oForm.UC_BackwardTree.TREE, TreeView).Nodes(0)
                Do Until oNode Is Nothing
                    oShown.Add(oNode.Level & " " & oNode.Text)
                    oNode = oNode.NextVisibleNode
                Loop
                Assert.Equal({
                    "0 Backward Tree",
                    "1 Ln: 1   Part Id: BK-FG",
                    "2 Shipment  Trx:204  Qty: 2.00  Date: " & oDate,
                    "3 Receipt From WO (BK-WO1)  Trx: 203  Qty: 2.00  Date: " & oDate,
                    "4 WO: BK-WO1/1   Part Id: BK-FG",
                    "5 Op: 10 Pc: 20   Part Id: BK-RM   HOUSING  Qty Req: 4.00  Issued: 4.00",
                    "6 Issue  Trx:202  Qty: 4.00  Date: " & oDate & "   Trace Id: BK-LOT",
                    "7 Receipt From PO (BK-PO1)  Trx: 201  Qty: 4.00  Date: " & oDate & "   Trace Id: BK-LOT",
                    "5 Sub: BK-WO1-1/1   Part Id:   Qty Req: 1.00000000  Issued: 1.00000000",
                    "6 Op: 10 Pc: 10   Part Id: BK-SUB   SHAFT  Qty Req: 1.00  Issued: 0.00"}, oShown)
                Assert.Empty(oWatcher.Messages)
                oForm.Close()
            End Using
        Finally
            WelvoVex.My.MySettings.Default.TraceTree_Back_or_For = oDirection
            WelvoVex.My.MySettings.Default.OP_DOC_TYPE_Value = oDocType
            WelvoVex.My.MySettings.Default.Save()
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class

''' <summary>The permission screens: a grant saved through the screen is honoured by the program's own reader.</summary>
<Collection("App")>
Public Class PermissionScreensTests

    <Fact>
    Public Sub ReportPermission_SavedByTheScreen_IsTheOnlyReportTheUserIsOffered()
        Dim oServer = StartSqlServerStandIn("report_permission_sql")
        Dim oStock = ""
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO SYSUSERAUTH (NAME) VALUES ('RP-ANNA'), ('RP-BOB')", oConnection).ExecuteNonQuery()
            End Using
            Directory.CreateDirectory(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH)
            File.WriteAllText(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH & "\Payroll.rdl", "<Report/>")
            File.WriteAllText(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH & "\Stock.rdl", "<Report/>")
            ' RP-CARL is a user of another database only; his grant is in the file already.
            Dim oPayroll = GetListOfReportFilesInReportFolder().Single(Function(f) f.EndsWith("Payroll.rdl"))
            Dim ds As New DsPermissions
            ds.ReportsPermissions.Rows.Add("RP-CARL", "Payroll", oPayroll, "All")
            ds.ReportsPermissions.WriteXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)

            Using oWatcher As New MessageBoxWatcher, oForm As New FReportPermissionCtrl
                oForm.Show()
                oWatcher.Pump()
                oForm.CMBO_USERS.Value = "RP-ANNA"
                oForm.Btn_Add_Permission.PerformClick()
                ' The user picks Stock in the new row's report list.
                oStock = CStr(oForm.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("REPORTS_LIST").ValueListItems.Cast(Of Infragistics.Win.ValueListItem).Single(Function(i) i.DisplayText = "Stock").DataValue)
                Dim oCell = oForm.DGV_PERMISSION_CTRL.Rows(0).Cells("ReportName")
                oCell.Value = oStock
                GetType(FReportPermissionCtrl).GetMethod("DGV_PERMISSION_CTRL_AfterCellListCloseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oForm, {oForm.DGV_PERMISSION_CTRL, New Infragistics.Win.UltraWinGrid.CellEventArgs(oCell)})
                ' The user leaves the grid for the Save button.
                oForm.ActiveControl = oForm.DGV_PERMISSION_CTRL
                oForm.ActiveControl = oForm.Btn_Save
                oForm.Btn_Save.PerformClick()
                oWatcher.Pump(300)
                Assert.Equal({"Report permissions saved..."}, oWatcher.Messages)
                oForm.Close()
            End Using

            oENABLE_PERMMSION_CTROL = True
            USUARIO = "RP-ANNA"
            Assert.Equal({oStock}, GetListOfReportsThatCurrentUserCanRun())
            USUARIO = "RP-BOB"
            Assert.Empty(GetListOfReportsThatCurrentUserCanRun())
            USUARIO = "RP-CARL"
            Assert.Equal({oPayroll}, GetListOfReportsThatCurrentUserCanRun())
        Finally
            USUARIO = "SYSADM"
            oENABLE_PERMMSION_CTROL = False
            File.Delete(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            Directory.Delete(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH, True)
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub ReportPermission_SavedWhileTheDatabaseHasNoActiveUser_KeepsTheGrantsOfOtherDatabasesUsers()
        Dim oServer = StartSqlServerStandIn("report_permission_no_user_sql")
        Try
            Directory.CreateDirectory(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH)
            File.WriteAllText(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH & "\Payroll.rdl", "<Report/>")
            Dim ds As New DsPermissions
            ds.ReportsPermissions.Rows.Add("RP-CARL", "Payroll", GetListOfReportFilesInReportFolder().Single(Function(f) f.EndsWith("Payroll.rdl")), "All")
            ds.ReportsPermissions.WriteXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)

            Using oWatcher As New MessageBoxWatcher, oForm As New FReportPermissionCtrl
                oForm.Show()
                oWatcher.Pump()
                oForm.Btn_Save.PerformClick()
                oWatcher.Pump(300)
                Assert.Equal({"Report permissions saved..."}, oWatcher.Messages)
                oForm.Close()
            End Using

            Dim oSaved As New DsPermissions
            oSaved.ReportsPermissions.ReadXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            Assert.Equal("RP-CARL", oSaved.ReportsPermissions.Single().UserId)
        Finally
            File.Delete(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            Directory.Delete(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH, True)
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub ModulePermission_SavedByTheScreen_OpensThatModuleOnly()
        Dim oServer = StartSqlServerStandIn("module_permission_sql")
        Dim oConnectionString = oCONEXSTRING_SYSADM
        Try
            ' Main connects the program to the main database before any screen opens.
            oCONEXSTRING_SYSADM = "Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=" & oSYSADM_PSW
            Using oConnection As New SqlClient.SqlConnection(oCONEXSTRING_SYSADM)
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO SYSUSERAUTH (NAME) VALUES ('MP-CARL'), ('MP-DORA')", oConnection).ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FModulesPermissionCtrl
                oForm.Show()
                oWatcher.Pump()
                oForm.CMBO_USERS.Value = "MP-CARL"
                oForm.Btn_Add_Permission.PerformClick()
                ' The user picks "Part Trace Fix" in the new row's module list.
                oForm.DGV_PERMISSION_CTRL.Rows(0).Cells("MODULE").Value = oForm.DGV_PERMISSION_CTRL.DisplayLayout.ValueLists("MODULES_LIST").ValueListItems.Cast(Of Infragistics.Win.ValueListItem).Single(Function(i) i.DisplayText = "Part Trace Fix").DataValue
                oForm.ActiveControl = oForm.DGV_PERMISSION_CTRL
                oForm.ActiveControl = oForm.Btn_Save
                oForm.Btn_Save.PerformClick()
                oWatcher.Pump(300)
                Assert.Equal({"Permissions saved..."}, oWatcher.Messages)
                oForm.Close()
            End Using

            oENABLE_PERMMSION_CTROL = True
            ' The name FPrincipal asks for when the Trace Fix tool is clicked.
            Assert.True(HAS_PERMISSION_TO_ACCESS_MODULE("Trace Fix", "MP-CARL"))
            Assert.False(HAS_PERMISSION_TO_ACCESS_MODULE("WIP", "MP-CARL"))
            Assert.False(HAS_PERMISSION_TO_ACCESS_MODULE("Trace Fix", "MP-DORA"))
        Finally
            oENABLE_PERMMSION_CTROL = False
            oCONEXSTRING_SYSADM = oConnectionString
            File.Delete(oMODULES_PERMISSIONS_FILE_WITH_PATH)
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
