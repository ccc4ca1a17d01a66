' Shows every inventory transaction of one part up to a cutoff date in a grid, with a running
' quantity and cost on each row and an optional FIFO layer diagram. The opener sets the public
' fields, then Load configures the columns, restores the saved grid layout and calls the refresh
' routine. That routine picks one of six SQL queries by costing method, server kind and database
' version, fills the dataset table, computes the running totals and sizes the two gauge editors.
' Closing saves the layout unless the reset button has set the shared reset flag, which the next
' Load clears.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports BMScommon
Imports TorroRo
Imports BravoBex.Settings_Bdi
Imports System.Data.SqlClient

''' <summary>
''' Callers fill the public o-prefixed fields before showing the form, because Load and the refresh
''' it starts read them only once.
''' </summary>
Public Class FtransDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides on Load whether the diagram pane is built and shown. The diagram button flips it,
    ''' and row activation only centres the diagram while it is True.
    ''' </summary>
    Public oShowFifoDetailsDiagram As Boolean = False
    ''' <summary>
    ''' Bound to a LIKE parameter in every query, so SQL wildcard characters in it match more than
    ''' one part. It is also used in both titles and as the diagram's root part.
    ''' </summary>
    Public oPART_ID As String
    ''' <summary>
    ''' Used for the grid query, for the SQL 2000 check that chooses the query text, for extended
    ''' post-processing and for the diagram's view model.
    ''' </summary>
    Public oCONEXSTRING_SYSADM_TRANS_DETAILS As String
    ''' <summary>
    ''' Warehouse selection shown in the title label. The refresh routine turns it into the LIKE
    ''' pattern for the warehouse filter.
    ''' </summary>
    Public oWHSE1 As String
    Public oSITE_TRANS_DETAILS As String = ""
    ''' <summary>
    ''' Below 709 the SiteId column is hidden and queries without SITE_ID are used. At 709 or more,
    ''' SiteId is returned.
    ''' </summary>
    Public oDB_VERSION_TRANS_DETAILS As Integer
    ''' <summary>
    ''' Inclusive upper bound on TRANSACTION_DATE in every query.
    ''' </summary>
    Public oMAX_DATE_FOR_DETAILS As DateTime
    ''' <summary>
    ''' Only "S" changes behaviour: it selects the standard-cost queries and appends a suffix to the
    ''' caption. Any other value keeps the actual-cost queries.
    ''' </summary>
    Public oCOSTING_METHOD_TRANS_DETAILS As String = "A"

#Region "Private Data Members"

    ''' <summary>
    ''' Gauge range for the CummQty column, recomputed from the running quantity after each refresh.
    ''' The minimum is pushed a tenth of its magnitude lower, so the smallest value sits above the
    ''' bar's lower end instead of on it.
    ''' </summary>
    Private MinCummQty As Decimal = 0
    Private MaxCummQty As Decimal = 0

    ''' <summary>
    ''' Same range handling for the TotUnitTrxCostGauge column, taken from the values the dataset
    ''' table holds in that column.
    ''' </summary>
    Private MinTotUnitTrxCost As Decimal = 0
    Private MaxTotUnitTrxCost As Decimal = 0

