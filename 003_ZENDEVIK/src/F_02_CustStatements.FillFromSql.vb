' Loads customer-statement aging data from SQL Server into a DataTable supplied by the caller.
' FILL_DOCS_FROM_SQL picks one of four query texts. The schema version decides whether the site
' column and site filter are present. The customer-statement setting decides whether balances come
' from each receivable's stored paid amount or from cash receipts and memos applied up to the
' cutoff date. Each result row totals an open balance and splits it into five age buckets bounded
' by four day thresholds, with the site pattern read from the form's CMBO_SITE control.
Imports System.Data.SqlClient
Imports VelviDex
Imports System.Windows.Forms
Imports BravoBex
Imports System.Data.SQLite
Imports ZENDEVIK.Module1
Partial Public Class F_02_CustStatements
    Inherits System.Windows.Forms.Form

    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' FILL TABLE WITH THE DATA USING A SQL STATEMENT FOR THE REPORT
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub FILL_DOCS_FROM_SQL(ByVal dt As DataTable, ByVal oDATE As Date, ByVal oTB_0 As Integer, ByVal oTB_1 As Integer, ByVal oTB_2 As Integer, ByVal oTB_3 As Integer)
        ' Fills dt with one row per customer and currency (and per site on newer schemas) whose
        ' open balance at oDATE is not zero. Age is the number of days from the due date to oDATE,
        ' where the due date is INVOICE_DATE plus the receivable's TERMS_NET_DAYS (null counts as
        ' 0). With thresholds 30/60/90/120, an age of 30 or less goes to Bucket_0; this includes
        ' not yet due, which gives a negative age. Ages 31 to 60 go to Bucket_1, 61 to 90 to
        ' Bucket_2, 91 to 120 to Bucket_3, and 121 or more to Bucket_4.
        Try
            ' Fill adds rows to whatever the table already holds, so clearing first stops a repeat
            ' run from stacking new rows on the previous statement's rows. Because this happens
            ' first, an error later leaves dt empty or only partly filled.
            dt.Clear()

            ' Both query texts are built on every call, but only one is run, chosen by the
            ' statement-logic setting further down.
            Dim SqlCOMMAND As String
            ' Schemas with DbVersion below 709 get query texts without RECEIVABLE.SITE_ID; from
            ' 709 up, the texts select, group and filter by site.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then
                ' Simpler balance: each receivable contributes TOTAL_AMOUNT minus PAID_AMOUNT as
                ' currently stored, not payments dated up to the cutoff. Cancelled receivables
                ' (STATUS 'X') and invoices dated after the cutoff are excluded. The four (0 <
                ' @oTB_n) tests empty the whole result when any threshold is zero or negative.
                ' HAVING drops a group whose invoices and credits net to exactly zero. The XML
                ' literal's .Value returns the CDATA text unchanged, so the SQL needs no quote
                ' escaping, and the server ignores the commented Declare block.
                SqlCOMMAND = <s><![CDATA[

/*Declare @oCUST_STATEMENT_CUTOFF_DATE as date
Declare @oTB_0 as smallint
Declare @oTB_1 as smallint
Declare @oTB_2 as smallint
Declare @oTB_3 as smallint

set @oCUST_STATEMENT_CUTOFF_DATE = '1/1/2020'
set @oTB_0 = 30
set @oTB_1 = 60
set @oTB_2 = 90
set @oTB_3 = 120
*/

SELECT
	@oCUST_STATEMENT_CUTOFF_DATE AS STATEMENT_DATE
   ,RECEIVABLE.CUSTOMER_ID
   ,CUSTOMER.NAME AS CUST_NAME
   ,RECEIVABLE.CURRENCY_ID
   ,ISNULL(CUSTOMER.TERMS_NET_TYPE, '')
	AS TERMS_NET_TYPE
   ,ISNULL(CUSTOMER.TERMS_DESCRIPTION, '') AS TERMS_DESCRIPTION
   ,CUSTOMER.TERMS_NET_DAYS
   ,SUM(RECEIVABLE.TOTAL_AMOUNT  - RECEIVABLE.PAID_AMOUNT) AS Balance
   ,SUM(CASE
		WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0),
			RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) <= @oTB_0 THEN RECEIVABLE.TOTAL_AMOUNT  - RECEIVABLE.PAID_AMOUNT
		ELSE 0
	END) AS Bucket_0
   ,SUM(CASE
		WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_0 + 1 AND
			@oTB_1 THEN RECEIVABLE.TOTAL_AMOUNT  - RECEIVABLE.PAID_AMOUNT
		ELSE 0
	END) AS Bucket_1
   ,SUM(CASE
		WHEN DATEDIFF(d, DATEADD(DAY,
			ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_1 + 1 AND
			@oTB_2 THEN RECEIVABLE.TOTAL_AMOUNT  - RECEIVABLE.PAID_AMOUNT
		ELSE 0
	END) AS Bucket_2
   ,SUM(CASE
		WHEN DATEDIFF(d, DATEADD(DAY,
			ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_2 + 1 AND
			@oTB_3 THEN RECEIVABLE.TOTAL_AMOUNT  - RECEIVABLE.PAID_AMOUNT
		ELSE 0
	END) AS Bucket_3
   ,SUM(CASE
		WHEN DATEDIFF(d, DATEADD(DAY,
			ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE)
			> @oTB_3 THEN RECEIVABLE.TOTAL_AMOUNT  - RECEIVABLE.PAID_AMOUNT
		ELSE 0
	END) AS Bucket_4
   ,ISNULL(CURRENCY.S_CURRENCY, '') AS Currency_Symbol
FROM RECEIVABLE
INNER JOIN CUSTOMER
	ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.id
INNER JOIN CURRENCY
	ON RECEIVABLE.CURRENCY_ID = CURRENCY.id
WHERE (RECEIVABLE.STATUS <> 'X')
AND (RECEIVABLE.INVOICE_DATE <= @oCUST_STATEMENT_CUTOFF_DATE)
AND (0 < @oTB_0)
AND (0 < @oTB_1)
AND (0 < @oTB_2)
AND (0 < @oTB_3)
GROUP BY RECEIVABLE.CUSTOMER_ID
		,CUSTOMER.NAME
		,RECEIVABLE.CURRENCY_ID
		,ISNULL(CUSTOMER.TERMS_NET_TYPE, '')
		,CUSTOMER.TERMS_NET_DAYS
		,ISNULL(CUSTOMER.TERMS_DESCRIPTION, '')
		,CURRENCY.S_CURRENCY
HAVING (SUM(RECEIVABLE.TOTAL_AMOUNT  - RECEIVABLE.PAID_AMOUNT) <> 0)
ORDER BY RECEIVABLE.CUSTOMER_ID

 ]]></s>.Value
            Else
                ' Same aging as the query above, plus RECEIVABLE.SITE_ID in the select list and
                ' GROUP BY, so a customer with receivables at two sites gets two rows per
                ' currency. The site test sits in HAVING and matches the grouped SITE_ID against
                ' the @SITE_ID pattern with LIKE, so '%' keeps every site.
                SqlCOMMAND = <s><![CDATA[
-- Modified Feb 2023 adding SiteId
--Declare @SITE_ID as varchar (40)
--Declare @oCUST_STATEMENT_CUTOFF_DATE as date
--Declare @oTB_0 as smallint
--Declare @oTB_1 as smallint
--Declare @oTB_2 as smallint
--Declare @oTB_3 as smallint

--set @SITE_ID = '%'
--set @oCUST_STATEMENT_CUTOFF_DATE = '1/1/2020'
--set @oTB_0 = 30
--set @oTB_1 = 60
--set @oTB_2 = 90
--set @oTB_3 = 120

SELECT        RECEIVABLE.SITE_ID, @oCUST_STATEMENT_CUTOFF_DATE AS STATEMENT_DATE, RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, ISNULL(CUSTOMER.TERMS_NET_TYPE, 
                         N'') AS TERMS_NET_TYPE, ISNULL(CUSTOMER.TERMS_DESCRIPTION, N'') AS TERMS_DESCRIPTION, CUSTOMER.TERMS_NET_DAYS, SUM(RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) AS Balance, 
                         SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) 
                         <= @oTB_0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_0, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), 
                         RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_0 + 1 AND @oTB_1 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_1, 
                         SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_1 + 1 AND 
                         @oTB_2 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_2, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), 
                         RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_2 + 1 AND @oTB_3 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_3, 
                         SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) 
                         > @oTB_3 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT ELSE 0 END) AS Bucket_4, ISNULL(CURRENCY.S_CURRENCY, N'') AS Currency_Symbol
FROM            RECEIVABLE INNER JOIN
                         CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID INNER JOIN
                         CURRENCY ON RECEIVABLE.CURRENCY_ID = CURRENCY.ID
WHERE        (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.INVOICE_DATE <= @oCUST_STATEMENT_CUTOFF_DATE) AND (0 < @oTB_0) AND (0 < @oTB_1) AND (0 < @oTB_2) AND (0 < @oTB_3)
GROUP BY RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME, RECEIVABLE.CURRENCY_ID, ISNULL(CUSTOMER.TERMS_NET_TYPE, ''), CUSTOMER.TERMS_NET_DAYS, ISNULL(CUSTOMER.TERMS_DESCRIPTION, ''), 
                         CURRENCY.S_CURRENCY, ISNULL(CUSTOMER.TERMS_NET_TYPE, N''), ISNULL(CUSTOMER.TERMS_DESCRIPTION, N''), ISNULL(CURRENCY.S_CURRENCY, N''), RECEIVABLE.SITE_ID
HAVING        (SUM(RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.PAID_AMOUNT) <> 0) AND (RECEIVABLE.SITE_ID LIKE @SITE_ID)
ORDER BY RECEIVABLE.CUSTOMER_ID


 ]]></s>.Value
            End If
            ' Second query text, used whenever the setting does not select the simpler logic; it
            ' also splits on DbVersion 709 for the site column.
            Dim SqlCOMMANDWithPayments As String
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then
                ' Balance as of the cutoff: for an invoice with positive TOTAL_AMOUNT it is
                ' TOTAL_AMOUNT minus DISCOUNT_GIVEN, minus cash applied by receipts with STATUS
                ' 'A' dated on or before the cutoff, minus memos applied on or before it. The LEFT
                ' joins and ISNULL make missing payments count as 0. Example: 1000 total, 20
                ' discount, 500 cash and 100 memo give 380. Non-positive amounts use TOTAL_AMOUNT
                ' minus PAID_AMOUNT, so a -50 credit with nothing paid stays -50. Only customers
                ' with ACTIVE_FLAG 'Y' and receivables with no ZERO_DATE, or one after the cutoff,
                ' are included.
                SqlCOMMANDWithPayments = <s><![CDATA[
-- This is the new SQL Script for Customer Statements Jan 2016
--Declare @oCUST_STATEMENT_CUTOFF_DATE as date
--Declare @oTB_0 as smallint
--Declare @oTB_1 as smallint
--Declare @oTB_2 as smallint
--Declare @oTB_3 as smallint

--set @oCUST_STATEMENT_CUTOFF_DATE = '6/29/2017'  -- also try '6/1/2018'
--set @oTB_0 = 30
--set @oTB_1 = 60
--set @oTB_2 = 90
--set @oTB_3 = 120

SELECT        @oCUST_STATEMENT_CUTOFF_DATE AS STATEMENT_DATE, RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, ISNULL(CUSTOMER.TERMS_NET_TYPE, N'')
                         AS TERMS_NET_TYPE, ISNULL(CUSTOMER.TERMS_DESCRIPTION, N'') AS TERMS_DESCRIPTION, CUSTOMER.TERMS_NET_DAYS,
                         SUM(CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0)
                         - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END) AS Balance, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY,
                         ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE)
                         <= @oTB_0 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0)
                         - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_0, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY,
                         ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_0 + 1 AND
                         @oTB_1 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0)
                         - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_1, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY,
                         ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_1 + 1 AND
                         @oTB_2 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0)
                         - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_2, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY,
                         ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_2 + 1 AND
                         @oTB_3 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0)
                         - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_3, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY,
                         ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE)
                         > @oTB_3 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0)
                         - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_4, ISNULL(CURRENCY.S_CURRENCY, N'') AS Currency_Symbol
