Public Class EmailTextBuilder2
    Public oEmailSubjectOrBodyFromAppSettings As String
    Public Property oDocCompleteDocRow As Object
    Public Property AllDocIds As String

    Public Overrides Function ToString() As String

        Try


            Dim sToken As String

            Dim sEmailSubjectOrBodyFromAppSettings As String = oEmailSubjectOrBodyFromAppSettings


            ' Words come from the raw template split on spaces. A token touching punctuation, such
            ' as "@INVOICE_ID,", keeps the comma and matches no column.
            Dim sTextLineSplitted() As String = oEmailSubjectOrBodyFromAppSettings.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbCrLf, " ").Split(" "c)


            ' The ID tokens are replaced first, so they always take the joined ids, never the row
            ' value. For example, "INV1, INV2" fills every "@INVOICE_ID".
            If AllDocIds <> "" Then
                sEmailSubjectOrBodyFromAppSettings = sEmailSubjectOrBodyFromAppSettings.Replace("@CUSTOMER_PO_REF", AllDocIds).Replace("@QUOTE_ID", AllDocIds).Replace("@CHECK_NO", AllDocIds).Replace("@INVOICE_ID", AllDocIds).Replace("@PURCHASE_ORDER_ID", AllDocIds).Replace("@PO_ID", AllDocIds).Replace("@PACKLIST_ID", AllDocIds).Replace("@CUSTOMER_ORDER_ID", AllDocIds)
            End If

            ' The template may contain @ words only if this is a DataRow; otherwise the method
            ' returns the error text.
            Dim oDataRow As System.Data.DataRow = TryCast(oDocCompleteDocRow, System.Data.DataRow)


            For Each sWord As String In sTextLineSplitted

                If sWord.StartsWith("@") Then

                    sToken = sWord.Remove(0, 1)

                    If oDataRow.Table.Columns.Contains(sToken) Then

                        ' DBNull values leave the token text in the result.
                        If Not IsDBNull(oDataRow.Item(sToken)) Then

                            'Here we have other columns  add as needed 
                            If sToken.ToUpper = "STATEMENT_DATE" Then 'Special formating Short Date 
                                ' The column must hold a Date. The short-date format follows the
                                ' current culture.
                                sEmailSubjectOrBodyFromAppSettings = sEmailSubjectOrBodyFromAppSettings.Replace(sWord, oDataRow.Item(sToken).ToShortDateString)
                            ElseIf sToken.ToUpper = "CHECK_DATE" Then 'Special formating Short Date 
                                sEmailSubjectOrBodyFromAppSettings = sEmailSubjectOrBodyFromAppSettings.Replace(sWord, oDataRow.Item(sToken).ToShortDateString)
                            Else
                                ' Replace hits every occurrence, including inside a longer token
                                ' that starts with this word.
                                sEmailSubjectOrBodyFromAppSettings = sEmailSubjectOrBodyFromAppSettings.Replace(sWord, oDataRow.Item(sToken).ToString)
                            End If

                        End If

                    End If

                End If

            Next

            ' Date tokens come from the clock at build time. In January, @LAST_MONTH_NAME gives
            ' December.
            sEmailSubjectOrBodyFromAppSettings = sEmailSubjectOrBodyFromAppSettings.Replace("@THIS_MONTH_NAME", MonthName(Now.Month)).Replace("@LAST_MONTH_NAME", MonthName(Now.AddMonths(-1).Month)).Replace("@THIS_YEAR", Now.Year).Replace("@LAST_YEAR", Now.AddYears(-1).Year).Replace("@TODAY_SHORT", Date.Today.ToShortDateString)

            Return sEmailSubjectOrBodyFromAppSettings

        Catch ex As Exception

            ' The same fixed text is returned for bodies as well as subjects.
            Return "Error building Email subject"

        End Try


    End Function


End Class
