' Loads per-work-order cost totals into the DsWIP.WIP_CALC table from a background worker, then
' post-processes those rows in a fixed order. DoWork picks one of four SQL texts by mode (open
' orders, or a work-order pattern) and by oDB_VERSION. It fills the table either in a single pass
' or in ten ROWID chunks. It then runs split-transfer analysis, zeroes the costs of rows with
' status X, and optionally adds estimated costs, WIP balances, customer-order data and
' logic-extender columns. Progress messages go out through BGW_CALC_WIP.ReportProgress,
' cancellation is checked only between chunks of the range mode, and errors are shown in a message
' box and rethrown to the worker.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Threading
Imports BMScommon
Imports BravoBex
Imports BravoBex.CSetting_Processes

Partial Public Class FWIP
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Runs on the worker thread, not the UI thread, so the one control property it sets goes through
  ''' Invoke. The argument must be an oARGUMENTS_FOR_WIP_BGW; any other type makes the CType below
  ''' fail, which lands in the Catch. Fill adds rows to whatever DsWIP.WIP_CALC already holds, and
  ''' this method never clears the table first.
  ''' </summary>
  Private Sub BGW_CALC_WIP_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW_CALC_WIP.DoWork

    Try

      ' The start time is stored in a form-level field rather than a local, so it stays readable
      ' by the rest of the form after DoWork returns.
      oTimerStart = Now

      ' A wrong argument type throws InvalidCastException here, before any query runs, and is then
      ' reported and rethrown by the Catch.
      Dim oARGUMENTS As oARGUMENTS_FOR_WIP_BGW = CType(e.Argument, oARGUMENTS_FOR_WIP_BGW)
      Dim oDATE As DateTime = oARGUMENTS.oDATE
      Dim oNEXT_DAY As DateTime = oDATE.AddDays(1)
      ' One day is added and one second removed. When oDATE is at midnight, this gives 23:59:59 of
      ' the chosen day, so a "<= @oDATE" test takes in the whole day but not the next midnight. If
      ' oDATE carries a time of day, the cutoff becomes that time plus 23:59:59.
      Dim oSECOND_BEFORE As DateTime = oNEXT_DAY.AddSeconds(-1)
      ' Starts empty and is overwritten with one of the four query texts once the mode and
      ' database version are known.
      Dim oSQL_WIP_CALC As String = ""
      Dim SQLconX As New SqlConnection
      SQLconX.ConnectionString = oCSTRING_WIP_SYSADM
      ' The command is created with empty text; its SQL is assigned after the branch is chosen.
      ' The same command object and its parameters are then reused for every chunk.
      Dim SQLcomX As New SqlCommand(oSQL_WIP_CALC, SQLconX)
      ' CommandTimeout is measured in seconds, so each Fill may run for a very long time before
      ' SqlClient gives up. The scalar MAX query further down uses its own 600-second limit
      ' instead.
      SQLcomX.CommandTimeout = 300000
      Dim SQLdaX As New SqlDataAdapter
      ' The adapter opens and closes the connection itself around each Fill, which is why the
      ' connection is never explicitly opened in this method.
      SQLdaX.SelectCommand = SQLcomX
      ' oWO holds the base-ID pattern, oROW_INT the highest ROWID, oFROM_ROW and oTO_ROW the
      ' inclusive bounds of the current chunk, and oSTEPS the number of chunks; only the range
      ' mode uses them.
      Dim oWO As String
      Dim oROW_INT As Integer = 0
      Dim oFROM_ROW As Integer = 0
      Dim oTO_ROW As Integer = 0
      Dim oSTEPS As Integer


      ' Open-orders mode runs one query with no date cutoff and no work-order pattern, selecting
      ' rows by status instead.
      If oARGUMENTS.oOPEN_ORDERS_ONLY = True Then

        BGW_CALC_WIP.ReportProgress(1, "Analyzing Open Work Orders...")

        ' A fixed one-second pause on the worker thread; it adds to the run time but changes no
        ' data.
        Threading.Thread.Sleep(1000)

        ' Below version 709, the queries neither return a SiteId column nor filter on @oSITE_ID.
        ' From 709 on they do both, and the payable currency is taken from a different table.
        If oDB_VERSION < 709 Then

          ' Pre-709 open-orders query. Each WORK_ORDER row with TYPE W, SUB_ID 0 and status R, F
          ' or U is left-joined to four per-work-order sums keyed on base, lot and split. These
          ' are payable amounts split into material (category M) and service (category S), service
          ' receipt costs, labor ticket costs, and signed inventory transaction costs. ISNULL
          ' turns a missing join into 0, so a work order with no activity still appears with all
          ' costs zero. Payable lines count only when they are in APPLICATION_GLOBAL's system
          ' currency and their payable is not status X.
          oSQL_WIP_CALC = <s><![CDATA[
                                SELECT     WORK_ORDER.ROWID, WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID, WORK_ORDER.SPLIT_ID, WORK_ORDER.STATUS, WORK_ORDER.PART_ID,
                      PART.DESCRIPTION AS WO_PART_DESC, WORK_ORDER.DESIRED_QTY, WORK_ORDER.RECEIVED_QTY, WORK_ORDER.PRODUCT_CODE,
                      WORK_ORDER.COMMODITY_CODE, WORK_ORDER.CREATE_DATE, WORK_ORDER.CLOSE_DATE, ISNULL(TRX.TRX_ACT_MATERIAL_COST, 0)
                      AS TRX_ACT_MATERIAL_COST, ISNULL(TRX.TRX_ACT_LABOR_COST, 0) AS TRX_ACT_LABOR_COST, ISNULL(TRX.TRX_ACT_BURDEN_COST, 0)
                      AS TRX_ACT_BURDEN_COST, ISNULL(TRX.TRX_ACT_SERVICE_COST, 0) AS TRX_ACT_SERVICE_COST, ISNULL(LT.LT_ACT_LABOR_COST, 0)
                      AS LT_ACT_LABOR_COST, ISNULL(LT.LT_ACT_BURDEN_COST, 0) AS LT_ACT_BURDEN_COST, ISNULL(SER.SER_ACT_SERVICE_COST, 0)
                      AS SER_ACT_SERVICE_COST, ISNULL(SER.SER_ACT_BURDEN_COST, 0) AS SER_ACT_BURDEN_COST, ISNULL(SER.SER_ACT_FREIGHT, 0) AS SER_ACT_FREIGHT,
                      ISNULL(PAY.PAY_MATERIAL_COST, 0) AS PAY_MATERIAL_COST, ISNULL(PAY.PAY_SERVICE_COST, 0) AS PAY_SERVICE_COST,
                      WORK_ORDER.DESIRED_WANT_DATE AS WO_WANT_DATE
FROM         WORK_ORDER LEFT OUTER JOIN
                      PART ON WORK_ORDER.PART_ID = PART.ID LEFT OUTER JOIN
                          (SELECT     PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID,
                                                   SUM(CASE WHEN COST_CATEGORY = 'M' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END) AS PAY_MATERIAL_COST,
                                                   SUM(CASE WHEN COST_CATEGORY = 'S' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END) AS PAY_SERVICE_COST
                            FROM          PAYB_LINE_CURR INNER JOIN
                                                   PAYABLE_LINE ON PAYB_LINE_CURR.VOUCHER_ID = PAYABLE_LINE.VOUCHER_ID AND
                                                   PAYB_LINE_CURR.LINE_NO = PAYABLE_LINE.LINE_NO INNER JOIN
                                                   PAYABLE ON PAYABLE_LINE.VOUCHER_ID = PAYABLE.VOUCHER_ID INNER JOIN
                                                   APPLICATION_GLOBAL ON PAYB_LINE_CURR.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
                            WHERE      (PAYABLE.POSTING_DATE <= @oDATE) AND (PAYABLE_LINE.WORKORDER_TYPE = 'W') AND (PAYABLE.PAY_STATUS <> 'X')
                            GROUP BY PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID) AS PAY ON
                      WORK_ORDER.BASE_ID = PAY.WORKORDER_BASE_ID AND WORK_ORDER.SPLIT_ID = PAY.WORKORDER_SPLIT_ID AND
                      WORK_ORDER.LOT_ID = PAY.WORKORDER_LOT_ID LEFT OUTER JOIN
                          (SELECT     WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(ACT_SERVICE_COST) AS SER_ACT_SERVICE_COST,
                                                   SUM(ACT_BURDEN_COST) AS SER_ACT_BURDEN_COST, SUM(ACT_FREIGHT) AS SER_ACT_FREIGHT
                            FROM          SERVICE_RECEIPT
                            WHERE      (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W')
                            GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS SER ON WORK_ORDER.BASE_ID = SER.WORKORDER_BASE_ID AND
                      WORK_ORDER.LOT_ID = SER.WORKORDER_LOT_ID AND WORK_ORDER.SPLIT_ID = SER.WORKORDER_SPLIT_ID LEFT OUTER JOIN
                          (SELECT     WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(ACT_LABOR_COST) AS LT_ACT_LABOR_COST,
                                                   SUM(ACT_BURDEN_COST) AS LT_ACT_BURDEN_COST
                            FROM          LABOR_TICKET
                            WHERE      (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W')
                            GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS LT ON WORK_ORDER.SPLIT_ID = LT.WORKORDER_SPLIT_ID AND
                      WORK_ORDER.BASE_ID = LT.WORKORDER_BASE_ID AND WORK_ORDER.LOT_ID = LT.WORKORDER_LOT_ID LEFT OUTER JOIN
                          (SELECT     WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(CASE WHEN (class = 'R' AND type = 'I')
                                                   THEN - ACT_MATERIAL_COST WHEN (class = 'R' AND type = 'O') THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'O')
                                                   THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_MATERIAL_COST END) AS TRX_ACT_MATERIAL_COST,
                                                   SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_LABOR_COST WHEN (class = 'R' AND type = 'O')
                                                   THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'O') THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_LABOR_COST END)
                                                   AS TRX_ACT_LABOR_COST, SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_BURDEN_COST WHEN (class = 'R' AND type = 'O')
                                                   THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'O') THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'I')
                                                   THEN - ACT_BURDEN_COST END) AS TRX_ACT_BURDEN_COST, SUM(CASE WHEN (class = 'R' AND type = 'I')
                                                   THEN - ACT_SERVICE_COST WHEN (class = 'R' AND type = 'O') THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'O')
                                                   THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_SERVICE_COST END) AS TRX_ACT_SERVICE_COST
                            FROM          INVENTORY_TRANS
                            WHERE      (TRANSACTION_DATE <= @oDATE) AND (CASE WHEN (CLASS = 'I' AND (CUST_ORDER_ID IS NOT NULL)) THEN 'EXCL' ELSE 'INCL' END = 'INCL') AND
                                                   (WORKORDER_TYPE = 'W')
                            GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS TRX ON WORK_ORDER.SPLIT_ID = TRX.WORKORDER_SPLIT_ID AND
                      WORK_ORDER.BASE_ID = TRX.WORKORDER_BASE_ID AND WORK_ORDER.LOT_ID = TRX.WORKORDER_LOT_ID
