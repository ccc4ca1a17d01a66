' Fills in and displays a work-in-process (WIP) analysis form. GetCustOrdersInfo walks the rows of
' DsWIP.WIP_CALC, looks up the customer order line each work order supplies, and copies that data
' back into the same row. REFRESH_WIP_EVOL loads WIP balance totals per posting date into
' DsWIP.WIP_EVOL and hands a copy to the chart. Both queries and the diagram share the connection
' string oCSTRING_WIP_SYSADM. The button handlers choose their target grid by the active tab key,
' and OpenDiagram relies on its caller to check that DGV_WIP has an active row.
Imports System.Data.SqlClient
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid

Partial Public Class FWIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a date, three flags and a work order string in one object, so they can be passed
    ''' around as a single argument.
    ''' </summary>
    Private Class oARGUMENTS_FOR_WIP_BGW
        Public oDATE As Date
        Public oRECONCILE_WITH_WIP_BAL As Boolean
        Public oOPEN_ORDERS_ONLY As Boolean
        Public oGetCustOrdersInfo As Boolean
        Public oWO As String
    End Class

    Public Delegate Sub dosomethingforme(ByVal oWO As String, ByVal oSTATUS As String, ByVal oDATE As Date)
    ''' <summary>
    ''' Adds customer order data to each WIP_CALC row in place, running one parameterised query per
    ''' row. Because it calls BGW_CALC_WIP.ReportProgress, it is meant to run inside that background
    ''' worker's work.
    ''' </summary>
    Private Sub GetCustOrdersInfo()
        Try
            'get datatable from sql data
            'TAKE ONLY FIRST ROW
            'REPORT COUNTER

            Dim oROWS As Integer = DsWIP.WIP_CALC.Count


            ' The SQL is wrapped in an XML literal's CDATA so it can span many lines as written,
            ' and DOC.Value returns it as plain text. The sub ID is fixed at '0', so only links to
            ' the top-level work order match.
            Dim DOC = <s></s>
            DOC.Add(New XCData("

SELECT        CUST_ORDER_LINE.CUST_ORDER_ID, CUSTOMER_ORDER.CUSTOMER_PO_REF, CUSTOMER_ORDER.CURRENCY_ID AS CO_CURRENCY, CUSTOMER.ID AS CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, 
                         ISNULL(CUST_ORDER_LINE.CUSTOMER_PART_ID, N'') AS CUSTOMER_PART_ID, ISNULL(CUST_ORDER_LINE.DESIRED_SHIP_DATE, CUSTOMER_ORDER.DESIRED_SHIP_DATE) AS CO_DESIRED_SHIP_DATE, 
                         CUST_ORDER_LINE.LINE_NO AS CO_LINE_NO, CUST_ORDER_LINE.ORDER_QTY AS CO_LN_ORD_QTY, CUST_ORDER_LINE.TOTAL_SHIPPED_QTY AS CO_LN_TOT_SHIP_QTY, 
                         CUST_ORDER_LINE.TOTAL_AMT_ORDERED * CUSTOMER_ORDER.SELL_RATE AS CO_LN_TOT_AMNT_ORD_SYS_CUR, 
                         CUST_ORDER_LINE.TOTAL_AMT_SHIPPED * CUSTOMER_ORDER.SELL_RATE AS CO_LN_TOT_AMNT_SHIP_SYS_CUR
FROM            DEMAND_SUPPLY_LINK LEFT OUTER JOIN
                         CUSTOMER RIGHT OUTER JOIN
                         CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID RIGHT OUTER JOIN
                         CUST_ORDER_LINE ON CUSTOMER_ORDER.ID = CUST_ORDER_LINE.CUST_ORDER_ID ON DEMAND_SUPPLY_LINK.DEMAND_BASE_ID = CUST_ORDER_LINE.CUST_ORDER_ID AND 
                         DEMAND_SUPPLY_LINK.DEMAND_SEQ_NO = CUST_ORDER_LINE.LINE_NO
WHERE        (DEMAND_SUPPLY_LINK.SUPPLY_BASE_ID = @BASE_ID) AND (DEMAND_SUPPLY_LINK.SUPPLY_LOT_ID = @LOT_ID) AND (DEMAND_SUPPLY_LINK.SUPPLY_SPLIT_ID = @SPLIT_ID) AND 
                         (DEMAND_SUPPLY_LINK.SUPPLY_SUB_ID = '0')
ORDER BY CUST_ORDER_LINE.CUST_ORDER_ID, CO_LINE_NO

 "))

            Dim oSQLSTR As String = DOC.Value

            ' One command is built once and reused for every row, and only its three parameter
            ' values change per iteration.
            Dim oSQLCMD As New SqlClient.SqlCommand
            oSQLCMD.CommandText = oSQLSTR
            oSQLCMD.Parameters.Add("@BASE_ID", SqlDbType.VarChar)
            oSQLCMD.Parameters.Add("@LOT_ID", SqlDbType.VarChar)
            oSQLCMD.Parameters.Add("@SPLIT_ID", SqlDbType.VarChar)

            ' DT is created once outside the loop and filled again for each work order.
            Dim DT As New DataTable
            For i As Integer = 0 To oROWS - 1

                oSQLCMD.Parameters("@BASE_ID").Value = DsWIP.WIP_CALC.Item(i).BASE_ID
                oSQLCMD.Parameters("@LOT_ID").Value = DsWIP.WIP_CALC.Item(i).LOT_ID
                oSQLCMD.Parameters("@SPLIT_ID").Value = DsWIP.WIP_CALC.Item(i).SPLIT_ID

                BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DT, oSQLCMD, oCSTRING_WIP_SYSADM, True)

                ' Only the first returned row is used, which is the lowest order ID and line
                ' number under the ORDER BY. When no order is linked, the WIP row is left
                ' unchanged. Null columns are skipped so they never overwrite values the row
                ' already holds, and each column name must exist in WIP_CALC.
                If DT.Rows.Count > 0 Then
                    For Each oc As DataColumn In DT.Columns
                        If Not IsDBNull(DT.Rows(0).Item(oc)) Then
                            DsWIP.WIP_CALC.Item(i).Item(oc.ColumnName) = DT.Rows(0).Item(oc)
                        End If

                    Next
                End If
                ' The percentage is taken before the row is counted. For example, with 4 rows the
                ' reports are 0, 25, 50 and 75, and the 100 after the loop closes the range.
                BGW_CALC_WIP.ReportProgress(((i) / (oROWS)) * 100, "Gathering Customer Orders info" & vbCrLf & "Row " & i + 1 & " of " & oROWS)
            Next

            BGW_CALC_WIP.ReportProgress(100, "Finalizing process...")
            ' The short pause keeps the final progress message visible before the worker finishes.
            Threading.Thread.Sleep(500)
        Catch ex As Exception
            MsgBox("Error while getting Customer Orders Info " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the WIP evolution series, meaning the material, labor, burden and service amounts
    ''' summed per posting date, and redraws the chart from it.
    ''' </summary>
    Private Sub REFRESH_WIP_EVOL()
        Try
            Dim str As String

            ' The currency filter depends on the database version. Below 709, balances are matched
            ' to APPLICATION_GLOBAL's system currency. From 709 on, they are matched to the
            ' functional currency of the first active accounting entity that TOP (1) returns.
            If oDB_VERSION < 709 Then
                Dim doc = <s></s>
                doc.Add(New XCData("

SELECT        WIP_BALANCE.POSTING_DATE,
                         SUM(WIP_BALANCE.MATERIAL_AMOUNT + WIP_BALANCE.LABOR_AMOUNT + WIP_BALANCE.BURDEN_AMOUNT + WIP_BALANCE.SERVICE_AMOUNT)
                         AS WIP_BAL_SYS_CUR
FROM            WIP_BALANCE INNER JOIN
                         APPLICATION_GLOBAL ON WIP_BALANCE.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
GROUP BY WIP_BALANCE.POSTING_DATE
ORDER BY WIP_BALANCE.POSTING_DATE

 "))
                str = doc.Value
            Else


            Dim doc = <s></s>
            doc.Add(New XCData("

                SELECT     WIP_BALANCE.POSTING_DATE,
                      SUM(WIP_BALANCE.MATERIAL_AMOUNT + WIP_BALANCE.LABOR_AMOUNT + WIP_BALANCE.BURDEN_AMOUNT + WIP_BALANCE.SERVICE_AMOUNT)
                      AS WIP_BAL_SYS_CUR
FROM         WIP_BALANCE INNER JOIN
                          (SELECT     TOP (1) FUNCTIONAL_CURRENCY_ID
                            FROM          ACCOUNTING_ENTITY AS a1
                            WHERE      (STATUS = 'A')) AS ae1 ON WIP_BALANCE.CURRENCY_ID = ae1.FUNCTIONAL_CURRENCY_ID
GROUP BY WIP_BALANCE.POSTING_DATE
ORDER BY WIP_BALANCE.POSTING_DATE

 "))
                str = doc.Value
            End If


            Dim oCMD As New SqlClient.SqlCommand
            oCMD.CommandText = str
            ' The table is cleared first so that repeated refreshes replace the series instead of
            ' adding duplicate posting dates.
            DsWIP.WIP_EVOL.Clear()
            GenericTableFiller(DsWIP.WIP_EVOL, oCMD, oCSTRING_WIP_SYSADM)


            oCMD = Nothing
            ' The chart gets its own copy of the table, so later clears of WIP_EVOL do not empty
            ' the chart's data.
            UC_Chart1.dt = DsWIP.WIP_EVOL.Copy
            UC_Chart1.REFRESH_CHART()
        Catch ex As Exception
            MsgBox("Error while calculating WIP-Evolution" & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub
    ''' <summary>
    ''' Clears every table in DsWIP, then shows the grid's visible row count, which is normally zero
    ''' once the data is gone.
    ''' </summary>
    Private Sub ClearAll()
        Try
            DsWIP.Clear()
            LBL_ROWS.Text = "Rows: " & DGV_WIP.Rows.FilteredInNonGroupByRowCount
            LBL_ROWS.Refresh()
        Catch ex As Exception
            MsgBox("Error while clearing data " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the data first, then shows or hides the two column groups to match their checkboxes.
    ''' Groups that do not exist in the layout are skipped.
    ''' </summary>
    Private Sub HideShowColumns()
        Call ClearAll()

        If DGV_WIP.DisplayLayout.Bands(0).Groups.Exists("Split Trans Info") Then
            DGV_WIP.DisplayLayout.Bands(0).Groups("Split Trans Info").Hidden = Not ChkShowSplitInfo.Checked
        End If

        If ChkShowSplitInfo.Checked Then
            DGV_WIP.DisplayLayout.AutoFitStyle = AutoFitStyle.None
        Else
            DGV_WIP.DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

        End If

        If DGV_WIP.DisplayLayout.Bands(0).Groups.Exists("Cust Order Info") Then
            DGV_WIP.DisplayLayout.Bands(0).Groups("Cust Order Info").Hidden = Not CHK_GET_CO_INFO.Checked

        End If

        ' This check runs after the split-info check, so it wins. With split info unchecked but
        ' customer order info checked, the auto-fit setting ends up as None, not ResizeAllColumns.
        If CHK_GET_CO_INFO.Checked Then
            DGV_WIP.DisplayLayout.AutoFitStyle = AutoFitStyle.None
        End If

    End Sub
    ''' <summary>
    ''' Builds and shows, as a modal window, a tree diagram for the work order in the grid's active
    ''' row. The active row must not be Nothing, which BtnShowDiagramSelectedWO_Click checks before
    ''' calling.
    ''' </summary>
    Private Sub OpenDiagram()

        Try
            Dim oBASE_ID As String = ""
            Dim oLOT_ID As String = ""
            Dim oSPLIT_ID As String = ""

            oBASE_ID = DGV_WIP.DisplayLayout.ActiveRow.Cells("BASE_ID").Value
            oLOT_ID = DGV_WIP.DisplayLayout.ActiveRow.Cells("LOT_ID").Value
            oSPLIT_ID = DGV_WIP.DisplayLayout.ActiveRow.Cells("SPLIT_ID").Value

            Dim FD As New FDiagram

            ' The diagram window is sized to 95% of this form's height and width.
            FD.Height = Me.Height * 0.95
            FD.Width = Me.Width * 0.95


            Dim oNodeInfo As New Graphs.BusinessLayer.Common.TorsatraTreeModelNodeData
            oNodeInfo.NodeType = Graphs.BusinessLayer.Enums.NodeType.WorkOrderHeader
            oNodeInfo.Info.BaseId = oBASE_ID
            oNodeInfo.Info.LotId = oLOT_ID
            oNodeInfo.Info.SpliId = oSPLIT_ID
            ' The sub ID "0" targets the work order header, matching the sub ID used in the
            ' customer order query.
            oNodeInfo.Info.SubId = "0"
            oNodeInfo.FixText()
            FD.Text = "Diagram for Work Order: " & oBASE_ID & " Lot: " & oLOT_ID
            Dim oDiagramVM As Graphs.BusinessLayer.ViewModels.GoXamDiagramViewModel = FD.UcGoXam1.diagramViewModel

            oDiagramVM.ConnectionStringSysadmSql = oCSTRING_WIP_SYSADM

            ' BuildWoTree must fill the view model's nodes before the loop below reads
            ' AllNodesForGoXam and before ConnectTreeToModel links the tree to the model.
            oDiagramVM.BuildWoTree(oNodeInfo)

            Dim allWoStepsInfo As New List(Of Graphs.BusinessLayer.WO.WoOpReqInfo)

            ' Gathers each node's info into a list for the details grid, setting Comments to the
            ' node type name and WoType to the node key.
            For Each node As Graphs.BusinessLayer.Common.TorsatraTreeModelNodeData In oDiagramVM.AllNodesForGoXam
                allWoStepsInfo.Add(node.Info)
                node.Info.Comments = node.NodeType.ToString()
                node.Info.WoType = node.Key
            Next

            FD.DGV_DETAILS.DataSource = allWoStepsInfo

            FD.UcGoXam1.ConnectTreeToModel()


            oChiv.TE("Opening WO diagram: " & oBASE_ID)
            FD.ShowDialog()

        Catch ex As Exception
            MsgBox("Error while trying to build WO diagram." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub
    Private Sub Btn_Refresh_Click(sender As Object, e As EventArgs) Handles Btn_Refresh.Click
        REFRESH_WIP()
    End Sub

    ''' <summary>
    ''' Exports the grid of the active tab. Tabs other than the two listed export nothing.
    ''' </summary>
    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click

        Select Case TAB_CONTROL.ActiveTab.Key

            Case "WIP Analysis"
                TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_WIP, "", False, False)

            Case "WIP_BAL_BY_GL"
                TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_WIP_BALANCE_BY_GL, "", False, False)

        End Select

    End Sub

    Private Sub Btn_Refresh_WIP_Evol_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_WIP_Evol.Click
        REFRESH_WIP_EVOL()

    End Sub

    Private Sub BtnChatIt_Click(sender As Object, e As EventArgs) Handles BtnChatIt.Click
        CHART_IT(DGV_WIP)
    End Sub


    ''' <summary>
    ''' Opens a fixed web address with the system's default handler, and any failure to start it is
    ''' ignored.
    ''' </summary>
    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs) Handles LBL_EnhancementReq.Click
        Try
            Process.Start("https://enhancements.example/requests/addrequest")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The grid is first assigned to the shared PUBLIC_GENERIC_DGV variable, and the preview is run
    ''' through that variable.
    ''' </summary>
    Private Sub BtnQuickPrintDGV_WIP_Click(sender As Object, e As EventArgs) Handles BtnQuickPrintDGV_WIP.Click
        Try
            PUBLIC_GENERIC_DGV = DGV_WIP
            PUBLIC_GENERIC_DGV.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub BtnQuickPrintDGV_INV_BALANCE_BY_GL_Click(sender As Object, e As EventArgs) Handles BtnQuickPrintDGV_INV_BALANCE_BY_GL.Click
        Try
            PUBLIC_GENERIC_DGV = DGV_WIP_BALANCE_BY_GL
            PUBLIC_GENERIC_DGV.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the reset flag before closing the form. The message tells the user the default layout
    ''' appears only after the window is reopened.
    ''' </summary>
    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        oRESET_GRID_LAYOUTS_FWIP = True
        Me.Close()
        MsgBox("Please re-open the window to see the grid restored to the default layout.", vbInformation, "TORSATRA365")
    End Sub

    Private Sub BtnShowDiagramSelectedWO_Click(sender As Object, e As EventArgs) Handles BtnShowDiagramSelectedWO.Click
        Try
            If IsNothing(DGV_WIP.DisplayLayout.ActiveRow) Then
                MsgBox("Please select a Work Order and try again", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            OpenDiagram()
        Catch ex As Exception
            MsgBox("Error while trying to open diagram " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Smart views can be saved only for the WIP Analysis grid, and any other tab shows a hint
    ''' instead.
    ''' </summary>
    Private Sub Btn_Save_Layout_Click(sender As Object, e As EventArgs) Handles Btn_Save_Layout.Click
        Try
            Select Case TAB_CONTROL.ActiveTab.Key

                Case "WIP Analysis"
                    Dim oFSmartView As New TorroRo.FSmartViewsCommon() With {.oLOAD_or_SAVE = "Save", .oDGV = DGV_WIP}

                    oFSmartView.ShowDialog()


                Case Else
                    MsgBox("Select the WIP Analysis tab and try again", vbInformation, "TORSATRA365")
            End Select
        Catch ex As Exception
            MsgBox("Error while saving Smart View ..." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Loads a smart view into DGV_WIP through the same dialog, with the mode set to "Load". It is
    ''' limited to the WIP Analysis tab in the same way as saving.
    ''' </summary>
    Private Sub Btn_Load_Layout_Click(sender As Object, e As EventArgs) Handles Btn_Load_Layout.Click
        Try
            Select Case TAB_CONTROL.ActiveTab.Key

                Case "WIP Analysis"
                    Dim oFSmartView As New TorroRo.FSmartViewsCommon() With {.oLOAD_or_SAVE = "Load", .oDGV = DGV_WIP}

                    oFSmartView.ShowDialog()

                Case Else
                    MsgBox("Select the WIP Analysis tab and try again", vbInformation, "TORSATRA365")
            End Select
        Catch ex As Exception
            MsgBox("Error while saving smart view ..." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
End Class
