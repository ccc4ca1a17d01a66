' Computes a backdated inventory valuation on a BackgroundWorker thread. It first reads the
' highest PART ROWID. It then picks one of twelve SQL texts, chosen by costing method (average or
' standard), by the grouping named in the worker argument, and by whether oDB_VERSION is below
' 709. With that text it fills DsInventory.T_INV_BACKDATED in ten ROWID slices, up to the MAXDATE
' cutoff. After the fetch it can prorate by warehouse, compute per-row and GL inventory balances,
' run statistics and apply extended queries; a form check box or setting gates each of these.
' Status text reaches the UI only through ReportProgress, and cancellation is polled between
' slices and between balance rows.
Imports System.ComponentModel
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports WelvoVex.Module1
Imports BravoBex.Settings_Bdi
Imports TORSATRAFinHelperCommon
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinCalcManager
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinToolbars
Imports Syncfusion.Pdf

Partial Public Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DoWork handler. e.Argument is indexed, and its element 0 must be "FillBy",
    ''' "Fill_Grouped_Whs" or "Fill_Grouped_Whs_and_Loc" to pick a query; any other value leaves the
    ''' query text as the empty string. The whole body sits in one Try, so no exception leaves this
    ''' handler, and the worker's completion event never receives one as its error.
    ''' </summary>
    Private Sub BGW_INV_VALUATION_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW_INV_VALUATION.DoWork
        ' Every step below shares this single Try, so a failure at any point skips all the steps
        ' after it, including the post-processing blocks.
        Try
            ' Records the start time in a form-level field; this handler only writes it and never
            ' reads it back.
            oTimerStart = Now
            ' ReportProgress throws InvalidOperationException unless the worker has
            ' WorkerReportsProgress enabled, and every status message in this handler depends on
            ' that. The integer goes to ProgressPercentage and the string arrives as UserState.
            BGW_INV_VALUATION.ReportProgress(1, "Determining total number of parts...")
            ' Holds the worker for half a second after posting the message; this changes timing
            ' only, not any result.
            Thread.Sleep(500)
            '-----------------------------------------------------------------------------------------------------
            Dim oTotalParts As Integer = 0
            ' Bounds of the current ROWID slice. oRow_Id_End starts at 0, so the first slice
            ' begins at ROWID 1 and each later slice starts right after the previous end.
            Dim oRow_Id_Start As Integer = 0
            Dim oRow_Id_End As Integer = 0
            ' Number of slices the PART ROWID range is split into. It also sets the progress step:
            ' 100 / 10 gives 10 percent per slice.
            Dim oNumberOfLoops As Integer = 10
            '-----------------------------   prepare PART table factors loading-----------------------------------
            DsInventory.MAX_PART_ROW_ID.Clear()
            ' A VB XML literal with a CDATA section serves as a multi-line string holder. .Value
            ' returns the raw SQL text, so characters such as < and ' need no escaping inside it.
            Dim sXMLStoredProcedure As XElement = <s></s>
            sXMLStoredProcedure.Add(<![CDATA[
SELECT        MAX(ROWID) AS MAX_ROW_ID
FROM            PART
 ]]>.Value)
            ' Throw-away command that carries only the MAX(ROWID) text for the table filler; it is
            ' released right after use.
            Dim oCommand As New SqlCommand
            oCommand.CommandText = sXMLStoredProcedure.Value
            ' Loads the one-row MAX(ROWID) result into MAX_PART_ROW_ID. The table is cleared just
            ' before, so row 0 read on the next line always belongs to this run.
            GenericTableFiller(DsInventory.MAX_PART_ROW_ID, oCommand, oPRIVATE_CSTRING_SYSADM)
            oCommand = Nothing
            ' Adds 2 to the highest ROWID so the final slice reaches past it. For example,
            ' MAX_ROW_ID 998 gives 1000, and the tenth slice ends at 1000, covering ROWID 998. The
            ' value counts ROWIDs, not parts, so gaps in ROWID still count toward the total. If
            ' reading row 0 fails, the Catch at the end reports it and nothing is fetched.
            oTotalParts = DsInventory.MAX_PART_ROW_ID(0).MAX_ROW_ID + 2
            ' The "number of parts" shown here is the ROWID ceiling computed above, not a count of
            ' PART rows.
            BGW_INV_VALUATION.ReportProgress(1, "Number of parts to analyze: " & oTotalParts)
            Thread.Sleep(500)
            '------------------------- Prepare the consolidation query ---------------------------------------------------------
            Dim sqlCommand_T_INV_BACKDATED As String = ""
            ' One connection object serves every slice. SqlDataAdapter.Fill opens a closed
            ' connection itself and closes it again afterwards, so it is never opened explicitly
            ' here.
            Dim CONN_T_INV_BACKDATED As New SqlConnection
            CONN_T_INV_BACKDATED.ConnectionString = oPRIVATE_CSTRING_SYSADM
            ' The command is created with empty text. The real SQL is copied in inside the slice
            ' loop, after the site filter may have been rewritten for multiple sites.
            Dim cmd_T_INV_BACKDATED As New SqlCommand(sqlCommand_T_INV_BACKDATED, CONN_T_INV_BACKDATED)
            ' These four parameters are declared for every variant. Queries for versions below 709
            ' never mention @oSITE_ID, and SQL Server accepts declared parameters a statement does
            ' not reference, so binding it does no harm there.
            cmd_T_INV_BACKDATED.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
            cmd_T_INV_BACKDATED.Parameters.Add("@oROW_ID_START", SqlDbType.Int)
            cmd_T_INV_BACKDATED.Parameters.Add("@oROW_ID_END", SqlDbType.Int)
            ' Typed as DateTime, so the cutoff keeps its time part when compared with
            ' TRANSACTION_DATE.
            cmd_T_INV_BACKDATED.Parameters.Add("@oMAX_DATE", SqlDbType.DateTime)
            ' Timeout in seconds. It replaces the 30-second default so a large ROWID slice is not
            ' cut off while the server aggregates.
            cmd_T_INV_BACKDATED.CommandTimeout = 3000000
            ' One adapter is reused for all ten slices. Each Fill adds that slice's result rows to
            ' the same target table.
            Dim DA_T_INV_BACKDATED As New SqlDataAdapter
            DA_T_INV_BACKDATED.SelectCommand = cmd_T_INV_BACKDATED

            '----------------------------------------------------------------------------------------
            If oPRIVATE_COSTING_METHOD = "A" Then

                ' SiteId, factors added for version 7.09
                Select Case e.Argument(0).ToString
                    ' Average cost, one row per part with all warehouses folded under the literal
                    ' 'All Whse'. Receipts (type 'I') add QTY and their ACT_*_COST. Any other type
                    ' subtracts QTY and the cost summed from INV_TRANS_DIST rows whose
                    ' OUT_TRANS_ID is that transaction; ISNULL turns a missing distribution into
                    ' 0. Example: a receipt of 10 at material 50 and an issue of 4 distributed at
                    ' 20 give TotQty 6 and MaterialCost 30.
                    Case "FillBy"
                        ' average without Location
                        If oDB_VERSION < 709 Then
                            ' Text for versions below 709: unit costs come from PART, there is no
                            ' SiteId column, and no site filter exists to be rewritten later.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[