WHERE     (WORK_ORDER.TYPE = 'W') AND (WORK_ORDER.SUB_ID = '0') AND (WORK_ORDER.STATUS = 'R' OR
                      WORK_ORDER.STATUS = 'F' OR
                      WORK_ORDER.STATUS = 'U')
ORDER BY WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID

 ]]></s>.Value

        Else 'Added the SiteId column related changes TORSATRA-4045
          oSQL_WIP_CALC = <s><![CDATA[
SELECT        WORK_ORDER.SITE_ID AS SiteId, WORK_ORDER.ROWID, WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID, WORK_ORDER.SPLIT_ID, WORK_ORDER.STATUS, WORK_ORDER.PART_ID,
                         PART.DESCRIPTION AS WO_PART_DESC, WORK_ORDER.DESIRED_QTY, WORK_ORDER.RECEIVED_QTY, WORK_ORDER.PRODUCT_CODE, WORK_ORDER.COMMODITY_CODE, WORK_ORDER.CREATE_DATE,
                          WORK_ORDER.CLOSE_DATE, ISNULL(TRX.TRX_ACT_MATERIAL_COST, 0) AS TRX_ACT_MATERIAL_COST, ISNULL(TRX.TRX_ACT_LABOR_COST, 0) AS TRX_ACT_LABOR_COST,
                         ISNULL(TRX.TRX_ACT_BURDEN_COST, 0) AS TRX_ACT_BURDEN_COST, ISNULL(TRX.TRX_ACT_SERVICE_COST, 0) AS TRX_ACT_SERVICE_COST, ISNULL(LT.LT_ACT_LABOR_COST, 0) AS LT_ACT_LABOR_COST,
                          ISNULL(LT.LT_ACT_BURDEN_COST, 0) AS LT_ACT_BURDEN_COST, ISNULL(SER.SER_ACT_SERVICE_COST, 0) AS SER_ACT_SERVICE_COST, ISNULL(SER.SER_ACT_BURDEN_COST, 0)
                         AS SER_ACT_BURDEN_COST, ISNULL(SER.SER_ACT_FREIGHT, 0) AS SER_ACT_FREIGHT, ISNULL(PAY.PAY_MATERIAL_COST, 0) AS PAY_MATERIAL_COST, ISNULL(PAY.PAY_SERVICE_COST, 0)
                         AS PAY_SERVICE_COST, WORK_ORDER.DESIRED_WANT_DATE AS WO_WANT_DATE
FROM            WORK_ORDER LEFT OUTER JOIN
                         PART ON WORK_ORDER.PART_ID = PART.ID LEFT OUTER JOIN
                             (SELECT        PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID,
                                                         SUM(CASE WHEN COST_CATEGORY = 'M' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END) AS PAY_MATERIAL_COST,
                                                         SUM(CASE WHEN COST_CATEGORY = 'S' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END) AS PAY_SERVICE_COST
                               FROM            PAYB_LINE_CURR INNER JOIN
                                                         PAYABLE_LINE ON PAYB_LINE_CURR.VOUCHER_ID = PAYABLE_LINE.VOUCHER_ID AND PAYB_LINE_CURR.LINE_NO = PAYABLE_LINE.LINE_NO INNER JOIN
                                                         PAYABLE ON PAYABLE_LINE.VOUCHER_ID = PAYABLE.VOUCHER_ID INNER JOIN
                                                             (SELECT        TOP (1) FUNCTIONAL_CURRENCY_ID
                                                               FROM            ACCOUNTING_ENTITY AS a1
                                                               WHERE        (STATUS = 'A')) AS ae1 ON PAYB_LINE_CURR.CURRENCY_ID = ae1.FUNCTIONAL_CURRENCY_ID
                               WHERE        (PAYABLE.POSTING_DATE <= @oDATE) AND (PAYABLE_LINE.WORKORDER_TYPE = 'W') AND (PAYABLE.PAY_STATUS <> 'X')
                               GROUP BY PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID) AS PAY ON WORK_ORDER.BASE_ID = PAY.WORKORDER_BASE_ID AND
                          WORK_ORDER.SPLIT_ID = PAY.WORKORDER_SPLIT_ID AND WORK_ORDER.LOT_ID = PAY.WORKORDER_LOT_ID LEFT OUTER JOIN
                             (SELECT        WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(ACT_SERVICE_COST) AS SER_ACT_SERVICE_COST, SUM(ACT_BURDEN_COST) AS SER_ACT_BURDEN_COST,
                                                         SUM(ACT_FREIGHT) AS SER_ACT_FREIGHT
                               FROM            SERVICE_RECEIPT
                               WHERE        (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W')
                               GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS SER ON WORK_ORDER.BASE_ID = SER.WORKORDER_BASE_ID AND
                         WORK_ORDER.LOT_ID = SER.WORKORDER_LOT_ID AND WORK_ORDER.SPLIT_ID = SER.WORKORDER_SPLIT_ID LEFT OUTER JOIN
                             (SELECT        WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(ACT_LABOR_COST) AS LT_ACT_LABOR_COST, SUM(ACT_BURDEN_COST) AS LT_ACT_BURDEN_COST
                               FROM            LABOR_TICKET
                               WHERE        (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W')
                               GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS LT ON WORK_ORDER.SPLIT_ID = LT.WORKORDER_SPLIT_ID AND
                         WORK_ORDER.BASE_ID = LT.WORKORDER_BASE_ID AND WORK_ORDER.LOT_ID = LT.WORKORDER_LOT_ID LEFT OUTER JOIN
                             (SELECT        WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_MATERIAL_COST WHEN (class = 'R' AND type = 'O')
                                                         THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'O') THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_MATERIAL_COST END) AS TRX_ACT_MATERIAL_COST,
                                                         SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_LABOR_COST WHEN (class = 'R' AND type = 'O') THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'O')
                                                         THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_LABOR_COST END) AS TRX_ACT_LABOR_COST, SUM(CASE WHEN (class = 'R' AND type = 'I')
                                                         THEN - ACT_BURDEN_COST WHEN (class = 'R' AND type = 'O') THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'O') THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'I')
                                                         THEN - ACT_BURDEN_COST END) AS TRX_ACT_BURDEN_COST, SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_SERVICE_COST WHEN (class = 'R' AND type = 'O')
                                                         THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'O') THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_SERVICE_COST END) AS TRX_ACT_SERVICE_COST
                               FROM            INVENTORY_TRANS
                               WHERE        (TRANSACTION_DATE <= @oDATE) AND (CASE WHEN (CLASS = 'I' AND (CUST_ORDER_ID IS NOT NULL)) THEN 'EXCL' ELSE 'INCL' END = 'INCL') AND (WORKORDER_TYPE = 'W')
                               GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS TRX ON WORK_ORDER.SPLIT_ID = TRX.WORKORDER_SPLIT_ID AND
                         WORK_ORDER.BASE_ID = TRX.WORKORDER_BASE_ID AND WORK_ORDER.LOT_ID = TRX.WORKORDER_LOT_ID
