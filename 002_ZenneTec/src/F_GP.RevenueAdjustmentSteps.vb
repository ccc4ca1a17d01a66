' Two steps of a gross-profit calculation run on the form's background worker and report progress
' through it. The first step loads invoices with status 'X' whose posting date falls in the period
' into AuxDtVoidedInvoices. The second step walks the GP_2 rows and stores an exchange rate on
' each row whose invoice currency differs from the reporting currency. Both steps show a message
' box on error and then rethrow, so the calling sequence stops.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports BMScommon.VariousFunctions
Imports System.Data.OleDb
Imports BMScommon.NationalInstruments.VisaNS
Imports Infragistics.Win.UltraWinEditors
Imports BMScommon
Imports TORSATRAFinHelperCommon

Partial Public Class F_GP
    Inherits System.Windows.Forms.Form



    Private Sub Step_03c_AdjustmentForVoidedInvoices(ByVal Params As GPCalculationsParameters)
        Try

            Worker.ReportProgress(0, "Checking voided Invoices...")

            Dim script As String

            ' Databases below version 709 get a query with no site column and no site filter.
            ' Newer ones get the SiteId column and a restriction to the selected sites.
            If oVisualInfoAllApps.DbVersion < 709 Then
                'Ojo aqui voids de anios anteriores no chekea.
                script =
                <s><![CDATA[

--declare @StartPostDate as date
--declare @EndPostDate as date

SELECT       RECEIVABLE_LINE.INVOICE_ID AS Invoice, RECEIVABLE.CREATE_DATE AS [Inv Created Date], RECEIVABLE.INVOICE_DATE AS [Inv Date], RECEIVABLE.POSTING_DATE AS [Posting Date], ISNULL(RECEIVABLE_LINE.AMOUNT, 0) AS [Inv Ln Amount],
             RECEIVABLE_LINE.CUST_ORDER_ID AS CO, RECEIVABLE_LINE.CUST_ORDER_LINE_NO AS [CO Ln], CO.CUSTOMER_ID AS [Customer Id], C.NAME AS [Cust Name], ISNULL(RECEIVABLE_LINE.REFERENCE, '') AS [Inv Ref]
FROM            CUST_ORDER_LINE AS CL INNER JOIN
                         CUSTOMER_ORDER AS CO ON CL.CUST_ORDER_ID = CO.ID INNER JOIN
                         CUSTOMER AS C ON CO.CUSTOMER_ID = C.ID INNER JOIN
                         RECEIVABLE_LINE ON CL.CUST_ORDER_ID = RECEIVABLE_LINE.CUST_ORDER_ID AND CL.LINE_NO = RECEIVABLE_LINE.CUST_ORDER_LINE_NO INNER JOIN
                         RECEIVABLE ON RECEIVABLE_LINE.INVOICE_ID = RECEIVABLE.INVOICE_ID INNER JOIN
                         RECEIVABLE_CURR ON RECEIVABLE.INVOICE_ID = RECEIVABLE_CURR.INVOICE_ID AND RECEIVABLE.CURRENCY_ID = RECEIVABLE_CURR.CURRENCY_ID
WHERE        (RECEIVABLE.STATUS = 'X') AND (RECEIVABLE.POSTING_DATE BETWEEN @StartPostDate AND @EndPostDate)
ORDER BY CO, [CO Ln]
 ]]></s>.Value

            Else
                script =
                <s><![CDATA[

--declare @StartPostDate as date
--declare @EndPostDate as date

SELECT     CO.SITE_ID as SiteId, RECEIVABLE_LINE.INVOICE_ID AS Invoice,  RECEIVABLE.CREATE_DATE AS [Inv Created Date], RECEIVABLE.INVOICE_DATE AS [Inv Date], RECEIVABLE.POSTING_DATE AS [Posting Date], ISNULL(RECEIVABLE_LINE.AMOUNT, 0) AS [Inv Ln Amount],
                         RECEIVABLE_LINE.CUST_ORDER_ID AS CO, RECEIVABLE_LINE.CUST_ORDER_LINE_NO AS [CO Ln], CO.CUSTOMER_ID AS [Customer Id], C.NAME AS [Cust Name], ISNULL(RECEIVABLE_LINE.REFERENCE, '') AS [Inv Ref]
FROM            CUST_ORDER_LINE AS CL INNER JOIN
                         CUSTOMER_ORDER AS CO ON CL.CUST_ORDER_ID = CO.ID INNER JOIN
                         CUSTOMER AS C ON CO.CUSTOMER_ID = C.ID INNER JOIN
                         RECEIVABLE_LINE ON CL.CUST_ORDER_ID = RECEIVABLE_LINE.CUST_ORDER_ID AND CL.LINE_NO = RECEIVABLE_LINE.CUST_ORDER_LINE_NO INNER JOIN
                         RECEIVABLE ON RECEIVABLE_LINE.INVOICE_ID = RECEIVABLE.INVOICE_ID INNER JOIN
                         RECEIVABLE_CURR ON RECEIVABLE.INVOICE_ID = RECEIVABLE_CURR.INVOICE_ID AND RECEIVABLE.CURRENCY_ID = RECEIVABLE_CURR.CURRENCY_ID
WHERE        (RECEIVABLE.STATUS = 'X') AND (RECEIVABLE.POSTING_DATE BETWEEN @StartPostDate AND @EndPostDate)
AND (CO.SITE_ID IN (@SITES))
ORDER BY CO, [CO Ln]

 ]]></s>.Value

            End If

            Dim SQLcmd As New SqlCommand

            ' The site list is spliced in as text because an IN list cannot be bound as one SQL
            ' parameter. The pre-709 script has no @SITES, so Replace leaves it unchanged.
            SQLcmd.CommandText = script.Replace("@SITES", SelectedSitesStringForInClauseSql)
            SQLcmd.Parameters.Add("@StartPostDate", SqlDbType.DateTime)
            SQLcmd.Parameters.Add("@EndPostDate", SqlDbType.DateTime)
            ' BETWEEN includes both ends, and the upper bound is PeriodEndForDataMining rather
            ' than a plain period end.
            SQLcmd.Parameters("@StartPostDate").Value = Params.PeriodStart
            SQLcmd.Parameters("@EndPostDate").Value = Params.PeriodEndForDataMining

            ' A new table is built on each run, so results from an earlier run never mix with this
            ' one.
            AuxDtVoidedInvoices = New DataTable
            SqlScriptsExecutor.GenericTableFillerSql(AuxDtVoidedInvoices, SQLcmd, Params.ConnectionString, False)
            SQLcmd = Nothing

            System.Threading.Thread.Sleep(1000)

        Catch ex As Exception
            ' The error is shown and passed on, so the calculation stops rather than carrying on
            ' with whatever the table holds.
            MsgBox("Error while gathering voided invoices... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            ' A bare Throw keeps the original stack trace for the caller.
            Throw

        End Try

    End Sub

    Private Sub Step_04_CalculateRevenueForSelectedCurrency(ByVal Params As GPCalculationsParameters)
        Try

            ' An empty GP_2 ends the step at once, with no progress messages.
            If DsGP.GP_2.Count = 0 Then Return

            Worker.ReportProgress(1, "Adjusting sales amount to reporting currency...")

            System.Threading.Thread.Sleep(1000)


            ' The count is taken once and used as the denominator of the progress percentage.
            Dim Total_Record_Count As Integer = DsGP.GP_2.Count

            For i = 0 To DsGP.GP_2.Count - 1

                ' Rows already in the reporting currency keep whatever FX_FOR_REPORTING_CURR value
                ' they already hold.
                If DsGP.GP_2(i).INV_CURR <> Params.ReportingCurrency Then
                    ' The rate is looked up once per row, using that row's invoice and currency,
                    ' so rows that share an invoice repeat the same lookup.
                    DsGP.GP_2(i).FX_FOR_REPORTING_CURR = GetFxToApplyIfInvCurrNotReportingCurr(DsGP.GP_2(i).INVOICE_ID, DsGP.GP_2(i).INV_CURR, Params.ReportingCurrency, Params.ConnectionString)
                End If

                ' With 3 rows the first report is CInt(1/3*100) = 33, then 67, then 100, so the
                ' last row always reports 100.
                Worker.ReportProgress(CInt((i + 1) / Total_Record_Count * 100), "Adjusting Fx..." & vbCrLf & "Record " & (i + 1) & " of " & Total_Record_Count)

                ' The 1 ms pause per row adds at least about ten seconds for 10,000 rows.
                System.Threading.Thread.Sleep(1)

            Next

            System.Threading.Thread.Sleep(1000)

        Catch ex As Exception
            ' The error is shown and then rethrown, as in the voided-invoice step.
            MsgBox("Error while Calculating " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Throw
        End Try

    End Sub


End Class
