''' <summary>The shared routines of Module1 and the trace tests' list.</summary>
<Collection("App")>
Public Class ModuleTests

    <Fact>
    Public Sub SysadmPassword_IsShiftedForConfigXmlAndShiftedBack()
        Assert.Equal("PQR", ENCRY("ABC"))
        Assert.Equal("Sysadm#2024", DESENCRY(ENCRY("Sysadm#2024")))
    End Sub

    <Fact>
    Public Sub SelectedSites_GoIntoTheCsvAndComeBackOut()
        Dim oCsv = ConvertListOfStringToCsv(New List(Of String) From {"SITE 1", "B"})

        Assert.Equal("'SITE 1','B'", oCsv)
        Assert.Equal({"SITE 1", "B"}, SplitSiteList(oCsv))
        Assert.Empty(SplitSiteList(""))
        ' Outside quotes blanks are dropped; inside, a doubled quote is one quote.
        Assert.Equal({"A", "B'C", "D"}, SplitSiteList("'A', 'B''C' , D"))
    End Sub

    <Fact>
    Public Sub ModulePermission_IsReadFromThePermissionsFile()
        Dim ds As New DsPermissionsModules
        ds.MODULES_PERMISSION_CTROL.Rows.Add("WIP", "JDOE")
        ds.MODULES_PERMISSION_CTROL.WriteXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)
        oENABLE_PERMMSION_CTROL = True
        Using oWatcher As New MessageBoxWatcher
            Try
                Assert.True(HAS_PERMISSION_TO_ACCESS_MODULE("WIP", "jdoe"))
                Assert.False(HAS_PERMISSION_TO_ACCESS_MODULE("Inventory", "JDOE"))
                Assert.True(HAS_PERMISSION_TO_ACCESS_MODULE("Inventory", "SYSADM"))
                File.Delete(oMODULES_PERMISSIONS_FILE_WITH_PATH)
                Assert.False(HAS_PERMISSION_TO_ACCESS_MODULE("WIP", "JDOE"))
            Finally
                oENABLE_PERMMSION_CTROL = False
            End Try
            Assert.True(HAS_PERMISSION_TO_ACCESS_MODULE("Inventory", "JDOE"))
            Assert.Empty(oWatcher.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LicenceCheck_RefusesWhenTheLicenceServiceDoesNotAnswer()
        Dim oWatcher As New MessageBoxWatcher
        Activation_Step_02_GetRentalActivationKeyFromCloud("0123456789-TEST", True, "S")
        oWatcher.Dispose()

        Assert.Equal("", oRENTAL_ACTIVATION_KEY)
        Assert.Contains("License Id / Trial Key is not valid.", oWatcher.Messages.Single())
    End Sub

    <Fact>
    Public Sub TraceTests_AreNumberedQueriesOnTheGivenDatabase()
        Dim oTests = New TraceTests("Data Source=SRV;Initial Catalog=DEMO").Tests

        Assert.True(oTests.Count > 1)
        Assert.Equal(oTests.Select(Function(t) t.TestNumber).OrderBy(Function(n) n), oTests.Select(Function(t) t.TestNumber))
        Assert.Equal(oTests.Count, oTests.Select(Function(t) t.TestNumber).Distinct().Count())
        Assert.All(oTests, Sub(t)
                               Assert.False(String.IsNullOrWhiteSpace(t.Query))
                               Assert.Equal("Data Source=SRV;Initial Catalog=DEMO", t.CString)
                           End Sub)
    End Sub
End Class