WHERE        (WORK_ORDER.TYPE = 'W') AND (WORK_ORDER.SUB_ID = '0') AND (WORK_ORDER.STATUS = 'R' OR
                         WORK_ORDER.STATUS = 'F' OR
                         WORK_ORDER.STATUS = 'U') AND (WORK_ORDER.SITE_ID LIKE @oSITE_ID)
ORDER BY WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID

 ]]></s>.Value


        End If

        ' These two Replace calls strip every date condition, so open-orders totals include all
        ' transactions whatever date was chosen, and no @oDATE parameter has to be supplied. The
        ' search strings must match the SQL text character for character. If the spacing inside
        ' those conditions changes, the condition survives and the command fails for lack of
        ' @oDATE.
        oSQL_WIP_CALC = oSQL_WIP_CALC.Replace("(TRANSACTION_DATE <= @oDATE) AND ", "")
        oSQL_WIP_CALC = oSQL_WIP_CALC.Replace("(PAYABLE.POSTING_DATE <= @oDATE) AND ", "")

        SQLcomX.CommandText = oSQL_WIP_CALC

        ' The site parameter is added only when the site combo is visible. The 709+ text refers to
        ' @oSITE_ID and the older text does not. Because the SQL uses LIKE, the combo value acts
        ' as a pattern.
        If CMBO_SITE.Visible = True Then
          SQLcomX.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
          SQLcomX.Parameters("@oSITE_ID").Value = CMBO_SITE.Value
        End If

        ' A single Fill loads every matching open work order at once; this mode has no
        ' cancellation check.
        SQLdaX.Fill(DsWIP.WIP_CALC)

        ' The values passed here (1 earlier, 1000 now) reach the ProgressChanged handler
        ' unchanged, and that handler decides how to show them.
        BGW_CALC_WIP.ReportProgress(1000, "Analysis complete.")

        Threading.Thread.Sleep(1500)

      Else

        ' Range mode loads work orders matching a base-ID pattern in ten ROWID chunks, keeping the
        ' date cutoff.
        BGW_CALC_WIP.ReportProgress(1, "Determining WO to analyze...")

        Threading.Thread.Sleep(1500)

        If oDB_VERSION < 709 Then

          ' Pre-709 range query. It has the same joins and sums as the open-orders text but keeps
          ' every date condition, so totals stop at @oDATE. It has no status filter, so work
          ' orders of any status are returned, which is why rows with status X are zeroed later.
          ' Rows are limited to BASE_ID LIKE @oBASE_ID and to ROWID between the chunk bounds, with
          ' both ends inclusive.
          oSQL_WIP_CALC = <s><![CDATA[

                         SELECT     WORK_ORDER.ROWID, WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID, WORK_ORDER.SPLIT_ID, WORK_ORDER.STATUS, WORK_ORDER.PART_ID,
                      PART.DESCRIPTION AS WO_PART_DESC, WORK_ORDER.DESIRED_QTY, WORK_ORDER.RECEIVED_QTY, WORK_ORDER.PRODUCT_CODE,
                      WORK_ORDER.COMMODITY_CODE, WORK_ORDER.CREATE_DATE, WORK_ORDER.CLOSE_DATE, ISNULL(TRX.TRX_ACT_MATERIAL_COST, 0)
                      AS TRX_ACT_MATERIAL_COST, ISNULL(TRX.TRX_ACT_LABOR_COST, 0) AS TRX_ACT_LABOR_COST, ISNULL(TRX.TRX_ACT_BURDEN_COST, 0)
                      AS TRX_ACT_BURDEN_COST, ISNULL(TRX.TRX_ACT_SERVICE_COST, 0) AS TRX_ACT_SERVICE_COST, ISNULL(LT.LT_ACT_LABOR_COST, 0)
                      AS LT_ACT_LABOR_COST, ISNULL(LT.LT_ACT_BURDEN_COST, 0) AS LT_ACT_BURDEN_COST, ISNULL(SER.SER_ACT_SERVICE_COST, 0)
                      AS SER_ACT_SERVICE_COST, ISNULL(SER.SER_ACT_BURDEN_COST, 0) AS SER_ACT_BURDEN_COST, ISNULL(SER.SER_ACT_FREIGHT, 0) AS SER_ACT_FREIGHT,
                      ISNULL(PAY.PAY_MATERIAL_COST, 0) AS PAY_MATERIAL_COST, ISNULL(PAY.PAY_SERVICE_COST, 0) AS PAY_SERVICE_COST,
                      WORK_ORDER.DESIRED_WANT_DATE AS WO_WANT_DATE
FROM         WORK_ORDER LEFT OUTER JOIN
                      PART ON WORK_ORDER.PART_ID = PART.ID LEFT OUTER JOIN
                          (SELECT     PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID,
                                                   SUM(CASE WHEN COST_CATEGORY = 'M' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END) AS PAY_MATERIAL_COST,
                                                   SUM(CASE WHEN COST_CATEGORY = 'S' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END) AS PAY_SERVICE_COST
                            FROM          PAYB_LINE_CURR INNER JOIN
                                                   PAYABLE_LINE ON PAYB_LINE_CURR.VOUCHER_ID = PAYABLE_LINE.VOUCHER_ID AND
                                                   PAYB_LINE_CURR.LINE_NO = PAYABLE_LINE.LINE_NO INNER JOIN
                                                   PAYABLE ON PAYABLE_LINE.VOUCHER_ID = PAYABLE.VOUCHER_ID INNER JOIN
                                                   APPLICATION_GLOBAL ON PAYB_LINE_CURR.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
                            WHERE      (PAYABLE.POSTING_DATE <= @oDATE) AND (PAYABLE_LINE.WORKORDER_TYPE = 'W') AND (PAYABLE.PAY_STATUS <> 'X')
                            GROUP BY PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID) AS PAY ON
                      WORK_ORDER.BASE_ID = PAY.WORKORDER_BASE_ID AND WORK_ORDER.SPLIT_ID = PAY.WORKORDER_SPLIT_ID AND
                      WORK_ORDER.LOT_ID = PAY.WORKORDER_LOT_ID LEFT OUTER JOIN
                          (SELECT     WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(ACT_SERVICE_COST) AS SER_ACT_SERVICE_COST,
                                                   SUM(ACT_BURDEN_COST) AS SER_ACT_BURDEN_COST, SUM(ACT_FREIGHT) AS SER_ACT_FREIGHT
                            FROM          SERVICE_RECEIPT
                            WHERE      (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W')
                            GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS SER ON WORK_ORDER.BASE_ID = SER.WORKORDER_BASE_ID AND
                      WORK_ORDER.LOT_ID = SER.WORKORDER_LOT_ID AND WORK_ORDER.SPLIT_ID = SER.WORKORDER_SPLIT_ID LEFT OUTER JOIN
                          (SELECT     WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(ACT_LABOR_COST) AS LT_ACT_LABOR_COST,
                                                   SUM(ACT_BURDEN_COST) AS LT_ACT_BURDEN_COST
                            FROM          LABOR_TICKET
                            WHERE      (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W')
                            GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS LT ON WORK_ORDER.SPLIT_ID = LT.WORKORDER_SPLIT_ID AND
                      WORK_ORDER.BASE_ID = LT.WORKORDER_BASE_ID AND WORK_ORDER.LOT_ID = LT.WORKORDER_LOT_ID LEFT OUTER JOIN
                          (SELECT     WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(CASE WHEN (class = 'R' AND type = 'I')
                                                   THEN - ACT_MATERIAL_COST WHEN (class = 'R' AND type = 'O') THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'O')
                                                   THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_MATERIAL_COST END) AS TRX_ACT_MATERIAL_COST,
                                                   SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_LABOR_COST WHEN (class = 'R' AND type = 'O')
                                                   THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'O') THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_LABOR_COST END)
                                                   AS TRX_ACT_LABOR_COST, SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_BURDEN_COST WHEN (class = 'R' AND type = 'O')
                                                   THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'O') THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'I')
                                                   THEN - ACT_BURDEN_COST END) AS TRX_ACT_BURDEN_COST, SUM(CASE WHEN (class = 'R' AND type = 'I')
                                                   THEN - ACT_SERVICE_COST WHEN (class = 'R' AND type = 'O') THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'O')
                                                   THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_SERVICE_COST END) AS TRX_ACT_SERVICE_COST
                            FROM          INVENTORY_TRANS
                            WHERE      (TRANSACTION_DATE <= @oDATE) AND (CASE WHEN (CLASS = 'I' AND (CUST_ORDER_ID IS NOT NULL)) THEN 'EXCL' ELSE 'INCL' END = 'INCL') AND
                                                   (WORKORDER_TYPE = 'W')
                            GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS TRX ON WORK_ORDER.SPLIT_ID = TRX.WORKORDER_SPLIT_ID AND
                      WORK_ORDER.BASE_ID = TRX.WORKORDER_BASE_ID AND WORK_ORDER.LOT_ID = TRX.WORKORDER_LOT_ID