SELECT     UPPER(INVENTORY_TRANS.PART_ID) AS Part, 'All Whse' AS Whs, ISNULL(PART.DESCRIPTION, '') AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), '')
                      AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                      SUM(CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- ISNULL(oMAT, 0)) END) AS MaterialCost,
                      SUM(CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- ISNULL(oLAB, 0)) END) AS LaborCost,
                      SUM(CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- ISNULL(oBUR, 0)) END) AS BurdenCost,
                      SUM(CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- ISNULL(oSER, 0)) END) AS ServiceCost, PART.STOCK_UM AS UoM,PART.MFG_PART_ID, PART.FABRICATED,
                      PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST,
                      PART.UNIT_LABOR_COST, PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND,
                      PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit) AS Traceable
FROM         INVENTORY_TRANS INNER JOIN
                      PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                      TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID LEFT OUTER JOIN
                          (SELECT     OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                   SUM(ACT_SERVICE_COST) AS oSER
                            FROM          INV_TRANS_DIST
                            GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE     (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''),
                      PART.STOCK_UM, PART.MFG_PART_ID,PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE,
                      PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST, PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE,
                      PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit)
ORDER BY UPPER(INVENTORY_TRANS.PART_ID)

 ]]>.Value)
                            ' Only the string is kept. The command receives it later, in the slice
                            ' loop.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        Else
                            ' From 709 on, SiteId is selected and grouped, and unit costs come
                            ' from PART_SITE through an INNER JOIN on part and site. A transaction
                            ' whose site has no PART_SITE row for its part is therefore dropped.
                            ' WHERE filters with SITE_ID LIKE @oSITE_ID, which is the exact text
                            ' the multi-site block replaces.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            ' The commented Declare/Set lines are SQL comments and never execute.
                            ' They only mirror the types of the parameters the command binds.
                            sXMLStoredProcedure2.Add(<![CDATA[

--Declare @oSITE_ID  as Varchar (15)
--Declare @oROW_ID_START  as integer
--Declare @oROW_ID_END  as integer
--Declare @oMAX_DATE  as datetime
--Set @oSITE_ID = '%'
--Set @oROW_ID_START  =1
--Set @oROW_ID_END  =100000
--Set @oMAX_DATE  ='1/1/2020'

SELECT     INVENTORY_TRANS.SITE_ID AS SiteId, UPPER(INVENTORY_TRANS.PART_ID) AS Part, 'All Whse' AS Whs, ISNULL(PART.DESCRIPTION, '') AS Description,
                      ISNULL(UPPER(PART.COMMODITY_CODE), '') AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY)
                      END) AS TotQty, SUM(CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- ISNULL(oMAT, 0)) END) AS MaterialCost,
                      SUM(CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- ISNULL(oLAB, 0)) END) AS LaborCost,
                      SUM(CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- ISNULL(oBUR, 0)) END) AS BurdenCost,
                      SUM(CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- ISNULL(oSER, 0)) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID,
                      PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE,
                      PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST, PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST,
                      PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                      THEN 0 ELSE 1 END AS bit) AS Traceable