FROM            RECEIVABLE INNER JOIN
                         CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID INNER JOIN
                         CURRENCY ON RECEIVABLE.CURRENCY_ID = CURRENCY.ID LEFT OUTER JOIN
                             (SELECT        INV_INVOICE_ID, SUM(APPLY_AMOUNT) AS TOT_MEMO_APPLIED
                               FROM            RECV_MEMO_APPLY
                               WHERE        (apply_date <= @oCUST_STATEMENT_CUTOFF_DATE)
                               GROUP BY INV_INVOICE_ID) AS Memo ON RECEIVABLE.INVOICE_ID = Memo.INV_INVOICE_ID LEFT OUTER JOIN
                             (SELECT        CASH_RECEIPT_LINE.INVOICE_ID, SUM(CASH_RECEIPT_LINE.AMOUNT) AS TOT_AMOUNT_APPLIED
                               FROM            CASH_RECEIPT INNER JOIN
                                                         CASH_RECEIPT_LINE ON CASH_RECEIPT.CUSTOMER_ID = CASH_RECEIPT_LINE.CUSTOMER_ID AND CASH_RECEIPT.CHECK_ID = CASH_RECEIPT_LINE.CHECK_ID
                               WHERE        (CASH_RECEIPT.CHECK_DATE <= @oCUST_STATEMENT_CUTOFF_DATE) AND (CASH_RECEIPT.STATUS = 'A')
                               GROUP BY CASH_RECEIPT_LINE.INVOICE_ID) AS Cash_Applied ON RECEIVABLE.INVOICE_ID = Cash_Applied.INVOICE_ID