WHERE     (WORK_ORDER.TYPE = 'W') AND (WORK_ORDER.SUB_ID = '0') AND (WORK_ORDER.BASE_ID LIKE @oBASE_ID) AND (WORK_ORDER.ROWID BETWEEN
                      @oROWID_START AND @oROWID_END)
ORDER BY WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID
 ]]></s>.Value
        Else 'Added the SiteId column related changes TORSATRA-4045
          ' 709+ range query: the older range text plus the SiteId column, the SITE_ID LIKE
          ' @oSITE_ID filter, and the accounting-entity currency source used by the 709+
          ' open-orders text.
          oSQL_WIP_CALC = <s><![CDATA[

SELECT        WORK_ORDER.SITE_ID AS SiteId, WORK_ORDER.ROWID, WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID, WORK_ORDER.SPLIT_ID, WORK_ORDER.STATUS, WORK_ORDER.PART_ID,
                         PART.DESCRIPTION AS WO_PART_DESC, WORK_ORDER.DESIRED_QTY, WORK_ORDER.RECEIVED_QTY, WORK_ORDER.PRODUCT_CODE, WORK_ORDER.COMMODITY_CODE, WORK_ORDER.CREATE_DATE,
                          WORK_ORDER.CLOSE_DATE, ISNULL(TRX.TRX_ACT_MATERIAL_COST, 0) AS TRX_ACT_MATERIAL_COST, ISNULL(TRX.TRX_ACT_LABOR_COST, 0) AS TRX_ACT_LABOR_COST,
                         ISNULL(TRX.TRX_ACT_BURDEN_COST, 0) AS TRX_ACT_BURDEN_COST, ISNULL(TRX.TRX_ACT_SERVICE_COST, 0) AS TRX_ACT_SERVICE_COST, ISNULL(LT.LT_ACT_LABOR_COST, 0) AS LT_ACT_LABOR_COST,
                          ISNULL(LT.LT_ACT_BURDEN_COST, 0) AS LT_ACT_BURDEN_COST, ISNULL(SER.SER_ACT_SERVICE_COST, 0) AS SER_ACT_SERVICE_COST, ISNULL(SER.SER_ACT_BURDEN_COST, 0)
                         AS SER_ACT_BURDEN_COST, ISNULL(SER.SER_ACT_FREIGHT, 0) AS SER_ACT_FREIGHT, ISNULL(PAY.PAY_MATERIAL_COST, 0) AS PAY_MATERIAL_COST, ISNULL(PAY.PAY_SERVICE_COST, 0)
                         AS PAY_SERVICE_COST, WORK_ORDER.DESIRED_WANT_DATE AS WO_WANT_DATE
FROM            WORK_ORDER LEFT OUTER JOIN
                         PART ON WORK_ORDER.PART_ID = PART.ID LEFT OUTER JOIN
                             (SELECT        PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID,
                                                         SUM(CASE WHEN COST_CATEGORY = 'M' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END) AS PAY_MATERIAL_COST,
                                                         SUM(CASE WHEN COST_CATEGORY = 'S' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END) AS PAY_SERVICE_COST
                               FROM            PAYB_LINE_CURR INNER JOIN
                                                         PAYABLE_LINE ON PAYB_LINE_CURR.VOUCHER_ID = PAYABLE_LINE.VOUCHER_ID AND PAYB_LINE_CURR.LINE_NO = PAYABLE_LINE.LINE_NO INNER JOIN
                                                         PAYABLE ON PAYABLE_LINE.VOUCHER_ID = PAYABLE.VOUCHER_ID INNER JOIN
                                                             (SELECT        TOP (1) FUNCTIONAL_CURRENCY_ID
                                                               FROM            ACCOUNTING_ENTITY AS a1
                                                               WHERE        (STATUS = 'A')) AS ae1 ON PAYB_LINE_CURR.CURRENCY_ID = ae1.FUNCTIONAL_CURRENCY_ID
                               WHERE        (PAYABLE.POSTING_DATE <= @oDATE) AND (PAYABLE_LINE.WORKORDER_TYPE = 'W') AND (PAYABLE.PAY_STATUS <> 'X')
                               GROUP BY PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID) AS PAY ON WORK_ORDER.BASE_ID = PAY.WORKORDER_BASE_ID AND
                          WORK_ORDER.SPLIT_ID = PAY.WORKORDER_SPLIT_ID AND WORK_ORDER.LOT_ID = PAY.WORKORDER_LOT_ID LEFT OUTER JOIN
                             (SELECT        WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(ACT_SERVICE_COST) AS SER_ACT_SERVICE_COST, SUM(ACT_BURDEN_COST) AS SER_ACT_BURDEN_COST,
                                                         SUM(ACT_FREIGHT) AS SER_ACT_FREIGHT
                               FROM            SERVICE_RECEIPT
                               WHERE        (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W')
                               GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS SER ON WORK_ORDER.BASE_ID = SER.WORKORDER_BASE_ID AND
                         WORK_ORDER.LOT_ID = SER.WORKORDER_LOT_ID AND WORK_ORDER.SPLIT_ID = SER.WORKORDER_SPLIT_ID LEFT OUTER JOIN
                             (SELECT        WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(ACT_LABOR_COST) AS LT_ACT_LABOR_COST, SUM(ACT_BURDEN_COST) AS LT_ACT_BURDEN_COST
                               FROM            LABOR_TICKET
                               WHERE        (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W')
                               GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS LT ON WORK_ORDER.SPLIT_ID = LT.WORKORDER_SPLIT_ID AND
                         WORK_ORDER.BASE_ID = LT.WORKORDER_BASE_ID AND WORK_ORDER.LOT_ID = LT.WORKORDER_LOT_ID LEFT OUTER JOIN
                             (SELECT        WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_MATERIAL_COST WHEN (class = 'R' AND type = 'O')
                                                         THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'O') THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_MATERIAL_COST END) AS TRX_ACT_MATERIAL_COST,
                                                         SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_LABOR_COST WHEN (class = 'R' AND type = 'O') THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'O')
                                                         THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_LABOR_COST END) AS TRX_ACT_LABOR_COST, SUM(CASE WHEN (class = 'R' AND type = 'I')
                                                         THEN - ACT_BURDEN_COST WHEN (class = 'R' AND type = 'O') THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'O') THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'I')
                                                         THEN - ACT_BURDEN_COST END) AS TRX_ACT_BURDEN_COST, SUM(CASE WHEN (class = 'R' AND type = 'I') THEN - ACT_SERVICE_COST WHEN (class = 'R' AND type = 'O')
                                                         THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'O') THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_SERVICE_COST END) AS TRX_ACT_SERVICE_COST
                               FROM            INVENTORY_TRANS
                               WHERE        (TRANSACTION_DATE <= @oDATE) AND (CASE WHEN (CLASS = 'I' AND (CUST_ORDER_ID IS NOT NULL)) THEN 'EXCL' ELSE 'INCL' END = 'INCL') AND (WORKORDER_TYPE = 'W')
                               GROUP BY WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS TRX ON WORK_ORDER.SPLIT_ID = TRX.WORKORDER_SPLIT_ID AND
                         WORK_ORDER.BASE_ID = TRX.WORKORDER_BASE_ID AND WORK_ORDER.LOT_ID = TRX.WORKORDER_LOT_ID
