' Loads per-customer aging totals for customer statements from Oracle into a DataTable and handles
' three buttons on the statements form. FILL_DOCS_FROM_ORACLE empties the caller's table, chooses
' one of two grouped aging queries from the customer-statement settings, binds the cutoff date and
' four day thresholds by name, and fills the table through a data adapter. Errors are shown in a
' message box and not rethrown. The button handlers pass control to Step_1_RefreshDocumentList,
' Step_3_ProcessAllFlaggedDocuments and an Excel export of DGV_CUST_STATEMENT.
Imports Microsoft.Reporting.WinForms
Imports ZENDEVIK.Module1
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.SupportDialogs
Imports ZENDEVIK.ModuleNotaFiskal
Imports System.Data.SQLite
Imports Oracle.ManagedDataAccess.Client
Imports Syncfusion.Pdf.Exporting
Imports System.Diagnostics.Eventing
Imports System.CodeDom
Imports Syncfusion.Drawing


Partial Public Class F_02_CustStatements
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ages each open receivable by days overdue, which is the cutoff date minus (invoice date plus
    ''' its net terms days), and sums the open amounts into five buckets split at oTB_0 to oTB_3.
    ''' For example, with thresholds 30, 60, 90 and 120, an invoice dated 75 days before the cutoff
    ''' with 30-day terms is 45 days overdue and lands in Bucket_1. The thresholds must be
    ''' ascending, and each must be above zero, because the WHERE clause returns no rows otherwise.
    ''' </summary>
    Private Sub FILL_DOCS_FROM_ORACLE(ByVal dt As DataTable, ByVal oDATE As Date, ByVal oTB_0 As Integer, ByVal oTB_1 As Integer, ByVal oTB_2 As Integer, ByVal oTB_3 As Integer)
        Try
            ' Clearing first keeps rows from an earlier run from piling up; if the query later
            ' fails, the table stays empty.
            dt.Clear()

            Dim sql As String
            ' The CDATA section inside an XElement lets the multi-line SQL be written as a literal
            ' with no escaping, and Value returns the plain text.
            Dim sql_0 As New XElement("s")
            sql_0.Add(New XCData("

SELECT
:oCUST_STATEMENT_CUTOFF_DATE AS  STATEMENT_DATE, RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, NVL(CUSTOMER.TERMS_NET_TYPE, '') AS TERMS_NET_TYPE,
NVL(CUSTOMER.TERMS_DESCRIPTION, '') AS TERMS_DESCRIPTION,
CUSTOMER.TERMS_NET_DAYS,
SUM(RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) AS Balance,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) <= :oTB_0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_0,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) BETWEEN :oTB_0 + 1 AND :oTB_1 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_1,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) BETWEEN :oTB_1 + 1 AND :oTB_2 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_2,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) BETWEEN :oTB_2 + 1 AND :oTB_3 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_3,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) > :oTB_3 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_4
FROM RECEIVABLE, CUSTOMER
WHERE
RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID AND (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.INVOICE_DATE <= trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE))) AND
(0 < :oTB_0) AND (0 < :oTB_1) AND (0 < :oTB_2) AND (0 < :oTB_3)
GROUP BY RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME, RECEIVABLE.CURRENCY_ID, NVL(CUSTOMER.TERMS_NET_TYPE, ''), CUSTOMER.TERMS_NET_DAYS,
NVL(CUSTOMER.TERMS_DESCRIPTION, '')
HAVING (SUM(RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) <> 0)
ORDER BY RECEIVABLE.CUSTOMER_ID

 "))
            ' In the first query, the balance is TOTAL_AMOUNT minus PAID_AMOUNT. It covers
            ' receivables not in status 'X' that are invoiced on or before the cutoff. Rows are
            ' grouped per customer and currency, and only groups with a nonzero total balance are
            ' kept.
            sql = sql_0.Value
            ' In the second query, an invoice with a positive total has its discount subtracted,
            ' along with cash receipts in status 'A' dated by the cutoff and memo applications
            ' dated by the cutoff. Any other receivable uses TOTAL_AMOUNT minus PAID_AMOUNT. It
            ' also limits rows to active customers and to receivables whose ZERO_DATE is after the
            ' cutoff or null, and it adds the currency symbol.
            Dim sql_2 As New XElement("s")
            sql_2.Add(New XCData("

SELECT :oCUST_STATEMENT_CUTOFF_DATE AS STATEMENT_DATE, RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, NVL(CUSTOMER.TERMS_NET_TYPE, N'') AS TERMS_NET_TYPE, NVL(CUSTOMER.TERMS_DESCRIPTION, N'') AS TERMS_DESCRIPTION, CUSTOMER.TERMS_NET_DAYS,
SUM(CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - NVL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - NVL(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END) AS Balance,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) <= :oTB_0 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - NVL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - NVL(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_0,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) BETWEEN :oTB_0 + 1 AND :oTB_1 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - NVL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - NVL(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_1,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) BETWEEN :oTB_1 + 1 AND :oTB_2 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - NVL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - NVL(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_2,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) BETWEEN :oTB_2 + 1 AND :oTB_3 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - NVL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - NVL(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_3,
SUM(case WHEN (trunc(TO_DATE(:oCUST_STATEMENT_CUTOFF_DATE)) - TO_DATE(INVOICE_DATE + NVL(RECEIVABLE.TERMS_NET_DAYS, 0))) > :oTB_3                      THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - NVL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - NVL(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_4,
NVL(CURRENCY.S_CURRENCY, N'') AS Currency_Symbol
FROM            RECEIVABLE INNER JOIN
                         CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID INNER JOIN
                         CURRENCY ON RECEIVABLE.CURRENCY_ID = CURRENCY.ID LEFT OUTER JOIN
                             (SELECT        INV_INVOICE_ID, SUM(APPLY_AMOUNT) AS TOT_MEMO_APPLIED
                               FROM            RECV_MEMO_APPLY
                               WHERE        (apply_date <= :oCUST_STATEMENT_CUTOFF_DATE)
                               GROUP BY INV_INVOICE_ID)  Memo ON RECEIVABLE.INVOICE_ID = Memo.INV_INVOICE_ID LEFT OUTER JOIN
                             (SELECT        CASH_RECEIPT_LINE.INVOICE_ID, SUM(CASH_RECEIPT_LINE.AMOUNT) AS TOT_AMOUNT_APPLIED
                               FROM            CASH_RECEIPT INNER JOIN
                                                         CASH_RECEIPT_LINE ON CASH_RECEIPT.CUSTOMER_ID = CASH_RECEIPT_LINE.CUSTOMER_ID AND CASH_RECEIPT.CHECK_ID = CASH_RECEIPT_LINE.CHECK_ID
                               WHERE        (CASH_RECEIPT.CHECK_DATE <= :oCUST_STATEMENT_CUTOFF_DATE) AND (CASH_RECEIPT.STATUS = 'A')
                               GROUP BY CASH_RECEIPT_LINE.INVOICE_ID)  Cash_Applied ON RECEIVABLE.INVOICE_ID = Cash_Applied.INVOICE_ID
WHERE        (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.INVOICE_DATE <= :oCUST_STATEMENT_CUTOFF_DATE) AND (0 < :oTB_0) AND (0 < :oTB_1) AND (0 < :oTB_2) AND (0 < :oTB_3) AND
                         (CUSTOMER.ACTIVE_FLAG = 'Y') AND (RECEIVABLE.ZERO_DATE > :oCUST_STATEMENT_CUTOFF_DATE OR
                         RECEIVABLE.ZERO_DATE IS NULL)
GROUP BY RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME, RECEIVABLE.CURRENCY_ID, NVL(CUSTOMER.TERMS_NET_TYPE, N''), CUSTOMER.TERMS_NET_DAYS, NVL(CUSTOMER.TERMS_DESCRIPTION, N''),
                         CURRENCY.S_CURRENCY
HAVING        (SUM(CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - NVL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - NVL(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END) <> 0)
ORDER BY RECEIVABLE.CUSTOMER_ID

 "))
            Dim sql_2_g As String = sql_2.Value

            Dim conn As New OracleConnection(AppSettings.ConnectionStringSysadmOracle)

            Dim cmd As OracleCommand = conn.CreateCommand
            ' The same named parameters appear many times and out of declaration order in both
            ' queries, so they must bind by name rather than by position.
            cmd.BindByName = True
            ' Only HasReceivableAmountExcludingTaxes selects the simpler paid-amount query; every
            ' other setting value runs the cash-and-memo query.
            If AppSettings.CustomerStatementSettings.LogicForCustomerStatements = VelviDex.Settings.LogicForCustomerStatementsEnum.HasReceivableAmountExcludingTaxes Then
                cmd.CommandText = sql
            Else
                cmd.CommandText = sql_2_g
            End If

            cmd.CommandType = CommandType.Text

            cmd.BindByName = True

            ' Both query texts use the same five parameter names, so this single set of bindings
            ' serves whichever text was chosen.
            cmd.Parameters.Add("oCUST_STATEMENT_CUTOFF_DATE", OracleDbType.Date)
            cmd.Parameters.Add("oTB_0", OracleDbType.Int64)
            cmd.Parameters.Add("oTB_1", OracleDbType.Int64)
            cmd.Parameters.Add("oTB_2", OracleDbType.Int64)
            cmd.Parameters.Add("oTB_3", OracleDbType.Int64)

            cmd.Parameters("oCUST_STATEMENT_CUTOFF_DATE").Value = oDATE
            cmd.Parameters("oTB_0").Value = oTB_0
            cmd.Parameters("oTB_1").Value = oTB_1
            cmd.Parameters("oTB_2").Value = oTB_2
            cmd.Parameters("oTB_3").Value = oTB_3

            ' Fill opens the closed connection for the duration of the call, and it creates the
            ' table's columns from the query's aliases, such as Balance and Bucket_0 to Bucket_4.
            Dim da As New OracleDataAdapter(cmd)
            da.Fill(dt)
            conn.Close()
            conn.Dispose()

        Catch ex As Exception
            ' The error is reported but swallowed, so the caller carries on with an empty table
            ' and gets no exception.
            MsgBox("Error while gathering data for Customer Statements from Oracle" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        ' The document list is rebuilt through Step_1_RefreshDocumentList.
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As Object, e As EventArgs) Handles Btn_Prepare_PDF_Files.Click
        ' FilteredInNonGroupByRowCount counts only data rows left visible by the grid's filters
        ' and skips group-by header rows, so a filter that hides every row also stops processing
        ' here.
        If DGV_CUST_STATEMENT.Rows.FilteredInNonGroupByRowCount = 0 Then
            MsgBox("There is nothing to process", vbInformation)
            Exit Sub
        End If


        ' Processing of the flagged documents is done entirely by
        ' Step_3_ProcessAllFlaggedDocuments.
        Step_3_ProcessAllFlaggedDocuments()


    End Sub


    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click
        Try
            ' The customer statement grid goes to the shared Excel export helper as it is
            ' currently shown.
            TorroRo.InfraWinHelper.ExcelExporterCommon(Me.DGV_CUST_STATEMENT, "", False, False)


        Catch ex As Exception
            ' Any export failure is caught here and shown to the user, so the form stays open.
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

End Class