WHERE        (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.INVOICE_DATE <= @oCUST_STATEMENT_CUTOFF_DATE) AND (0 < @oTB_0) AND (0 < @oTB_1) AND (0 < @oTB_2) AND (0 < @oTB_3) AND
                         (CUSTOMER.ACTIVE_FLAG = 'Y') AND (RECEIVABLE.ZERO_DATE > @oCUST_STATEMENT_CUTOFF_DATE OR
                         RECEIVABLE.ZERO_DATE IS NULL)
GROUP BY RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME, RECEIVABLE.CURRENCY_ID, ISNULL(CUSTOMER.TERMS_NET_TYPE, N''), CUSTOMER.TERMS_NET_DAYS, ISNULL(CUSTOMER.TERMS_DESCRIPTION, N''),
                         CURRENCY.S_CURRENCY
HAVING        (SUM(CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END) <> 0)
ORDER BY RECEIVABLE.CUSTOMER_ID

 ]]></s>.Value
            Else
                ' Cutoff-based balance as above, with SITE_ID added to the output and grouping and
                ' the LIKE @SITE_ID test in HAVING. The cash subquery joins receipts to their
                ' lines on both CUSTOMER_ID and CHECK_ID, so a line counts only under its own
                ' receipt's status and date.
                SqlCOMMANDWithPayments = <s><![CDATA[
-- This is the new SQL Script for Customer Statements Jan 2016
-- Modified Feb 2023 adding SiteId
--Declare @SITE_ID as varchar (40)
--Declare @oCUST_STATEMENT_CUTOFF_DATE as date
--Declare @oTB_0 as smallint
--Declare @oTB_1 as smallint
--Declare @oTB_2 as smallint
--Declare @oTB_3 as smallint

--set @SITE_ID = '%'
--set @oCUST_STATEMENT_CUTOFF_DATE = '6/29/2017'  -- also try '6/1/2018'
--set @oTB_0 = 30
--set @oTB_1 = 60
--set @oTB_2 = 90
--set @oTB_3 = 120

SELECT        RECEIVABLE.SITE_ID, @oCUST_STATEMENT_CUTOFF_DATE AS STATEMENT_DATE, RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, RECEIVABLE.CURRENCY_ID, ISNULL(CUSTOMER.TERMS_NET_TYPE, 
                         N'') AS TERMS_NET_TYPE, ISNULL(CUSTOMER.TERMS_DESCRIPTION, N'') AS TERMS_DESCRIPTION, CUSTOMER.TERMS_NET_DAYS, 
                         SUM(CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - isnull(Memo.TOT_MEMO_APPLIED, 0) 
                         ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END) AS Balance, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), 
                         @oCUST_STATEMENT_CUTOFF_DATE) <= @oTB_0 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 
                         0) - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_0, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, 
                         ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_0 + 1 AND 
                         @oTB_1 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - isnull(Memo.TOT_MEMO_APPLIED, 0) 
                         ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_1, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), 
                         @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_1 + 1 AND 
                         @oTB_2 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - isnull(Memo.TOT_MEMO_APPLIED, 0) 
                         ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_2, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), 
                         @oCUST_STATEMENT_CUTOFF_DATE) BETWEEN @oTB_2 + 1 AND 
                         @oTB_3 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - isnull(Memo.TOT_MEMO_APPLIED, 0) 
                         ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_3, SUM(CASE WHEN DATEDIFF(d, DATEADD(DAY, ISNULL(RECEIVABLE.TERMS_NET_DAYS, 0), RECEIVABLE.INVOICE_DATE), 
                         @oCUST_STATEMENT_CUTOFF_DATE) > @oTB_3 THEN CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 
                         0) - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END ELSE 0 END) AS Bucket_4, ISNULL(CURRENCY.S_CURRENCY, N'') AS Currency_Symbol
