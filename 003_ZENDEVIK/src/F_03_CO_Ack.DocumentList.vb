' Loads the customer order list into Ds.CUSTOMER_ORDERS for this form and then adds an email
' address, report subfolder and extra data to each row. Step_1_RefreshDocumentList reads the
' filter controls and picks one of four SQL texts. The choice depends on whether a document ID was
' typed and whether the database version has the SITE_ID column. It fills the table and then adds
' the extra data to the loaded rows in a fixed order. Step_2_UpdateEmailAddresses is one of the
' email sources Step_1 chooses from, so it only makes sense after the table has been filled.
' Errors in either method are shown in a message box and not rethrown.
Imports ZENDEVIK.Functions
Imports System.Data.SqlClient

Imports BMScommon.CommonDefinitions
Imports BMScommon.ReportSourceExporter
Imports Infragistics.Win.UltraWinGrid
Imports BMScommon.DataClasses


Partial Public Class F_03_CO_Ack
    Inherits System.Windows.Forms.Form
    Implements IExecuteActionsOnSingleDoc

#Region "Step 1: DOCUMENTS LIST"



    ''' <summary>
    ''' reload list of document for customer selected
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Step_1_RefreshDocumentList()
        Try

            ''''''''''''''''''''
            '' part 1: get the STATUSes to be selected based on control CHK_
            ''''''''''''''''''''
            ' get the selected status 
            Dim oStatus1 As String = ""
            ' There are five slots because the query's IN list has exactly five parameters. A box
            ' left unchecked keeps its slot as an empty string, so that slot adds no status letter
            ' of its own.
            Dim oStatus2 As String = ""
            Dim oStatus3 As String = ""
            Dim oStatus4 As String = ""
            Dim oStatus5 As String = ""

            ' get which customer to be consolidated
            Dim oCUSTOMER_ID As String = ""

            ' A bare % passed to LIKE matches every customer ID.
            If CHK_ALL_CUSTOMERS.Checked Then ' take all
                oCUSTOMER_ID = "%"
            Else
                ' A typed document ID is enough on its own, because the document ID query below
                ' never uses the customer filter. In that case the combo's value is read but never
                ' sent.
                If CMBO_CUSTOMER.Text.Length = 0 _
                   AndAlso TB_DOC_ID.Text.Length = 0 Then
                    MsgBox("Please select a Customer", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                Else
                    oCUSTOMER_ID = CStr(CMBO_CUSTOMER.Value)
                End If
            End If


            If CHK_RELEASED.Checked Then
                oStatus1 = "R"
            End If
            If CHK_FIRMED.Checked Then
                oStatus2 = "F"
            End If
            If CHK_ON_HOLD.Checked Then
                oStatus3 = "H"
            End If
            ' One checkbox covers two status letters, which is why there are five slots for four
            ' checkboxes.
            If CHK_CLOSED_CANCELLED.Checked Then
                oStatus4 = "C"
                oStatus5 = "X"
            End If

            '' get the Document ID to be loaded 
            Dim oDoc_ID As String = ""
            ' Wrapping the text in % gives a substring match: typing 123 matches any order ID
            ' containing 123, such as A1234. A bare % is also the signal below that no document ID
            ' was given.
            If TB_DOC_ID.Text.Length = 0 Then
                oDoc_ID = "%"
            Else
                oDoc_ID = "%" & TB_DOC_ID.Text & "%"
            End If

            Dim sqlc As New SqlCommand
            Dim sql2 As String
            ' Without a document ID the query filters by status, customer, order date and, on
            ' newer databases, site. With one, all of those filters are dropped and only the ID
            ' pattern applies.
            If oDoc_ID = "%" Then
                ' Databases before version 709 lack CUSTOMER_ORDER.SITE_ID, so the site column and
                ' the site condition are left out of the query text.
                If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then 'no SITE_ID

                    sql2 = <s><![CDATA[

SELECT        CUSTOMER_ORDER.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, CUSTOMER_ORDER.ID AS CO_ID, ISNULL(CUSTOMER_ORDER.CUSTOMER_PO_REF, '') AS CUSTOMER_PO_REF,
                         CUSTOMER_ORDER.SHIP_VIA, CUSTOMER_ORDER.TERRITORY, CUSTOMER_ORDER.SALESREP_ID, CUSTOMER_ORDER.ORDER_DATE, CUSTOMER_ORDER.DESIRED_SHIP_DATE,
                         CUSTOMER_ORDER.BACK_ORDER, CUSTOMER_ORDER.STATUS, CUSTOMER_ORDER.TOTAL_AMT_ORDERED, CUSTOMER_ORDER.TOTAL_AMT_SHIPPED, CUSTOMER_ORDER.LAST_SHIPPED_DATE,
                         CUSTOMER_ORDER.CURRENCY_ID, CUSTOMER_ORDER.PRINTED_DATE, CUSTOMER_ORDER.WAREHOUSE_ID, CUSTOMER_ORDER.CARRIER_ID, CUSTOMER_ORDER.DAYS_EARLY,
                         CUSTOMER_ORDER.CREATE_DATE, CUSTOMER.USER_1 AS CustUser1, CUSTOMER.USER_2 AS CustUser2, CUSTOMER.USER_3 AS CustUser3, CUSTOMER.USER_4 AS CustUser4,
                         CUSTOMER.USER_5 AS CustUser5, CUSTOMER.USER_6 AS CustUser6, CUSTOMER.USER_7 AS CustUser7, CUSTOMER.USER_8 AS CustUser8, CUSTOMER.USER_9 AS CustUser9,
                         CUSTOMER.USER_10 AS CustUser10, CUSTOMER_ORDER.USER_1 AS CoUser1, CUSTOMER_ORDER.USER_2 AS CoUser2, CUSTOMER_ORDER.USER_3 AS CoUser3, CUSTOMER_ORDER.USER_4 AS CoUser4,
                          CUSTOMER_ORDER.USER_5 AS CoUser5, CUSTOMER_ORDER.USER_6 AS CoUser6, CUSTOMER_ORDER.USER_7 AS CoUser7, CUSTOMER_ORDER.USER_8 AS CoUser8,
                         CUSTOMER_ORDER.USER_9 AS CoUser9, CUSTOMER_ORDER.USER_10 AS CoUser10, ISNULL(CUSTOMER_ORDER.CONTACT_EMAIL, '') AS CO_Email, ISNULL(CURRENCY.S_CURRENCY, '')
                         AS Currency_Symbol
FROM            CUSTOMER INNER JOIN
                         CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID INNER JOIN
                         CURRENCY ON CUSTOMER_ORDER.CURRENCY_ID = CURRENCY.ID
WHERE        (CUSTOMER_ORDER.STATUS IN (@oSTATUS1, @oSTATUS2, @oSTATUS3, @oSTATUS4, @oSTATUS5)) AND (CUSTOMER_ORDER.CUSTOMER_ID LIKE @oCUSTOMER_ID) AND
                         (CUSTOMER_ORDER.ORDER_DATE >= @oORDER_DATE)
ORDER BY CUSTOMER_ORDER.CUSTOMER_ID, CO_ID

 ]]></s>.Value
                    ' The query on these versions has no site condition, so the combo is set to
                    ' the match-all value to agree with what was loaded.
                    CMBO_SITE.Value = "%" 'we called this sub in the "form load" to avoid calling it twice in the cmbo value changes

                Else
                    ' Same columns as the pre-709 text plus SITE_ID, and an extra LIKE condition
                    ' that takes the site combo's value.
                    sql2 = <s><![CDATA[

SELECT        CUSTOMER_ORDER.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, CUSTOMER_ORDER.ID AS CO_ID, ISNULL(CUSTOMER_ORDER.CUSTOMER_PO_REF, N'') AS CUSTOMER_PO_REF, CUSTOMER_ORDER.SHIP_VIA,
                         CUSTOMER_ORDER.TERRITORY, CUSTOMER_ORDER.SALESREP_ID, CUSTOMER_ORDER.ORDER_DATE, CUSTOMER_ORDER.DESIRED_SHIP_DATE, CUSTOMER_ORDER.BACK_ORDER, CUSTOMER_ORDER.STATUS,
                         CUSTOMER_ORDER.TOTAL_AMT_ORDERED, CUSTOMER_ORDER.TOTAL_AMT_SHIPPED, CUSTOMER_ORDER.LAST_SHIPPED_DATE, CUSTOMER_ORDER.CURRENCY_ID, CUSTOMER_ORDER.PRINTED_DATE,
                         CUSTOMER_ORDER.WAREHOUSE_ID, CUSTOMER_ORDER.CARRIER_ID, CUSTOMER_ORDER.DAYS_EARLY, CUSTOMER_ORDER.CREATE_DATE, CUSTOMER.USER_1 AS CustUser1, CUSTOMER.USER_2 AS CustUser2,
                         CUSTOMER.USER_3 AS CustUser3, CUSTOMER.USER_4 AS CustUser4, CUSTOMER.USER_5 AS CustUser5, CUSTOMER.USER_6 AS CustUser6, CUSTOMER.USER_7 AS CustUser7, CUSTOMER.USER_8 AS CustUser8,
                         CUSTOMER.USER_9 AS CustUser9, CUSTOMER.USER_10 AS CustUser10, CUSTOMER_ORDER.USER_1 AS CoUser1, CUSTOMER_ORDER.USER_2 AS CoUser2, CUSTOMER_ORDER.USER_3 AS CoUser3,
                         CUSTOMER_ORDER.USER_4 AS CoUser4, CUSTOMER_ORDER.USER_5 AS CoUser5, CUSTOMER_ORDER.USER_6 AS CoUser6, CUSTOMER_ORDER.USER_7 AS CoUser7, CUSTOMER_ORDER.USER_8 AS CoUser8,
                         CUSTOMER_ORDER.USER_9 AS CoUser9, CUSTOMER_ORDER.USER_10 AS CoUser10, ISNULL(CUSTOMER_ORDER.CONTACT_EMAIL, N'') AS CO_Email, CUSTOMER_ORDER.SITE_ID, ISNULL(CURRENCY.S_CURRENCY, N'')
                         AS Currency_Symbol
FROM            CUSTOMER INNER JOIN
                         CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID INNER JOIN
                         CURRENCY ON CUSTOMER_ORDER.CURRENCY_ID = CURRENCY.ID
WHERE        (CUSTOMER_ORDER.STATUS IN (@oSTATUS1, @oSTATUS2, @oSTATUS3, @oSTATUS4, @oSTATUS5)) AND (CUSTOMER_ORDER.CUSTOMER_ID LIKE @oCUSTOMER_ID) AND
                         (CUSTOMER_ORDER.ORDER_DATE >= @oORDER_DATE) AND (CUSTOMER_ORDER.SITE_ID LIKE @oSITE_ID)
ORDER BY CUSTOMER_ORDER.CUSTOMER_ID, CO_ID
 ]]></s>.Value
                End If

                sqlc.CommandText = sql2
                ' The parameters are added in both version branches. @oSITE_ID is simply not
                ' referenced by the pre-709 query text.
                sqlc.Parameters.Add("@oCUSTOMER_ID", SqlDbType.VarChar)
                sqlc.Parameters.Add("@oSTATUS1", SqlDbType.VarChar)
                sqlc.Parameters.Add("@oSTATUS2", SqlDbType.VarChar)
                sqlc.Parameters.Add("@oSTATUS3", SqlDbType.VarChar)
                sqlc.Parameters.Add("@oSTATUS4", SqlDbType.VarChar)
                sqlc.Parameters.Add("@oSTATUS5", SqlDbType.VarChar)
                sqlc.Parameters.Add("@oORDER_DATE", SqlDbType.DateTime)
                sqlc.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
                sqlc.Parameters("@oCUSTOMER_ID").Value = oCUSTOMER_ID
                sqlc.Parameters("@oSTATUS1").Value = oStatus1
                sqlc.Parameters("@oSTATUS2").Value = oStatus2
                sqlc.Parameters("@oSTATUS3").Value = oStatus3
                sqlc.Parameters("@oSTATUS4").Value = oStatus4
                sqlc.Parameters("@oSTATUS5").Value = oStatus5
                ' .Date drops the time part, so the >= test starts at midnight of the chosen day.
                ' A picked value of 10:30 would otherwise leave out that day's orders stamped
                ' earlier.
                sqlc.Parameters("@oORDER_DATE").Value = CDate(oDATE_FILTER.Value).Date
                sqlc.Parameters("@oSITE_ID").Value = CMBO_SITE.Value
            Else
                ' Same version split as above. Neither text filters by status, customer, date or
                ' site, so checkboxes and the customer combo have no effect when a document ID is
                ' typed.
                If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then 'no SITE_ID

                    sql2 = <s><![CDATA[

SELECT        CUSTOMER_ORDER.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, CUSTOMER_ORDER.ID AS CO_ID, ISNULL(CUSTOMER_ORDER.CUSTOMER_PO_REF, '') AS CUSTOMER_PO_REF,
                         CUSTOMER_ORDER.SHIP_VIA, CUSTOMER_ORDER.TERRITORY, CUSTOMER_ORDER.SALESREP_ID, CUSTOMER_ORDER.ORDER_DATE, CUSTOMER_ORDER.DESIRED_SHIP_DATE,
                         CUSTOMER_ORDER.BACK_ORDER, CUSTOMER_ORDER.STATUS, CUSTOMER_ORDER.TOTAL_AMT_ORDERED, CUSTOMER_ORDER.TOTAL_AMT_SHIPPED, CUSTOMER_ORDER.LAST_SHIPPED_DATE,
                         CUSTOMER_ORDER.CURRENCY_ID, CUSTOMER_ORDER.PRINTED_DATE, CUSTOMER_ORDER.WAREHOUSE_ID, CUSTOMER_ORDER.CARRIER_ID, CUSTOMER_ORDER.DAYS_EARLY,
                         CUSTOMER_ORDER.CREATE_DATE, CUSTOMER.USER_1 AS CustUser1, CUSTOMER.USER_2 AS CustUser2, CUSTOMER.USER_3 AS CustUser3, CUSTOMER.USER_4 AS CustUser4,
                         CUSTOMER.USER_5 AS CustUser5, CUSTOMER.USER_6 AS CustUser6, CUSTOMER.USER_7 AS CustUser7, CUSTOMER.USER_8 AS CustUser8, CUSTOMER.USER_9 AS CustUser9,
                         CUSTOMER.USER_10 AS CustUser10, CUSTOMER_ORDER.USER_1 AS CoUser1, CUSTOMER_ORDER.USER_2 AS CoUser2, CUSTOMER_ORDER.USER_3 AS CoUser3, CUSTOMER_ORDER.USER_4 AS CoUser4,
                          CUSTOMER_ORDER.USER_5 AS CoUser5, CUSTOMER_ORDER.USER_6 AS CoUser6, CUSTOMER_ORDER.USER_7 AS CoUser7, CUSTOMER_ORDER.USER_8 AS CoUser8,
                         CUSTOMER_ORDER.USER_9 AS CoUser9, CUSTOMER_ORDER.USER_10 AS CoUser10, ISNULL(CUSTOMER_ORDER.CONTACT_EMAIL, '') AS CO_Email, ISNULL(CURRENCY.S_CURRENCY, '')
                         AS Currency_Symbol
FROM            CUSTOMER INNER JOIN
                         CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID INNER JOIN
                         CURRENCY ON CUSTOMER_ORDER.CURRENCY_ID = CURRENCY.ID
WHERE        (CUSTOMER_ORDER.ID LIKE @oDOC_ID)

 ]]></s>.Value
                    CMBO_SITE.Value = "%" 'we called this sub in the "form load" to avoid calling it twice in the cmbo value changes
                Else
                    sql2 = <s><![CDATA[

SELECT        CUSTOMER_ORDER.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, CUSTOMER_ORDER.ID AS CO_ID, ISNULL(CUSTOMER_ORDER.CUSTOMER_PO_REF, N'') AS CUSTOMER_PO_REF, CUSTOMER_ORDER.SHIP_VIA,
                         CUSTOMER_ORDER.TERRITORY, CUSTOMER_ORDER.SALESREP_ID, CUSTOMER_ORDER.ORDER_DATE, CUSTOMER_ORDER.DESIRED_SHIP_DATE, CUSTOMER_ORDER.BACK_ORDER, CUSTOMER_ORDER.STATUS,
                         CUSTOMER_ORDER.TOTAL_AMT_ORDERED, CUSTOMER_ORDER.TOTAL_AMT_SHIPPED, CUSTOMER_ORDER.LAST_SHIPPED_DATE, CUSTOMER_ORDER.CURRENCY_ID, CUSTOMER_ORDER.PRINTED_DATE,
                         CUSTOMER_ORDER.WAREHOUSE_ID, CUSTOMER_ORDER.CARRIER_ID, CUSTOMER_ORDER.DAYS_EARLY, CUSTOMER_ORDER.CREATE_DATE, CUSTOMER.USER_1 AS CustUser1, CUSTOMER.USER_2 AS CustUser2,
                         CUSTOMER.USER_3 AS CustUser3, CUSTOMER.USER_4 AS CustUser4, CUSTOMER.USER_5 AS CustUser5, CUSTOMER.USER_6 AS CustUser6, CUSTOMER.USER_7 AS CustUser7, CUSTOMER.USER_8 AS CustUser8,
                         CUSTOMER.USER_9 AS CustUser9, CUSTOMER.USER_10 AS CustUser10, CUSTOMER_ORDER.USER_1 AS CoUser1, CUSTOMER_ORDER.USER_2 AS CoUser2, CUSTOMER_ORDER.USER_3 AS CoUser3,
                         CUSTOMER_ORDER.USER_4 AS CoUser4, CUSTOMER_ORDER.USER_5 AS CoUser5, CUSTOMER_ORDER.USER_6 AS CoUser6, CUSTOMER_ORDER.USER_7 AS CoUser7, CUSTOMER_ORDER.USER_8 AS CoUser8,
                         CUSTOMER_ORDER.USER_9 AS CoUser9, CUSTOMER_ORDER.USER_10 AS CoUser10, ISNULL(CUSTOMER_ORDER.CONTACT_EMAIL, N'') AS CO_Email, CUSTOMER_ORDER.SITE_ID, ISNULL(CURRENCY.S_CURRENCY, N'')
                         AS Currency_Symbol
FROM            CUSTOMER INNER JOIN
                         CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID INNER JOIN
                         CURRENCY ON CUSTOMER_ORDER.CURRENCY_ID = CURRENCY.ID
WHERE        (CUSTOMER_ORDER.ID LIKE @oDOC_ID)
 ]]></s>.Value
                End If


                sqlc.CommandText = sql2

                ' Only @oDOC_ID is needed here, so AddWithValue is used and the parameter type is
                ' taken from the string.
                sqlc.Parameters.AddWithValue("@oDOC_ID", oDoc_ID)
            End If


            With Me
                ' Fills the typed table from the command. Everything after this in the block works
                ' on the rows loaded here, so it must stay after this call.
                BMScommon.SqlScriptsExecutor.GenericTableFillerSql(
                       .Ds.CUSTOMER_ORDERS, sqlc, AppSettings.ConnectionStringSysadmSql, True)

                ' Refreshes the row-count label and the totals display for the newly loaded rows.
                Call UpdateGridRowCountLabelAction()

                '20/01/2016
                HideTotalsIfMoreThanOneCurrency(.DGV_CUSTOMER_ORDERS)

                ' Sets RdlSubfolder on the loaded rows for this module. Rows it leaves null are
                ' set to an empty string next, because reading a null column through a typed-row
                ' property throws.
                VelviDex.CommonRoutines.VisualInfo_PaperlessApp.UpdateRdlSubFolder(.Ds.CUSTOMER_ORDERS, VelviDex.Settings.AppModule.COAck, AppSettings.ConnectionStringSysadmSql)
                For Each oRow In .Ds.CUSTOMER_ORDERS.Where(Function(r) r.IsRdlSubfolderNull)
                    oRow.RdlSubfolder = ""
                Next

                ' Three email sources exist. CustomerOrderHeader copies each order's own contact email,
                ' which the query already turns from NULL into an empty string. Otherwise the
                ' source depends on the database version.
                If AppSettings.CoAckSettings.EmailSource = VelviDex.Settings.EmailSourceForCustomersEnum.CustomerOrderHeader Then
                    ' Copies per row, so two orders of the same customer can carry different
                    ' addresses.
                    For i As Integer = 0 To .Ds.CUSTOMER_ORDERS.Count - 1
                        ' update the current Email Address in the grid
                        .Ds.CUSTOMER_ORDERS(i).emailAddress = .Ds.CUSTOMER_ORDERS(i).CO_Email
                    Next



                ElseIf AppSettings.MainAppSettingsNotInGrid.DbVersion < 900 Then
                    ' Databases before version 900 use the per-customer contact lookup in
                    ' Step_2_UpdateEmailAddresses.
                    Call Step_2_UpdateEmailAddresses()
                Else
                    ' From version 900 on, a shared routine looks up the addresses for all rows,
                    ' passing the same ACK code that Step_2 uses.
                    VelviDex.CommonRoutines.VisualInfo_PaperlessApp.GetEmailsForCustomersBySiteAfter900(.Ds.CUSTOMER_ORDERS, "ACK", AppSettings.ConnectionStringSysadmSql)
                End If

                ' Extra data from configured extended queries is added only when at least one is
                ' defined, after the email step so it sees the finished rows.
                If AppSettings.ExtendedQueries.Count > 0 Then
                    AddInfoWithLogicExtender(VelviDex.Settings.AppModule.COAck, .Ds.CUSTOMER_ORDERS, .DGV_CUSTOMER_ORDERS)
                End If
                ' The previous PDF folder link and the select-all state belong to the old list, so
                ' both are reset once the new rows are in.
                .TB_PDF_FOLDER_HYPERLINK.Clear()
                .CHK_SELECT_ALL_FILTERED.Checked = False
            End With


        Catch ex As Exception
            ' Any failure ends the refresh here, including a value in oDATE_FILTER that CDate
            ' cannot convert. The table may keep whatever was filled before the error.
            MsgBox("Error while refreshing documents..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub 'exit current routine
        End Try
    End Sub

    ''' <summary>
    ''' update email addresses of the customers' contacts
    ''' May be used by any other steps
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Step_2_UpdateEmailAddresses()
        ' For each distinct customer among the loaded rows, this builds one semicolon-joined
        ' string of contact addresses and writes it into emailAddress on every row of that
        ' customer.
        Try

        ' This yields the distinct customer IDs among the loaded orders, because the contact
        ' lookup is keyed by customer and not by order.
        Dim customerList = From C In Ds.CUSTOMER_ORDERS
         Group By C.CUSTOMER_ID Into Count()
         Select CUSTOMER_ID

        ' The DataView lets each customer's rows be reached through RowFilter. Writing
        ' emailAddress does not change CUSTOMER_ID, so the filtered set stays stable while the
        ' loop edits it.
        Dim dv As New DataView(Ds.CUSTOMER_ORDERS)
        For Each customer In customerList

            Dim CUST_EMAIL As String
            ' Single quotes are doubled because RowFilter is an expression string. An ID such as
            ' AB'C becomes the literal 'AB''C'.
            dv.RowFilter = "CUSTOMER_ID ='" & Replace(customer, "'", "''") & "'"
            For k = 0 To dv.Count - 1
                ' The address is cleared first, so a row whose customer has no contacts ends up
                ' with an empty address and not a stale one.
                dv(k)("emailAddress") = ""
                CUST_EMAIL = ""

                ' After version 652 the lookup takes the ACK code and the customer. Older
                ' databases use a different adapter that takes the customer, a % pattern and Y.
                If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then

                    ' The lookup runs once for each row of the customer, with the same arguments
                    ' each time, so every row of that customer gets the same string.
                    Aux_for_EmailsTableAdapter.Fill(Ds.Aux_for_Emails, "ACK", customer)
                    If Ds.Aux_for_Emails.Count > 0 Then
                        For i As Integer = 0 To Ds.Aux_for_Emails.Count - 1
                            ' Each address is followed by a semicolon, so two contacts a@x and b@y
                            ' give a@x;b@y; before the trim below.
                            CUST_EMAIL += Ds.Aux_for_Emails(i).CONTACT_EMAIL + ";"
                        Next
                    End If

                Else
                    Aux_for_Emails652TableAdapter.Fill(Ds.Aux_for_Emails652, customer, "%", "Y")
                    If Ds.Aux_for_Emails652.Count > 0 Then
                        For i As Integer = 0 To Ds.Aux_for_Emails652.Count - 1
                            CUST_EMAIL += Ds.Aux_for_Emails652(i).CONTACT_EMAIL + ";"
                        Next
                    End If
                End If
                ' Removes the trailing separators: a@x;b@y; becomes a@x;b@y, and a string of only
                ' semicolons becomes empty.
                CUST_EMAIL = CUST_EMAIL.TrimEnd(";"c)
                ' A result of zero or one characters leaves the cleared empty value in place.
                If CUST_EMAIL.Length > 1 Then
                    dv(k)("emailAddress") = CUST_EMAIL
                End If


            Next

        Next
        Catch ex As Exception
            ' On failure, rows already processed keep their new addresses, and rows not yet
            ' reached keep whatever they had before.
            MsgBox("Error while updating email address." & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        Exit Sub 'exit current routine
        End Try
    End Sub



#End Region

End Class