FROM         INVENTORY_TRANS INNER JOIN
                      PART ON INVENTORY_TRANS.PART_ID = PART.ID INNER JOIN
                      PART_SITE ON INVENTORY_TRANS.PART_ID = PART_SITE.PART_ID AND INVENTORY_TRANS.SITE_ID = PART_SITE.SITE_ID LEFT OUTER JOIN
                      TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID LEFT OUTER JOIN
                          (SELECT     OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                   SUM(ACT_SERVICE_COST) AS oSER
                            FROM          INV_TRANS_DIST
                            GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE     (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END) AND
                      (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''),
                      PART.STOCK_UM, PART.MFG_PART_ID, PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID,
                      PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST, PART_SITE.UNIT_SERVICE_COST,
                      PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND,
                      CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit), INVENTORY_TRANS.SITE_ID
ORDER BY Part, SiteId

 ]]>.Value)
                            ' Rows come back ordered by Part, then SiteId.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        End If

                    ' Same average logic split by warehouse. A NULL WAREHOUSE_ID becomes '' and
                    ' ids are uppercased before grouping, so 'w1' and 'W1' fall into one row.
                    Case "Fill_Grouped_Whs"
                        ' average by Whse
                        If oDB_VERSION < 709 Then
                            ' Below 709: PART unit costs, no SiteId, and a GROUP BY that adds the
                            ' normalised warehouse to the part columns.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[

SELECT     UPPER(INVENTORY_TRANS.PART_ID) AS Part, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '') AS Whs, ISNULL(PART.DESCRIPTION, '') AS Description,
                      ISNULL(UPPER(PART.COMMODITY_CODE), '') AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY)
                      END) AS TotQty, SUM(CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- ISNULL(oMAT, 0)) END) AS MaterialCost,
                      SUM(CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- ISNULL(oLAB, 0)) END) AS LaborCost,
                      SUM(CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- ISNULL(oBUR, 0)) END) AS BurdenCost,
                      SUM(CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- ISNULL(oSER, 0)) END) AS ServiceCost, PART.STOCK_UM AS UoM,PART.MFG_PART_ID, PART.FABRICATED,
                      PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST,
                      PART.UNIT_LABOR_COST, PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND,
                      PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit) AS Traceable
FROM         INVENTORY_TRANS INNER JOIN
                      PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                      TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID LEFT OUTER JOIN
                          (SELECT     OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                   SUM(ACT_SERVICE_COST) AS oSER
                            FROM          INV_TRANS_DIST
                            GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE     (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), ''), ISNULL(PART.DESCRIPTION, ''),
                      ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM,PART.MFG_PART_ID, PART.FABRICATED, PART.PURCHASED,
                      PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST,
                      PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER,
                      PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit)
ORDER BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '')

 ]]>.Value)
                            ' Ordered by part, then normalised warehouse, using the same
                            ' expressions as the grouping.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        Else
                            ' From 709 on: one row per part, site and warehouse. PART_SITE is
                            ' inner-joined, and WHERE holds the LIKE site test that the multi-site
                            ' block can rewrite.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[

--Declare @oSITE_ID  as Varchar (15)
--Declare @oROW_ID_START  as integer
--Declare @oROW_ID_END  as integer
--Declare @oMAX_DATE  as datetime

--Set @oSITE_ID = '%'
--Set @oROW_ID_START  =1
--Set @oROW_ID_END  =100000
--Set @oMAX_DATE  ='1/1/2020'

SELECT     INVENTORY_TRANS.SITE_ID AS SiteId, UPPER(INVENTORY_TRANS.PART_ID) AS Part, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '') AS Whs,
                      ISNULL(PART.DESCRIPTION, '') AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), '') AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode,
                      SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty, SUM(CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- ISNULL(oMAT, 0)) END)
                      AS MaterialCost, SUM(CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- ISNULL(oLAB, 0)) END) AS LaborCost,
                      SUM(CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- ISNULL(oBUR, 0)) END) AS BurdenCost,
                      SUM(CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- ISNULL(oSER, 0)) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID,
                      PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE,
                      PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST, PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST,
                      PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                      THEN 0 ELSE 1 END AS bit) AS Traceable
FROM         INVENTORY_TRANS INNER JOIN
                      PART ON INVENTORY_TRANS.PART_ID = PART.ID INNER JOIN
                      PART_SITE ON INVENTORY_TRANS.PART_ID = PART_SITE.PART_ID AND INVENTORY_TRANS.SITE_ID = PART_SITE.SITE_ID LEFT OUTER JOIN
                      TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID LEFT OUTER JOIN
                          (SELECT     OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                   SUM(ACT_SERVICE_COST) AS oSER
                            FROM          INV_TRANS_DIST
                            GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE     (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END) AND
                      (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''),
                      PART.STOCK_UM, PART.MFG_PART_ID, PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID,
                      PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST, PART_SITE.UNIT_SERVICE_COST,
                      PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND,
                      CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit), INVENTORY_TRANS.SITE_ID,
                      ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '')
ORDER BY Part, SiteId, Whs

 ]]>.Value)
                            ' Ordered by Part, SiteId, Whs, so each part's sites and warehouses
                            ' appear together.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        End If
                    ' Average cost split by warehouse and location. Loc follows the same
                    ' NULL-to-'' and uppercase rule as Whs, so each distinct pair of normalised
                    ' warehouse and location gets its own row.
                    Case "Fill_Grouped_Whs_and_Loc"
                        ' average by Whse and Location

                        If oDB_VERSION < 709 Then
                            ' Below 709: PART unit costs, no site column, and the location
                            ' expression added to the GROUP BY beside the warehouse.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[

