Imports Xunit

''' <summary>
''' The acknowledgement jobs: a flagged purchase order or customer order rendered from its report
''' template into the vendor's or customer's folder and marked as printed, and a work order's
''' traveller.
''' </summary>
Public Class AcknowledgementsTests

    Public Sub New()
        Init()
    End Sub

    <Fact>
    Public Sub PoAck_FlaggedOrderGetsItsPdfInTheVendorsFolderAndIsMarkedPrinted()
        Sql("INSERT INTO VENDOR (ID, NAME) VALUES ('V300', 'Fabrikam')")
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('CAD', '$')")
        Sql("INSERT INTO PURCHASE_ORDER (ID, VENDOR_ID, STATUS, ORDER_DATE, CURRENCY_ID) VALUES ('PO-300', 'V300', 'R', '2026-11-07', 'CAD')")
        Sql("INSERT INTO PURC_ORDER_LINE (PURC_ORDER_ID, LINE_NO, PART_ID, TOTAL_AMT_ORDERED) VALUES ('PO-300', 1, 'Bolts', 40)")
        With AppSettings.PoAckSettings
            .ReportName = "TORSATRA-POTemplate-SQL2016.rdl"
            .PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "PO")
            .UpdatePrintedDateAfterProcessing = True
        End With
        AppSettings.PostProcessorScripts.Clear()

        Using oForm As New F_04_PO_Ack
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.CHK_ALL_VENDORS.Checked = True
                                                oForm.TB_DOC_ID.Text = "PO-300"
                                                oForm.Step_1_RefreshDocumentList()
                                                Assert.Equal("Fabrikam", oForm.Ds.PURCHASE_ORDERS.Single().VendorName)
                                                oForm.Ds.PURCHASE_ORDERS.Single().Flag = True
                                                CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                            End Sub, DialogResult.Yes)

            Assert.Contains("processed correctly", Assert.Single(oMessages))
            Dim sPdf = Path.Combine(AppSettings.PoAckSettings.PdfFileFolderPath, "V300", "2026-11-07", "PO-300.pdf")
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
            Dim oLines = CType(CType(CallPrivate(oForm, "get_ReportViewer1"), Microsoft.Reporting.WinForms.ReportViewer).LocalReport.DataSources(0).Value, DataTable)
            Assert.Equal({"PO-300", "Bolts"}, {oLines.Rows(0)("PO_ID"), oLines.Rows(0)("PART_ID")})
            Assert.Equal(Today, oForm.Ds.PURCHASE_ORDERS.Single().PRINTED_DATE.Date)
        End Using
    End Sub

    <Fact>
    Public Sub CoAck_FlaggedOrderGetsItsPdfAndTheXmlOfItsCustomersSubfolderAndIsMarkedPrinted()
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C400', 'Litware')")
        Sql("INSERT INTO CURRENCY (ID, S_CURRENCY) VALUES ('GBP', '£')")
        Sql("INSERT INTO CUSTOMER_ORDER (ID, CUSTOMER_ID, STATUS, ORDER_DATE, CURRENCY_ID) VALUES ('CO-400', 'C400', 'R', '2026-11-08', 'GBP')")
        Sql("INSERT INTO CUST_ORDER_LINE (CUST_ORDER_ID, LINE_NO, PART_ID, ORDER_QTY) VALUES ('CO-400', 1, 'Gears', 5)")
        ' The customer's 'RDL Subfolder' user-defined field names the folder that holds its XML export query.
        Sql("INSERT INTO USER_DEF_FIELDS (ID, PROGRAM_ID, LABEL) VALUES ('UDF-RDL', 'VMCUSMNT', 'RDL Subfolder')")
        Sql("INSERT INTO USER_DEF_FIELDS (ID, PROGRAM_ID, DOCUMENT_ID, STRING_VAL) VALUES ('UDF-RDL', 'VMCUSMNT', 'C400', 'Litware')")
        Dim sSubfolder = Path.Combine(BMScommon.TorsatraSharedData.RdlFilesFolder, "Litware")
        Directory.CreateDirectory(sSubfolder)
        File.WriteAllText(Path.Combine(sSubfolder, "CoExportToXml.sql"), "SELECT '<Order Id=""' + ID + '"" Customer=""' + CUSTOMER_ID + '""/>' FROM CUSTOMER_ORDER WHERE ID = @oPARAMETER1")
        With AppSettings.CoAckSettings
            .ReportName = "TORSATRA-CustOrderTemplate-SQL2016.rdl"
            .PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "CO")
            .UpdatePrintedDateAfterProcessing = True
        End With

        Using oForm As New F_03_CO_Ack
            Dim bEmail = oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked ' a user setting, put back below
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = False
                                                oForm.TB_DOC_ID.Text = "CO-400"
                                                oForm.Step_1_RefreshDocumentList()
                                                Assert.Equal("Litware", oForm.Ds.CUSTOMER_ORDERS.Single().RdlSubfolder)
                                                oForm.Ds.CUSTOMER_ORDERS.Single().Flag = True
                                                CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                            End Sub, DialogResult.Yes)
            oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = bEmail

            Assert.Contains("processed correctly", Assert.Single(oMessages))
            Dim sPdf = Path.Combine(AppSettings.CoAckSettings.PdfFileFolderPath, "C400", "2026-11-08", "CO-400.pdf")
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
            Assert.Equal("<Order Id=""CO-400"" Customer=""C400""/>", File.ReadAllText(Path.ChangeExtension(sPdf, "xml")).Trim())
            Dim oLines = CType(CType(CallPrivate(oForm, "get_ReportViewer1"), Microsoft.Reporting.WinForms.ReportViewer).LocalReport.DataSources(0).Value, DataTable)
            Assert.Equal({"CO-400", "Gears"}, {oLines.Rows(0)("CO_ID"), oLines.Rows(0)("PART_ID")})
            Assert.Equal(Today, oForm.Ds.CUSTOMER_ORDERS.Single().PRINTED_DATE.Date)
        End Using
    End Sub

    <Fact>
    Public Sub CoAck_HardCopiesOfAnOrderWithoutPrinterGoToTheAcknowledgementsPrinter()
        Sql("INSERT INTO CUSTOMER (ID, NAME) VALUES ('C410', 'Northwind')")
        Sql("INSERT INTO CUSTOMER_ORDER (ID, CUSTOMER_ID, STATUS, ORDER_DATE, CURRENCY_ID) VALUES ('CO-410', 'C410', 'R', '2026-11-09', 'GBP')")
        Sql("INSERT INTO CUST_ORDER_LINE (CUST_ORDER_ID, LINE_NO, PART_ID, ORDER_QTY) VALUES ('CO-410', 1, 'Gears', 2)")
        AppSettings.CoAckSettings.ReportName = "TORSATRA-CustOrderTemplate-SQL2016.rdl"
        AppSettings.CoAckSettings.PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "CO")
        AppSettings.CoAckSettings.DefaultPrinter = "Acknowledgements printer"
        AppSettings.InvoiceSettings.DefaultPrinter = "Invoices printer"
        ' No printer is installed here, so the program names the printer it was given in its notice.
        Dim dNotices = ZENDEVIK.My.MySettings.Default.NotificationsCancelationDate
        ZENDEVIK.My.MySettings.Default.NotificationsCancelationDate = #1/1/2000#

        Using oForm As New F_03_CO_Ack
            Dim bEmail = oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked, bPrint = oForm.CHK_PRINT_HARD_COPIES.Checked, sCopies = oForm.TB_NUMBER_OF_COPIES.Text ' user settings, put back below
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = False
                                                oForm.CHK_PRINT_HARD_COPIES.Checked = True
                                                oForm.TB_NUMBER_OF_COPIES.Text = "1"
                                                oForm.TB_DOC_ID.Text = "CO-410"
                                                oForm.Step_1_RefreshDocumentList()
                                                oForm.Ds.CUSTOMER_ORDERS.Single().Flag = True
                                                CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                            End Sub)
            oForm.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked = bEmail
            oForm.CHK_PRINT_HARD_COPIES.Checked = bPrint
            oForm.TB_NUMBER_OF_COPIES.Text = sCopies
            ZENDEVIK.My.MySettings.Default.NotificationsCancelationDate = dNotices

            Assert.Contains(oMessages, Function(m) m.Contains("(Acknowledgements printer) does not exits"))
        End Using
    End Sub

    <Fact>
    Public Sub Traveller_FlaggedWorkOrderGetsItsPdfAndIsMarkedPrinted()
        Sql("INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID, PART_ID, STATUS, DESIRED_QTY, RECEIVED_QTY) VALUES ('W', 'W500', '1', '0', '0', 'Frame', 'R', 12, 0)")
        Sql("INSERT INTO OPERATION (WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, SEQUENCE_NO, RESOURCE_ID) VALUES ('W', 'W500', '1', '0', '0', 10, 'WELD')")
        AppSettings.TravellerSettinqs.ReportName = "TORSATRA-TravellerTemplate-SQL2016.rdl"
        AppSettings.TravellerSettinqs.PdfFileFolderPath = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Travellers")

        Using oForm As New F_09_Travellers
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.TB_BASE.Value = "W500"
                                                oForm.Step_1_RefreshDocumentList()
                                                Assert.Equal("Frame", oForm.DsMfg.WORK_ORDER.Single().PART_ID)
                                                oForm.DsMfg.WORK_ORDER.Single().Flag = True
                                                CallPrivate(oForm, "Step_3_ProcessAllFlaggedDocuments")
                                            End Sub, DialogResult.Yes)

            Assert.Contains("processed correctly", Assert.Single(oMessages))
            Dim sPdf = Path.Combine(AppSettings.TravellerSettinqs.PdfFileFolderPath, "Work Orders", "W500-1-0-0.pdf")
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(sPdf), 0, 4))
            Dim oLines = CType(oForm.ReportViewer1.LocalReport.DataSources(0).Value, DataTable)
            Assert.Equal({"W500", "WELD"}, {oLines.Rows(0)("BASE_ID"), oLines.Rows(0)("RESOURCE_ID")})
            Assert.Equal(Today, oForm.DsMfg.WORK_ORDER.Single().PRINTED_DATE.Date)
        End Using
    End Sub

End Class