#End Region

    ''' <summary>
    ''' Initial form loading
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FtransDetails_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' A failure anywhere below, such as a missing column key, stops the remaining setup steps
        ' and is reported in a message box; the form still opens.
        Try

            'To differentiate the windows when there are 2 windows opened
            LBL_TITLE.Text = "Transactions details for part: " & oPART_ID
            Me.DGV_TRANS_DETAILS.Text = "Transactions details for part: " & oPART_ID

            'To show the FIFO layer diagram as per the user request.
            ShowHideFifoDiagram()

            'Changes for LIFO-FIFO Combined Agent Costing:
            If oFOLD_TO_MATERIAL_COST Then
                'Hide the separate cost type columns
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("ACT_MATERIAL_COST").Hidden = True
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("ACT_LABOR_COST").Hidden = True
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("ACT_BURDEN_COST").Hidden = True
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("ACT_SERVICE_COST").Hidden = True

                ' Excluding the four columns from the column chooser as well stops the user from
                ' bringing the hidden per-category costs back.
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("ACT_MATERIAL_COST").ExcludeFromColumnChooser = ExcludeFromColumnChooser.[True]
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("ACT_LABOR_COST").ExcludeFromColumnChooser = ExcludeFromColumnChooser.[True]
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("ACT_BURDEN_COST").ExcludeFromColumnChooser = ExcludeFromColumnChooser.[True]
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("ACT_SERVICE_COST").ExcludeFromColumnChooser = ExcludeFromColumnChooser.[True]

            End If

            'Hide the unwanted columns
            If oDB_VERSION_TRANS_DETAILS < 709 Then
                ' Only the version 709-and-later queries return SiteId, so below that the column
                ' stays hidden.
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("SiteId").Hidden = True
            Else
                ' The saved layout is loaded after this step and can still change this column's
                ' visibility.
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("SiteId").Hidden = False
            End If

            'To load the Grid Layout from User customized saved layout
            If Not oRESET_GRID_LAYOUTS_FtransDetails Then
                ' Skipped on the first Load after a reset, so the designer layout shows instead of
                ' the saved one.
                InfraWinHelper.LoadGridLayoutCommon(DGV_TRANS_DETAILS)

            Else
                ' Clearing the flag here means only one opening uses the default layout; closing
                ' that window saves its layout again.
                oRESET_GRID_LAYOUTS_FtransDetails = False
            End If

            ' Runs the query, the running totals and the gauge sizing. It reports its own errors,
            ' so a failed fill does not stop the formatting steps below.
            REFRESH_TRX_DETAILS()

            Me.DGV_TRANS_DETAILS.DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            ' Formatting and summaries are applied once the rows exist. The row-count label
            ' routine is passed in as a callback.
            InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_TRANS_DETAILS, True, AddressOf UpdateGridRowCountLabelAction)

            ' While the backdated inventory form is open, this window is shrunk to at most 70% of
            ' that form's height and width and then recentred. For a 1000 by 800 parent the cap is
            ' 700 by 560.
            For Each frm As Form In Application.OpenForms()

                If frm.Name = "FInventoryBackdated" Then
                    If Me.Height > (frm.Height * 0.7) Then Me.Height = CInt(frm.Height * 0.7)
                    If Me.Width > (frm.Width * 0.7) Then Me.Width = CInt(frm.Width * 0.7)
                    Me.CenterToScreen()
                End If

            Next

            ' The diagram host is capped at 70% of the form height, measured after any shrinking
            ' above; a 600-pixel form allows 420.
            If ElementHost1.Height > Me.Height * 0.7 Then ElementHost1.Height = CInt(Me.Height * 0.7)

        Catch ex As Exception
            MsgBox("Error while opening Trx Details" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' To save the status of the form for next time
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FtransDetails_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' User settings are saved first. The grid layout is saved only when no reset is pending,
        ' so closing does not overwrite the request for the default layout.
        My.Settings.Save()

        If Not oRESET_GRID_LAYOUTS_FtransDetails Then
            InfraWinHelper.SaveGridLayoutCommon(DGV_TRANS_DETAILS)
        End If

        ' The form disposes itself inside its own FormClosing, so every opening needs a new
        ' instance.
        MyBase.Dispose()

    End Sub


    ''' <summary>
    ''' To handle Trx GridRowCount update - for non-ribbon style Apps
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DGV_TRANS_DETAILS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_TRANS_DETAILS.AfterRowFilterChanged
        ' Keeps the transaction count in the title in step with the grid's filter.
        UpdateGridRowCountLabelAction()
    End Sub


    ''' <summary>
    ''' Initialize the On Top Progress Bar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DGV_TRANS_DETAILS_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DGV_TRANS_DETAILS.InitializeLayout

        ' Both columns are drawn by progress-bar editors whose Minimum and Maximum the refresh
        ' routine sets from the data.
        e.Layout.Bands(0).Columns("CummQty").EditorComponent = Me.UltraProgressBarCummQty
        e.Layout.Bands(0).Columns("TotUnitTrxCostGauge").EditorComponent = Me.UltraProgressTotUnitTrxCost

    End Sub

    ''' <summary>
    ''' To handle Row sizing 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ChkAutoSizeColRows_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAutoSizeColRows.CheckedChanged

        ' AutoFree lets each row size on its own; Default returns to the grid's standard row
        ' sizing.
        If ChkAutoSizeColRows.Checked Then
            Me.DGV_TRANS_DETAILS.DisplayLayout.Override.RowSizing = RowSizing.AutoFree
        Else
            Me.DGV_TRANS_DETAILS.DisplayLayout.Override.RowSizing = RowSizing.[Default]
        End If

    End Sub


    ''' <summary>
    ''' Keeps the FIFO diagram centred on the transaction of the newly active row, passing its
    ''' TRANSACTION_ID as text.
    ''' </summary>
    Private Sub DGV_TRANS_DETAILS_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_TRANS_DETAILS.AfterRowActivate

        Try

            ' There is nothing to centre while the diagram is hidden or has not been built.
            If Not oShowFifoDetailsDiagram Then Exit Sub
            ' Group-by rows carry no transaction cell, so they are skipped.
            If DGV_TRANS_DETAILS.ActiveRow.IsGroupByRow Then Exit Sub

            UcSyncFifo1.CenterSelectedNode(DGV_TRANS_DETAILS.ActiveRow.Cells("TRANSACTION_ID").Value.ToString)

        Catch ex As Exception
            MsgBox("Error while selecting transaction " + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' To refresh trx details
    ''' </summary>
    Private Sub REFRESH_TRX_DETAILS()

        ' A failure while building, filling or post-processing shows an information box. Load then
        ' carries on with its formatting.
        Try

            Dim vWHSE As String

            ' The display value for all warehouses becomes "%", which matches every row, including
            ' rows with a NULL warehouse, because the queries compare ISNULL(WAREHOUSE_ID, '').
            ' Any other value is used as the LIKE pattern unchanged.
            If oWHSE1 = "All Whse" Then
                vWHSE = "%"
            Else
                vWHSE = oWHSE1
            End If


            Dim SQL_SCRIPT_TRX_DETAILS As String

            ' Three actual-cost query forms exist. SQL 2000 has no trace or transfer columns.
            ' Versions below 709 add the comma-joined trace list and a Transfer type. Later
            ' versions also add SiteId and a site filter.
            If IsSql2000(oCONEXSTRING_SYSADM_TRANS_DETAILS) Then
                ' This query returns the constant '-' for TraceInfo, so the column is hidden.
                Me.DGV_TRANS_DETAILS.DisplayLayout.Bands(0).Columns("TraceInfo").Hidden = True

                ' Incoming rows (TYPE 'I') keep their quantity and costs. Outgoing rows get a
                ' negated quantity, and each cost becomes the negated sum of the INV_TRANS_DIST
                ' rows with that OUT_TRANS_ID, or 0 when there are none. TRX_TYPE reads Receipt,
                ' Adjust-in or Issue/Return for class R, A or anything else on incoming rows. It
                ' reads Issue, Adjust-out or Receipt/Return for class I, A or anything else on
                ' outgoing rows.
                SQL_SCRIPT_TRX_DETAILS = <s><![CDATA[

                         SELECT        INVENTORY_TRANS.TRANSACTION_ID, INVENTORY_TRANS.WORKORDER_TYPE, INVENTORY_TRANS.WORKORDER_BASE_ID,
                         INVENTORY_TRANS.WORKORDER_LOT_ID, INVENTORY_TRANS.WORKORDER_SPLIT_ID, INVENTORY_TRANS.WORKORDER_SUB_ID,
                         INVENTORY_TRANS.OPERATION_SEQ_NO, INVENTORY_TRANS.REQ_PIECE_NO, INVENTORY_TRANS.CUST_ORDER_ID,
                         INVENTORY_TRANS.CUST_ORDER_LINE_NO, INVENTORY_TRANS.PURC_ORDER_ID, INVENTORY_TRANS.PURC_ORDER_LINE_NO, INVENTORY_TRANS.PART_ID,
                         INVENTORY_TRANS.COSTED_QTY, INVENTORY_TRANS.TRANSACTION_DATE, ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') AS WAREHOUSE_ID,
                         ISNULL(INVENTORY_TRANS.LOCATION_ID, '') AS LOCATION_ID, INVENTORY_TRANS.DESCRIPTION, INVENTORY_TRANS.USER_ID,
                         CASE type WHEN 'I' THEN QTY ELSE (- QTY) END AS QTY, CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- isnull(oMAT, 0)) END AS ACT_MATERIAL_COST,
                         CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- isnull(oLAB, 0)) END AS ACT_LABOR_COST,
                         CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- isnull(oBUR, 0)) END AS ACT_BURDEN_COST,
                         CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- isnull(oSER, 0)) END AS ACT_SERVICE_COST, INVENTORY_TRANS.IBT_ID,
                         INVENTORY_TRANS.IBT_LINE_NO,
                         CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                         ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END AS TRX_TYPE, '-' AS TraceInfo
FROM            INVENTORY_TRANS LEFT OUTER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                         SUM(ACT_SERVICE_COST) AS oSER
                               FROM            INV_TRANS_DIST
                               GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (INVENTORY_TRANS.PART_ID LIKE @oPART_ID) AND
                         (ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID

 ]]></s>.Value

            ElseIf oDB_VERSION_TRANS_DETAILS < 709 Then

                ' FOR XML PATH joins a transaction's trace IDs as "T1, T2, ". LEN ignores the
                ' trailing space, so LEFT(Trc, LEN(Trc) - 1) drops only the final comma and yields
                ' "T1, T2". A non-null TRANSFER_TRANS_ID turns TRX_TYPE into Transfer and is shown
                ' as Xfer Trx Id.
                SQL_SCRIPT_TRX_DETAILS = <s><![CDATA[

              SELECT        INVENTORY_TRANS.TRANSACTION_ID, INVENTORY_TRANS.WORKORDER_TYPE, INVENTORY_TRANS.WORKORDER_BASE_ID,
                         INVENTORY_TRANS.WORKORDER_LOT_ID, INVENTORY_TRANS.WORKORDER_SPLIT_ID, INVENTORY_TRANS.WORKORDER_SUB_ID,
                         INVENTORY_TRANS.OPERATION_SEQ_NO, INVENTORY_TRANS.REQ_PIECE_NO, INVENTORY_TRANS.CUST_ORDER_ID,
                         INVENTORY_TRANS.CUST_ORDER_LINE_NO, INVENTORY_TRANS.PURC_ORDER_ID, INVENTORY_TRANS.PURC_ORDER_LINE_NO, INVENTORY_TRANS.PART_ID,
                         INVENTORY_TRANS.COSTED_QTY, INVENTORY_TRANS.TRANSACTION_DATE, ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') AS WAREHOUSE_ID,
                         ISNULL(INVENTORY_TRANS.LOCATION_ID, '') AS LOCATION_ID, INVENTORY_TRANS.DESCRIPTION, INVENTORY_TRANS.USER_ID,
                         CASE type WHEN 'I' THEN QTY ELSE (- QTY) END AS QTY, CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- isnull(oMAT, 0)) END AS ACT_MATERIAL_COST,
                         CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- isnull(oLAB, 0)) END AS ACT_LABOR_COST,
                         CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- isnull(oBUR, 0)) END AS ACT_BURDEN_COST,
                         CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- isnull(oSER, 0)) END AS ACT_SERVICE_COST, INVENTORY_TRANS.IBT_ID,
                         INVENTORY_TRANS.IBT_LINE_NO, INVENTORY_TRANS.TRANSFER_TRANS_ID AS [Xfer Trx Id],

                         CASE WHEN not INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL
                      THEN 'Transfer' ELSE (

                         CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                         ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END)end

                         AS TRX_TYPE,
                         Trace_Info.TraceInfo
FROM            INVENTORY_TRANS LEFT OUTER JOIN
                             (SELECT        TRANSACTION_ID, LEFT(Trc, LEN(Trc) - 1) AS TraceInfo
                               FROM            (SELECT DISTINCT TRANSACTION_ID,
                                                                                       (SELECT        TRACE_ID + ', ' AS [text()]
                                                                                         FROM            TRACE_INV_TRANS AS A
                                                                                         WHERE        (TRANSACTION_ID = B.TRANSACTION_ID) FOR XML PATH('')) AS Trc
                                                         FROM            TRACE_INV_TRANS AS B) AS Main) AS Trace_Info ON
                         INVENTORY_TRANS.TRANSACTION_ID = Trace_Info.TRANSACTION_ID LEFT OUTER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                         SUM(ACT_SERVICE_COST) AS oSER
                               FROM            INV_TRANS_DIST
                               GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (INVENTORY_TRANS.PART_ID LIKE @oPART_ID) AND
                         (ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID

 ]]></s>.Value

            Else

                ' This is the previous query plus SITE_ID as SiteId and a LIKE filter on it bound
                ' to oSITE_TRANS_DETAILS, which is why Load shows SiteId only from version 709.
                SQL_SCRIPT_TRX_DETAILS = <s><![CDATA[

                  SELECT        INVENTORY_TRANS.TRANSACTION_ID, INVENTORY_TRANS.WORKORDER_TYPE, INVENTORY_TRANS.WORKORDER_BASE_ID,
                         INVENTORY_TRANS.WORKORDER_LOT_ID, INVENTORY_TRANS.WORKORDER_SPLIT_ID, INVENTORY_TRANS.WORKORDER_SUB_ID,
                         INVENTORY_TRANS.OPERATION_SEQ_NO, INVENTORY_TRANS.REQ_PIECE_NO, INVENTORY_TRANS.CUST_ORDER_ID,
                         INVENTORY_TRANS.CUST_ORDER_LINE_NO, INVENTORY_TRANS.PURC_ORDER_ID, INVENTORY_TRANS.PURC_ORDER_LINE_NO, INVENTORY_TRANS.PART_ID,
                         INVENTORY_TRANS.COSTED_QTY, INVENTORY_TRANS.TRANSACTION_DATE, ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') AS WAREHOUSE_ID,
                         ISNULL(INVENTORY_TRANS.LOCATION_ID, '') AS LOCATION_ID, INVENTORY_TRANS.DESCRIPTION, INVENTORY_TRANS.USER_ID,
                         CASE type WHEN 'I' THEN QTY ELSE (- QTY) END AS QTY, CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- isnull(oMAT, 0)) END AS ACT_MATERIAL_COST,
                         CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- isnull(oLAB, 0)) END AS ACT_LABOR_COST,
                         CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- isnull(oBUR, 0)) END AS ACT_BURDEN_COST,
                         CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- isnull(oSER, 0)) END AS ACT_SERVICE_COST, INVENTORY_TRANS.IBT_ID,
                         INVENTORY_TRANS.IBT_LINE_NO, INVENTORY_TRANS.TRANSFER_TRANS_ID AS [Xfer Trx Id],

                         CASE WHEN not INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL
                      THEN 'Transfer' ELSE (

                         CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                         ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END)end

                         AS TRX_TYPE,
                         Trace_Info.TraceInfo, INVENTORY_TRANS.SITE_ID AS SiteId
FROM            INVENTORY_TRANS LEFT OUTER JOIN
                             (SELECT        TRANSACTION_ID, LEFT(Trc, LEN(Trc) - 1) AS TraceInfo
                               FROM            (SELECT DISTINCT TRANSACTION_ID,
                                                                                       (SELECT        TRACE_ID + ', ' AS [text()]
                                                                                         FROM            TRACE_INV_TRANS AS A
                                                                                         WHERE        (TRANSACTION_ID = B.TRANSACTION_ID) FOR XML PATH('')) AS Trc
                                                         FROM            TRACE_INV_TRANS AS B) AS Main) AS Trace_Info ON
                         INVENTORY_TRANS.TRANSACTION_ID = Trace_Info.TRANSACTION_ID LEFT OUTER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                         SUM(ACT_SERVICE_COST) AS oSER
                               FROM            INV_TRANS_DIST
                               GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE <= @oMAX_DATE) AND (INVENTORY_TRANS.PART_ID LIKE @oPART_ID) AND
                         (ISNULL(INVENTORY_TRANS.WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID)AND (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID

 ]]></s>.Value

            End If


            ' Standard cost replaces whichever query was picked above, with its own SQL 2000 form.
            ' Outgoing costs here are the row's own costs negated, not sums from INV_TRANS_DIST,
            ' and TRX_TYPE never reads 'Transfer'.
            If oCOSTING_METHOD_TRANS_DETAILS = "S" Then
                ' Appended on each refresh; here the refresh runs only from Load, so the suffix
                ' appears once.
                Me.Text &= " - Std cost"

                If IsSql2000(oCONEXSTRING_SYSADM_TRANS_DETAILS) Then
                    ' Costs come straight from the transaction row, with no INV_TRANS_DIST join
                    ' and no trace list.
                    SQL_SCRIPT_TRX_DETAILS = <s><![CDATA[

SELECT        INVENTORY_TRANS.TRANSACTION_ID, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, REQ_PIECE_NO, CUST_ORDER_ID,
                         CUST_ORDER_LINE_NO, PURC_ORDER_ID, PURC_ORDER_LINE_NO, PART_ID, COSTED_QTY, TRANSACTION_DATE, ISNULL(WAREHOUSE_ID, '') AS WAREHOUSE_ID, ISNULL(LOCATION_ID, '')
                         AS LOCATION_ID, DESCRIPTION, USER_ID, CASE type WHEN 'I' THEN QTY ELSE (- QTY) END AS QTY,
                         CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END AS ACT_MATERIAL_COST, CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END AS ACT_LABOR_COST,
                          CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END AS ACT_BURDEN_COST,
                         CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END AS ACT_SERVICE_COST, IBT_ID, IBT_LINE_NO,
                         CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                         ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END AS TRX_TYPE, '-' AS TraceInfo
FROM            INVENTORY_TRANS
WHERE        (TRANSACTION_DATE <= @oMAX_DATE) AND (PART_ID LIKE @oPART_ID) AND (ISNULL(WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID
 ]]></s>.Value
                ElseIf oDB_VERSION_TRANS_DETAILS < 709 Then
                    ' Adds the trace list join, but unlike the actual-cost query for the same
                    ' versions it has no Xfer Trx Id column and no Transfer type.
                    SQL_SCRIPT_TRX_DETAILS = <s><![CDATA[

SELECT        INVENTORY_TRANS.TRANSACTION_ID, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, REQ_PIECE_NO, CUST_ORDER_ID,
                         CUST_ORDER_LINE_NO, PURC_ORDER_ID, PURC_ORDER_LINE_NO, PART_ID, COSTED_QTY, TRANSACTION_DATE, ISNULL(WAREHOUSE_ID, '') AS WAREHOUSE_ID, ISNULL(LOCATION_ID, '')
                         AS LOCATION_ID, DESCRIPTION, USER_ID, CASE type WHEN 'I' THEN QTY ELSE (- QTY) END AS QTY,
                         CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END AS ACT_MATERIAL_COST, CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END AS ACT_LABOR_COST,
                          CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END AS ACT_BURDEN_COST,
                         CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END AS ACT_SERVICE_COST, IBT_ID, IBT_LINE_NO,
                         CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                         ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END AS TRX_TYPE, Trace_Info.TraceInfo
FROM            INVENTORY_TRANS LEFT OUTER JOIN
                             (SELECT        TRANSACTION_ID, LEFT(Trc, LEN(Trc) - 1) AS TraceInfo
                               FROM            (SELECT DISTINCT TRANSACTION_ID,
                                                                                       (SELECT        TRACE_ID + ', ' AS [text()]
                                                                                         FROM            TRACE_INV_TRANS AS A
                                                                                         WHERE        (TRANSACTION_ID = B.TRANSACTION_ID) FOR XML PATH('')) AS Trc
                                                         FROM            TRACE_INV_TRANS AS B) AS Main) AS Trace_Info ON
                         INVENTORY_TRANS.TRANSACTION_ID = Trace_Info.TRANSACTION_ID
WHERE        (TRANSACTION_DATE <= @oMAX_DATE) AND (PART_ID LIKE @oPART_ID) AND (ISNULL(WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID
 ]]></s>.Value
                Else
                    ' Returns SiteId, but its WHERE clause has no site condition, so rows from
                    ' every site that match the other filters are listed.
                    SQL_SCRIPT_TRX_DETAILS = <s><![CDATA[
SELECT        INVENTORY_TRANS.TRANSACTION_ID, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, REQ_PIECE_NO, CUST_ORDER_ID,
                         CUST_ORDER_LINE_NO, PURC_ORDER_ID, PURC_ORDER_LINE_NO, PART_ID, COSTED_QTY, TRANSACTION_DATE, ISNULL(WAREHOUSE_ID, '') AS WAREHOUSE_ID, ISNULL(LOCATION_ID, '')
                         AS LOCATION_ID, DESCRIPTION, USER_ID, CASE type WHEN 'I' THEN QTY ELSE (- QTY) END AS QTY,
                         CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE - ACT_MATERIAL_COST END AS ACT_MATERIAL_COST, CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE - ACT_LABOR_COST END AS ACT_LABOR_COST,
                          CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE - ACT_BURDEN_COST END AS ACT_BURDEN_COST,
                         CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE - ACT_SERVICE_COST END AS ACT_SERVICE_COST, IBT_ID, IBT_LINE_NO,
                         CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE 'Issue/Return' END)
                         ELSE (CASE INVENTORY_TRANS.class WHEN 'I' THEN 'Issue' WHEN 'A' THEN 'Adjust-out' ELSE 'Receipt/Return' END) END AS TRX_TYPE, Trace_Info.TraceInfo, INVENTORY_TRANS.SITE_ID AS SiteId
FROM            INVENTORY_TRANS LEFT OUTER JOIN
                             (SELECT        TRANSACTION_ID, LEFT(Trc, LEN(Trc) - 1) AS TraceInfo
                               FROM            (SELECT DISTINCT TRANSACTION_ID,
                                                                                       (SELECT        TRACE_ID + ', ' AS [text()]
                                                                                         FROM            TRACE_INV_TRANS AS A
                                                                                         WHERE        (TRANSACTION_ID = B.TRANSACTION_ID) FOR XML PATH('')) AS Trc
                                                         FROM            TRACE_INV_TRANS AS B) AS Main) AS Trace_Info ON
                         INVENTORY_TRANS.TRANSACTION_ID = Trace_Info.TRANSACTION_ID
WHERE        (TRANSACTION_DATE <= @oMAX_DATE) AND (PART_ID LIKE @oPART_ID) AND (ISNULL(WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID

 ]]></s>.Value
                End If

            End If

            ' All four parameters are added whichever query was chosen, though only one query text
            ' references @oSITE_ID.
            Dim MySqlComdTransDetails As New SqlClient.SqlCommand
            MySqlComdTransDetails.CommandText = SQL_SCRIPT_TRX_DETAILS
            MySqlComdTransDetails.Parameters.Add("@oMAX_DATE", SqlDbType.DateTime)
            MySqlComdTransDetails.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
            MySqlComdTransDetails.Parameters.Add("@oWAREHOUSE_ID", SqlDbType.VarChar)
            MySqlComdTransDetails.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)

            MySqlComdTransDetails.Parameters("@oMAX_DATE").Value = Me.oMAX_DATE_FOR_DETAILS
            MySqlComdTransDetails.Parameters("@oPART_ID").Value = oPART_ID
            MySqlComdTransDetails.Parameters("@oWAREHOUSE_ID").Value = vWHSE
            MySqlComdTransDetails.Parameters("@oSITE_ID").Value = oSITE_TRANS_DETAILS

            ' The running-total loop below takes the table rows in the query's ORDER BY order:
            ' transaction date, then transaction ID.
            SqlScriptsExecutor.GenericTableFillerSql(Me.DsInventory.INVENTORY_TRANS_DETAILS, MySqlComdTransDetails, oCONEXSTRING_SYSADM_TRANS_DETAILS, True)
            MySqlComdTransDetails = Nothing

            ' An empty result keeps the gauges at their previous range and skips post-processing
            ' and the title count. Compute over no rows would return DBNull, which CDec cannot
            ' convert.
            If Me.DsInventory.INVENTORY_TRANS_DETAILS.Count = 0 Then Exit Sub

            ' The first row seeds both running totals with its own quantity and cost.
            Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(0).CummQty = Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(0).QTY
            Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(0).CummTotCost = Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(0).TOT_COST

            ' Each later row adds its signed QTY and TOT_COST to the previous row's totals. For
            ' example, QTY 10, -4, 5 gives CummQty 10, 6, 11. Outgoing quantities are already
            ' negative from the query, so the total is a running balance.
            For I As Integer = 1 To Me.DsInventory.INVENTORY_TRANS_DETAILS.Count - 1

                Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(I).CummQty = Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(I - 1).CummQty + Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(I).QTY
                Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(I).CummTotCost = Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(I - 1).CummTotCost + Me.DsInventory.INVENTORY_TRANS_DETAILS.Item(I).TOT_COST

            Next

            'The Minimum and Maximum value have to be changed for UltraProgressBarCummQty and UltraProgressTotUnitTrxCost
            MinCummQty = CDec(Me.DsInventory.INVENTORY_TRANS_DETAILS.Compute("Min(CummQty)", ""))
            ' Subtracting a tenth of the magnitude lowers the bound for either sign: 6 becomes 5.4
            ' and -20 becomes -22. The maximum is used as found.
            MinCummQty = MinCummQty - Math.Abs(MinCummQty) / 10
            MaxCummQty = CDec(Me.DsInventory.INVENTORY_TRANS_DETAILS.Compute("Max(CummQty)", ""))

            MinTotUnitTrxCost = CDec(Me.DsInventory.INVENTORY_TRANS_DETAILS.Compute("Min(TotUnitTrxCostGauge)", ""))
            MinTotUnitTrxCost = MinTotUnitTrxCost - Math.Abs(MinTotUnitTrxCost) / 10
            MaxTotUnitTrxCost = CDec(Me.DsInventory.INVENTORY_TRANS_DETAILS.Compute("Max(TotUnitTrxCostGauge)", ""))

            ' The order of the two assignments keeps Minimum from ever exceeding Maximum. If the
            ' new maximum is below the current minimum (range 100-200, new 5-50), Minimum is
            ' lowered first. Otherwise Maximum is set first (range 0-10, new 20-30).
            If MaxCummQty < UltraProgressBarCummQty.Minimum Then
                ' Convert.ToInt32 rounds half to even, so 5.4 gives 5 and 2.5 gives 2.
                UltraProgressBarCummQty.Minimum = Convert.ToInt32(MinCummQty)
                UltraProgressBarCummQty.Maximum = Convert.ToInt32(MaxCummQty)
            Else
                UltraProgressBarCummQty.Maximum = Convert.ToInt32(MaxCummQty)
                UltraProgressBarCummQty.Minimum = Convert.ToInt32(MinCummQty)
            End If

            ' Same ordering for the unit cost gauge. Values are rounded to whole numbers, so a
            ' range such as 0.36 to 0.4 collapses to 0 for both ends.
            If MaxTotUnitTrxCost < UltraProgressTotUnitTrxCost.Minimum Then
                UltraProgressTotUnitTrxCost.Minimum = Convert.ToInt32(MinTotUnitTrxCost)
                UltraProgressTotUnitTrxCost.Maximum = Convert.ToInt32(MaxTotUnitTrxCost)
            Else
                UltraProgressTotUnitTrxCost.Maximum = Convert.ToInt32(MaxTotUnitTrxCost)
                UltraProgressTotUnitTrxCost.Minimum = Convert.ToInt32(MinTotUnitTrxCost)
            End If

            ' Extra information and grid formatting from extended queries are applied only when at
            ' least one extended query is configured.
            If AppSettings.ExtendedQueries.Count > 0 Then
                AddInfoWithLogicExtender(AppModule.BDI, Me.DsInventory.INVENTORY_TRANS_DETAILS, DGV_TRANS_DETAILS, Me.oCONEXSTRING_SYSADM_TRANS_DETAILS, Nothing)
            End If

            If AppSettings.ExtendedQueries.Count > 0 Then
                FormatGridAfterPostProcessing(AppModule.BDI, Me.DsInventory.INVENTORY_TRANS_DETAILS, DGV_TRANS_DETAILS, Me.oCONEXSTRING_SYSADM_TRANS_DETAILS)
            End If

            ' Reached only when rows were returned; the count follows the grid's current filter.
            UpdateGridRowCountLabelAction()

        Catch ex As Exception
            MsgBox("Error while refreshing trx details..." & vbCrLf & ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' To Update grid Row Count on label - for non-ribbon style Apps
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateGridRowCountLabelAction()
        ' FilteredInNonGroupByRowCount counts only data rows that pass the filter, so grouping the
        ' grid does not change the number.
        LBL_TITLE.Text = "Transactions details for part: " & oPART_ID & " - Warehouse: " & oWHSE1 & " - (" & CStr(DGV_TRANS_DETAILS.Rows.FilteredInNonGroupByRowCount) & " transactions)"
    End Sub

    ''' <summary>
    ''' To Show, center zoom and focus the FIFO layers
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowHideFifoDiagram()
        ' The view model receives its connection and root part before BuildDiagram runs. Showing
        ' the pane again with the button rebuilds the diagram each time.
        If oShowFifoDetailsDiagram Then
            UcSyncFifo1.vm.ConnectionStringSysadmSql = oCONEXSTRING_SYSADM_TRANS_DETAILS
            UcSyncFifo1.vm.RootNode.PART_ID = oPART_ID
            UcSyncFifo1.BuildDiagram()
            ' The host and splitter are always shown or hidden together.
            ElementHost1.Visible = True
            UltraSplitter1.Visible = True
        Else
            ElementHost1.Visible = False
            UltraSplitter1.Visible = False
        End If
    End Sub


#Region "Button Events"

    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click
        InfraWinHelper.ExcelExporterCommon(DGV_TRANS_DETAILS, "", False, False)
    End Sub

    Private Sub BtnQuickPrint_Click(sender As Object, e As EventArgs) Handles BtnQuickPrint.Click
        Try
            ' Print preview runs through the shared grid variable, which still points at this grid
            ' afterwards.
            PUBLIC_GENERIC_DGV = Me.DGV_TRANS_DETAILS
            PUBLIC_GENERIC_DGV.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        ' Setting the flag before Close makes FormClosing skip the layout save. The next Load then
        ' skips the restore and clears the flag.
        Module1.oRESET_GRID_LAYOUTS_FtransDetails = True
        Me.Close()
        ' This message appears after the window has already closed.
        MsgBox("Please re-open the window to see the grid restored to the default layout.", MsgBoxStyle.Information + MsgBoxStyle.ApplicationModal, "TORSATRA365")
    End Sub

    Private Sub BtnShowFifoDiagram_Click(sender As Object, e As EventArgs) Handles BtnShowFifoDiagram.Click
        ' Turning the diagram on builds it at once; turning it off only hides the pane.
        oShowFifoDetailsDiagram = Not oShowFifoDetailsDiagram
        ShowHideFifoDiagram()
    End Sub

#End Region

End Class
