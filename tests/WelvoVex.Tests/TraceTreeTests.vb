Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The forward trace tree: a received lot, issued into a work order whose output was received
''' under another trace; and the trace fix screen running one integrity test.
''' </summary>
<Collection("App")>
Public Class TraceTreeTests

    <Fact>
    Public Sub BuildTree_FollowsTheLotThroughTheWorkOrderIntoItsProducedTrace()
        Dim oServer = StartSqlServerStandIn("trace_tree_sql")
        Dim oDate = Today.AddDays(-3)
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Dim oInsert As New SqlClient.SqlCommand("INSERT INTO PART (ID, DESCRIPTION) VALUES ('RM-1', 'STEEL BAR'), ('FG-1', 'SHAFT');" &
                    "INSERT INTO TRACE (ID, PART_ID, IN_QTY, OUT_QTY) VALUES ('LOT-A', 'RM-1', 10, 4), ('LOT-B', 'FG-1', 2, 0);" &
                    "INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID, PART_ID, STATUS, DESIRED_QTY, RECEIVED_QTY) VALUES ('W', 'WO-1', '1', '0', '0', 'FG-1', 'R', 2, 2);" &
                    "INSERT INTO INVENTORY_TRANS (TRANSACTION_ID, PART_ID, TYPE, CLASS, QTY, TRANSACTION_DATE, PURC_ORDER_ID, PURC_ORDER_LINE_NO, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, REQ_PIECE_NO) VALUES " &
                    "(1, 'RM-1', 'I', 'R', 10, @oDate, 'PO-1', 1, NULL, NULL, NULL, NULL, NULL, 0, 0), (2, 'RM-1', 'O', 'I', 4, @oDate, NULL, NULL, 'W', 'WO-1', '1', '0', '0', 10, 20), (3, 'FG-1', 'I', 'R', 2, @oDate, NULL, NULL, 'W', 'WO-1', '1', '0', '0', 0, 0);" &
                    "INSERT INTO TRACE_INV_TRANS (PART_ID, TRACE_ID, TRANSACTION_ID, QTY) VALUES ('RM-1', 'LOT-A', 1, 10), ('RM-1', 'LOT-A', 2, -4), ('FG-1', 'LOT-B', 3, 2)", oConnection)
                oInsert.Parameters.AddWithValue("@oDate", oDate)
                oInsert.ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FTraceTree
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.TB_PART.Text = "RM-1"
                oForm.Btn_Build_Tree.PerformClick()
                oWatcher.Pump(300)

                ' The build leaves every node expanded, so the walk in display order meets them all.
                Dim oShown As New List(Of String)
                Dim oNode = oForm.TREE_FORWARD.Nodes(0).NextVisibleNode
                Do Until oNode Is Nothing
                    oShown.Add(oNode.Level & " " & oNode.Text)
                    oNode = oNode.NextVisibleNode
                Loop
                Assert.Equal({
                    "1 Part: RM-1   Trace: LOT-A   Qty on Hand: 6.00000000",
                    "2 Received from PO: PO-1/1   Qty: 10.0000   Trace Qty= 10.00   Trx Date: " & oDate & "   Trx Id: 1",
                    "2 Issued to WO: WO-1/1-0 Seq# 10 Pc# 20    Trace Qty= 4.00   Trx Date: " & oDate & "   Trx Id: 2",
                    "3 WO: WO-1/1.0 Produced part: FG-1 Trace: LOT-B - Trace Qty= 2.00 | Date: " & oDate & " | Trx: 3",
                    "4 Part: FG-1   Trace: LOT-B   Qty on Hand: 2.00000000",
                    "5 Received from WO: WO-1/1-0   Trace Qty= 2.00   Trx Date: " & oDate & "   Trx Id: 3"}, oShown)
                Assert.Equal({"Tree completed"}, oWatcher.Messages)
                oForm.Close()
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub BuildTree_ExpandsATreeOfManyVisibleNodesToTheEnd()
        ' 400 parts of 250 lines each: 100,400 nodes that the expand walk meets one by one.
        Dim oRoot As New Infragistics.Win.UltraWinTree.UltraTreeNode
        For i = 1 To 400
            Dim oPart = oRoot.Nodes.Add(New Infragistics.Win.UltraWinTree.UltraTreeNode)
            For j = 1 To 250
                oPart.Nodes.Add(New Infragistics.Win.UltraWinTree.UltraTreeNode)
            Next
        Next
        Using oWatcher As New MessageBoxWatcher, oForm As New FTraceTree
            GetType(FTraceTree).GetMethod("EXPAND_ALL_TREE", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oForm, {oRoot})
            oWatcher.Pump(300)

            Assert.True(oRoot.Nodes(399).Expanded)
            Assert.Equal({"Tree completed"}, oWatcher.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TraceFix_RunTest_ShowsThePartWhoseQtyDiffersFromItsLocations()
        Dim oServer = StartSqlServerStandIn("trace_fix_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO PART (ID, DESCRIPTION, STOCK_UM, QTY_ON_HAND) VALUES ('P-1', 'BOLT', 'EA', 5), ('P-2', 'NUT', 'EA', 2);" &
                    "INSERT INTO PART_LOCATION (PART_ID, WAREHOUSE_ID, LOCATION_ID, QTY) VALUES ('P-1', 'MAIN', 'A1', 3), ('P-1', 'MAIN', 'A2', 1), ('P-2', 'MAIN', 'A1', 2)", oConnection).ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FTraceFix
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                Dim oSummary = oForm.DGV_TRACE_FIX_SUMMARY
                oSummary.ActiveRow = oSummary.Rows.Cast(Of UltraGridRow).Single(Function(r) CShort(r.Cells("TestNumber").Value) = 10)
                ' The grid raises ClickCellButton with the row's Run cell when its button is clicked.
                GetType(FTraceFix).GetMethod("DGV_SUMMARY_ClickCellButton", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oForm, {oSummary, New CellEventArgs(oSummary.ActiveRow.Cells("btnRunQuery"))})

                Dim oDetails = oForm.DGV_TRACEFIX_DETAILS
                Assert.Equal("Qty MisMatch Between Part and Part Location (1)", oDetails.Text)
                Dim oRow = oDetails.Rows.Cast(Of UltraGridRow).Single()
                Assert.Equal("P-1", oRow.Cells("Part").Value)
                Assert.Equal(5D, CDec(oRow.Cells("Qty On Hand").Value))
                Assert.Equal(4D, CDec(oRow.Cells("Tot Qty From Loc").Value))
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub TraceInvTrx_SaveAfterDeletingARow_RecalculatesTheTracesOutQty()
        Dim oServer = StartSqlServerStandIn("trace_inv_trx_sql")
        Try
            Dim oConnectionString = "Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM"
            Using oConnection As New SqlClient.SqlConnection(oConnectionString)
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO TRACE (ID, PART_ID, IN_QTY, OUT_QTY) VALUES ('LOT-T', 'P-T', 10, 4);" &
                    "INSERT INTO INVENTORY_TRANS (TRANSACTION_ID, PART_ID, TYPE, CLASS, QTY) VALUES (1, 'P-T', 'I', 'R', 10), (2, 'P-T', 'O', 'I', 4);" &
                    "INSERT INTO TRACE_INV_TRANS (PART_ID, TRACE_ID, TRANSACTION_ID, QTY, COSTED_QTY, CREATE_DATE) VALUES ('P-T', 'LOT-T', 1, 10, 10, '2026-01-05'), ('P-T', 'LOT-T', 2, -4, 4, '2026-01-05')", oConnection).ExecuteNonQuery()
            End Using

            ' The trace fix screen lists the part's trace transactions as its "All" button does.
            Using oWatcher As New MessageBoxWatcher, oForm As New FTraceInvTrx With {.oCSTRING_SYSADM_TRACE_INV_TRX_FOR_UPDATE = oConnectionString}
                oForm.TB_PART_ID.Text = "P-T"
                oForm.TB_TRACE_ID.Text = "%"
                oForm.REFRESH_TRACE_INV_TRX()
                oForm.Show()
                oWatcher.Pump()
                ' The user deletes the issue's row and saves.
                oForm.DsTraceFix.TRACE_INV_TRANS_FOR_UPDATE.Single(Function(r) r.TRANSACTION_ID = 2).Delete()
                oForm.BtnSave.PerformClick()
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using

            Using oConnection As New SqlClient.SqlConnection(oConnectionString)
                oConnection.Open()
                Assert.Equal(0D, CDec(New SqlClient.SqlCommand("SELECT OUT_QTY FROM TRACE WHERE ID = 'LOT-T'", oConnection).ExecuteScalar()))
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub TraceInvTrx_SaveAfterMovingARowToAnotherTrace_RecalculatesBothTraces()
        Dim oServer = StartSqlServerStandIn("trace_inv_trx_move_sql")
        Try
            Dim oConnectionString = "Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM"
            Using oConnection As New SqlClient.SqlConnection(oConnectionString)
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO TRACE (ID, PART_ID, IN_QTY, OUT_QTY) VALUES ('LOT-T', 'P-T', 10, 4), ('LOT-U', 'P-T', 5, 0);" &
                    "INSERT INTO INVENTORY_TRANS (TRANSACTION_ID, PART_ID, TYPE, CLASS, QTY) VALUES (1, 'P-T', 'I', 'R', 10), (2, 'P-T', 'O', 'I', 4), (3, 'P-T', 'I', 'R', 5);" &
                    "INSERT INTO TRACE_INV_TRANS (PART_ID, TRACE_ID, TRANSACTION_ID, QTY, COSTED_QTY, CREATE_DATE) VALUES ('P-T', 'LOT-T', 1, 10, 10, '2026-01-05'), ('P-T', 'LOT-T', 2, -4, 4, '2026-01-05'), ('P-T', 'LOT-U', 3, 5, 5, '2026-01-05')", oConnection).ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FTraceInvTrx With {.oCSTRING_SYSADM_TRACE_INV_TRX_FOR_UPDATE = oConnectionString}
                oForm.TB_PART_ID.Text = "P-T"
                oForm.TB_TRACE_ID.Text = "%"
                oForm.REFRESH_TRACE_INV_TRX()
                oForm.Show()
                oWatcher.Pump()
                ' The user moves the issue's row to the other trace and saves.
                oForm.DsTraceFix.TRACE_INV_TRANS_FOR_UPDATE.Single(Function(r) r.TRANSACTION_ID = 2).TRACE_ID = "LOT-U"
                oForm.BtnSave.PerformClick()
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using

            Using oConnection As New SqlClient.SqlConnection(oConnectionString)
                oConnection.Open()
                Dim oOutQty = New SqlClient.SqlCommand("SELECT OUT_QTY FROM TRACE ORDER BY ID", oConnection).ExecuteReader()
                Dim oShown As New List(Of Decimal)
                While oOutQty.Read()
                    oShown.Add(oOutQty.GetDecimal(0))
                End While
                Assert.Equal({0D, 4D}, oShown)
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub TraceFix_RunTestAgainWhenTheServerIsGone_ShowsNoCountFromTheEarlierRun()
        Dim oServer = StartSqlServerStandIn("trace_fix_rerun_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO PART (ID, DESCRIPTION, STOCK_UM, QTY_ON_HAND) VALUES ('P-1', 'BOLT', 'EA', 5);" &
                    "INSERT INTO PART_LOCATION (PART_ID, WAREHOUSE_ID, LOCATION_ID, QTY) VALUES ('P-1', 'MAIN', 'A1', 3)", oConnection).ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FTraceFix
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                Dim oSummary = oForm.DGV_TRACE_FIX_SUMMARY
                oSummary.ActiveRow = oSummary.Rows.Cast(Of UltraGridRow).Single(Function(r) CShort(r.Cells("TestNumber").Value) = 10)
                Dim oRunClick = GetType(FTraceFix).GetMethod("DGV_SUMMARY_ClickCellButton", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                oRunClick.Invoke(oForm, {oSummary, New CellEventArgs(oSummary.ActiveRow.Cells("btnRunQuery"))})
                Assert.Equal("Qty MisMatch Between Part and Part Location (1)", oForm.DGV_TRACEFIX_DETAILS.Text)

                ' The database server stops; the user runs the same test again.
                oServer.Kill()
                oServer.WaitForExit(5000)
                oRunClick.Invoke(oForm, {oSummary, New CellEventArgs(oSummary.ActiveRow.Cells("btnRunQuery"))})
                oWatcher.Pump(300)

                Assert.StartsWith("Error while running test", oWatcher.Messages.Single())
                Assert.Equal("Qty MisMatch Between Part and Part Location ()", oForm.DGV_TRACEFIX_DETAILS.Text)
                oForm.Close()
            End Using
        Finally
            If Not oServer.HasExited Then oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
