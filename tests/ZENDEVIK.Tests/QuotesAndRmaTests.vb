Imports Xunit

''' <summary>
''' The Quotes and RMA screens list the rows of the ERP's QUOTE and RMA tables.
''' </summary>
Public Class QuotesAndRmaTests

    Public Sub New()
        Init()
    End Sub

    <Fact>
    Public Sub Quotes_RefreshListsTheQuotes()
        Sql("INSERT INTO QUOTE (ID, CUSTOMER_ID, NAME, STATUS, QUOTE_DATE, CREATE_DATE, CURRENCY_ID) VALUES ('Q-700', 'C700', 'Contoso', 'A', '2026-05-04', '2026-05-01', 'USD'), ('Q-701', 'C701', 'Northwind', 'W', '2026-05-05', '2026-05-02', 'EUR')")

        Using oForm As New F_07_Quotes
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.TB_DOC_ID.Text = "Q-70"
                                                oForm.Btn_Refresh_Document_List.PerformClick()
                                            End Sub)

            Assert.Empty(oMessages)
            Assert.Equal({"Q-700 Contoso 2026-05-04", "Q-701 Northwind 2026-05-05"}, oForm.Ds.QUOTE.Select(Function(r) r.QUOTE_ID & " " & r.NAME & " " & r.QUOTE_DATE.ToString("yyyy-MM-dd")))
        End Using
    End Sub

    <Fact>
    Public Sub Rma_RefreshListsTheReturnsWithoutAnError()
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C800', 'Tailspin')")
        Sql("INSERT INTO RMA (ID, CUSTOMER_ID, CREATE_DATE, STATUS, TYPE, IS_WARRANTY, SHIP_IMMEDIATE, RETURN_TO_ORIG, SHIP_FROM_ORIG) VALUES ('R-800', 'C800', '2026-06-01', 'O', 'C', 'Y', 'N', 'Y', 'N'), ('R-801', 'C800', '2026-06-02', 'C', 'R', 'N', 'N', 'N', 'Y')")

        Using oForm As New F_13_RMA
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.TB_DOC_ID.Text = "R-80"
                                                oForm.Btn_Refresh_Document_List.PerformClick()
                                            End Sub)

            Assert.Empty(oMessages)
            Assert.Equal({"R-800 Tailspin C", "R-801 Tailspin R"}, oForm.Ds.RMA.Select(Function(r) r.RMA_ID & " " & r.CUST_NAME & " " & r.TYPE))
        End Using
    End Sub

End Class