SELECT        UPPER(INVENTORY_TRANS.PART_ID) AS Part, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '') AS Whs, ISNULL(UPPER(INVENTORY_TRANS.LOCATION_ID), '') AS Loc, ISNULL(PART.DESCRIPTION, '')
                         AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), '') AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                         SUM(CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- ISNULL(oMAT, 0)) END) AS MaterialCost, SUM(CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- ISNULL(oLAB, 0)) END) AS LaborCost,
                         SUM(CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- ISNULL(oBUR, 0)) END) AS BurdenCost, SUM(CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- ISNULL(oSER, 0)) END) AS ServiceCost,
                         PART.STOCK_UM AS UoM, PART.MFG_PART_ID, PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE,
                         PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST, PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER,
                         PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit) AS Traceable
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID LEFT OUTER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR, SUM(ACT_SERVICE_COST) AS oSER
                               FROM            INV_TRANS_DIST
                               GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), ''), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''),
                         ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM, PART.MFG_PART_ID, PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID,
                         PART.ABC_CODE, PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST, PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND,
                         PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit), ISNULL(UPPER(INVENTORY_TRANS.LOCATION_ID), '')
ORDER BY Part, Whs, Loc

 ]]>.Value)
                            ' Ordered by Part, Whs, Loc.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        Else
                            ' From 709 on: grouped by part, site, warehouse and location, with
                            ' PART_SITE inner-joined and the LIKE site filter in WHERE.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[

--Declare @oSITE_ID  as Varchar (15)
--Declare @oROW_ID_START  as integer
--Declare @oROW_ID_END  as integer
--Declare @oMAX_DATE  as datetime

--Set @oSITE_ID = '%'
--Set @oROW_ID_START  =1
--Set @oROW_ID_END  =100000
--Set @oMAX_DATE  ='1/1/2020'

SELECT        INVENTORY_TRANS.SITE_ID AS SiteId, UPPER(INVENTORY_TRANS.PART_ID) AS Part, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '') AS Whs, ISNULL(UPPER(INVENTORY_TRANS.LOCATION_ID), '')
                         AS Loc, ISNULL(PART.DESCRIPTION, '') AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), '') AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode,
                         SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty, SUM(CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- ISNULL(oMAT, 0)) END) AS MaterialCost,
                         SUM(CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- ISNULL(oLAB, 0)) END) AS LaborCost, SUM(CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- ISNULL(oBUR, 0)) END) AS BurdenCost,
                         SUM(CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- ISNULL(oSER, 0)) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID, PART.FABRICATED, PART.PURCHASED,
                         PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST,
                         PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND,
                         CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit) AS Traceable
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID INNER JOIN
                         PART_SITE ON INVENTORY_TRANS.PART_ID = PART_SITE.PART_ID AND INVENTORY_TRANS.SITE_ID = PART_SITE.SITE_ID LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID LEFT OUTER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR, SUM(ACT_SERVICE_COST) AS oSER
                               FROM            INV_TRANS_DIST
                               GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END) AND (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM, PART.MFG_PART_ID,
                         PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST,
                         PART_SITE.UNIT_BURDEN_COST, PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND,
                         CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit), INVENTORY_TRANS.SITE_ID, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), ''),
                         ISNULL(UPPER(INVENTORY_TRANS.LOCATION_ID), '')
ORDER BY Part, SiteId, Whs, Loc

 ]]>.Value)
                            ' Ordered by Part, SiteId, Whs, Loc.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        End If
                End Select

                '-------------------------------------------------------------------------------------------------
            Else
                'PRIVATE std cost

                ' SiteId, factors added for version 7.09
                ' config variables for consolidated query
                cmd_T_INV_BACKDATED.Parameters.Add("@STD_COST_SOURCE", SqlDbType.VarChar)
                ' Selects where standard cost comes from. The text "Inventory Trx" maps to 'INV',
                ' which takes each transaction's own ACT_*_COST. Any other value maps to 'PM',
                ' which multiplies QTY by the unit cost columns. Example under 'PM': unit material
                ' 2.5, a receipt of 10 and an issue of 4 give 25 - 10 = 15.
                If OP_STD_COST_SOURCE.Value = "Inventory Trx" Then
                    ' The value is compared inside every standard-cost SUM with CASE
                    ' @STD_COST_SOURCE WHEN 'INV'; it is declared only in this branch because the
                    ' average texts never use it.
                    cmd_T_INV_BACKDATED.Parameters("@STD_COST_SOURCE").Value = "INV"
                Else
                    cmd_T_INV_BACKDATED.Parameters("@STD_COST_SOURCE").Value = "PM"
                End If
                ' Standard-cost texts do not join INV_TRANS_DIST. Issues subtract their own cost
                ' columns, or unit cost times QTY, instead of a distributed cost.
                Select Case e.Argument(0).ToString
                    ' Standard cost, one row per part under 'All Whse', using the same
                    ' receipt-plus and issue-minus rule for quantity and the four cost buckets.
                    Case "FillBy"
                        ' average without Location
                        If oDB_VERSION < 709 Then
                            ' Below 709: the unqualified UNIT_*_COST columns in the 'PM' arm, and
                            ' no site filter.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[

