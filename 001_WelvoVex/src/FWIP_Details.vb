' Shows the costs posted to one work order up to a cutoff date, gathered from inventory
' transactions, labor tickets, payable lines, service receipts and split transfers.
' REFRESH_TRX_DETAILS runs six parameterised SQL queries through GenericTableFiller against the
' connection string in oCSTRING_SYSADM_WIP_DETAILS. It then copies the labor, invoice, service and
' split rows into TRX_DETAILS, so they sit beside the inventory rows in one table with a Trx_type
' label for each source. The Load and FormClosing handlers restore and save the grid layout, and
' the shared oRESET_GRID_FWIP_Details flag lets the reset button skip one restore.
Imports Infragistics.Win.UltraWinGrid
Public Class FWIP_Details
    ''' <summary>
    ''' Connection string used for the version check and for every query in REFRESH_TRX_DETAILS, so
    ''' the caller must set it before calling that method.
    ''' </summary>
    Public oCSTRING_SYSADM_WIP_DETAILS As String

    ''' <summary>
    ''' Holds the value from GetVisualVersion on each refresh; it only decides which payable query
    ''' runs (below 709 or not).
    ''' </summary>
    Dim oDB_VERSION As Integer = 0
    Private Sub FWIP_Details_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' When the reset button has set the flag, the saved layout is not loaded, so this open
        ' shows the grid's default columns.
        If oRESET_GRID_FWIP_Details = False Then
            TorroRo.InfraWinHelper.LoadGridLayoutCommon(DGV_WIP_TRX_DETAILS)
        End If
        ' Cleared at once, so only the one open after a reset skips the saved layout and later
        ' opens restore it again.
        oRESET_GRID_FWIP_Details = False

        ' Formatting and summaries are applied after any saved layout is loaded, so they are not
        ' replaced by it.
        TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_WIP_TRX_DETAILS, True)

        ' Auto-fit is turned off before AutoSize_DGV_Common runs, so column widths come from the
        ' sizing call and not from fitting to the grid width.
        DGV_WIP_TRX_DETAILS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        TorroRo.InfraWinHelper.AutoSize_DGV_Common(DGV_WIP_TRX_DETAILS, True)

        '---------------------------
        'DGV color schemes, line up heights etc.
        'is done here in FormLoad
        '---------------------------

    End Sub

    Private Sub FWIP_Details_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The layout is saved on every close, including the close triggered by the reset button.
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(DGV_WIP_TRX_DETAILS)
        ' The form is disposed here, so a closed instance cannot be shown again and a new one must
        ' be created.
        Me.Dispose()
    End Sub

    Private Sub DGV_WIP_TRX_DETAILS_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_WIP_TRX_DETAILS.AfterRowFilterChanged
        ' FilteredInNonGroupByRowCount counts only data rows that pass the current filter, leaving
        ' out group-by header rows, so the label matches what the user sees.
        LBL_ROWS.Text = "Rows: " & DGV_WIP_TRX_DETAILS.Rows.FilteredInNonGroupByRowCount
        LBL_ROWS.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds every table in DsWIP for the work order given by base, lot and split IDs, counting
    ''' only transactions dated on or before oDATE. Any exception from the database or the row
    ''' copies ends the whole refresh and is reported in a message box, leaving the tables partly
    ''' filled.
    ''' </summary>
    Public Sub REFRESH_TRX_DETAILS(ByVal oWO As String, ByVal oLOT As String, ByVal oSPLIT As String, ByVal oDATE As DateTime)
        Try


            oDB_VERSION = GetVisualVersion(oCSTRING_SYSADM_WIP_DETAILS)

            ' Constraint checks are switched off so that rows filled only in some columns, such as
            ' the labor and split rows added below, can go into TRX_DETAILS without constraint
            ' errors.
            With Me.DsWIP
                .EnforceConstraints = False
                ' All six tables are cleared first, so calling the method again for another work
                ' order replaces the rows instead of appending to them.
                .TRX_DETAILS.Clear()
                .LT_DETAILS.Clear()
                .INVOICES_DETAILS.Clear()
                .SERVICE_RECEIPT_DETAILS.Clear()
                .SPLIT_TRANS_FROM.Clear()
                .SPLIT_TRANS_TO.Clear()
            End With

            ' One command object serves all six queries: the four parameters are added and set
            ' once here, and only CommandText changes between queries.
            Dim oCOMMAND As New System.Data.SqlClient.SqlCommand()
            oCOMMAND.Parameters.Add("@oWORKORDER_BASE_ID", System.Data.SqlDbType.VarChar)
            oCOMMAND.Parameters.Add("@oWORKORDER_LOT_ID", System.Data.SqlDbType.VarChar)
            oCOMMAND.Parameters.Add("@oWORKORDER_SPLIT_ID", System.Data.SqlDbType.VarChar)
            oCOMMAND.Parameters.Add("@oDATE", System.Data.SqlDbType.DateTime)
            oCOMMAND.Parameters("@oWORKORDER_BASE_ID").Value = oWO
            oCOMMAND.Parameters("@oWORKORDER_LOT_ID").Value = oLOT
            oCOMMAND.Parameters("@oWORKORDER_SPLIT_ID").Value = oSPLIT
            oCOMMAND.Parameters("@oDATE").Value = oDATE


            '--sys_inv_trans
            oCOMMAND.CommandText = <s><![CDATA[  

SELECT TRANSACTION_ID, WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, CASE WHEN (class = 'R' AND type = 'I') 
               THEN - ACT_MATERIAL_COST WHEN (class = 'R' AND type = 'O') THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'O') 
               THEN ACT_MATERIAL_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_MATERIAL_COST END AS ACT_MATERIAL_COST, CASE WHEN (class = 'R' AND 
               type = 'I') THEN - ACT_LABOR_COST WHEN (class = 'R' AND type = 'O') THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'O') 
               THEN ACT_LABOR_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_LABOR_COST END AS ACT_LABOR_COST, CASE WHEN (class = 'R' AND type = 'I') 
               THEN - ACT_BURDEN_COST WHEN (class = 'R' AND type = 'O') THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'O') 
               THEN ACT_BURDEN_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_BURDEN_COST END AS ACT_BURDEN_COST, CASE WHEN (class = 'R' AND 
               type = 'I') THEN - ACT_SERVICE_COST WHEN (class = 'R' AND type = 'O') THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'O') 
               THEN ACT_SERVICE_COST WHEN (class = 'I' AND type = 'I') THEN - ACT_SERVICE_COST END AS ACT_SERVICE_COST, PART_ID, QTY, 
               TRANSACTION_DATE, 
               CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE (CASE WHEN inventory_trans.CUST_ORDER_ID
                IS NULL THEN 'Issue-Return' ELSE 'Shipment-Return' END) END) 
               ELSE (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt-Return' WHEN 'A' THEN 'Adjust-out' ELSE (CASE WHEN inventory_trans.CUST_ORDER_ID IS NULL
                THEN 'Issue' ELSE 'Shipment' END) END) END AS Trx_type, '' AS Voucher
