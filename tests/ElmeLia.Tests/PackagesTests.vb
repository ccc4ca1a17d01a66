Imports System.Reflection
Imports BMScommon
Imports BMScommon.Models.Audits
Imports BMScommon.Models.PoAccrual
Imports Xunit

''' <summary>
''' The program's folders, set up once per process as the host programs do (the main folder and
''' name can be set only once).
''' </summary>
Public Class AppFolderFixture
    Public Sub New()
        TorsatraSharedData.InitializeFoldersAndConfigDb("ElmeLiaTests", Path.Combine(Path.GetTempPath(), "ElmeLiaTests_" & Guid.NewGuid().ToString("N")))
    End Sub
End Class

Public Class PackagesTests
    Implements IClassFixture(Of AppFolderFixture)

    ''' <summary>
    ''' Runs the action, closing each message box it shows, and returns the messages. Mono's
    ''' message box form keeps its message in the field msgbox_text.
    ''' </summary>
    Private Shared Function MessagesShownBy(action As Action) As List(Of String)
        Dim messages As New List(Of String)
        Using oTimer As New Timer With {.Interval = 100}
            AddHandler oTimer.Tick, Sub()
                                        For Each oForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            messages.Add(CStr(oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(oForm)))
                                            oForm.Close()
                                        Next
                                    End Sub
            oTimer.Start()
            action()
        End Using
        Return messages
    End Function

    Private Shared Function PackagePath(fileName As String) As String
        Return Path.Combine(TorsatraSharedData.AuditPackagesFolder, Guid.NewGuid().ToString("N") & "_" & fileName)
    End Function

    <Fact>
    Public Sub PoAccrualPackage_IsSavedEncryptedWithABackupAndLoadsBack()
        Dim oPackage As New PoAccrualPackageDTO With {.Id = 7}
        oPackage.PoAccrualProcessingSteps.Add(New PoAccrualProcessingStepDTO With {.Id = 1, .Sequence = 10, .Name = "Received not invoiced", .Query = "SELECT 1 AS AMOUNT", .Amount = 12.5D, .DevStatus = "Ready"})
        Dim sFile = PackagePath("POAccrualPkg.xml")
        Dim iBackups = Directory.GetFiles(TorsatraSharedData.AuditPackagesBackupsFolder).Length

        Assert.True(New GenericPackageManager().SavePOAccrualPackageToFileOk(oPackage, sFile, PackagePath("POAccrualPkg_NotEncrypted.xml"), TorsatraSharedData.AuditPackagesBackupsFolder))

        Assert.DoesNotContain("Received not invoiced", File.ReadAllText(sFile))
        Assert.Equal(iBackups + 1, Directory.GetFiles(TorsatraSharedData.AuditPackagesBackupsFolder).Length)
        Dim oLoaded = New GenericPackageManager().LoadPOACcrualPackageFromFile(sFile)
        Assert.Equal(7, oLoaded.Id)
        Dim oStep = Assert.Single(oLoaded.PoAccrualProcessingSteps)
        Assert.Equal({"Received not invoiced", "SELECT 1 AS AMOUNT", "Ready"}, {oStep.Name, oStep.Query, oStep.DevStatus})
        Assert.Equal(12.5D, oStep.Amount)
        Assert.Null(oStep.RecordsAffected)
    End Sub

    <Fact>
    Public Sub PoAccrualPackage_MissingFileGivesAnEmptyPackageWithId1()
        Dim oLoaded = New GenericPackageManager().LoadPOACcrualPackageFromFile(PackagePath("POAccrualPkg.xml"))

        Assert.Equal(1, oLoaded.Id)
        Assert.Empty(oLoaded.PoAccrualProcessingSteps)
    End Sub

    <Fact>
    Public Sub CustomAuditsPackage_GenericSaveAndLoadKeepTheCustomAudits()
        Dim oPackage As New CustomAuditPackage With {.Version_No = 3}
        oPackage.Audits.Add(New CustomAudit With {.Id = 1, .Sequence = 1010, .Area = "Manufacturing", .Name = "Open work orders", .Query = "SELECT 1", .IsCustomAudit = True})
        Dim sFile = PackagePath("CustomAuditsPkg.xml")

        Assert.True(New GenericPackageManager().GenericSavePackageToFileOk(Of CustomAuditPackage)(oPackage, sFile, PackagePath("CustomAuditsPkg_NotEncrypted.xml"), TorsatraSharedData.AuditPackagesBackupsFolder))

        Dim oLoaded As CustomAuditPackage = New GenericPackageManager().GenericLoadPackageFromFile(Of CustomAuditPackage)(sFile)
        Assert.Equal(3, oLoaded.Version_No)
        Dim oAudit = Assert.Single(oLoaded.Audits)
        Assert.Equal({"Manufacturing", "Open work orders", "SELECT 1"}, {oAudit.Area, oAudit.Name, oAudit.Query})
        Assert.Equal(1010, oAudit.Sequence)
        Assert.True(oAudit.IsCustomAudit)
    End Sub

    <Fact>
    Public Sub AuditsPackage_UnreadableFileShowsTheErrorAndGivesAPackageWithId1()
        Dim sFile = PackagePath("AuditsPkg.xml")
        File.WriteAllText(sFile, "<AuditPackageDTO />")
        Dim oLoaded As AuditPackageDTO = Nothing

        Dim messages = MessagesShownBy(Sub() oLoaded = New GenericPackageManager().GenericLoadPackageFromFile(Of AuditPackageDTO)(sFile))

        Assert.StartsWith("Error while loading Audits Package from file", Assert.Single(messages))
        Assert.Equal(1, oLoaded.Id)
        Assert.Empty(oLoaded.Audits)
    End Sub

    <Fact>
    Public Sub PoAccrualPackage_UnreadableFileIsRemovedAfterTheError()
        Dim sFile = PackagePath("POAccrualPkg.xml")
        File.WriteAllText(sFile, "<PoAccrualPackageDTO />")

        Dim messages = MessagesShownBy(Sub() Call New GenericPackageManager().GenericLoadPackageFromFile(Of PoAccrualPackageDTO)(sFile))

        Assert.StartsWith("Error while loading PO Accrual Package from file", Assert.Single(messages))
        Assert.False(File.Exists(sFile))
    End Sub

    <Fact>
    Public Sub CloudRequests_FailWithoutTheServiceAndGiveTheirFallbackValues()
        Dim oManager As New GenericPackageManager
        Dim iLastId As Integer = -1
        Dim oCloudPackage As New PoAccrualPackageDTO

        Dim messages = MessagesShownBy(Sub()
                                           iLastId = oManager.GetLastPOPackageId()
                                           oCloudPackage = oManager.LoadPOACcrualPackageFromCloud(-1)
                                       End Sub)

        Assert.Equal(0, iLastId)
        Assert.Null(oCloudPackage)
        Assert.Equal(2, messages.Count)
        Assert.StartsWith("Error while determining last PO Accrual Package id (ws).", messages(0))
    End Sub

    <Fact>
    Public Sub ImportedPoAccrual_TotalsAreSummedAndAnEmptyImportGivesZero()
        Dim oTable As New DsPoAccrual.PO_ACCRUAL_FROM_VISUALDataTable
        oTable.AddPO_ACCRUAL_FROM_VISUALRow(1S, "PO1", "R1", 100.25D, 0D, 100.25D, "S1", #1/31/2024#)
        oTable.AddPO_ACCRUAL_FROM_VISUALRow(2S, "PO2", "R2", 40D, 0D, -40D, "S1", #1/31/2024#)
        Dim oHelper As New POAccrualHelper

        oHelper.GetInfoFromImportFromVisual(oTable)
        Assert.Equal(60.25D, oHelper.VisualImport_TotalPOAccrual)
        Assert.Equal(2, oHelper.VisualImport_TotalLines)

        oTable.Clear()
        Dim messages = MessagesShownBy(Sub() oHelper.GetInfoFromImportFromVisual(oTable))

        Assert.Empty(messages)
        Assert.Equal(0D, oHelper.VisualImport_TotalPOAccrual)
        Assert.Equal(0, oHelper.VisualImport_TotalLines)
    End Sub
End Class