SELECT        UPPER(INVENTORY_TRANS.PART_ID) AS Part, 'All Whse' AS Whs, ISNULL(PART.DESCRIPTION, '') AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), '') AS Cmdty,
                         ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_MATERIAL_COST * QTY ELSE - UNIT_MATERIAL_COST * QTY END) END) AS MaterialCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_LABOR_COST * QTY ELSE - UNIT_LABOR_COST * QTY END) END) AS LaborCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_BURDEN_COST * QTY ELSE - UNIT_BURDEN_COST * QTY END) END) AS BurdenCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_SERVICE_COST * QTY ELSE - UNIT_SERVICE_COST * QTY END) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST, PART.UNIT_BURDEN_COST,
                         PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit) AS Traceable
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM, PART.MFG_PART_ID,
                         PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST,
                         PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND,
                         CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit)
ORDER BY Part

 ]]>.Value)
                            ' Ordered by Part.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        Else
                            ' From 709 on, PART_SITE is LEFT joined. A transaction with no
                            ' PART_SITE row for its site stays in the result, with NULL unit costs
                            ' in the 'PM' arm, unlike the average texts. The site test sits in
                            ' HAVING instead of WHERE, which works because SITE_ID is one of the
                            ' grouping columns.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[
SELECT        INVENTORY_TRANS.SITE_ID AS SiteId, UPPER(INVENTORY_TRANS.PART_ID) AS Part, 'All Whse' AS Whs, ISNULL(PART.DESCRIPTION, N'') AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), N'') AS Cmdty,
                         ISNULL(UPPER(PART.PRODUCT_CODE), N'') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_MATERIAL_COST * QTY ELSE - PART_SITE.UNIT_MATERIAL_COST * QTY END) END) AS MaterialCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_LABOR_COST * QTY ELSE - PART_SITE.UNIT_LABOR_COST * QTY END) END) AS LaborCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_BURDEN_COST * QTY ELSE - PART_SITE.UNIT_BURDEN_COST * QTY END) END) AS BurdenCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_SERVICE_COST * QTY ELSE - PART_SITE.UNIT_SERVICE_COST * QTY END) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST,
                         PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit) AS Traceable
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                         PART_SITE ON INVENTORY_TRANS.PART_ID = PART_SITE.PART_ID AND INVENTORY_TRANS.SITE_ID = PART_SITE.SITE_ID LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST,
                         PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit), ISNULL(PART.DESCRIPTION, N''), ISNULL(UPPER(PART.COMMODITY_CODE), N''), ISNULL(UPPER(PART.PRODUCT_CODE), N''), INVENTORY_TRANS.SITE_ID
HAVING        (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID)
ORDER BY Part

 ]]>.Value)
                            ' Ordered by Part only, so the order among one part's site rows is
                            ' left to the server.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        End If
                    ' Standard cost split by warehouse, with the same NULL-to-'' and uppercase
                    ' normalisation of the warehouse id.
                    Case "Fill_Grouped_Whs"
                        ' std cost  by Whse
                        If oDB_VERSION < 709 Then
                            ' Below 709: PART unit costs and the warehouse expression added to the
                            ' grouping, with no site filter.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[

/* this is for std cost  grouped by Whse*/
SELECT        UPPER(INVENTORY_TRANS.PART_ID) AS Part, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '') AS Whs, ISNULL(PART.DESCRIPTION, '') AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), '')
                         AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_MATERIAL_COST * QTY ELSE - UNIT_MATERIAL_COST * QTY END) END) AS MaterialCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_LABOR_COST * QTY ELSE - UNIT_LABOR_COST * QTY END) END) AS LaborCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_BURDEN_COST * QTY ELSE - UNIT_BURDEN_COST * QTY END) END) AS BurdenCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_SERVICE_COST * QTY ELSE - UNIT_SERVICE_COST * QTY END) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST, PART.UNIT_BURDEN_COST,
                         PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit) AS Traceable
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM, PART.MFG_PART_ID,
                         PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST,
                         PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND,
                         CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit), ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '')
ORDER BY Part, Whs

 ]]>.Value)
                            ' Ordered by Part, Whs.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        Else
                            ' From 709 on: grouped by part, warehouse and site, with PART_SITE
                            ' LEFT joined and the site test in HAVING.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[

SELECT        INVENTORY_TRANS.SITE_ID AS SiteId, UPPER(INVENTORY_TRANS.PART_ID) AS Part, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), N'') AS Whs, ISNULL(PART.DESCRIPTION, N'') AS Description,
                         ISNULL(UPPER(PART.COMMODITY_CODE), N'') AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), N'') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_MATERIAL_COST * QTY ELSE - PART_SITE.UNIT_MATERIAL_COST * QTY END) END) AS MaterialCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_LABOR_COST * QTY ELSE - PART_SITE.UNIT_LABOR_COST * QTY END) END) AS LaborCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_BURDEN_COST * QTY ELSE - PART_SITE.UNIT_BURDEN_COST * QTY END) END) AS BurdenCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_SERVICE_COST * QTY ELSE - PART_SITE.UNIT_SERVICE_COST * QTY END) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST,
                         PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit) AS Traceable
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                         PART_SITE ON INVENTORY_TRANS.PART_ID = PART_SITE.PART_ID AND INVENTORY_TRANS.SITE_ID = PART_SITE.SITE_ID LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST,
                         PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit), ISNULL(PART.DESCRIPTION, N''), ISNULL(UPPER(PART.COMMODITY_CODE), N''), ISNULL(UPPER(PART.PRODUCT_CODE), N''), ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), N''),
                         INVENTORY_TRANS.SITE_ID
