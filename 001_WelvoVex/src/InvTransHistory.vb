' Reads a part's inventory transactions up to a cutoff date from SQL Server and turns them into
' chart points that carry per-transaction and running quantity and cost values. The query returns
' signed quantities and costs, so inbound rows add to the running totals and outbound rows
' subtract. Rows come back ordered by date and then transaction id, and one pass accumulates the
' totals in that order. Each point also gets hover text built from the same row.
Imports BMScommon
Imports System.Data.SqlClient
Imports BravoBex.FancyCharts
Public Class InvTransHistory

    ''' <summary>
    ''' Returns one point per matching transaction, or an empty collection if none match. It returns
    ''' Nothing only when an ArgumentException is caught, and other exceptions reach the caller.
    ''' </summary>
    Public Shared Function GetDataForChart(oCONEXSTRING_SYSADM_TRANS_DETAILS As String, oMAX_DATE_FOR_DETAILS As DateTime, oPART_ID As String, oFILTER_WHS As String, oSITE As String, oDB_VERSION As Integer) As ObjectModel.ObservableCollection(Of Common.InvTransHistoryDataPoint)
        Try

            Dim approximateTransHist As New DataTable

            Dim scrpt As String

            ' Versions below 709 use a script with no site filter. Newer versions add SITE_ID LIKE
            ' @SITE_ID, so the site value is matched as a LIKE pattern.
            If oDB_VERSION < 709 Then
                scrpt = <s><![CDATA[

--Set @oPART_ID= '17263-2'
--Set @oWAREHOUSE_ID= '%'
--Set @oMAX_DATE= '2020/10/10'

SELECT        INVENTORY_TRANS.TRANSACTION_ID, INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.TRANSACTION_DATE, ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') AS WAREHOUSE_ID, ISNULL (INVENTORY_TRANS.DESCRIPTION, '') DESCRIPTION,
                         CASE type WHEN 'I' THEN QTY ELSE (- QTY) END AS QTY, CASE type WHEN 'I' THEN ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST ELSE - (ISNULL(oMAT, 0) + ISNULL(oLAB, 0)
                         + ISNULL(oBUR, 0) + ISNULL(oSER, 0)) END AS TransCost, ISNULL(CASE type WHEN 'I' THEN ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST ELSE - (ISNULL(oMAT, 0) + ISNULL(oLAB, 0)
                         + ISNULL(oBUR, 0) + ISNULL(oSER, 0)) END / NULLIF(INVENTORY_TRANS.QTY, 0), 0) AS TotUnitCost, INVENTORY_TRANS.TRANSFER_TRANS_ID AS [Xfer Trx Id], CASE WHEN NOT INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL
                         THEN 'Transfer' ELSE (CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                         ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END) END AS TRX_TYPE
FROM            INVENTORY_TRANS LEFT OUTER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR, SUM(ACT_SERVICE_COST) AS oSER
                               FROM            INV_TRANS_DIST
                               GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (INVENTORY_TRANS.PART_ID LIKE @oPART_ID) AND (ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID

 ]]></s>.Value
            Else
                ' Inbound rows (type 'I') take their own actual costs. Other rows take the negated
                ' sum of their INV_TRANS_DIST costs, with a missing distribution counting as 0.
                ' Unit cost divides by the unsigned quantity, and NULLIF plus ISNULL turn a zero
                ' quantity into a unit cost of 0.
                scrpt = <s><![CDATA[

 --Declare @oPART_ID as varchar (50)
--Declare @oWAREHOUSE_ID as varchar (50)
--Declare @oMAX_DATE as date

--Set @oPART_ID= '17263-2'
--Set @oWAREHOUSE_ID= '%'
--Set @oMAX_DATE= '2020/10/10'

SELECT        INVENTORY_TRANS.TRANSACTION_ID, INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.TRANSACTION_DATE, ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') AS WAREHOUSE_ID, ISNULL (INVENTORY_TRANS.DESCRIPTION, '') DESCRIPTION,
                         CASE type WHEN 'I' THEN QTY ELSE (- QTY) END AS QTY, CASE type WHEN 'I' THEN ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST ELSE - (ISNULL(oMAT, 0) + ISNULL(oLAB, 0)
                         + ISNULL(oBUR, 0) + ISNULL(oSER, 0)) END AS TransCost, ISNULL(CASE type WHEN 'I' THEN ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST ELSE - (ISNULL(oMAT, 0) + ISNULL(oLAB, 0)
                         + ISNULL(oBUR, 0) + ISNULL(oSER, 0)) END / NULLIF(INVENTORY_TRANS.QTY, 0), 0) AS TotUnitCost, INVENTORY_TRANS.TRANSFER_TRANS_ID AS [Xfer Trx Id], CASE WHEN NOT INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL
                         THEN 'Transfer' ELSE (CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                         ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END) END AS TRX_TYPE
FROM            INVENTORY_TRANS LEFT OUTER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR, SUM(ACT_SERVICE_COST) AS oSER
                               FROM            INV_TRANS_DIST
                               GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (INVENTORY_TRANS.PART_ID LIKE @oPART_ID) AND (ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID)

AND (SITE_ID LIKE @SITE_ID)

ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID

 ]]></s>.Value
            End If

            ' The "All Whse" choice becomes the LIKE wildcard "%", which matches every warehouse,
            ' including the '' used for a null warehouse.
            If oFILTER_WHS = "All Whse" Then oFILTER_WHS = "%"

            Dim cmdApproxCost As New SqlCommand
            cmdApproxCost.CommandText = scrpt
            ' All four parameters are added for both scripts, though only the newer script refers
            ' to @SITE_ID.
            cmdApproxCost.Parameters.Add("@oMAX_DATE", SqlDbType.DateTime)
            cmdApproxCost.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
            cmdApproxCost.Parameters.Add("@oWAREHOUSE_ID", SqlDbType.VarChar)
            cmdApproxCost.Parameters.Add("@SITE_ID", SqlDbType.VarChar)
            cmdApproxCost.Parameters("@oMAX_DATE").Value = oMAX_DATE_FOR_DETAILS
            cmdApproxCost.Parameters("@oPART_ID").Value = oPART_ID
            cmdApproxCost.Parameters("@oWAREHOUSE_ID").Value = oFILTER_WHS
            cmdApproxCost.Parameters("@SITE_ID").Value = oSITE

            SqlScriptsExecutor.GenericTableFillerSql(approximateTransHist, cmdApproxCost, oCONEXSTRING_SYSADM_TRANS_DETAILS, True)
            cmdApproxCost = Nothing


            Dim ret As New ObjectModel.ObservableCollection(Of Common.InvTransHistoryDataPoint)

            ' The totals start at zero, so they cover only the rows on or before the cutoff that
            ' the query returned. They are not an opening balance.
            Dim oRunningTotalCost As Decimal = 0
            Dim oRunningTotalQty As Decimal = 0

            ' The loop relies on the query's ORDER BY. For example, a receipt of 10 costing 100
            ' and then an issue of 4 costing 40 give running quantities of 10 and 6 and running
            ' costs of 100 and 60.
            For Each approxRow In approximateTransHist.Rows

                Dim runnerPoint As New Common.InvTransHistoryDataPoint

                runnerPoint.oDate = approxRow("TRANSACTION_DATE")
                runnerPoint.TransQty = approxRow("QTY")
                ' For outbound rows the query yields negative cost over positive quantity. For
                ' example, -50 / 5 gives -10, and Abs shows it as 10, so the displayed unit cost
                ' is never negative while TransCost keeps its sign.
                runnerPoint.TransUnitCost = Math.Abs(approxRow("TotUnitCost"))
                runnerPoint.TransCost = approxRow("TransCost")

                ' The point's own signed values are added before the running fields are set, so
                ' each point's running values include that point.
                oRunningTotalQty += runnerPoint.TransQty
                oRunningTotalCost += runnerPoint.TransCost

                runnerPoint.RunningQty = oRunningTotalQty
                runnerPoint.RunningTotCost = oRunningTotalCost

                ' The full hover text combines every figure. In C2 format, currency uses two
                ' decimals in the current culture. In {0:00} format, quantities are rounded to
                ' whole numbers and padded to at least two digits, so 5 shows as "05".
                runnerPoint.ToolTip = "Trx Id: " & approxRow("TRANSACTION_ID") & vbCrLf &
                "Desc: " &
approxRow("TRX_TYPE") &
approxRow("DESCRIPTION") & vbCrLf &
"Date: " & approxRow("TRANSACTION_DATE") & vbCrLf &
"Qty: " & String.Format("{0:00}", approxRow("QTY")) & vbCrLf &
"Unit Trx Cost: " & runnerPoint.TransUnitCost.ToString("C2") & vbCrLf &
"Tot Trx Cost: " & runnerPoint.TransCost.ToString("C2") & vbCrLf &
"Accum Cost: " & oRunningTotalCost.ToString("C2")

                ' Each of the four shorter texts below keeps the id, type, description and date
                ' lines and adds only the figures that match one chart series.
                runnerPoint.ToolTipTransQty = "Trx Id: " & approxRow("TRANSACTION_ID") & vbCrLf &
                "Desc: " &
approxRow("TRX_TYPE") &
approxRow("DESCRIPTION") & vbCrLf &
"Date: " & approxRow("TRANSACTION_DATE") & vbCrLf &
"Qty: " & String.Format("{0:00}", approxRow("QTY"))

                runnerPoint.ToolTipRunningQty = "Trx Id: " & approxRow("TRANSACTION_ID") & vbCrLf &
                "Desc: " &
approxRow("TRX_TYPE") &
approxRow("DESCRIPTION") & vbCrLf &
"Date: " & approxRow("TRANSACTION_DATE") & vbCrLf &
"Accumulated Qty: " & String.Format("{0:00}", oRunningTotalQty)

                runnerPoint.ToolTipTransUnitCost = "Trx Id: " & approxRow("TRANSACTION_ID") & vbCrLf &
                "Desc: " &
approxRow("TRX_TYPE") &
approxRow("DESCRIPTION") & vbCrLf &
"Date: " & approxRow("TRANSACTION_DATE") & vbCrLf &
"Unit Trx Cost: " & runnerPoint.TransUnitCost.ToString("C2") & vbCrLf &
"Tot Trx Cost: " & runnerPoint.TransCost.ToString("C2")

                runnerPoint.ToolTipRunningTotCost = "Trx Id: " & approxRow("TRANSACTION_ID") & vbCrLf &
                "Desc: " &
approxRow("TRX_TYPE") &
approxRow("DESCRIPTION") & vbCrLf &
"Date: " & approxRow("TRANSACTION_DATE") & vbCrLf &
"Unit Trx Cost: " & runnerPoint.TransUnitCost.ToString("C2") & vbCrLf &
"Accum Cost: " & oRunningTotalCost.ToString("C2")

                ' Every point gets ZeroValue = 0, whatever the row holds.
                runnerPoint.ZeroValue = 0

                ret.Add(runnerPoint)

            Next




            Return ret


        Catch ex As ArgumentException
            ' The message box blocks until it is closed, and the function then returns Nothing, so
            ' callers must check for Nothing before binding the result.
            MsgBox("Error while gathering Inventory Transaction Details (sql) " & vbCrLf & ex.Message,
                   MsgBoxStyle.Critical,
                   "TORSATRA365")
            Return Nothing
        End Try

    End Function



End Class