WHERE        (WORK_ORDER.TYPE = 'W') AND (WORK_ORDER.SUB_ID = '0') AND (WORK_ORDER.BASE_ID LIKE @oBASE_ID) AND (WORK_ORDER.ROWID BETWEEN @oROWID_START AND @oROWID_END) AND
                         (WORK_ORDER.SITE_ID LIKE @oSITE_ID)
ORDER BY WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID

 ]]></s>.Value

        End If

        ' Every parameter is declared once, before the loop, because the loop only assigns values
        ' by name. A name used in the SQL but never added here makes the Fill fail.
        SQLcomX.Parameters.Add("@oROWID_START", SqlDbType.Int)
        SQLcomX.Parameters.Add("@oROWID_END", SqlDbType.Int)
        SQLcomX.Parameters.Add("@oDATE", SqlDbType.DateTime)
        SQLcomX.Parameters.Add("@oBASE_ID", SqlDbType.VarChar)
        If CMBO_SITE.Visible = True Then
          SQLcomX.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
          ' Same rule as in open-orders mode: the site value is bound only while the combo is
          ' visible.
          SQLcomX.Parameters("@oSITE_ID").Value = CMBO_SITE.Value
        End If

        ' oWO is used as a LIKE pattern, so wildcard characters in it match several base IDs.
        oWO = oARGUMENTS.oWO

        oROW_INT = 0
        oFROM_ROW = 0
        oTO_ROW = 0
        ' Sets ten chunks. Progress moves in steps of 100 / oSTEPS, so changing this value changes
        ' both the chunk size and the progress increments.
        oSTEPS = 10

        Dim SQL_WIP_CALC2 As String

        ' MAX(ROWID) is taken over the whole WORK_ORDER table, without the type, sub-ID, pattern
        ' or site filters. The chunks therefore span every row ID, and some chunks may return no
        ' rows.
        SQL_WIP_CALC2 = <s><![CDATA[
SELECT        MAX(ROWID) AS MAX_WO_ROW_ID
FROM            WORK_ORDER

 ]]></s>.Value

        ' The scalar query runs through the shared helper on its own command, with a 600-second
        ' timeout. Its result becomes the upper bound that the chunks divide.
        oROW_INT = CInt(SqlScriptsExecutor.GenericExecuteScalarSql(New SqlClient.SqlCommand() With {.CommandText = SQL_WIP_CALC2}, oCSTRING_WIP_SYSADM, 600))

        BGW_CALC_WIP.ReportProgress(100, "Analysis complete. Max Row#: " & CStr(oROW_INT))

        Threading.Thread.Sleep(1000)

        ' Each pass reads one ROWID range and appends its rows to the table.
        For i As Integer = 1 To oSTEPS

          'must accommodate cancel
          If BGW_CALC_WIP.CancellationPending = True Then

            ' Cancellation is checked only before a chunk starts, so a Fill already running
            ' finishes first. Setting e.Cancel marks the run as cancelled for RunWorkerCompleted.
            ' Resources are released here because Exit Sub skips both the cleanup and all
            ' post-processing below, leaving the rows of completed chunks in the table.
            e.Cancel = True

            SQLdaX.Dispose()
            SQLcomX.Dispose()
            SQLconX.Close()
            SQLconX = Nothing

            Exit Sub

          End If

          ' The next start is the previous end plus one, so chunk ranges never overlap or leave
          ' gaps.
          oFROM_ROW = oTO_ROW + 1
          ' With oROW_INT = 1234: pass 1 gives 123.4, rounded to 123 (rows 1 to 123); pass 2 gives
          ' 246.8, rounded to 247 (rows 124 to 247); pass 10 gives 1234. The last end therefore
          ' equals the maximum. Math.Round sends halves to the nearest even number by default. If
          ' oROW_INT is below 10, some passes get a start above their end and return nothing.
          oTO_ROW = Math.Round(oROW_INT / oSTEPS * i, 0)

          ' Values are reassigned on every pass, but only the row bounds change; the date cutoff
          ' and base-ID pattern stay the same.
          SQLcomX.Parameters("@oROWID_START").Value = oFROM_ROW
          SQLcomX.Parameters("@oROWID_END").Value = oTO_ROW
          SQLcomX.Parameters("@oDATE").Value = oSECOND_BEFORE
          SQLcomX.Parameters("@oBASE_ID").Value = oWO

          ' The percent argument is 100 / oSTEPS * i, giving 10 on the first pass up to 100 on the
          ' tenth. The message shows the same figure together with the row bounds.
          BGW_CALC_WIP.ReportProgress(100 / oSTEPS * i,
                    Math.Round(100 / oSTEPS * i, 0) & "%  From row " & oFROM_ROW & " to " & oTO_ROW)

          ' Assigning the same text on each pass leaves the query unchanged.
          SQLcomX.CommandText = oSQL_WIP_CALC

          ' Each chunk's rows are appended to the same table, so after ten passes it holds the
          ' union of all chunks.
          SQLdaX.Fill(DsWIP.WIP_CALC)

          If LogToFileForDebuggingOnly = True Then BMScommon.TorsatraSharedData.LOG_TO_FILE("Debug: Step " & i & " - WIP From row " & oFROM_ROW & " to " & oTO_ROW) 'debug log


        Next

      End If

      If LogToFileForDebuggingOnly = True Then BMScommon.TorsatraSharedData.LOG_TO_FILE("Finished WIP Step 1") 'debug log


      ' Cleanup shared by both modes. None of the steps below receive this command or connection,
      ' so releasing them here does not affect what follows.
      SQLdaX.Dispose()
      SQLcomX.Dispose()
      SQLconX.Close()
      SQLconX = Nothing

      If LogToFileForDebuggingOnly = True Then BMScommon.TorsatraSharedData.LOG_TO_FILE("Finished WIP Step 2") 'debug log

      ' Split transfers are analyzed only after all rows are loaded, in either mode, using the
      ' same end-of-day cutoff as the range queries.
      Call ANALYZE_SPLIT_TRANSFERS(oSECOND_BEFORE)

      If LogToFileForDebuggingOnly = True Then BMScommon.TorsatraSharedData.LOG_TO_FILE("Finished WIP Step 3") 'debug log

      ' Progress drops to 60 here, after the loop reported 100; the handler receives whatever
      ' value it is given.
      BGW_CALC_WIP.ReportProgress(60, "Processing cancelled WO")
      Threading.Thread.Sleep(1000)

      ' Selects rows with status X. Open-orders mode never loads them, but range mode does. Their
      ' costs are reset here, after split-transfer analysis, so anything that step left in the
      ' split-transfer columns is cleared too. Editing cost columns does not change STATUS, so the
      ' rows stay in the view and the indexes remain valid throughout the loop.
      Dim oDV As New DataView(DsWIP.WIP_CALC)
      oDV.RowFilter = "STATUS='X'"

      ' Every sum column from the queries, plus the four split-transfer columns, is set to zero;
      ' descriptive columns and quantities are kept.
      For i As Integer = 0 To oDV.Count - 1 Step 1

        oDV(i)("TRX_ACT_MATERIAL_COST") = 0
        oDV(i)("TRX_ACT_LABOR_COST") = 0
        oDV(i)("TRX_ACT_BURDEN_COST") = 0
        oDV(i)("TRX_ACT_SERVICE_COST") = 0
        oDV(i)("LT_ACT_LABOR_COST") = 0
        oDV(i)("LT_ACT_BURDEN_COST") = 0
        oDV(i)("SER_ACT_SERVICE_COST") = 0
        oDV(i)("SER_ACT_BURDEN_COST") = 0
        oDV(i)("SER_ACT_FREIGHT") = 0
        oDV(i)("PAY_MATERIAL_COST") = 0
        oDV(i)("PAY_SERVICE_COST") = 0
        oDV(i)("SPLIT_TRANS_MATERIAL_COST") = 0
        oDV(i)("SPLIT_TRANS_LABOR_COST") = 0
        oDV(i)("SPLIT_TRANS_BURDEN_COST") = 0
        oDV(i)("SPLIT_TRANS_SERVICE_COST") = 0

      Next

      'BEGIN IF STD001 such that we use DGV_WIP.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None instead of AllRowsInBand
      'This is because AllowRowSummaries does not work well with Infragistics.Win.UltraWinGrid.AutoFitStyle.AllRowsInBand
      If oSPECIAL_PROCESSES_CODES.ToUpper.Contains("STD001") Then

        ' DoWork runs off the UI thread, so the grid property is set through Invoke. Invoke runs
        ' the lambda on the grid's own thread and waits for it to finish.
        DGV_WIP.Invoke(New System.Windows.Forms.MethodInvoker(Sub() DGV_WIP.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None))

        ' The message is sent before the estimate starts, because the call below can run for a
        ' long time.
        BGW_CALC_WIP.ReportProgress(50, "Calculating estimate cost up to last operation (main sub) with labor. Please wait.")

        'MUST ADD labor cost, burden service cost, freight and such for estimated labor line cost up until last
        Dim oWip As New Wip
        ' The helper is given the same connection string the queries above used.
        oWip.Cstring = oCSTRING_WIP_SYSADM

        ' The helper receives the filled table, the worker so it can report its own progress, and
        ' the same end-of-day cutoff used elsewhere.
        oWip.GetEstimatedWipCost(DsWIP.WIP_CALC, BGW_CALC_WIP, oSECOND_BEFORE)
      End If
      'END IF STD001


      If oARGUMENTS.oRECONCILE_WITH_WIP_BAL = True Then

        ' LOAD_WIP_BALANCES receives oDATE as chosen, not the end-of-day cutoff passed to the
        ' other steps.
        LOAD_WIP_BALANCES(oDATE)

      End If

      If oARGUMENTS.oGetCustOrdersInfo Then

        ' Customer-order details are added only when the caller asked for them in the arguments.
        GetCustOrdersInfo()

      End If

      If AppSettings.ExtendedQueries.Count > 0 Then
        If CHK_TEMP_DISABLE_LOGIC_EXT.Checked = False Then

          ' Logic-extender data is added only when extended queries are configured and the
          ' temporary-disable box is unchecked. The grid and the worker are passed along with the
          ' table.
          AddInfoWithLogicExtender(Settings_Bdi.AppModule.WIP, DsWIP.WIP_CALC, DGV_WIP, oCSTRING_WIP_SYSADM, BGW_CALC_WIP)

        End If
      End If

    Catch ex As Exception
      ' Any failure is reported here and then rethrown, so RunWorkerCompleted receives it in
      ' e.Error instead of treating the rows loaded before the failure as a finished result.
      MsgBox("Error while calculating WIP." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
      ' Throw with no operand rethrows the original exception with its stack trace intact.
      Throw
    End Try

  End Sub

End Class