HAVING        (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID)
ORDER BY Part, Whs, SiteId

 ]]>.Value)
                            ' Ordered by Part, Whs, SiteId; this differs from the average texts,
                            ' which sort by site before warehouse.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        End If

                    ' Standard cost split by warehouse and location, both normalised to uppercase
                    ' with NULL as ''.
                    Case "Fill_Grouped_Whs_and_Loc"
                        ' std cost  by Whse and Location
                        If oDB_VERSION < 709 Then
                            ' Below 709: PART unit costs, grouped additionally by warehouse and
                            ' location, with no site filter.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[
                                         /* this is for std cost  grouped by Whse and Loc*/
SELECT        UPPER(INVENTORY_TRANS.PART_ID) AS Part, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), '') AS Whs, ISNULL(UPPER(INVENTORY_TRANS.LOCATION_ID), '') AS Loc, ISNULL(PART.DESCRIPTION, '')
                         AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), '') AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), '') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_MATERIAL_COST * QTY ELSE - UNIT_MATERIAL_COST * QTY END) END) AS MaterialCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_LABOR_COST * QTY ELSE - UNIT_LABOR_COST * QTY END) END) AS LaborCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_BURDEN_COST * QTY ELSE - UNIT_BURDEN_COST * QTY END) END) AS BurdenCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END)
                         ELSE (CASE type WHEN 'I' THEN UNIT_SERVICE_COST * QTY ELSE - UNIT_SERVICE_COST * QTY END) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST, PART.UNIT_BURDEN_COST,
                         PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit) AS Traceable
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM, PART.MFG_PART_ID,
                         PART.FABRICATED, PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART.UNIT_MATERIAL_COST, PART.UNIT_LABOR_COST,
                         PART.UNIT_BURDEN_COST, PART.UNIT_SERVICE_COST, PART.FIXED_COST, PART.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND,
                         CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL THEN 0 ELSE 1 END AS bit), ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), ''), ISNULL(UPPER(INVENTORY_TRANS.LOCATION_ID), '')
ORDER BY Part, Whs, Loc

 ]]>.Value)
                            ' Ordered by Part, Whs, Loc.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        Else
                            ' From 709 on: grouped by part, warehouse, location and site, with
                            ' PART_SITE LEFT joined and the site test in HAVING.
                            Dim sXMLStoredProcedure2 As XElement = <s></s>
                            sXMLStoredProcedure2.Add(<![CDATA[
/* this is for std cost  grouped by Whse and Loc*/

SELECT        INVENTORY_TRANS.SITE_ID AS SiteId, UPPER(INVENTORY_TRANS.PART_ID) AS Part, ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), N'') AS Whs, ISNULL(UPPER(INVENTORY_TRANS.LOCATION_ID), N'') AS Loc,
                         ISNULL(PART.DESCRIPTION, N'') AS Description, ISNULL(UPPER(PART.COMMODITY_CODE), N'') AS Cmdty, ISNULL(UPPER(PART.PRODUCT_CODE), N'') AS ProdCode, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END)
                         AS TotQty, SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_MATERIAL_COST * QTY ELSE - PART_SITE.UNIT_MATERIAL_COST * QTY END) END) AS MaterialCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_LABOR_COST * QTY ELSE - PART_SITE.UNIT_LABOR_COST * QTY END) END) AS LaborCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_BURDEN_COST * QTY ELSE - PART_SITE.UNIT_BURDEN_COST * QTY END) END) AS BurdenCost,
                         SUM(CASE @STD_COST_SOURCE WHEN 'INV' THEN (CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END)
                         ELSE (CASE type WHEN 'I' THEN PART_SITE.UNIT_SERVICE_COST * QTY ELSE - PART_SITE.UNIT_SERVICE_COST * QTY END) END) AS ServiceCost, PART.STOCK_UM AS UoM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST,
                         PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit) AS Traceable
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                         PART_SITE ON INVENTORY_TRANS.PART_ID = PART_SITE.PART_ID AND INVENTORY_TRANS.SITE_ID = PART_SITE.SITE_ID LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (PART.ROWID BETWEEN @oROW_ID_START AND @oROW_ID_END)
GROUP BY UPPER(INVENTORY_TRANS.PART_ID), ISNULL(PART.DESCRIPTION, ''), ISNULL(UPPER(PART.COMMODITY_CODE), ''), ISNULL(UPPER(PART.PRODUCT_CODE), ''), PART.STOCK_UM, PART.MFG_PART_ID, PART.FABRICATED,
                         PART.PURCHASED, PART.SAFETY_STOCK_QTY, PART.PLANNER_USER_ID, PART.BUYER_USER_ID, PART.ABC_CODE, PART_SITE.UNIT_MATERIAL_COST, PART_SITE.UNIT_LABOR_COST, PART_SITE.UNIT_BURDEN_COST,
                         PART_SITE.UNIT_SERVICE_COST, PART_SITE.FIXED_COST, PART_SITE.UNIT_PRICE, PART.QTY_ON_HAND, PART.QTY_ON_ORDER, PART.QTY_IN_DEMAND, CAST(CASE WHEN TRACE_PROFILE.PART_ID IS NULL
                         THEN 0 ELSE 1 END AS bit), ISNULL(PART.DESCRIPTION, N''), ISNULL(UPPER(PART.COMMODITY_CODE), N''), ISNULL(UPPER(PART.PRODUCT_CODE), N''), ISNULL(UPPER(INVENTORY_TRANS.WAREHOUSE_ID), N''),
                         ISNULL(UPPER(INVENTORY_TRANS.LOCATION_ID), N''), INVENTORY_TRANS.SITE_ID
