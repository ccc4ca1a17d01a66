Imports Xunit

''' <summary>
''' The main window and the module screens without a WPF host open as FPrincipal opens them (as
''' MDI children) on an empty ERP database, without an error message. The licence is not active
''' here, so the main window's module tools stay disabled.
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
    Public Sub ModuleScreen_OpensInTheMainWindow(tScreen As Type)
        Directory.CreateDirectory(oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD)
        File.WriteAllText(Path.Combine(oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD, "Sales.rdl"), File.ReadAllText(Path.Combine(BMScommon.TorsatraSharedData.RdlFilesFolder, "TORSATRA-InvoiceTemplate-SQL2016.rdl")))
        Using oMain As New FPrincipal
            Dim oScreen As Form = Nothing
            Dim oMessages = MessagesShownBy(Sub()
                                                oMain.Show()
                                                oScreen = CType(Activator.CreateInstance(tScreen), Form)
                                                oScreen.MdiParent = oMain
                                                oScreen.Show()
                                                Application.DoEvents()
                                            End Sub)

            Assert.Empty(oMessages)
            Assert.True(oScreen.Visible)
            Assert.Same(oScreen, oMain.ActiveMdiChild)
            Assert.False(oMain.UltraToolbarsManager1.Tools("Invoices").SharedProps.Enabled)
            oScreen.Close()
        End Using
    End Sub

End Class