FROM            RECEIVABLE INNER JOIN
                         CUSTOMER ON RECEIVABLE.CUSTOMER_ID = CUSTOMER.ID INNER JOIN
                         CURRENCY ON RECEIVABLE.CURRENCY_ID = CURRENCY.ID LEFT OUTER JOIN
                             (SELECT        INV_INVOICE_ID, SUM(APPLY_AMOUNT) AS TOT_MEMO_APPLIED
                               FROM            RECV_MEMO_APPLY
                               WHERE        (apply_date <= @oCUST_STATEMENT_CUTOFF_DATE)
                               GROUP BY INV_INVOICE_ID) AS Memo ON RECEIVABLE.INVOICE_ID = Memo.INV_INVOICE_ID LEFT OUTER JOIN
                             (SELECT        CASH_RECEIPT_LINE.INVOICE_ID, SUM(CASH_RECEIPT_LINE.AMOUNT) AS TOT_AMOUNT_APPLIED
                               FROM            CASH_RECEIPT INNER JOIN
                                                         CASH_RECEIPT_LINE ON CASH_RECEIPT.CUSTOMER_ID = CASH_RECEIPT_LINE.CUSTOMER_ID AND CASH_RECEIPT.CHECK_ID = CASH_RECEIPT_LINE.CHECK_ID
                               WHERE        (CASH_RECEIPT.CHECK_DATE <= @oCUST_STATEMENT_CUTOFF_DATE) AND (CASH_RECEIPT.STATUS = 'A')
                               GROUP BY CASH_RECEIPT_LINE.INVOICE_ID) AS Cash_Applied ON RECEIVABLE.INVOICE_ID = Cash_Applied.INVOICE_ID