HAVING        (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID)
ORDER BY Part, Whs, Loc, SiteId

 ]]>.Value)
                            ' Ordered by Part, Whs, Loc, SiteId.
                            sqlCommand_T_INV_BACKDATED = sXMLStoredProcedure2.Value
                        End If
                End Select
            End If

            'Setting parameter for multiple or single site
            '==============================================================
            If CMBO_SITE.Visible = True Then
                ' With several sites selected, @oSITE_ID gets "" and the LIKE test is replaced by
                ' an IN list holding one parameter per site. For example, two sites produce
                ' "INVENTORY_TRANS.SITE_ID IN (@oSITE_LIST_0, @oSITE_LIST_1)". The site values
                ' travel as parameters, never as text inside the SQL.
                If ChkSelectMultipleSites.Checked = True Then
                    cmd_T_INV_BACKDATED.Parameters("@oSITE_ID").Value = ""
                    Dim oSiteParamNames As New List(Of String)
                    ' SplitSiteList turns the stored comma-separated selection into a list. Its
                    ' order decides the numeric suffix of each parameter name.
                    Dim oSiteValues As List(Of String) = SplitSiteList(oSelectedSitesCSV)
                    For s As Integer = 0 To oSiteValues.Count - 1
                        Dim oParamName As String = "@oSITE_LIST_" & s
                        ' Each name is unique per position, so adding them to the command cannot
                        ' collide with the four fixed parameters or with each other.
                        cmd_T_INV_BACKDATED.Parameters.Add(oParamName, SqlDbType.VarChar).Value = oSiteValues(s)
                        oSiteParamNames.Add(oParamName)
                    Next
                    ' Replace looks for the exact text "INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID".
                    ' It occurs in WHERE for the 709 average texts and in HAVING for the 709
                    ' standard texts. The pre-709 texts lack it, so they stay unchanged and the
                    ' added parameters go unused. This must happen before the slice loop copies
                    ' the string into the command.
                    sqlCommand_T_INV_BACKDATED = sqlCommand_T_INV_BACKDATED.Replace("INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID",
                                                                                       "INVENTORY_TRANS.SITE_ID IN (" & String.Join(", ", oSiteParamNames) & ")")
                Else
                    ' Single-site case: the combo value goes straight into the LIKE test, so any %
                    ' or _ it contains acts as a wildcard.
                    cmd_T_INV_BACKDATED.Parameters("@oSITE_ID").Value = CMBO_SITE.Value
                End If
            Else
                ' With the combo hidden, the parameter still gets a value, so every declared
                ' parameter is bound before the first Fill.
                cmd_T_INV_BACKDATED.Parameters("@oSITE_ID").Value = ""
            End If
            ' MAXDATE is the cutoff, and TRANSACTION_DATE <= MAXDATE is inclusive. A cutoff at
            ' midnight therefore leaves out later times on that same day.
            cmd_T_INV_BACKDATED.Parameters("@oMAX_DATE").Value = MAXDATE

            '==============================================================
            For i = 1 To oNumberOfLoops Step 1
                ' CancellationPending can only become True when WorkerSupportsCancellation is
                ' enabled and CancelAsync is called. It is checked before each slice, so a Fill
                ' already running finishes first. On cancel, e.Cancel is set and the adapter,
                ' command and connection are released before leaving.
                If BGW_INV_VALUATION.CancellationPending Then
                    e.Cancel = True
                    DA_T_INV_BACKDATED.Dispose()
                    cmd_T_INV_BACKDATED.Dispose()
                    CONN_T_INV_BACKDATED.Close()
                    Exit Sub
                Else
                    ' Slices are contiguous: each starts one past the previous end, and BETWEEN
                    ' includes both bounds, so no ROWID is read twice or skipped.
                    oRow_Id_Start = oRow_Id_End + 1
                    ' End = Int(oTotalParts / 10 * i), the floor of a Double. For example, with
                    ' oTotalParts 1005, i = 1 gives 100 (100.5 floored), i = 2 gives 201, and i =
                    ' 10 gives 1005. The last slice therefore always ends exactly at oTotalParts.
                    oRow_Id_End = Int(oTotalParts / oNumberOfLoops * i)
                    cmd_T_INV_BACKDATED.Parameters("@oROW_ID_START").Value = oRow_Id_Start
                    cmd_T_INV_BACKDATED.Parameters("@oROW_ID_END").Value = oRow_Id_End
                    ' The percentage is 10 * i, running from 10 to 100. The text repeats the
                    ' rounded percent together with the slice bounds.
                    BGW_INV_VALUATION.ReportProgress(CInt(100 / oNumberOfLoops * i), Math.Round(100 / oNumberOfLoops * i, 0) &
                                                     "%  From part: " & oRow_Id_Start & " to " & oRow_Id_End)
                    ' The same text is assigned on every pass. Only the first assignment matters,
                    ' because the command was created with empty text.
                    cmd_T_INV_BACKDATED.CommandText = sqlCommand_T_INV_BACKDATED
                    ' Fill appends this slice's rows to whatever T_INV_BACKDATED already holds;
                    ' this handler never clears that table.
                    DA_T_INV_BACKDATED.Fill(DsInventory.T_INV_BACKDATED)
                End If
            Next
            ' Released once all slices are read. Close is harmless here, since each Fill already
            ' closed the connection it opened.
            DA_T_INV_BACKDATED.Dispose()
            cmd_T_INV_BACKDATED.Dispose()
            CONN_T_INV_BACKDATED.Close()
            CONN_T_INV_BACKDATED = Nothing

            '--------------------------------------------------------------------------------------------------------------

            If CHK_SHOW_WHS_DETAIL.Checked = True AndAlso oFIFO_BY_LOCATION = False Then
                ' Proration runs only when warehouse detail is requested and oFIFO_BY_LOCATION is
                ' False. ChkTurbo picks between the turbo and the regular routine.
                If ChkTurbo.Checked = True Then
                    PRORATE_BY_WHSE_WHSE_FIFO_BY_PART_TURBO()
                Else
                    PRORATE_BY_WHSE_WHSE_FIFO_BY_PART()
                End If
            End If
            '------------------------------------------------------------------
            'calculate inventory balance'
            '-----------------------------
            If oRECONCILE_WITH_INV_BAL = True Then
                ' Balance reconciliation runs only when oRECONCILE_WITH_INV_BAL is True. It
                ' computes a per-row balance first, then the GL figures.
                BGW_INV_VALUATION.ReportProgress(1, "Analyzing Inventory Balances...")
                Thread.Sleep(500)

                Dim oPart As String
                Dim oSiteId As String = ""
                ' Row total captured once and used as the denominator of the progress percentage.
                Dim oCount As Integer
                ' Progress is i / oCount * 100; for example, row 50 of 200 reports 25. With no
                ' rows the loop never runs, so the division never sees a zero count.
                oCount = DsInventory.T_INV_BACKDATED.Count
                For i = 0 To DsInventory.T_INV_BACKDATED.Count - 1 Step 1
                    BGW_INV_VALUATION.ReportProgress(CInt(i / oCount * 100), "Calculating Inv Balances " & i & " of " & oCount)
                    ' The part is read per row, so each balance matches its own row's part.
                    oPart = DsInventory.T_INV_BACKDATED(i).Part
                    ' SiteId is read only when oDB_VERSION is 709 or above. Otherwise oSiteId keeps
                    ' its initial "" for every row.
                    If oDB_VERSION >= 709 Then
                        oSiteId = DsInventory.T_INV_BACKDATED(i).SiteId
                    End If
                    ' InventoryBalance comes from INVENTORY_BALANCE, called with the row's part,
                    ' the same MAXDATE cutoff and the site read above. There is one call per row,
                    ' so rows that share a part and site, such as different warehouses, repeat the
                    ' same call.
                    DsInventory.T_INV_BACKDATED(i).InventoryBalance =
                               INVENTORY_BALANCE(oPart, MAXDATE, oSiteId)

                    ' Cancellation is checked after each row. The connection objects were released
                    ' earlier, so nothing is disposed here before leaving.
                    If BGW_INV_VALUATION.CancellationPending = True Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Next
                ' Progress jumps to 70 before the GL steps and to 100 after them.
                BGW_INV_VALUATION.ReportProgress(70, "Calculating Inventory by GL account...")
                Thread.Sleep(1000)

                ' Fills INV_BALANCE_BY_GL for the same cutoff used by the transaction fetch, so
                ' both sets of figures describe the same date.
                FILL_INV_BAL_BY_GL(DsInventory.INV_BALANCE_BY_GL, MAXDATE)

                ' Runs only after the GL table is filled and only inside the reconciliation block.
                GetAccountBalances()

                BGW_INV_VALUATION.ReportProgress(100, "Inventory by GL account updated...")
                ' One-second hold after the final reconciliation message; timing only.
                Thread.Sleep(1000)
            End If
            '---------------------------------------------------------------------------------
            If ChckAddInvStatsAndChart.Checked Then

                ' Statistics run only when the check box is on; progress resets to 0 before they
                ' start.
                BGW_INV_VALUATION.ReportProgress(0, "Calculating Stats...")
                RunStats()
            End If
            '------------------------------------------------------------------

            If AppSettings.ExtendedQueries.Count > 0 Then
                ' Runs only when AppSettings.ExtendedQueries has entries. It receives the result
                ' table, the grid, the connection string and the worker itself.
                AddInfoWithLogicExtender(AppModule.BDI, DsInventory.T_INV_BACKDATED, DGV_INVENTORY,
                                         oPRIVATE_CSTRING_SYSADM, BGW_INV_VALUATION)
            End If


        Catch ex As Exception
            ' Any exception from any step lands here and is shown in a message box. The handler
            ' then returns normally with e.Cancel still False, and rows filled before the failure
            ' stay in T_INV_BACKDATED.
            MsgBox("Error while calculating Inventory..." & vbNewLine & ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub
End Class
