' Maps database-style column keys to display captions for grid headers. The shared constructor
' fills one static lookup table before FriendlyName is first used. FriendlyName returns the table
' entry when the key is listed, and otherwise builds a caption from the key itself with Humanizer.
' Any failure along that path is reported in a message box and gives an empty caption instead of
' an exception.
Imports Humanizer

Public Class ColumnsFriendlyNamesDictionary
    'A dictionary matching all not so friendly re-names with more friendly ones
    'This was made by taking as model the re-naming which is happening in gridExtender FriendlyNames Method
    Private Shared ReadOnly Dic As Dictionary(Of String, String) = New Dictionary(Of String, String)

    ''' <summary>
    ''' Runs once, before the class is first used. Keys are matched exactly and case-sensitively by
    ''' the default string comparer, so a column named Part_Id would miss the PART_ID entry. Each
    ''' key must also be unique, because Dictionary.Add throws on a repeat and the type would then
    ''' fail to initialise.
    ''' </summary>
    Shared Sub New()
        Dic.Add("ACT_BURDEN_COST", "Burden ")
        Dic.Add("ACT_FREIGHT", "Freight")
        Dic.Add("ACT_LABOR_COST", "Labor")
        Dic.Add("ACT_MATERIAL_COST", "Material")
        Dic.Add("ACT_SERVICE_COST", "Service")
        Dic.Add("AMOUNT", "Amount")
        Dic.Add("APPLY_TO_REC", "Apply to Receiving")
        Dic.Add("APPLY_TO_ISSUE", "Apply to Issuing")
        Dic.Add("APPLY_TO_ADJ", "Apply to Adjustments")
        Dic.Add("BANK_ACCOUNT_ID", "Bank Acc Id")
        Dic.Add("BATCH_ID", "Batch Id")
        Dic.Add("BATCH_DATE", "Batch Date")
        Dic.Add("BATCH_TYPE", "Batch Type")
        Dic.Add("CLEARED", "Cleared")
        Dic.Add("CO_SELL_RATE", "CO Sell Rate")
        Dic.Add("COSTED_QTY", "Costed Qty")
        Dic.Add("CREATE_DATE", "Create Date")
        Dic.Add("CHECK_NO", "Check No")
        Dic.Add("CONTROL_NO", "Control No")
        Dic.Add("CHECK_DATE", "Check Date")
        Dic.Add("CHECK_TOTAL", "Check Total")
        Dic.Add("CURRENCY_ID", "Currency")
        Dic.Add("CUST_ORDER_ID", "CO Id")
        Dic.Add("CUST_ORDER_LINE_NO", "CO Ln")
        Dic.Add("CUSTOMER_ID", "Cust Id")
        Dic.Add("CUST_NAME", "Cust Name")
        Dic.Add("CREDIT_AMOUNT", "Credit")
        Dic.Add("DESCRIPTION", "Description")
        Dic.Add("DEBIT_AMOUNT", "Debit")
        Dic.Add("GL_ACCOUNT_ID", "GL Acc Id")
        Dic.Add("GL_REVENUE_ACCT_ID", "Rev GL Acc")
        Dic.Add("IN_QTY", "In Qty")
        Dic.Add("INV_SELL_RATE", "Inv Sell Rate")
        Dic.Add("INVOICE_ID", "Invoice Id")
        Dic.Add("INVOICED_DATE", "Inv Date")
        ' Two keys may share the same caption, as these do; only the keys themselves must differ.
        Dic.Add("INVOICE_DATE", "Inv Date")
        Dic.Add("LINE_NO", "Ln")
        Dic.Add("LOCATION_ID", "Location Id")
        Dic.Add("LAST_PAID_DATE", "Last Paid")
        Dic.Add("MISC_REFERENCE", "Misc Ref")
        Dic.Add("NAME", "Name")
        Dic.Add("OUT_QTY", "Out Qty")
        Dic.Add("PART", "Part Id")
        Dic.Add("PART_ID", "Part Id")
        Dic.Add("PART_DESC", "Part Desc")
        Dic.Add("PACKLIST_ID", "PackList Id")
        Dic.Add("POSTING_DATE", "Posting Date")
        Dic.Add("POSTING_STATUS", "Posting Status")
        Dic.Add("PAY_STATUS", "Pay Status")
        Dic.Add("PAYB_GL_ACCT_ID", "Payable GL Acc Id")
        Dic.Add("PAID_AMOUNT", "Paid Amount")
        Dic.Add("PAYMENT_DATE", "Payment Date")
        Dic.Add("QTY", "Qty")
        Dic.Add("REFERENCE", "Ref")
        Dic.Add("ROWID", "Row Id")
        Dic.Add("STATUS", "Status")
        Dic.Add("SHIPPED_DATE", "Shipped Date")
        Dic.Add("SHIPPED_QTY", "Shipped Qty")
        Dic.Add("SALESREP_ID", "Rep Id")
        Dic.Add("SELL_RATE", "Sell Rate")
        Dic.Add("SERVICE_CHARGE_ID", "Serv Chg Id")
        Dic.Add("SITE_ID", "Site Id")
        Dic.Add("TRADE_DISC_PERCENT", "Disc %")
        Dic.Add("TRANSACTION_ID", "Transaction Id")
        Dic.Add("TOTAL_COST", "Total Cost")
        Dic.Add("TOTAL_AMOUNT", "Total Amount")
        ' This key uses spaces rather than underscores, so it only matches a column whose key is
        ' spelled with spaces.
        Dic.Add("TOTAL AMOUNT SYS CURR", "Total Amnt Sys Curr")
        Dic.Add("TRACE_ID", "Trace Id")
        Dic.Add("TYPE", "Type")
        Dic.Add("UNIT_PRICE", "Unit Price")
        Dic.Add("USER_ID", "User Id")
        Dic.Add("VENDOR_ID", "Vendor Id")
        Dic.Add("VENDOR NAME", "Vendor Name")
        Dic.Add("VOUCHER_ID", "Voucher Id")
        Dic.Add("VOUCHER AMOUNT SYS CURR", "Voucher Amnt Syc Curr")
        Dic.Add("VOID_DATE", "Void Date")
        Dic.Add("WAREHOUSE_ID", "Warehouse Id")
    End Sub
    Public Shared Function FriendlyName(ByVal columnKey As String) As String

        Dim ndx As String
        'code below to cover extended Txt fields such as: 
        'EXT_TXT_FIELD1 -> Txt Field1
        'EXT_TXT_FIELD10 -> Txt Field10
        Try
            ' A null key makes ContainsKey throw, which goes to the Catch block below.
            If Dic.ContainsKey(columnKey) Then
                Return Dic(columnKey)

            End If
            ' For an unlisted key, Humanize splits the underscore-separated words. ToLower runs
            ' before title-casing so that all-capital words are recased instead of being kept as
            ' they are. Replace runs last and is case-sensitive, so it removes the title-cased
            ' word Formatted and can leave its surrounding space behind.
            ndx = columnKey.Humanize.ToLower.Transform([To].LowerCase, [To].TitleCase).Replace("Formatted", "")
            Return ndx
        Catch ex As Exception
            ' Every failure, including a null key, shows a modal critical message box and returns
            ' an empty caption instead of passing the exception on, so callers must accept an
            ' empty header text.
            MsgBox("Error while adding friendly names  " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
            Return ""
        End Try

    End Function

End Class