WHERE        (RECEIVABLE.STATUS <> 'X') AND (RECEIVABLE.INVOICE_DATE <= @oCUST_STATEMENT_CUTOFF_DATE) AND (0 < @oTB_0) AND (0 < @oTB_1) AND (0 < @oTB_2) AND (0 < @oTB_3) AND (CUSTOMER.ACTIVE_FLAG = 'Y') AND 
                         (RECEIVABLE.ZERO_DATE > @oCUST_STATEMENT_CUTOFF_DATE OR
                         RECEIVABLE.ZERO_DATE IS NULL)
GROUP BY RECEIVABLE.CUSTOMER_ID, CUSTOMER.NAME, RECEIVABLE.CURRENCY_ID, ISNULL(CUSTOMER.TERMS_NET_TYPE, N''), CUSTOMER.TERMS_NET_DAYS, ISNULL(CUSTOMER.TERMS_DESCRIPTION, N''), 
                         CURRENCY.S_CURRENCY, RECEIVABLE.SITE_ID
HAVING        (SUM(CASE WHEN RECEIVABLE.TOTAL_AMOUNT > 0 THEN RECEIVABLE.TOTAL_AMOUNT - RECEIVABLE.DISCOUNT_GIVEN - ISNULL(Cash_Applied.TOT_AMOUNT_APPLIED, 0) - isnull(Memo.TOT_MEMO_APPLIED, 0) ELSE (RECEIVABLE.TOTAL_AMOUNT - receivable.paid_amount) END) <> 0) AND (RECEIVABLE.SITE_ID LIKE @SITE_ID)
ORDER BY RECEIVABLE.CUSTOMER_ID

 ]]></s>.Value
            End If
            ' Older schemas have no site column and their queries never reference @SITE_ID, so the
            ' site control is set to the match-all pattern. This overwrites whatever CMBO_SITE
            ' held before the call.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then
                CMBO_SITE.Value = "%"
            End If
            ' otherwise we use the user parameter
            Dim mysqlconnection As New SqlClient.SqlConnection(AppSettings.ConnectionStringSysadmSql)

            ' CreateCommand ties the command to mysqlconnection. The connection is not opened here
            ' because the data adapter opens and closes it during Fill.
            Dim SQLSourceSTRING As SqlClient.SqlCommand
            SQLSourceSTRING = mysqlconnection.CreateCommand

            ' The SubstractOnlyDiscountsAndPayments setting runs SqlCOMMAND, which uses the stored
            ' PAID_AMOUNT. Every other value runs SqlCOMMANDWithPayments, which uses cash and
            ' memos applied up to the cutoff.
            If AppSettings.CustomerStatementSettings.LogicForCustomerStatements = Settings.LogicForCustomerStatementsEnum.SubstractOnlyDiscountsAndPayments Then
                SQLSourceSTRING.CommandText = SqlCOMMAND
            Else
                SQLSourceSTRING.CommandText = SqlCOMMANDWithPayments
            End If
            SQLSourceSTRING.CommandType = Data.CommandType.Text
            ' All six parameters are added whichever text was chosen; the older texts simply do
            ' not refer to @SITE_ID.
            SQLSourceSTRING.Parameters.Add("@SITE_ID", SqlDbType.VarChar)
            ' The cutoff is compared with INVOICE_DATE, receipt CHECK_DATE, memo apply_date and
            ' ZERO_DATE, and it is also returned as STATEMENT_DATE on every row.
            SQLSourceSTRING.Parameters.Add("oCUST_STATEMENT_CUTOFF_DATE", SqlDbType.DateTime)
            ' The thresholds are day counts compared with DATEDIFF results, and they must be
            ' positive and ascending, such as 30 < 60 < 90 < 120. With 30, 20, 90, an age of 25
            ' would fall in both Bucket_0 (≤ 30) and Bucket_2 (21 to 90). Unordered values make
            ' the ranges overlap or leave gaps, so the buckets no longer add up to Balance.
            SQLSourceSTRING.Parameters.Add("oTB_0", SqlDbType.Int)
            SQLSourceSTRING.Parameters.Add("oTB_1", SqlDbType.Int)
            SQLSourceSTRING.Parameters.Add("oTB_2", SqlDbType.Int)
            SQLSourceSTRING.Parameters.Add("oTB_3", SqlDbType.Int)
            ' CMBO_SITE.Value is used as a LIKE pattern: '%' keeps every site, and a plain site id
            ' keeps only that site.
            SQLSourceSTRING.Parameters("@SITE_ID").Value = CMBO_SITE.Value
            SQLSourceSTRING.Parameters("oCUST_STATEMENT_CUTOFF_DATE").Value = oDATE
            SQLSourceSTRING.Parameters("oTB_0").Value = oTB_0
            SQLSourceSTRING.Parameters("oTB_1").Value = oTB_1
            SQLSourceSTRING.Parameters("oTB_2").Value = oTB_2
            SQLSourceSTRING.Parameters("oTB_3").Value = oTB_3

            Dim adapter As New SqlClient.SqlDataAdapter(SQLSourceSTRING)
            ' Fill opens the closed connection and runs the command. It adds one row per result
            ' row to dt, creating columns named after the SELECT aliases if dt lacks them, then
            ' closes the connection again.
            adapter.Fill(dt)
            mysqlconnection.Close()
            ' Dispose releases the connection object once the data is in dt.
            mysqlconnection.Dispose()

        Catch ex As Exception
            ' Any failure, whether in the connection, the SQL or a parameter conversion, is shown
            ' to the user and not rethrown. The caller then continues with dt as it stands, which
            ' after the earlier Clear holds no rows or only those loaded before the failure.
            MsgBox("Error while gathering data for Customer Statements." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
