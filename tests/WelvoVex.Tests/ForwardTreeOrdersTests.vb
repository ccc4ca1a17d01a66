''' <summary>
''' The forward trace tree of a lot received on a purchase order and shipped on a customer order,
''' whose transactions carry no operation sequence or piece number, then adjusted out.
''' </summary>
<Collection("App")>
Public Class ForwardTreeOrdersTests

    <Fact>
    Public Sub BuildTree_ShowsThePoReceiptAndTheCoShipmentWithoutSequenceNumbers()
        Dim oServer = StartSqlServerStandIn("forward_tree_orders_sql")
        Dim oDate = Today.AddDays(-2)
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Dim oInsert As New SqlClient.SqlCommand("INSERT INTO PART (ID, DESCRIPTION) VALUES ('PP-1', 'VALVE');" &
                    "INSERT INTO TRACE (ID, PART_ID, IN_QTY, OUT_QTY) VALUES ('LOT-P', 'PP-1', 10, 4);" &
                    "INSERT INTO INVENTORY_TRANS (TRANSACTION_ID, PART_ID, TYPE, CLASS, QTY, TRANSACTION_DATE, PURC_ORDER_ID, PURC_ORDER_LINE_NO, CUST_ORDER_ID, CUST_ORDER_LINE_NO, OPERATION_SEQ_NO, REQ_PIECE_NO) VALUES " &
                    "(1, 'PP-1', 'I', 'R', 10, @oDate, 'PO-7', 2, NULL, NULL, NULL, NULL), (2, 'PP-1', 'O', 'I', 3, @oDate, NULL, NULL, 'CO-9', 1, NULL, NULL), (3, 'PP-1', 'O', 'A', 1, @oDate, NULL, NULL, NULL, NULL, NULL, NULL);" &
                    "INSERT INTO TRACE_INV_TRANS (PART_ID, TRACE_ID, TRANSACTION_ID, QTY) VALUES ('PP-1', 'LOT-P', 1, 10), ('PP-1', 'LOT-P', 2, -3), ('PP-1', 'LOT-P', 3, -1)", oConnection)
                oInsert.Parameters.AddWithValue("@oDate", oDate)
                oInsert.ExecuteNonQuery()
            End Using

            Using oWatcher As New MessageBoxWatcher, oForm As New FTraceTree
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.TB_PART.Text = "PP-1"
                oForm.Btn_Build_Tree.PerformClick()
                oWatcher.Pump(300)

                Dim oShown As New List(Of String)
                Dim oNode = oForm.TREE_FORWARD.Nodes(0).NextVisibleNode
                Do Until oNode Is Nothing
                    oShown.Add(oNode.Level & " " & oNode.Text)
                    oNode = oNode.NextVisibleNode
                Loop
                Assert.Equal({
                    "1 Part: PP-1   Trace: LOT-P   Qty on Hand: 6.00000000",
                    "2 Received from PO: PO-7/2   Qty: 10.0000   Trace Qty= 10.00   Trx Date: " & oDate & "   Trx Id: 1",
                    "2 Shipped on CO: CO-9/1   Trace Qty= 3.00   Trx Date: " & oDate & "   Trx Id: 2",
                    "2 Adjust-out   Trace Qty= 1.00   Trx Date: " & oDate & "   Trx Id: 3"}, oShown)
                ' Each node's order info is its own row's order; the adjustment has none.
                Assert.Equal({" PO: PO-7/2", "CO: CO-9/1", Nothing}, oForm.TREE_FORWARD.Nodes(0).Nodes(0).Nodes.Select(Function(n) CStr(n.Cells("oOrderInfo").Value)))
                Assert.Equal({"Tree completed"}, oWatcher.Messages)
                oForm.Close()
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