FROM  INVENTORY_TRANS
WHERE (TRANSACTION_DATE <= @oDATE) AND (WORKORDER_TYPE = 'W') AND (WORKORDER_BASE_ID = @oWORKORDER_BASE_ID) AND 
               (NOT (CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE (CASE WHEN inventory_trans.CUST_ORDER_ID
                IS NULL THEN 'Issue-Return' ELSE 'Shipment-Return' END) END) 
               ELSE (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt-Return' WHEN 'A' THEN 'Adjust-out' ELSE (CASE WHEN inventory_trans.CUST_ORDER_ID IS NULL
                THEN 'Issue' ELSE 'Shipment' END) END) END LIKE 'Shipment%')) AND (WORKORDER_LOT_ID = @oWORKORDER_LOT_ID) AND 
               (WORKORDER_SPLIT_ID = @oWORKORDER_SPLIT_ID)

 ]]></s>.Value

            ' Inventory rows go in first. Costs are signed by class and type: a receipt (class R,
            ' type I) with material cost 100 shows as -100, and an issue (class I, type O) of 40
            ' shows as +40. Rows whose computed type starts with "Shipment" are left out by the
            ' WHERE clause.
            GenericTableFiller(Me.DsWIP.TRX_DETAILS, oCOMMAND, oCSTRING_SYSADM_WIP_DETAILS)

            '--direct labor
            oCOMMAND.CommandText = <s><![CDATA[  

SELECT        LABOR_TICKET.TRANSACTION_ID, LABOR_TICKET.WORKORDER_BASE_ID, LABOR_TICKET.WORKORDER_LOT_ID, LABOR_TICKET.WORKORDER_SPLIT_ID, LABOR_TICKET.WORKORDER_SUB_ID, 
                         LABOR_TICKET.OPERATION_SEQ_NO, LABOR_TICKET.RESOURCE_ID, ISNULL(LABOR_TICKET.ACT_LABOR_COST, 0) AS ACT_LABOR_COST, ISNULL(LABOR_TICKET.ACT_BURDEN_COST, 0) AS ACT_BURDEN_COST, 
                         LABOR_TICKET.TRANSACTION_DATE, LABOR_TICKET.TYPE AS LT_TYPE, LABOR_TICKET.DESCRIPTION AS LT_DESC, LABOR_TICKET.EMPLOYEE_ID AS LT_EMPLOYEE_ID, 
                         EMPLOYEE.FIRST_NAME + N' ' + EMPLOYEE.LAST_NAME AS LT_EMPL_NAME, LABOR_TICKET.DEPARTMENT_ID AS LT_DEPARTMENT_ID, LABOR_TICKET.HOURS_WORKED AS LT_HOURS_WORKED, 
                         LABOR_TICKET.GOOD_QTY AS LT_GOOD_QTY, LABOR_TICKET.BAD_QTY AS LT_BAD_QTY, LABOR_TICKET.EARNING_CODE_ID AS LT_EARNING_CODE_ID
FROM            LABOR_TICKET LEFT OUTER JOIN
                         EMPLOYEE ON LABOR_TICKET.EMPLOYEE_ID = EMPLOYEE.ID
WHERE        (LABOR_TICKET.TRANSACTION_DATE <= @oDATE) AND (LABOR_TICKET.WORKORDER_TYPE = 'W') AND (LABOR_TICKET.WORKORDER_BASE_ID = @oWORKORDER_BASE_ID) AND 
                         (LABOR_TICKET.WORKORDER_LOT_ID = @oWORKORDER_LOT_ID) AND (LABOR_TICKET.WORKORDER_SPLIT_ID = @oWORKORDER_SPLIT_ID)

 ]]></s>.Value

            ' TRX_DETAILS is read straight after this call, so GenericTableFiller is expected to
            ' have filled LT_DETAILS from the command.
            GenericTableFiller(Me.DsWIP.LT_DETAILS, oCOMMAND, oCSTRING_SYSADM_WIP_DETAILS)

            '--add direct labor to inventory_trans

            If Me.DsWIP.LT_DETAILS.Count > 0 Then
                ' Each labor ticket becomes one TRX_DETAILS row, labelled "Direct Labor", with its
                ' material and service costs set to zero.
                For i As Integer = 0 To Me.DsWIP.LT_DETAILS.Count - 1
                    'inventory_trans dataset object
                    Dim oROW As DsWIP.TRX_DETAILSRow = CType(Me.DsWIP.TRX_DETAILS.NewRow, DsWIP.TRX_DETAILSRow)
                    '11/26/2018-- convert LT infor to inventory trans info
                    For Each col As DataColumn In Me.DsWIP.LT_DETAILS.Columns
                        ' DBNull values are skipped, so the new row keeps its column defaults for
                        ' them. There is no Contains check here, so every LT_DETAILS column must
                        ' also exist in TRX_DETAILS or the assignment throws and the refresh
                        ' stops.
                        If IsDBNull(Me.DsWIP.LT_DETAILS(i).Item(col)) = False Then
                            oROW.Item(col.ColumnName) = Me.DsWIP.LT_DETAILS(i).Item(col)
                        End If
                    Next
                    'now convert columns in inventory_trans that still don't match
                    oROW.Trx_type = "Direct Labor"
                    ' The labor query returns only labor and burden costs, so material and service
                    ' are zeroed to keep row totals summable.
                    oROW.ACT_MATERIAL_COST = 0
                    oROW.ACT_SERVICE_COST = 0
                    Me.DsWIP.TRX_DETAILS.Rows.Add(oROW)

                Next i
            End If
            '-- GET PAYABLE_LINE COSTS
            Dim oSQL As String
            ' Both queries read payable lines in one currency only. Below 709 that currency is
            ' SYSTEM_CURRENCY_ID from APPLICATION_GLOBAL. From 709 up it is the
            ' FUNCTIONAL_CURRENCY_ID of the first active ACCOUNTING_ENTITY. Either way, voucher
            ' lines with PAY_STATUS 'X' are left out.
            If oDB_VERSION < 709 Then
                oSQL =
                <s><![CDATA[  
    
SELECT        PAYABLE.VOUCHER_ID, PAYABLE_LINE.WORKORDER_TYPE, PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID, 
                         CASE WHEN COST_CATEGORY = 'M' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END AS PAY_MATERIAL_COST, CASE WHEN COST_CATEGORY = 'S' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END AS PAY_SERVICE_COST, 
                         ISNULL(PAYABLE_LINE.REFERENCE , '')  + '-' + ISNULL(PAYABLE_LINE.PURC_ORDER_ID, N'') AS REFERENCE, ISNULL(PAYABLE_LINE.QTY, 0) AS QTY, PAYABLE.POSTING_DATE, PAYABLE.INVOICE_ID, PAYABLE.VENDOR_ID, 
                         VENDOR.NAME AS VENDOR_NAME
FROM            PAYB_LINE_CURR INNER JOIN
                         PAYABLE_LINE ON PAYB_LINE_CURR.VOUCHER_ID = PAYABLE_LINE.VOUCHER_ID AND PAYB_LINE_CURR.LINE_NO = PAYABLE_LINE.LINE_NO INNER JOIN
                         PAYABLE ON PAYABLE_LINE.VOUCHER_ID = PAYABLE.VOUCHER_ID INNER JOIN
                         APPLICATION_GLOBAL ON PAYB_LINE_CURR.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID LEFT OUTER JOIN
                         VENDOR ON PAYABLE.VENDOR_ID = VENDOR.ID
WHERE        (PAYABLE_LINE.WORKORDER_BASE_ID = @oWORKORDER_BASE_ID) AND (PAYABLE_LINE.WORKORDER_LOT_ID = @oWORKORDER_LOT_ID) AND (PAYABLE_LINE.WORKORDER_SPLIT_ID = @oWORKORDER_SPLIT_ID) 
                         AND (PAYABLE.POSTING_DATE <= @oDATE) AND (PAYABLE.PAY_STATUS <> 'X')
 
 ]]></s>.Value
            Else
                ' TOP (1) with no ORDER BY picks an unspecified active entity when there is more
                ' than one.
                oSQL =
                <s><![CDATA[  
  
SELECT        PAYABLE.VOUCHER_ID, PAYABLE_LINE.WORKORDER_TYPE, PAYABLE_LINE.WORKORDER_BASE_ID, PAYABLE_LINE.WORKORDER_LOT_ID, PAYABLE_LINE.WORKORDER_SPLIT_ID, 
                         CASE WHEN COST_CATEGORY = 'M' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END AS PAY_MATERIAL_COST, CASE WHEN COST_CATEGORY = 'S' THEN PAYB_LINE_CURR.AMOUNT ELSE 0 END AS PAY_SERVICE_COST, 
                         ISNULL(PAYABLE_LINE.REFERENCE , '')  + '-' + ISNULL(PAYABLE_LINE.PURC_ORDER_ID, N'') AS REFERENCE, ISNULL(PAYABLE_LINE.QTY, 0) AS QTY, PAYABLE.POSTING_DATE, PAYABLE.INVOICE_ID, PAYABLE.VENDOR_ID, 
                         VENDOR.NAME AS VENDOR_NAME
FROM            PAYB_LINE_CURR INNER JOIN
                         PAYABLE_LINE ON PAYB_LINE_CURR.VOUCHER_ID = PAYABLE_LINE.VOUCHER_ID AND PAYB_LINE_CURR.LINE_NO = PAYABLE_LINE.LINE_NO INNER JOIN
                         PAYABLE ON PAYABLE_LINE.VOUCHER_ID = PAYABLE.VOUCHER_ID INNER JOIN
                             (SELECT        TOP (1) FUNCTIONAL_CURRENCY_ID
                               FROM            ACCOUNTING_ENTITY AS a1
                               WHERE        (STATUS = 'A')) AS ae1 ON PAYB_LINE_CURR.CURRENCY_ID = ae1.FUNCTIONAL_CURRENCY_ID LEFT OUTER JOIN
                         VENDOR ON PAYABLE.VENDOR_ID = VENDOR.ID
WHERE        (PAYABLE_LINE.WORKORDER_BASE_ID = @oWORKORDER_BASE_ID) AND (PAYABLE_LINE.WORKORDER_LOT_ID = @oWORKORDER_LOT_ID) AND (PAYABLE_LINE.WORKORDER_SPLIT_ID = @oWORKORDER_SPLIT_ID) 
                         AND (PAYABLE.POSTING_DATE <= @oDATE) AND (PAYABLE.PAY_STATUS <> 'X')
         
 ]]></s>.Value
            End If

            oCOMMAND.CommandText = oSQL
            ' Each payable line's amount lands in PAY_MATERIAL_COST when COST_CATEGORY is 'M' and
            ' in PAY_SERVICE_COST when it is 'S'; any other category gives zero in both.
            GenericTableFiller(Me.DsWIP.INVOICES_DETAILS, oCOMMAND, oCSTRING_SYSADM_WIP_DETAILS)
            '--correct some columns and add To INVENTORY_TRANS
            If Me.DsWIP.INVOICES_DETAILS.Count > 0 Then

                ' Invoice rows are copied field by field because their column names (VOUCHER_ID,
                ' PAY_*, POSTING_DATE) differ from TRX_DETAILS.
                For i As Integer = 0 To Me.DsWIP.INVOICES_DETAILS.Count - 1
                    Dim oROW As DsWIP.TRX_DETAILSRow = CType(Me.DsWIP.TRX_DETAILS.NewRow, DsWIP.TRX_DETAILSRow)

                    ' The voucher ID goes into the Voucher column, which the inventory query fills
                    ' with an empty string, so only invoice rows carry one.
                    oROW.Voucher = Me.DsWIP.INVOICES_DETAILS(i).VOUCHER_ID
                    oROW.WORKORDER_BASE_ID = Me.DsWIP.INVOICES_DETAILS(i).WORKORDER_BASE_ID
                    oROW.WORKORDER_LOT_ID = Me.DsWIP.INVOICES_DETAILS(i).WORKORDER_LOT_ID
                    oROW.WORKORDER_SPLIT_ID = Me.DsWIP.INVOICES_DETAILS(i).WORKORDER_SPLIT_ID

                    ' An 'M' line of 250 becomes material 250 and service 0; labor and burden are
                    ' zeroed.
                    oROW.ACT_MATERIAL_COST = Me.DsWIP.INVOICES_DETAILS(i).PAY_MATERIAL_COST
                    oROW.ACT_LABOR_COST = 0
                    oROW.ACT_BURDEN_COST = 0
                    oROW.ACT_SERVICE_COST = Me.DsWIP.INVOICES_DETAILS(i).PAY_SERVICE_COST

                    oROW.QTY = Me.DsWIP.INVOICES_DETAILS(i).QTY

                    ' The posting date stands in for the transaction date, so invoices sort and
                    ' filter by date alongside the other rows.
                    oROW.TRANSACTION_DATE = Me.DsWIP.INVOICES_DETAILS(i).POSTING_DATE

                    oROW.INVOICE_ID = Me.DsWIP.INVOICES_DETAILS(i).INVOICE_ID

                    oROW.VENDOR_ID = Me.DsWIP.INVOICES_DETAILS(i).VENDOR_ID
                    oROW.VENDOR_NAME = Me.DsWIP.INVOICES_DETAILS(i).VENDOR_NAME

                    ' REFERENCE is built in SQL as reference, a dash, then purchase order ID, with
                    ' nulls turned into empty text. A line with no reference and order P1 reads
                    ' "-P1".
                    oROW.REFERENCE = Me.DsWIP.INVOICES_DETAILS(i).REFERENCE


                    oROW.Trx_type = "Invoices"
                    Me.DsWIP.TRX_DETAILS.Rows.Add(oROW)

                Next i
            End If
            '- SERVICE_RECEIPT costs
            oCOMMAND.CommandText = <s><![CDATA[  

SELECT        SERVICE_RECEIPT.TRANSACTION_ID, SERVICE_RECEIPT.WORKORDER_TYPE, SERVICE_RECEIPT.WORKORDER_BASE_ID, SERVICE_RECEIPT.WORKORDER_LOT_ID, SERVICE_RECEIPT.WORKORDER_SPLIT_ID, 
                         ISNULL(SERVICE_RECEIPT.ACT_FREIGHT, 0) AS SER_ACT_FREIGHT, ISNULL(SERVICE_RECEIPT.ACT_BURDEN_COST, 0) AS SER_ACT_BURDEN_COST, ISNULL(SERVICE_RECEIPT.ACT_SERVICE_COST, 0) 
                         AS SER_ACT_SERVICE_COST, 'PO: ' + ISNULL(SERVICE_RECEIPT.PURC_ORDER_ID, N'') + '/' + ISNULL(SERVICE_RECEIPT.PURC_ORDER_LINE_NO, '') + '  -  ' + ISNULL(SERVICE_RECEIPT.DESCRIPTION, N'') AS REFERENCE, 
                         SERVICE_RECEIPT.TRANSACTION_DATE, SERVICE_RECEIPT.WORKORDER_SUB_ID, SERVICE_RECEIPT.OPERATION_SEQ_NO, SERVICE_RECEIPT.SERVICE_ID, SERVICE_RECEIPT.SERVICE_PART_ID, 
                         PURCHASE_ORDER.VENDOR_ID, VENDOR.NAME AS VENDOR_NAME
FROM            SERVICE_RECEIPT LEFT OUTER JOIN
                         PURCHASE_ORDER ON SERVICE_RECEIPT.PURC_ORDER_ID = PURCHASE_ORDER.ID LEFT OUTER JOIN
                         VENDOR ON PURCHASE_ORDER.VENDOR_ID = VENDOR.ID
WHERE        (SERVICE_RECEIPT.TRANSACTION_DATE <= @oDATE) AND (SERVICE_RECEIPT.WORKORDER_TYPE = 'W') AND (SERVICE_RECEIPT.WORKORDER_BASE_ID = @oWORKORDER_BASE_ID) AND 
                         (SERVICE_RECEIPT.WORKORDER_LOT_ID = @oWORKORDER_LOT_ID) AND (SERVICE_RECEIPT.WORKORDER_SPLIT_ID = @oWORKORDER_SPLIT_ID)

 ]]></s>.Value

            ' Service receipts join the purchase order and vendor with outer joins, so a receipt
            ' with no matching order still appears, with a null vendor.
            GenericTableFiller(Me.DsWIP.SERVICE_RECEIPT_DETAILS, oCOMMAND, oCSTRING_SYSADM_WIP_DETAILS)
            '--add SERVICE_RECEIPT to TRX_DETAILS
            If Me.DsWIP.SERVICE_RECEIPT_DETAILS.Count > 0 Then
                For i As Integer = 0 To Me.DsWIP.SERVICE_RECEIPT_DETAILS.Count - 1
                    'inventory_trans dataset object
                    Dim oROW As DsWIP.TRX_DETAILSRow = CType(Me.DsWIP.TRX_DETAILS.NewRow, DsWIP.TRX_DETAILSRow)
                    ' Unlike the labor loop, each column is copied only when TRX_DETAILS has a
                    ' column of the same name and the value is not DBNull, so extra service
                    ' columns are dropped instead of throwing.
                    For Each col As DataColumn In Me.DsWIP.SERVICE_RECEIPT_DETAILS.Columns
                        If IsDBNull(Me.DsWIP.SERVICE_RECEIPT_DETAILS(i).Item(col)) = False Then
                            If Me.DsWIP.TRX_DETAILS.Columns.Contains(col.ColumnName) Then
                                oROW.Item(col.ColumnName) = Me.DsWIP.SERVICE_RECEIPT_DETAILS(i).Item(col)
                            End If
                        End If
                    Next
                    'now convert columns in inventory_trans that still don't match
                    oROW.ACT_LABOR_COST = Me.DsWIP.SERVICE_RECEIPT_DETAILS(i).SER_ACT_FREIGHT
                    ' SER_ACT_FREIGHT is placed in the labor cost column, and burden and service
                    ' costs map across directly.
                    oROW.ACT_BURDEN_COST = Me.DsWIP.SERVICE_RECEIPT_DETAILS(i).SER_ACT_BURDEN_COST
                    oROW.ACT_SERVICE_COST = Me.DsWIP.SERVICE_RECEIPT_DETAILS(i).SER_ACT_SERVICE_COST
                    ' Quantity and material are zeroed, because a service receipt carries no
                    ' material quantity in this view.
                    oROW.QTY = 0
                    oROW.ACT_MATERIAL_COST = 0
                    oROW.Trx_type = "Outside service"
                    Me.DsWIP.TRX_DETAILS.Rows.Add(oROW)

                Next i
            End If

            '-SPLIT created from another WO
            oCOMMAND.CommandText = <s><![CDATA[  

SELECT        FROM_WO_BASE_ID, FROM_WO_LOT_ID, FROM_WO_SPLIT_ID, SUM(ACT_MATERIAL_COST) AS MATERIAL_COST, SUM(ACT_LABOR_COST) AS LABOR_COST, 
                         SUM(ACT_BURDEN_COST) AS BURDEN_COST, SUM(ACT_SERVICE_COST) AS SERVICE_COST
FROM            SPLIT_TRANS
WHERE        (FROM_WO_TYPE = 'W') AND (TRANSACTION_DATE <= @oDATE)
GROUP BY FROM_WO_BASE_ID, FROM_WO_LOT_ID, FROM_WO_SPLIT_ID
HAVING        (FROM_WO_BASE_ID LIKE @oWORKORDER_BASE_ID) AND (FROM_WO_LOT_ID LIKE @oWORKORDER_LOT_ID) AND 
                         (FROM_WO_SPLIT_ID LIKE @oWORKORDER_SPLIT_ID)
ORDER BY FROM_WO_BASE_ID

 ]]></s>.Value

            ' Splits where this work order is the source are summed per source ID. LIKE is used
            ' rather than '=', so '%' or '_' inside an ID act as wildcards here, unlike in the
            ' other queries.
            GenericTableFiller(Me.DsWIP.SPLIT_TRANS_FROM, oCOMMAND, oCSTRING_SYSADM_WIP_DETAILS)
            '--add SPLIT  From to TRX_DETAILS
            If Me.DsWIP.SPLIT_TRANS_FROM.Count > 0 Then
                ' Each grouped row becomes one "Sent to Split" row.
                For i As Integer = 0 To Me.DsWIP.SPLIT_TRANS_FROM.Count - 1
                    'inventory_trans dataset object
                    Dim oROW As DsWIP.TRX_DETAILSRow = CType(Me.DsWIP.TRX_DETAILS.NewRow, DsWIP.TRX_DETAILSRow)

                    oROW.WORKORDER_BASE_ID = Me.DsWIP.SPLIT_TRANS_FROM(i).FROM_WO_BASE_ID
                    oROW.WORKORDER_LOT_ID = Me.DsWIP.SPLIT_TRANS_FROM(i).FROM_WO_LOT_ID
                    oROW.WORKORDER_SPLIT_ID = Me.DsWIP.SPLIT_TRANS_FROM(i).FROM_WO_SPLIT_ID

                    ' Costs are negated because they leave this work order: a summed material cost
                    ' of 50 shows as -50.
                    oROW.ACT_MATERIAL_COST = - Me.DsWIP.SPLIT_TRANS_FROM(i).MATERIAL_COST
                    oROW.ACT_LABOR_COST = - Me.DsWIP.SPLIT_TRANS_FROM(i).LABOR_COST
                    oROW.ACT_BURDEN_COST = - Me.DsWIP.SPLIT_TRANS_FROM(i).BURDEN_COST
                    oROW.ACT_SERVICE_COST = - Me.DsWIP.SPLIT_TRANS_FROM(i).SERVICE_COST


                    oROW.QTY = 0
                    oROW.Trx_type = "Sent to Split"
                    Me.DsWIP.TRX_DETAILS.Rows.Add(oROW)

                Next i
            End If
            '-- SPLIT for this WO
            oCOMMAND.CommandText = <s><![CDATA[  

                   SELECT        TO_WO_BASE_ID, TO_WO_LOT_ID, TO_WO_SPLIT_ID, SUM(ACT_MATERIAL_COST) AS MATERIAL_COST, SUM(ACT_LABOR_COST) AS LABOR_COST, 
                         SUM(ACT_BURDEN_COST) AS BURDEN_COST, SUM(ACT_SERVICE_COST) AS SERVICE_COST
FROM            SPLIT_TRANS
WHERE        (TRANSACTION_DATE <= @oDATE) AND (TO_WO_TYPE = 'W')
GROUP BY TO_WO_BASE_ID, TO_WO_LOT_ID, TO_WO_SPLIT_ID
HAVING        (TO_WO_BASE_ID LIKE @oWORKORDER_BASE_ID) AND (TO_WO_LOT_ID LIKE @oWORKORDER_LOT_ID) AND (TO_WO_SPLIT_ID LIKE @oWORKORDER_SPLIT_ID)
ORDER BY TO_WO_BASE_ID

 ]]></s>.Value

            ' Same grouping as above, but on the receiving side, so these sums are costs that came
            ' into this work order from a split.
            GenericTableFiller(Me.DsWIP.SPLIT_TRANS_TO, oCOMMAND, oCSTRING_SYSADM_WIP_DETAILS)
            '--add split to to inventory_trans
            If Me.DsWIP.SPLIT_TRANS_TO.Count > 0 Then
                ' Each grouped row becomes one "Received from Split" row with positive costs and
                ' zero quantity.
                For i As Integer = 0 To Me.DsWIP.SPLIT_TRANS_TO.Count - 1
                    'inventory_trans dataset object
                    Dim oROW As DsWIP.TRX_DETAILSRow = CType(Me.DsWIP.TRX_DETAILS.NewRow, DsWIP.TRX_DETAILSRow)

                    oROW.WORKORDER_BASE_ID = Me.DsWIP.SPLIT_TRANS_TO(i).TO_WO_BASE_ID
                    oROW.WORKORDER_LOT_ID = Me.DsWIP.SPLIT_TRANS_TO(i).TO_WO_LOT_ID
                    oROW.WORKORDER_SPLIT_ID = Me.DsWIP.SPLIT_TRANS_TO(i).TO_WO_SPLIT_ID

                    ' Amounts keep their sign here, so a 50 moved from A to B appears as -50 when
                    ' viewing A and +50 when viewing B.
                    oROW.ACT_MATERIAL_COST = Me.DsWIP.SPLIT_TRANS_TO(i).MATERIAL_COST
                    oROW.ACT_LABOR_COST = Me.DsWIP.SPLIT_TRANS_TO(i).LABOR_COST
                    oROW.ACT_BURDEN_COST = Me.DsWIP.SPLIT_TRANS_TO(i).BURDEN_COST
                    oROW.ACT_SERVICE_COST = Me.DsWIP.SPLIT_TRANS_TO(i).SERVICE_COST

                    oROW.QTY = 0
                    oROW.Trx_type = "Received from Split"
                    Me.DsWIP.TRX_DETAILS.Rows.Add(oROW)

                Next i
            End If

            ' The command is dropped only after the last query; every query above shares it.
            oCOMMAND = Nothing

            '-------------------------------------------
            'now apply any relevant sub-query (extender info)
            '-------------------------------------------
            If AppSettings.ExtendedQueries.Count > 0 Then

                ' Extender steps run only when at least one extended query is configured, and they
                ' run after all six sources are merged, so they see the full TRX_DETAILS table.
                AddInfoWithLogicExtender(BravoBex.Settings_Bdi.AppModule.WipDetails, Me.DsWIP.TRX_DETAILS, DGV_WIP_TRX_DETAILS, oCSTRING_SYSADM_WIP_DETAILS, Nothing)
                FormatGridAfterPostProcessing(BravoBex.Settings_Bdi.AppModule.WipDetails, Me.DsWIP.TRX_DETAILS, DGV_WIP_TRX_DETAILS, Me.oCSTRING_SYSADM_WIP_DETAILS)

            End If

            ' The grid caption and row label are set last, so the count reflects any rows added by
            ' the extender step.
            Me.DGV_WIP_TRX_DETAILS.Text = "WIP for Work Order: " & oWO
            LBL_ROWS.Text = "Rows: " & DGV_WIP_TRX_DETAILS.Rows.FilteredInNonGroupByRowCount
            LBL_ROWS.Refresh()
        Catch ex As Exception
            ' Any exception from a query or a row copy lands here, and the user gets its message.
            ' Tables already filled keep their rows.
            MsgBox("Error while gathering WIP details." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click

        ' Exports the grid as shown, so current filters and layout carry into the spreadsheet.
        TorroRo.InfraWinHelper.ExcelExporterCommon(DGV_WIP_TRX_DETAILS, "", False, False)

    End Sub

    Private Sub BtnQuickPrint_Click(sender As Object, e As EventArgs) Handles BtnQuickPrint.Click
        Try
            ' The grid is stored in the shared PUBLIC_GENERIC_DGV before the preview is opened
            ' through it, and any error appears in a message box.
            PUBLIC_GENERIC_DGV = Me.DGV_WIP_TRX_DETAILS
            PUBLIC_GENERIC_DGV.PrintPreview()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        '------------------------------------------
        'shows standard/default columns only.
        'Warns user they must close and reopen window to see this.
        '------------------------------------------
        oRESET_GRID_FWIP_Details = True
        ' Closing first saves the current layout and disposes the form. The flag set above then
        ' makes the next Load skip restoring it, which is why the message asks the user to reopen
        ' the window.
        Me.Close()
        MsgBox("Please re-open the window to see the grid restored to the default layout.", MsgBoxStyle.Information, "TORSATRA365")
    End Sub
End Class
