Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The screens that open without a database, created as FPrincipal creates them: each opens,
''' binds its empty data and closes without a message.
''' </summary>
<Collection("App")>
Public Class ScreenTests

    <Theory>
    <InlineData("Flogin1")>
    <InlineData("FAboutBox1")>
    <InlineData("FTermsAndConditions")>
    <InlineData("FCountOrRecount")>
    <InlineData("FDataCollection2")>
    <InlineData("FTraceTree")>
    <InlineData("FTraceDetails")>
    <InlineData("FTraceInvTrx")>
    <InlineData("FWIP_Details")>
    <InlineData("FLabels")>
    Public Sub Screen_OpensBindsItsEmptyDataAndCloses(name As String)
        Using oWatcher As New MessageBoxWatcher
            Dim oForm = CType(Activator.CreateInstance(GetType(FPrincipal).Assembly.GetType("WelvoVex." & name, True)), Form)
            ' The physical count window gives the collection window its sheet.
            If TypeOf oForm Is FDataCollection2 Then CType(oForm, FDataCollection2).oPhysicalCountSheet = New PhysicalCountSheet With {.PhysCountId = "PC1"}
            ' FPrincipal gives each module window the database list before showing it.
            Dim oDatabases = oForm.Controls.Find("CMBO_DATABASES", True)
            If oDatabases.Length > 0 Then
                Dim oCombo As Object = oDatabases(0)
                oCombo.DataSource = oDATABASE_NAMES_ARRAY
                oCombo.Text = oDATABASE_NAMES_ARRAY(0)
            End If
            oForm.Show()
            oWatcher.Pump()

            For Each oGrid In Descendants(oForm).OfType(Of UltraGrid)().Where(Function(g) g.DataSource IsNot Nothing)
                Assert.Equal(0, oGrid.Rows.Count)
                Assert.NotEmpty(oGrid.DisplayLayout.Bands(0).Columns)
            Next
            oForm.Close()
            oWatcher.Pump(100)
            Assert.Empty(oWatcher.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Settings_WithoutConfigXml_CreateItAndShowItsSettings()
        File.Delete(oCONFIG_FILE_WITH_PATH)
        Dim oWatcher As New MessageBoxWatcher
        Using oSettings As New FSettings
            oSettings.Show()
            oWatcher.Pump()

            Dim oShown = oSettings.DGV_CONFIG.Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("SETTING_NAME").Value)).ToList()
            Assert.Contains("SERVER_NAME", oShown)
            Assert.DoesNotContain("SYSADM_ENCRIPTED_PSW", oShown)
            oSettings.Close()
        End Using
        oWatcher.Dispose()
        Assert.True(My.Computer.FileSystem.FileExists(oCONFIG_FILE_WITH_PATH))
        Assert.StartsWith("A new Configuration file with default values was created", oWatcher.Messages.Single())
    End Sub

    Private Shared Iterator Function Descendants(oParent As Control) As IEnumerable(Of Control)
        For Each oChild As Control In oParent.Controls
            Yield oChild
            For Each oInner In Descendants(oChild)
                Yield oInner
            Next
        Next
    End Function
End Class
