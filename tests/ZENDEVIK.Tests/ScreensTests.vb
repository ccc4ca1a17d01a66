Imports Xunit

''' <summary>
''' The module screens without a WPF host open on an empty ERP database without an error message.
''' (The main window is left out: its Load starts the program's update check, which waits on the
''' network for minutes here.)
''' </summary>
Public Class ScreensTests

    Public Sub New()
        Init()
    End Sub

    <Theory>
    <InlineData(GetType(F_01_Invoices))>
    <InlineData(GetType(F_02_CustStatements))>
    <InlineData(GetType(F_03_CO_Ack))>
    <InlineData(GetType(F_04_PO_Ack))>
    <InlineData(GetType(F_05_PaymentNotifications))>
    <InlineData(GetType(F_06_ACH))>
    <InlineData(GetType(F_07_Quotes))>
    <InlineData(GetType(F_08_PackLists))>
    <InlineData(GetType(F_09_Travellers))>
    <InlineData(GetType(F_10_Dashboard))>
    <InlineData(GetType(F_11_WireTransfers))>
    <InlineData(GetType(F_12_CustSummary))>
    <InlineData(GetType(F_13_RMA))>
    <InlineData(GetType(F_14_DunningLetters))>
    <InlineData(GetType(F_15_PickLists))>
    <InlineData(GetType(F_20_VisualIntegration))>
    <InlineData(GetType(FPermissionCtrl))>
    <InlineData(GetType(FPDFzipper))>
    Public Sub ModuleScreen_Opens(tScreen As Type)
        Directory.CreateDirectory(oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD)
        File.WriteAllText(Path.Combine(oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD, "Sales.rdl"), File.ReadAllText(Path.Combine(BMScommon.TorsatraSharedData.RdlFilesFolder, "TORSATRA-InvoiceTemplate-SQL2016.rdl")))
        Using oScreen = CType(Activator.CreateInstance(tScreen), Form)
            Dim oMessages = MessagesShownBy(Sub()
                                                oScreen.Show()
                                                Application.DoEvents()
                                            End Sub)

            Assert.Empty(oMessages)
            Assert.True(oScreen.Visible)
            oScreen.Close()
        End Using
    End Sub

End Class
