' Loads shipment cost rows and invoice revenue rows for a posting-date window into the DsGP
' dataset, as steps run in order on a background worker that reports progress through Worker.
' Step_01 fills GP_1 with cost summed per order line and distribution. Step_02 then walks the GP_1
' rows with a distribution number above 1 and stores the totals of the preceding distribution
' beside them. Step_03 fills GP_2 with invoice lines tied to order lines, and Step_03b queries
' pack-list service charges under the same column aliases so they fit GP_2. Each query picks its
' text by oVisualInfoAllApps.DbVersion, and from 709 upward adds a SITE_ID column and a site
' filter spliced in from SelectedSitesStringForInClauseSql.
Imports System.Data.SqlClient
Imports BMScommon
Imports TORSATRAFinHelperCommon
Imports System.ComponentModel
Imports System.Xml.Linq
Imports BravoBex

Partial Public Class F_GP
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs one aggregate query over shipment details, writes the result into DsGP.GP_1 through
    ''' SqlScriptsExecutor, then reports the row count. Costs are filtered to
    ''' Params.ReportingCurrency, so shipment rows recorded in any other currency never reach GP_1.
    ''' </summary>
    Private Sub Step_01_GetCostData(ByVal Params As GPCalculationsParameters)
        Try
            Worker.ReportProgress(0, "Gathering Cost Data...")
            Dim oSql As String

            ' Below 709 the query has no SITE_ID column and no site filter, so shipments from
            ' every site are returned. From 709 the two texts differ only in CO.SITE_ID being
            ' selected, grouped and restricted by @SITES.
            If oVisualInfoAllApps.DbVersion < 709 Then
                ' The XML literal's CDATA section holds the multi-line SQL verbatim, and Value
                ' returns that text. The --declare lines are SQL comments that the server ignores;
                ' they only record the types of the bound parameters.
                Dim bigxx As XElement = <s></s>
                bigxx.Add(
                    <![CDATA[

--declare @StartPostDate as date
--declare @EndPostDate as date
--declare @oCURRENCY_ID as varchar (15)

SELECT        ISNULL(CL.ROWID, 0) AS CUST_ORDER_LINE_ROWID, SDET.CUST_ORDER_ID, SDET.CUST_ORDER_LINE_NO, ISNULL(SDET.PART_ID, '') AS PART_ID, ISNULL(SDET.PRODUCT_CODE, '') AS PRODUCT_CODE,
                         ISNULL(CL.MISC_REFERENCE, '') AS MISC_REFERENCE, ISNULL(CL.COMMODITY_CODE, '') AS COMMODITY_CODE, CO.CUSTOMER_ID, C.NAME,
                         SUM(SDET.ACT_MATERIAL_COST + SDET.ACT_LABOR_COST + SDET.ACT_BURDEN_COST + SDET.ACT_SERVICE_COST) AS DIST_COST, SDET.REFERENCE, SDET.CURRENCY_ID, SDET.DIST_NO, ISNULL(CO.SALESREP_ID, '')
                         AS CO_SALESREP_ID, SUM(SDET.ACT_MATERIAL_COST) AS DIST_MATERIAL_COST, SUM(SDET.ACT_LABOR_COST) AS DIST_LABOR_COST, SUM(SDET.ACT_BURDEN_COST) AS DIST_BURDEN_COST,
                         SUM(SDET.ACT_SERVICE_COST) AS DIST_SERVICE_COST, ISNULL(CL.WAREHOUSE_ID, ISNULL(CO.WAREHOUSE_ID, '')) AS WAREHOUSE_ID, CO.CURRENCY_ID AS NATIVE_CURRENCY_ID
FROM            CUSTOMER AS C INNER JOIN
                         CUSTOMER_ORDER AS CO ON C.ID = CO.CUSTOMER_ID INNER JOIN
                         SHIPMENT_DETAIL AS SDET INNER JOIN
                         CUST_ORDER_LINE AS CL ON SDET.CUST_ORDER_ID = CL.CUST_ORDER_ID AND SDET.CUST_ORDER_LINE_NO = CL.LINE_NO ON CO.ID = CL.CUST_ORDER_ID INNER JOIN
                             (SELECT        CUST_ORDER_ID, DIST_NO, CURRENCY_ID, POSTING_DATE
                               FROM            SHIPMENT_DIST
                               GROUP BY CUST_ORDER_ID, DIST_NO, CURRENCY_ID, POSTING_DATE) AS ZZ ON SDET.CUST_ORDER_ID = ZZ.CUST_ORDER_ID AND SDET.DIST_NO = ZZ.DIST_NO AND SDET.CURRENCY_ID = ZZ.CURRENCY_ID
WHERE        (ZZ.POSTING_DATE BETWEEN @StartPostDate AND @EndPostDate)
GROUP BY SDET.CUST_ORDER_ID, SDET.CUST_ORDER_LINE_NO, ISNULL(SDET.PART_ID, ''), ISNULL(SDET.PRODUCT_CODE, ''), ISNULL(CL.MISC_REFERENCE, ''), ISNULL(CL.COMMODITY_CODE, ''), CO.CUSTOMER_ID, C.NAME,
                         SDET.REFERENCE, SDET.CURRENCY_ID, SDET.DIST_NO, ISNULL(CO.SALESREP_ID, ''), ISNULL(CL.WAREHOUSE_ID, ISNULL(CO.WAREHOUSE_ID, '')), ISNULL(CL.ROWID, 0), CO.CURRENCY_ID
HAVING        (SDET.CURRENCY_ID = @oCURRENCY_ID)
ORDER BY SDET.DIST_NO

 ]]>)

                ' The query adds the four ACT_*_COST columns into DIST_COST per order line,
                ' distribution number, reference and currency, and also returns each component
                ' summed on its own. The date window comes from SHIPMENT_DIST: the grouped
                ' subquery gives one row per order, distribution, currency and posting date, and
                ' BETWEEN keeps rows posted on either bound. HAVING on CURRENCY_ID acts like a
                ' WHERE because that column is grouped.
                oSql = bigxx.Value
            Else
                Dim bigxx2 As XElement = <s></s>
                bigxx2.Add(
                    <![CDATA[

--declare @StartPostDate as date
--declare @EndPostDate as date
--declare @oCURRENCY_ID as varchar (15)

SELECT        CO.SITE_ID, ISNULL(CL.ROWID, 0) AS CUST_ORDER_LINE_ROWID, SDET.CUST_ORDER_ID, SDET.CUST_ORDER_LINE_NO, ISNULL(SDET.PART_ID, '') AS PART_ID, ISNULL(SDET.PRODUCT_CODE, '') AS PRODUCT_CODE,
                         ISNULL(CL.MISC_REFERENCE, '') AS MISC_REFERENCE, ISNULL(CL.COMMODITY_CODE, '') AS COMMODITY_CODE, CO.CUSTOMER_ID, C.NAME,
                         SUM(SDET.ACT_MATERIAL_COST + SDET.ACT_LABOR_COST + SDET.ACT_BURDEN_COST + SDET.ACT_SERVICE_COST) AS DIST_COST, SDET.REFERENCE, SDET.CURRENCY_ID, SDET.DIST_NO, ISNULL(CO.SALESREP_ID, '')
                         AS CO_SALESREP_ID, SUM(SDET.ACT_MATERIAL_COST) AS DIST_MATERIAL_COST, SUM(SDET.ACT_LABOR_COST) AS DIST_LABOR_COST, SUM(SDET.ACT_BURDEN_COST) AS DIST_BURDEN_COST,
                         SUM(SDET.ACT_SERVICE_COST) AS DIST_SERVICE_COST, ISNULL(CL.WAREHOUSE_ID, ISNULL(CO.WAREHOUSE_ID, '')) AS WAREHOUSE_ID, CO.CURRENCY_ID AS NATIVE_CURRENCY_ID
FROM            CUSTOMER AS C INNER JOIN
                         CUSTOMER_ORDER AS CO ON C.ID = CO.CUSTOMER_ID INNER JOIN
                         SHIPMENT_DETAIL AS SDET INNER JOIN
                         CUST_ORDER_LINE AS CL ON SDET.CUST_ORDER_ID = CL.CUST_ORDER_ID AND SDET.CUST_ORDER_LINE_NO = CL.LINE_NO ON CO.ID = CL.CUST_ORDER_ID INNER JOIN
                             (SELECT        CUST_ORDER_ID, DIST_NO, CURRENCY_ID, POSTING_DATE
                               FROM            SHIPMENT_DIST
                               GROUP BY CUST_ORDER_ID, DIST_NO, CURRENCY_ID, POSTING_DATE) AS ZZ ON SDET.CUST_ORDER_ID = ZZ.CUST_ORDER_ID AND SDET.DIST_NO = ZZ.DIST_NO AND SDET.CURRENCY_ID = ZZ.CURRENCY_ID
WHERE        (ZZ.POSTING_DATE BETWEEN @StartPostDate AND @EndPostDate)
GROUP BY SDET.CUST_ORDER_ID, SDET.CUST_ORDER_LINE_NO, ISNULL(SDET.PART_ID, ''), ISNULL(SDET.PRODUCT_CODE, ''), ISNULL(CL.MISC_REFERENCE, ''), ISNULL(CL.COMMODITY_CODE, ''), CO.CUSTOMER_ID, C.NAME,
                         SDET.REFERENCE, SDET.CURRENCY_ID, SDET.DIST_NO, ISNULL(CO.SALESREP_ID, ''), ISNULL(CL.WAREHOUSE_ID, ISNULL(CO.WAREHOUSE_ID, '')), ISNULL(CL.ROWID, 0), CO.SITE_ID, CO.CURRENCY_ID
HAVING        (SDET.CURRENCY_ID = @oCURRENCY_ID) AND (CO.SITE_ID IN (@SITES))
ORDER BY SDET.DIST_NO

 ]]>)

                oSql = bigxx2.Value
            End If

            Dim oSqlCommand As New SqlClient.SqlCommand
            ' @SITES is not a bound parameter. Replace splices SelectedSitesStringForInClauseSql
            ' straight into the text, so that string must already read as a valid list inside IN (
            ' ). The pre-709 text contains no @SITES, so Replace changes nothing there.
            oSqlCommand.CommandText = oSql.Replace("@SITES", SelectedSitesStringForInClauseSql)
            oSqlCommand.Parameters.Add("@StartPostDate", SqlDbType.DateTime)
            oSqlCommand.Parameters.Add("@EndPostDate", SqlDbType.DateTime)
            oSqlCommand.Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)

            ' The window runs from PeriodStart to PeriodEndForDataMining, and BETWEEN includes
            ' rows posted exactly on either value.
            oSqlCommand.Parameters.Item("@StartPostDate").Value = Params.PeriodStart
            oSqlCommand.Parameters.Item("@EndPostDate").Value = Params.PeriodEndForDataMining
            oSqlCommand.Parameters.Item("@oCURRENCY_ID").Value = Params.ReportingCurrency

            ' Step_02 reads and updates the rows written here, so it has to run after this call
            ' succeeds.
            SqlScriptsExecutor.GenericTableFillerSql(DsGP.GP_1, oSqlCommand, Params.ConnectionString, True)
            oSqlCommand = Nothing

            Worker.ReportProgress(0, "Total Cost records: " & DsGP.GP_1.Count)
            ' The one-second pause holds the worker thread after the count message, which adds a
            ' second to each step's run time.
            Threading.Thread.Sleep(1000)

        Catch ex As Exception
            ' The error is shown and passed on, so the calculation stops rather than carrying on
            ' with whatever GP_1 holds.
            MsgBox("Error while gathering cost... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' For each GP_1 row whose DIST_NO is above 1, looks up the cost totals of the same order line
    ''' and currency at the previous distribution number and stores them in that row's PRIOR_DIST_*
    ''' columns. This costs one database round trip per row. Rows with DIST_NO 1 keep whatever
    ''' PRIOR_DIST_* already holds.
    ''' </summary>
    Private Sub Step_02_ComputeNetDistributionCost(ByVal Params As GPCalculationsParameters)
        Try
            Worker.ReportProgress(0, "Calculating Distributions...")
            Dim oPrevRowsCount As Integer
            Dim dvDistributions As DataView
            Dim oCustOrderId As String
            Dim oCustOrderLineNo As Short
            Dim oPreviousDistNo As Short


            ' Writes through this view change only PRIOR_DIST_* columns, never DIST_NO. No row
            ' therefore leaves the filter during the loop, and index i keeps pointing at the same
            ' row.
            dvDistributions = New DataView(DsGP.GP_1)
            dvDistributions.RowFilter = "DIST_NO > 1"

            oPrevRowsCount = dvDistributions.Count
            ' With no rows above distribution 1, the step returns before building the command and
            ' sends no progress beyond the opening message.
            If oPrevRowsCount = 0 Then Exit Sub


            Dim bigxx As XElement = <s></s>
            bigxx.Add(
                <![CDATA[

--declare @oCUST_ORDER_ID as varchar (15)
--declare @oCUST_ORDER_LINE_NO as smallint
--declare @oCURRENCY_ID as varchar (15)
--declare @oDIST_NO as smallint

SELECT     SUM(ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST) AS DIST_COST, SUM(ACT_MATERIAL_COST) AS DIST_MATERIAL,
                      SUM(ACT_LABOR_COST) AS DIST_LABOR, SUM(ACT_BURDEN_COST) AS DIST_BURDEN, SUM(ACT_SERVICE_COST) AS DIST_SERVICE
FROM         SHIPMENT_DETAIL
WHERE     (CUST_ORDER_ID = @oCUST_ORDER_ID) AND (CUST_ORDER_LINE_NO = @oCUST_ORDER_LINE_NO) AND (CURRENCY_ID = @oCURRENCY_ID) AND
                      (DIST_NO = @oDIST_NO)

 ]]>)
            ' The aggregate has no GROUP BY, so SQL Server returns exactly one row even when
            ' nothing matches, with every SUM NULL in that case.
            Dim oSql As String = bigxx.Value

            ' One command is built here, and its four parameter values are reset on each pass of
            ' the loop.
            Dim oSqlCommand As New SqlClient.SqlCommand
            oSqlCommand.CommandText = oSql
            oSqlCommand.Parameters.Add("@oCUST_ORDER_ID", SqlDbType.VarChar)
            oSqlCommand.Parameters.Add("@oCUST_ORDER_LINE_NO", SqlDbType.SmallInt)
            oSqlCommand.Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)
            oSqlCommand.Parameters.Add("@oDIST_NO", SqlDbType.SmallInt)

            For i As Integer = 0 To dvDistributions.Count - 1
                oCustOrderId = dvDistributions.Item(i).Item("CUST_ORDER_ID")
                oCustOrderLineNo = dvDistributions.Item(i).Item("CUST_ORDER_LINE_NO")
                ' Example: a row with DIST_NO 3 queries distribution 2 of the same order, line and
                ' currency. The cell values are converted implicitly to String and Short.
                oPreviousDistNo = dvDistributions.Item(i).Item("DIST_NO") - 1

                oSqlCommand.Parameters.Item("@oCUST_ORDER_ID").Value = oCustOrderId
                oSqlCommand.Parameters.Item("@oCUST_ORDER_LINE_NO").Value = oCustOrderLineNo
                oSqlCommand.Parameters.Item("@oCURRENCY_ID").Value = Params.ReportingCurrency
                oSqlCommand.Parameters.Item("@oDIST_NO").Value = oPreviousDistNo

                ' This query runs against CstringSysadm_GP, while the other steps use
                ' Params.ConnectionString. Item(0) below is read as this pass's result, which
                ' relies on each fill leaving only the current query's row in SHIPMENT_DETAIL.
                SqlScriptsExecutor.GenericTableFillerSql(DsGP.SHIPMENT_DETAIL, oSqlCommand, CstringSysadm_GP, True)

                If DsGP.SHIPMENT_DETAIL.Count > 0 Then
                    ' A NULL DIST_COST means no detail rows matched the previous distribution, and
                    ' the PRIOR_DIST_* cells are then left unchanged rather than set to zero. Only
                    ' DIST_COST is tested before all five sums are copied.
                    If Not IsDBNull(DsGP.SHIPMENT_DETAIL.Item(0).Item("DIST_COST")) Then
                        dvDistributions.Item(i).Item("PRIOR_DIST_COST") = DsGP.SHIPMENT_DETAIL.Item(0).DIST_COST
                        dvDistributions.Item(i).Item("PRIOR_DIST_MATERIAL") = DsGP.SHIPMENT_DETAIL.Item(0).DIST_MATERIAL
                        dvDistributions.Item(i).Item("PRIOR_DIST_LABOR") = DsGP.SHIPMENT_DETAIL.Item(0).DIST_LABOR
                        dvDistributions.Item(i).Item("PRIOR_DIST_BURDEN") = DsGP.SHIPMENT_DETAIL.Item(0).DIST_BURDEN
                        dvDistributions.Item(i).Item("PRIOR_DIST_SERVICE") = DsGP.SHIPMENT_DETAIL.Item(0).DIST_SERVICE
                    End If
                End If
                ' The percentage is the share of rows done. (i + 1) / count is a Double,
                ' multiplied by 100, and CInt rounds halves to even: row 1 of 8 gives 12.5 and
                ' reports 12, and row 3 of 8 gives 37.5 and reports 38.
                Worker.ReportProgress(CInt(((i + 1) / oPrevRowsCount) * 100), "Calculating Distributions..." & vbCrLf & "Record " & i + 1 & " of " & oPrevRowsCount)
            Next

            oSqlCommand = Nothing

            Threading.Thread.Sleep(1000)

        Catch ex As Exception
            MsgBox("Error while calculating costs distributions..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fills GP_2 with invoice lines that belong to customer order lines and were posted in the
    ''' window, one row per receivable line with its quantity, amount, order-line details and
    ''' invoice currency. No currency filter is applied, so rows in every invoice currency are kept.
    ''' Each row carries INV_CURR and the BUY_RATE that RECEIVABLE_CURR holds for that invoice's own
    ''' currency.
    ''' </summary>
    Private Sub Step_03_GetRevenueData(ByVal Params As GPCalculationsParameters)
        Try
            Worker.ReportProgress(0, "Gathering Revenue data...")
            Dim oSql As String


            ' The SQL joins each invoice line to its order line by order id and line number. It
            ' excludes receivables with STATUS 'X' and lines without a PACKLIST_ID, and sorts by
            ' order and line. NULL quantities, amounts and rates become 0, and missing text fields
            ' become ''. From 709 it also returns CO.SITE_ID and keeps only the sites in @SITES.
            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim bigxx2 As XElement = <s></s>
                bigxx2.Add(
                    <![CDATA[

--declare @StartPostDate as date
--declare @EndPostDate as date

SELECT        RECEIVABLE.POSTING_DATE AS INV_POSTING_DATE, ISNULL(CO.SALESREP_ID, '') AS CO_SALESREP_ID, ISNULL(RECEIVABLE_LINE.QTY, 0) AS INV_LN_QTY,
                         ISNULL(RECEIVABLE_LINE.AMOUNT, 0) AS INV_LN_AMNT, ISNULL(CL.PART_ID, '') AS COL_PART_ID, ISNULL(CL.MISC_REFERENCE, '') AS COL_MISC_REFERENCE,
                         ISNULL(CL.PRODUCT_CODE, '') AS COL_PRODUCT_CODE, ISNULL(CL.COMMODITY_CODE, '') AS COL_COMMODITY_CODE, ISNULL(CL.ROWID, 0)
                         AS CUST_ORDER_LINE_ROWID, RECEIVABLE_LINE.CUST_ORDER_ID, RECEIVABLE_LINE.CUST_ORDER_LINE_NO, CO.CUSTOMER_ID, C.NAME AS CUST_NAME,
                         ISNULL(RECEIVABLE_LINE.REFERENCE, '') AS INV_REFERENCE, ISNULL(RECEIVABLE_CURR.BUY_RATE, 0) AS BUY_RATE,
                         RECEIVABLE.CURRENCY_ID AS INV_CURR, ISNULL(CL.WAREHOUSE_ID, ISNULL(CO.WAREHOUSE_ID, '')) AS WAREHOUSE_ID,RECEIVABLE_LINE.INVOICE_ID
FROM            CUST_ORDER_LINE AS CL INNER JOIN
                         CUSTOMER_ORDER AS CO ON CL.CUST_ORDER_ID = CO.ID INNER JOIN
                         CUSTOMER AS C ON CO.CUSTOMER_ID = C.ID INNER JOIN
                         RECEIVABLE_LINE ON CL.CUST_ORDER_ID = RECEIVABLE_LINE.CUST_ORDER_ID AND CL.LINE_NO = RECEIVABLE_LINE.CUST_ORDER_LINE_NO INNER JOIN
                         RECEIVABLE ON RECEIVABLE_LINE.INVOICE_ID = RECEIVABLE.INVOICE_ID INNER JOIN
                         RECEIVABLE_CURR ON RECEIVABLE.INVOICE_ID = RECEIVABLE_CURR.INVOICE_ID AND
                         RECEIVABLE.CURRENCY_ID = RECEIVABLE_CURR.CURRENCY_ID
WHERE        (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.POSTING_DATE BETWEEN @StartPostDate AND @EndPostDate) AND (NOT (RECEIVABLE_LINE.PACKLIST_ID IS NULL))
ORDER BY RECEIVABLE_LINE.CUST_ORDER_ID, RECEIVABLE_LINE.CUST_ORDER_LINE_NO

 ]]>)
                oSql = bigxx2.Value
            Else
                Dim bigxx2 As XElement = <s></s>
                bigxx2.Add(
                    <![CDATA[

--declare @StartPostDate as date
--declare @EndPostDate as date
SELECT        CO.SITE_ID, RECEIVABLE.POSTING_DATE AS INV_POSTING_DATE, ISNULL(CO.SALESREP_ID, '') AS CO_SALESREP_ID, ISNULL(RECEIVABLE_LINE.QTY, 0) AS INV_LN_QTY, ISNULL(RECEIVABLE_LINE.AMOUNT, 0)
                         AS INV_LN_AMNT, ISNULL(CL.PART_ID, '') AS COL_PART_ID, ISNULL(CL.MISC_REFERENCE, '') AS COL_MISC_REFERENCE, ISNULL(CL.PRODUCT_CODE, '') AS COL_PRODUCT_CODE, ISNULL(CL.COMMODITY_CODE, '')
                         AS COL_COMMODITY_CODE, ISNULL(CL.ROWID, 0) AS CUST_ORDER_LINE_ROWID, RECEIVABLE_LINE.CUST_ORDER_ID, RECEIVABLE_LINE.CUST_ORDER_LINE_NO, CO.CUSTOMER_ID, C.NAME AS CUST_NAME,
                         ISNULL(RECEIVABLE_LINE.REFERENCE, '') AS INV_REFERENCE, ISNULL(RECEIVABLE_CURR.BUY_RATE, 0) AS BUY_RATE, RECEIVABLE.CURRENCY_ID AS INV_CURR, ISNULL(CL.WAREHOUSE_ID,
                         ISNULL(CO.WAREHOUSE_ID, '')) AS WAREHOUSE_ID, RECEIVABLE_LINE.INVOICE_ID
FROM            CUST_ORDER_LINE AS CL INNER JOIN
                         CUSTOMER_ORDER AS CO ON CL.CUST_ORDER_ID = CO.ID INNER JOIN
                         CUSTOMER AS C ON CO.CUSTOMER_ID = C.ID INNER JOIN
                         RECEIVABLE_LINE ON CL.CUST_ORDER_ID = RECEIVABLE_LINE.CUST_ORDER_ID AND CL.LINE_NO = RECEIVABLE_LINE.CUST_ORDER_LINE_NO INNER JOIN
                         RECEIVABLE ON RECEIVABLE_LINE.INVOICE_ID = RECEIVABLE.INVOICE_ID INNER JOIN
                         RECEIVABLE_CURR ON RECEIVABLE.INVOICE_ID = RECEIVABLE_CURR.INVOICE_ID AND RECEIVABLE.CURRENCY_ID = RECEIVABLE_CURR.CURRENCY_ID
WHERE        (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.POSTING_DATE BETWEEN @StartPostDate AND @EndPostDate) AND (NOT (RECEIVABLE_LINE.PACKLIST_ID IS NULL)) AND (CO.SITE_ID IN (@SITES))
ORDER BY RECEIVABLE_LINE.CUST_ORDER_ID, RECEIVABLE_LINE.CUST_ORDER_LINE_NO

 ]]>)
                oSql = bigxx2.Value
            End If


            Dim oSqlCommand As New SqlClient.SqlCommand
            oSqlCommand.CommandText = oSql.Replace("@SITES", SelectedSitesStringForInClauseSql)
            ' Unlike Step_01, no currency parameter is bound here, only the two dates.
            oSqlCommand.Parameters.Add("@StartPostDate", SqlDbType.DateTime)
            oSqlCommand.Parameters.Add("@EndPostDate", SqlDbType.DateTime)

            oSqlCommand.Parameters.Item("@StartPostDate").Value = Params.PeriodStart
            oSqlCommand.Parameters.Item("@EndPostDate").Value = Params.PeriodEndForDataMining

            SqlScriptsExecutor.GenericTableFillerSql(DsGP.GP_2, oSqlCommand, Params.ConnectionString, True)
            oSqlCommand = Nothing

            Worker.ReportProgress(0, "Total records retrieved: " & DsGP.GP_2.Count)
            Threading.Thread.Sleep(1000)

        Catch ex As Exception
            MsgBox("Error while gathering revenue... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Picks up invoice lines that have no customer order line number but point to a pack-list line
    ''' carrying a service charge. The order-line join in Step_03 cannot return these, because a
    ''' NULL line number never equals CL.LINE_NO. Each row is shaped like a Step_03 row: the
    ''' prefixed charge id goes in COL_PART_ID, the line number and ROWID are 0, and the order-line
    ''' text columns and WAREHOUSE_ID are empty strings.
    ''' </summary>
    Private Sub Step_03b_GetServiceChargesAddedInPacklist(ByVal Params As GPCalculationsParameters)
        Try
            Worker.ReportProgress(0, "Gathering service charges added in pack-lists...")
            Dim oSql As String

            ' Customer and sales rep are taken from RECEIVABLE, since these lines are not joined
            ' to an order. The WHERE drops rows with a NULL SERVICE_CHARGE_ID, so the
            ' concatenation for COL_PART_ID never turns NULL through that column. The SHIPPER_LINE
            ' join also matches CUST_ORDER_ID, so a line with a NULL order id is not returned.
            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim bigxx2 As XElement = <s></s>
                bigxx2.Add(
                    <![CDATA[

--declare @StartPostDate as date
--declare @EndPostDate as date

SELECT        RECEIVABLE.POSTING_DATE AS INV_POSTING_DATE, ISNULL(RECEIVABLE.SALESREP_ID, '') AS CO_SALESREP_ID, ISNULL(RECEIVABLE_LINE.QTY, 0) AS INV_LN_QTY, ISNULL(RECEIVABLE_LINE.AMOUNT, 0)
                         AS INV_LN_AMNT, 'Serv Chrg in PckList: ' + SHIPPER_LINE.SERVICE_CHARGE_ID AS COL_PART_ID, '' AS COL_MISC_REFERENCE, '' AS COL_PRODUCT_CODE, '' AS COL_COMMODITY_CODE,
                         0 AS CUST_ORDER_LINE_ROWID, RECEIVABLE_LINE.CUST_ORDER_ID, 0 AS CUST_ORDER_LINE_NO, RECEIVABLE.CUSTOMER_ID, C.NAME AS CUST_NAME, ISNULL(RECEIVABLE_LINE.REFERENCE, '') AS INV_REFERENCE,
                         ISNULL(RECEIVABLE_CURR.BUY_RATE, 0) AS BUY_RATE, RECEIVABLE.CURRENCY_ID AS INV_CURR, '' AS WAREHOUSE_ID, RECEIVABLE_LINE.INVOICE_ID
FROM            CUSTOMER AS C INNER JOIN
                         RECEIVABLE INNER JOIN
                         RECEIVABLE_LINE ON RECEIVABLE.INVOICE_ID = RECEIVABLE_LINE.INVOICE_ID INNER JOIN
                         RECEIVABLE_CURR ON RECEIVABLE.INVOICE_ID = RECEIVABLE_CURR.INVOICE_ID AND RECEIVABLE.CURRENCY_ID = RECEIVABLE_CURR.CURRENCY_ID ON C.ID = RECEIVABLE.CUSTOMER_ID INNER JOIN
                         SHIPPER_LINE ON RECEIVABLE_LINE.PACKLIST_ID = SHIPPER_LINE.PACKLIST_ID AND RECEIVABLE_LINE.PACKLIST_LINE_NO = SHIPPER_LINE.LINE_NO AND
                         RECEIVABLE_LINE.CUST_ORDER_ID = SHIPPER_LINE.CUST_ORDER_ID
WHERE        (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.POSTING_DATE BETWEEN @StartPostDate AND @EndPostDate) AND (NOT (SHIPPER_LINE.SERVICE_CHARGE_ID IS NULL)) AND
                         (RECEIVABLE_LINE.CUST_ORDER_LINE_NO IS NULL)

 ]]>)
                oSql = bigxx2.Value
            Else
                ' From 709 the site filter uses RECEIVABLE.SITE_ID rather than CO.SITE_ID as in
                ' the other steps, and the same @SITES splice restricts it.
                Dim bigxx2 As XElement = <s></s>
                bigxx2.Add(
                    <![CDATA[

--declare @StartPostDate as date
--declare @EndPostDate as date

SELECT RECEIVABLE.SITE_ID,
       RECEIVABLE.POSTING_DATE AS INV_POSTING_DATE,
       ISNULL(RECEIVABLE.SALESREP_ID, '') AS CO_SALESREP_ID,
       ISNULL(RECEIVABLE_LINE.QTY, 0) AS INV_LN_QTY,
       ISNULL(RECEIVABLE_LINE.AMOUNT, 0) AS INV_LN_AMNT,
       'Serv Chrg in PckList: ' + SHIPPER_LINE.SERVICE_CHARGE_ID AS COL_PART_ID,
       '' AS COL_MISC_REFERENCE, '' AS COL_PRODUCT_CODE, '' AS COL_COMMODITY_CODE,
       0 AS CUST_ORDER_LINE_ROWID,
       RECEIVABLE_LINE.CUST_ORDER_ID,
       0 AS CUST_ORDER_LINE_NO,
       RECEIVABLE.CUSTOMER_ID,
       C.NAME AS CUST_NAME,
       ISNULL(RECEIVABLE_LINE.REFERENCE, '') AS INV_REFERENCE,
       ISNULL(RECEIVABLE_CURR.BUY_RATE, 0) AS BUY_RATE,
       RECEIVABLE.CURRENCY_ID AS INV_CURR,
       '' AS WAREHOUSE_ID,
       RECEIVABLE_LINE.INVOICE_ID
FROM CUSTOMER AS C
     INNER JOIN RECEIVABLE
     INNER JOIN RECEIVABLE_LINE ON RECEIVABLE.INVOICE_ID = RECEIVABLE_LINE.INVOICE_ID
     INNER JOIN RECEIVABLE_CURR ON RECEIVABLE.INVOICE_ID = RECEIVABLE_CURR.INVOICE_ID
                                   AND RECEIVABLE.CURRENCY_ID = RECEIVABLE_CURR.CURRENCY_ID ON C.ID = RECEIVABLE.CUSTOMER_ID
     INNER JOIN SHIPPER_LINE ON RECEIVABLE_LINE.PACKLIST_ID = SHIPPER_LINE.PACKLIST_ID
                                AND RECEIVABLE_LINE.PACKLIST_LINE_NO = SHIPPER_LINE.LINE_NO
                                AND RECEIVABLE_LINE.CUST_ORDER_ID = SHIPPER_LINE.CUST_ORDER_ID
WHERE(RECEIVABLE.STATUS <> 'X')
     AND (RECEIVABLE.POSTING_DATE BETWEEN @StartPostDate AND @EndPostDate)
     AND (RECEIVABLE.SITE_ID IN(@SITES))
     AND (NOT(SHIPPER_LINE.SERVICE_CHARGE_ID IS NULL))
     AND (RECEIVABLE_LINE.CUST_ORDER_LINE_NO IS NULL);

 ]]>)
                oSql = bigxx2.Value
            End If

            Dim oSqlCommand As New SqlClient.SqlCommand
            oSqlCommand.CommandText = oSql.Replace("@SITES", SelectedSitesStringForInClauseSql)
            oSqlCommand.Parameters.Add("@StartPostDate", SqlDbType.DateTime)
            oSqlCommand.Parameters.Add("@EndPostDate", SqlDbType.DateTime)

            oSqlCommand.Parameters.Item("@StartPostDate").Value = Params.PeriodStart
            oSqlCommand.Parameters.Item("@EndPostDate").Value = Params.PeriodEndForDataMining

            ' The last argument is False here, where Step_03 passes True when filling the same
            ' GP_2 table. The count reported next is GP_2's total row count after this fill.
            SqlScriptsExecutor.GenericTableFillerSql(DsGP.GP_2, oSqlCommand, Params.ConnectionString, False)
            oSqlCommand = Nothing

            Worker.ReportProgress(0, "Total records retrieved: " & DsGP.GP_2.Count)
            Threading.Thread.Sleep(1000)

        Catch ex As Exception
            MsgBox("Error while gathering service charges added in Packlist... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Throw
        End Try
    End Sub


End Class
