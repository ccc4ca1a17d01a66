Imports Xunit

''' <summary>
''' The vendor payment notifications of one bank account and the pack lists: the list read from
''' the ERP, and the flagged document's PDF rendered from its report template into its folder.
''' </summary>
Public Class NotificationsTests

    Public Sub New()
        Init()
    End Sub

    <Fact>
    Public Sub PaymentNotification_ListsTheBanksPaymentsAndMailsTheFlaggedOnesPdf()
        Sql("INSERT INTO BANK_ACCOUNT (ID, DESCRIPTION) VALUES ('NBK1', 'Notifications Bank')")
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('CHF', 'Fr')")
        Sql("INSERT INTO VENDOR (ID, NAME, CONTACT_EMAIL) VALUES ('V900', 'Tailspin', 'ar@tailspin.example')")
        Sql("INSERT INTO VEND_CONT_EML_DOC (VENDOR_ID, CONTACT_NO, DOCUMENT_TYPE) VALUES ('V900', 0, 'VND')")
        ' A payment of the bank, a voided one and one dated before the start date.
        Sql("INSERT INTO CASH_DISBURSEMENT (BANK_ACCOUNT_ID, CONTROL_NO, CHECK_NO, CHECK_DATE, VENDOR_ID, NAME, AMOUNT, CURRENCY_ID, STATUS) VALUES ('NBK1', 901, 5001, '2026-11-09', 'V900', 'Tailspin', 321.5, 'CHF', 'A')")
        Sql("INSERT INTO CASH_DISBURSEMENT (BANK_ACCOUNT_ID, CONTROL_NO, CHECK_NO, CHECK_DATE, VENDOR_ID, AMOUNT, CURRENCY_ID, STATUS, VOID_DATE) VALUES ('NBK1', 902, 5002, '2026-11-09', 'V900', 10, 'CHF', 'A', '2026-11-10')")
        Sql("INSERT INTO CASH_DISBURSEMENT (BANK_ACCOUNT_ID, CONTROL_NO, CHECK_NO, CHECK_DATE, VENDOR_ID, AMOUNT, CURRENCY_ID, STATUS) VALUES ('NBK1', 903, 5003, '2026-10-01', 'V900', 20, 'CHF', 'A')")
        Sql("INSERT INTO CASH_DISBURSE_LINE (BANK_ACCOUNT_ID, CONTROL_NO, VOUCHER_ID) VALUES ('NBK1', 901, 'VCH-901')")
        With AppSettings.PaymentNofificationsSettings
            .ReportName = "TORSATRA-PaymentTemplate-SQL2016.rdl"
            .PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Payments")
            .EmailAccount = "payables@example.com"
            .AttachPdfFile = True
            .KeepEmailsOpen = True
        End With
        ' Vendor contacts for documents are read from a database of version 653 on.
        Dim iDbVersion = AppSettings.MainAppSettingsNotInGrid.DbVersion
        AppSettings.MainAppSettingsNotInGrid.DbVersion = 800
        Try
            Using oOutlook = StartOutlook(), oForm As New F_05_PaymentNotifications
                Dim bSettings = {oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked, oForm.CHK_FilterValidFileNamesOnly.Checked} ' user settings, put back below
                Dim dStart = Date.Now
                Dim oMessages = MessagesShownBy(Sub()
                                                    oForm.Show()
                                                    oForm.CHK_FilterValidFileNamesOnly.Checked = False
                                                    ' Mono's BindingSource leaves out the DataMember of a BindingSource on a BindingSource
                                                    ' set up between BeginInit and EndInit, so the bank list is bound again as designed.
                                                    oForm.BANKACCOUNTBindingSource.DataMember = ""
                                                    oForm.BANKACCOUNTBindingSource.DataMember = "BANK_ACCOUNT"
                                                    oForm.CMBO_BANK_ACC.Value = "NBK1"
                                                    oForm.oDATE_FILTER.Value = #11/1/2026#
                                                    CallPrivate(oForm, "Step_1_RefreshDocumentList")
                                                    Dim oRow = oForm.Ds.PAYMENTS.Single()
                                                    Assert.Equal({"5001", "Tailspin", "321.50", "Fr", "ar@tailspin.example"}, {oRow.CHECK_NO.ToString(), oRow.VendorName, oRow.ChequeAmount.ToString("0.00", Globalization.CultureInfo.InvariantCulture), oRow.Currency_Symbol, oRow.emailAddress})
                                                    oRow.Flag = True
                                                    oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = True
                                                    CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                                End Sub)
                oOutlook.Kill()
                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = bSettings(0)
                oForm.CHK_FilterValidFileNamesOnly.Checked = bSettings(1)

                Assert.Empty(oMessages)
                Dim sPdf = Path.Combine(AppSettings.PaymentNofificationsSettings.PdfFileFolderPath, "V900", "2026-11-09", "901.pdf")
                Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
                Dim oLines = CType(oForm.ReportViewer1.LocalReport.DataSources(0).Value, DataTable)
                Assert.Equal({"901", "VCH-901"}, {oLines.Rows(0)("CONTROL_NO").ToString(), oLines.Rows(0)("VOUCHER_ID")})
                Dim sMail = File.ReadAllText(Directory.GetFiles(Path.GetTempPath(), "mail-*.eml").Where(Function(f) File.GetLastWriteTime(f) >= dStart).Single())
                Assert.Contains("To: ar@tailspin.example", sMail)
                Assert.Contains("filename=""901.pdf""", sMail)
            End Using
        Finally
            AppSettings.MainAppSettingsNotInGrid.DbVersion = iDbVersion
        End Try
    End Sub

    <Fact>
    Public Sub PaymentNotification_TakesOnlyTheContactsOfThePaymentsVendor()
        ' An underscore in a vendor id, which LIKE would take for any one character.
        Sql("INSERT INTO VENDOR (ID, NAME, CONTACT_EMAIL) VALUES ('V_910', 'Wingtip', 'ar@wingtip.example')")
        Sql("INSERT INTO VENDOR (ID, NAME, CONTACT_EMAIL) VALUES ('VX910', 'Woodgrove', 'ar@woodgrove.example')")
        Sql("INSERT INTO VEND_CONT_EML_DOC (VENDOR_ID, CONTACT_NO, DOCUMENT_TYPE) VALUES ('V_910', 0, 'VND')")
        Sql("INSERT INTO VEND_CONT_EML_DOC (VENDOR_ID, CONTACT_NO, DOCUMENT_TYPE) VALUES ('VX910', 0, 'VND')")
        Dim iDbVersion = AppSettings.MainAppSettingsNotInGrid.DbVersion
        AppSettings.MainAppSettingsNotInGrid.DbVersion = 800
        Try
            Using oForm As New F_05_PaymentNotifications
                Dim oRow = oForm.Ds.PAYMENTS.NewPAYMENTSRow()
                oRow.BANK_ACCOUNT_ID = "NBK1" : oRow.CONTROL_NO = 911 : oRow.VENDOR_ID = "V_910" : oRow.VendorName = "Wingtip"
                oForm.Ds.PAYMENTS.Rows.Add(oRow)

                Dim oMessages = MessagesShownBy(Sub() CallPrivate(oForm, "Step_2_UpdateEmailAddresses"))

                Assert.Empty(oMessages)
                Assert.Equal("ar@wingtip.example", oRow.emailAddress)
            End Using
        Finally
            AppSettings.MainAppSettingsNotInGrid.DbVersion = iDbVersion
        End Try
    End Sub

    <Fact>
    Public Sub PackList_ListsShipmentsSinceTheDateAndRendersTheFlaggedOnesPdf()
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C900', 'Adventure Works')")
        Sql("INSERT INTO CUSTOMER_ORDER (ID, CUSTOMER_ID, CUSTOMER_PO_REF, STATUS) VALUES ('CO-900', 'C900', 'PO-AW-1', 'R')")
        ' One shipment in the period and one shipped before its start.
        Sql("INSERT INTO SHIPPER (PACKLIST_ID, CUST_ORDER_ID, SHIPPED_DATE, SHIP_VIA, STATUS) VALUES ('PL-901', 'CO-900', '2026-11-12', 'Truck', 'A')")
        Sql("INSERT INTO SHIPPER (PACKLIST_ID, CUST_ORDER_ID, SHIPPED_DATE, STATUS) VALUES ('PL-902', 'CO-900', '2026-10-01', 'A')")
        Sql("INSERT INTO SHIPPER_LINE (PACKLIST_ID, LINE_NO, CUST_ORDER_ID, CUST_ORDER_LINE_NO, SHIPPED_QTY) VALUES ('PL-901', 1, 'CO-900', 1, 7)")
        AppSettings.PackListSettinqs.ReportName = "TORSATRA-PackListTemplate-SQL2016.rdl"
        AppSettings.PackListSettinqs.PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Pack Lists")

        Using oForm As New F_08_PackLists
            Dim bEmail = oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked ' a user setting, put back below
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = False
                                                oForm.oDATE_FILTER.Value = #11/1/2026#
                                                CallPrivate(oForm, "Step_1_RefreshDocumentList")
                                                Dim oRow = oForm.Ds.PACKLISTS.Single(Function(r) r.CUSTOMER_ID = "C900")
                                                Assert.Equal({"PL-901", "Adventure Works", "PO-AW-1", "Truck"}, {oRow.PACKLIST_ID, oRow.CUST_NAME, oRow.CUSTOMER_PO_REF, oRow.SHIP_VIA})
                                                oRow.Flag = True
                                                CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                            End Sub)
            oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = bEmail

            Assert.Empty(oMessages)
            Dim sPdf = Path.Combine(AppSettings.PackListSettinqs.PdfFileFolderPath, "C900", "2026-11-12", "PL-901.pdf")
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
            Dim oLines = CType(CType(CallPrivate(oForm, "get_ReportViewer1"), Microsoft.Reporting.WinForms.ReportViewer).LocalReport.DataSources(0).Value, DataTable)
            Assert.Equal({"PL-901", "7"}, {oLines.Rows(0)("PACKLIST_ID"), CDec(oLines.Rows(0)("SHIPPED_QTY")).ToString("0")})
        End Using
    End Sub

End Class
