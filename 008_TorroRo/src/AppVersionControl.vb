' Checks Azure Blob Storage containers in the background for a newer main application build and
' for newer add-ons, standard modules and dashboard files, then tells the user what it found. A
' caller fills the shared UpdateManager with container URLs and the prompt mode, then calls
' CheckIfMainAppOrStdModulesOrAddOnsNewVersionIsAvailable, which picks the blob name prefix and
' starts the background worker. The worker records what it finds as flags on that UpdateManager.
' RunWorkerCompleted folds those flags into a 0 to 7 bitmask and either shows a passive desktop
' alert or asks the user whether to download. A yes answer leads, for the SYSADM user only, to a
' modal download form that gets the same UpdateManager and the newest main application blob name.
Imports System.IO
Imports System.Linq
Imports System.ComponentModel
Imports System.Drawing
Imports Azure
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports System.Windows.Forms
Imports Infragistics.Win.Misc
Imports BMScommon

Public Class AppVersionControl

    ''' <summary>
    ''' Holds the inputs (container URLs, prompt mode, prefix, file extension) and receives the
    ''' results of a check, so it must be set up before a check starts. It is handed on to the
    ''' download form as it is.
    ''' </summary>
    Public Property oUpdateManager As UpdateManager = New UpdateManager
    ''' <summary>
    ''' The container listing runs on this worker so the UI does not block. RunWorkerCompleted reads
    ''' the flags that DoWork left on oUpdateManager.
    ''' </summary>
    Private WithEvents BWG_CheckNewVersion As BackgroundWorker = New BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
    ''' <summary>
    ''' Used only in passive mode, where oPromptForDownload is False. AutoClose lets the alert
    ''' disappear without any user action.
    ''' </summary>
    Private WithEvents UltraDesktopAlert1 As UltraDesktopAlert = New UltraDesktopAlert With {.AutoClose = Infragistics.Win.DefaultableBoolean.True}

    ''' <summary>
    ''' Styles the desktop alert once for the life of this object. UseAppStyling is turned off so
    ''' the appearance values set below apply instead of any application-wide styling.
    ''' </summary>
    Public Sub New()
        UltraDesktopAlert1.Appearance.Image = My.Resources.information
        UltraDesktopAlert1.ImageSize = New Size(32, 32)

        UltraDesktopAlert1.UseAppStyling = False
        UltraDesktopAlert1.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.False
        UltraDesktopAlert1.Appearance.Cursor = Cursors.Default
        UltraDesktopAlert1.Appearance.ForeColor = Color.Black
        UltraDesktopAlert1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        UltraDesktopAlert1.Appearance.FontData.SizeInPoints = 11
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Maps the known application names to their blob name prefix. Any other name is treated as a
    ''' custom app: its prefix is the app name plus an underscore, and IsCustomApp makes
    ''' VerifyMainAppVersionFromAzure read the custom add-ons container instead of the main one.
    ''' Calling this again while the worker is still busy makes RunWorkerAsync throw, and the catch
    ''' below shows that as an error message.
    ''' </summary>
    Public Sub CheckIfMainAppOrStdModulesOrAddOnsNewVersionIsAvailable()
        Try
            Select Case TorsatraSharedData.MainAppName
                Case "EBD"
                    oUpdateManager.AzureFileNamePrefix = "TORSATRA-eBoard_"
                Case "BDI"
                    oUpdateManager.AzureFileNamePrefix = "TORSATRA-BackdatedInventory_"
                Case "QUASATOR"
                    oUpdateManager.AzureFileNamePrefix = "TORSATRA-TORTEREN_"
                Case "Imprint"
                    oUpdateManager.AzureFileNamePrefix = "TORSATRA-Imprint_"
                Case Else
                    oUpdateManager.AzureFileNamePrefix = TorsatraSharedData.MainAppName & "_"
                    oUpdateManager.IsCustomApp = True
            End Select

            ' Start the asynchronous operation.
            BWG_CheckNewVersion.RunWorkerAsync(TorsatraSharedData.MainAppVersion)

        Catch ex As Exception
            MsgBox("Error while checking if a new version is available " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Queries each container in turn and only raises flags on oUpdateManager. Each IsThereAnUpdate
    ''' call lists its container again, so there is one listing per call.
    ''' </summary>
    Private Sub BWG_CheckNewVersion_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BWG_CheckNewVersion.DoWork
        Try
            ' Runs first so the main app flags, version string and blob name are settled before
            ' the others.
            VerifyMainAppVersionFromAzure()

            ' Custom add-ons are checked only when a custom container URL was supplied. Otherwise
            ' NewAddOnsAvailable keeps whatever value it already had.
            If Not String.IsNullOrWhiteSpace(oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl) Then
                Me.oUpdateManager.NewAddOnsAvailable = IsThereAnUpdate(oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl, TorsatraSharedData.AddOnsFolder, "TORSATRAAddOn")
            End If

            Me.oUpdateManager.NewTrialAddOnsAvailable = IsThereAnUpdate(oUpdateManager.oAzureContainerTrialAddOnsUpdateUrl, TorsatraSharedData.AddOnsTrialsFolder, "TORSATRAAddOn")
            Me.oUpdateManager.NewStdModuleAvailable = IsThereAnUpdate(oUpdateManager.oAzureContainerStandardModulesUpdateUrl, TorsatraSharedData.StandardModulesFolder, "TORSATRAStdMod")

            ' The three dashboard filters share one container and folder. OrElse stops at the
            ' first True, so the later filters are only queried when the earlier ones found
            ' nothing. The flag is only ever raised here, never cleared.
            If (IsThereAnUpdate(oUpdateManager.oAzureContainerRevealStdDashboardsUpdateUrl, TorsatraSharedData.RevealDashboardsTorsatraTemplatesFolder, "rdash") _
                OrElse IsThereAnUpdate(oUpdateManager.oAzureContainerRevealStdDashboardsUpdateUrl, TorsatraSharedData.RevealDashboardsTorsatraTemplatesFolder, "dei") _
                OrElse IsThereAnUpdate(oUpdateManager.oAzureContainerRevealStdDashboardsUpdateUrl, TorsatraSharedData.RevealDashboardsTorsatraTemplatesFolder, "bsv")) Then
                Me.oUpdateManager.NewDashboardsAvailable = True
            End If

        Catch ex As Exception
            MsgBox("Error while checking latest version. " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' With a BackgroundWorker started from the UI thread, this handler runs back on that thread,
    ''' so the message boxes and the alert are shown from there. Prompt mode gives a modal question
    ''' and the other mode gives a passive alert.
    ''' </summary>
    Private Sub BWG_CheckNewVersion_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BWG_CheckNewVersion.RunWorkerCompleted
        Try
            Dim UpdatesSituationFlag As Integer = DetermineUpdatesSituation()

            If oUpdateManager.oPromptForDownload Then
                HandleDownloadPrompt(UpdatesSituationFlag)
            Else
                ShowDesktopAlert(UpdatesSituationFlag)
            End If

        Catch ex As Exception
            MsgBox("Error while checking for updates. " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    ' returns a value used to determine the flag for the type of update situation 
    Private Function DetermineUpdatesSituation() As Integer
        ' Builds a bitmask: 4 means a new main app, 2 means new add-ons or modules, and 1 means
        ' new dashboards. For example, a new main version plus new dashboards gives 4 + 1 = 5. A
        ' new trial add-on alone gives 2.
        Dim UpdatesSituationFlag As Integer = 0

        If oUpdateManager.NewMainAppVersionAvailable Then
            UpdatesSituationFlag += 4
        End If

        ' Any one of the three module or add-on flags is enough for the 2 bit. Using Or on
        ' Booleans evaluates all three, which changes nothing here.
        If oUpdateManager.NewStdModuleAvailable Or oUpdateManager.NewAddOnsAvailable Or oUpdateManager.NewTrialAddOnsAvailable Then
            UpdatesSituationFlag += 2
        End If

        If oUpdateManager.NewDashboardsAvailable Then
            UpdatesSituationFlag += 1
        End If

        Return UpdatesSituationFlag
    End Function

    ' shows the UltraDesktopAlert based on the updates situation
    Private Sub ShowDesktopAlert(ByVal UpdatesSituation As Integer)
        ' Zero has no case, so when nothing is new the passive mode shows nothing at all. Cases 4
        ' to 7 include the newest version string found by VerifyMainAppVersionFromAzure.
        Select Case UpdatesSituation
            Case 1
                UltraDesktopAlert1.Show("", "Updates for dashboards are available." & vbNewLine & "Press 'Check for Updates' under the Admin menu for details.")
            Case 2
                UltraDesktopAlert1.Show("", "Updates for add-ons or modules are available." & vbNewLine & "Press 'Check for Updates' under the Admin menu for details.")
            Case 3
                UltraDesktopAlert1.Show("", "Updates for add-ons/modules and dashboards are available." & vbNewLine & "Press 'Check for Updates' under the Admin menu for details.")
            Case 4
                UltraDesktopAlert1.Show("", "A new application update is available (ver " & oUpdateManager.NewMainAppVersionStr & ")." & vbNewLine & "Press 'Check for Updates' under the Admin menu for details.")
            Case 5
                UltraDesktopAlert1.Show("", "A new application update (ver " & oUpdateManager.NewMainAppVersionStr & ") and updates for dashboards are available." & vbNewLine & "Press 'Check for Updates' under the Admin menu for details.")
            Case 6
                UltraDesktopAlert1.Show("", "A new application update (ver " & oUpdateManager.NewMainAppVersionStr & ") and updates for add-ons/modules are available." & vbNewLine & "Press 'Check for Updates' under the Admin menu for details.")
            Case 7
                UltraDesktopAlert1.Show("", "A new application update (ver " & oUpdateManager.NewMainAppVersionStr & ") and updates for add-ons/modules and dashboards are available." & vbNewLine & "Press 'Check for Updates' under the Admin menu for details.")
        End Select
    End Sub

    ' handles prompting the user to download updates based on the situation 
    Private Sub HandleDownloadPrompt(ByVal UpdatesSituation As Integer)
        ' Unlike the passive alert, zero gets an explicit "up to date" message, because in prompt
        ' mode the user asked for the check. Every other value asks one yes or no question. The
        ' same CheckForSysAdminAndUpdate handles every kind of update.
        Select Case UpdatesSituation

            Case 0
                MsgBox("Your software and add-ons are up to date.", MsgBoxStyle.Information, "TORSATRA365")
            Case 1
                If MessageBox.Show("Updates for dashboards are available." & vbNewLine & "Do you want to download and install the new updates?",
                          "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CheckForSysAdminAndUpdate()
                Else
                    'do nothing
                End If
            Case 2
                If MessageBox.Show("Updates for add-ons or modules are available." & vbNewLine & "Do you want to download and install the new updates?",
                          "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CheckForSysAdminAndUpdate()
                Else
                    'do nothing
                End If
            Case 3
                If MessageBox.Show("Updates for add-ons/modules and dashboards are available." & vbNewLine & "Do you want to download and install the new updates?",
                          "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CheckForSysAdminAndUpdate()
                Else
                    'do nothing
                End If
            Case 4
                ' The {0} placeholder is filled with the newest version found. The installed
                ' version is joined straight into the format text, not passed as an argument.
                If MessageBox.Show(String.Format("A new main application update is available (v{0})." & vbNewLine & "Installed Version: " & TorsatraSharedData.MainAppVersion.ToString() & vbNewLine & "Do you want to download and install the new update?", oUpdateManager.NewMainAppVersionStr.ToString()),
                          "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CheckForSysAdminAndUpdate()
                Else
                    'do nothing
                End If
            Case 5
                If MessageBox.Show(String.Format("A new main application update (v{0}) and updates for dashboards are available." & vbNewLine & "Installed Version: " & TorsatraSharedData.MainAppVersion.ToString() & vbNewLine & "Do you want to download and install the new updates?", oUpdateManager.NewMainAppVersionStr.ToString()),
                          "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CheckForSysAdminAndUpdate()
                Else
                    'do nothing
                End If
            Case 6
                If MessageBox.Show(String.Format("A new main application update (v{0}) and updates for add-ons/modules are available." & vbNewLine & "Installed Version: " & TorsatraSharedData.MainAppVersion.ToString() & vbNewLine & "Do you want to download and install the new updates?", oUpdateManager.NewMainAppVersionStr.ToString()),
                          "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CheckForSysAdminAndUpdate()
                Else
                    'do nothing
                End If
            Case 7
                If MessageBox.Show(String.Format("A new main application update (v{0}) and updates for add-ons/modules and dashboards are available." & vbNewLine & "Installed Version: " & TorsatraSharedData.MainAppVersion.ToString() & vbNewLine & "Do you want to download and install the new updates?", oUpdateManager.NewMainAppVersionStr.ToString()),
                          "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    CheckForSysAdminAndUpdate()
                Else
                    'do nothing
                End If
        End Select
    End Sub

    ' checks for SysAdmin and performs the update
    Private Sub CheckForSysAdminAndUpdate()
        ' The user name is upper-cased first, so "sysadm" in any letter case passes. All other
        ' users see a message and nothing is downloaded.
        If TorsatraSharedData.CurrentUser.ToUpper <> "SYSADM" Then
            MsgBox("You must be logged in as SYSADM to perform updates.", MsgBoxStyle.Information, "TORSATRA365")
        Else
            DownloadAndInstallUpdates()
        End If
    End Sub

    ' Downloads and installs updates
    Private Sub DownloadAndInstallUpdates()
        Try
            ' Using disposes the form once ShowDialog returns, after the user has closed it.
            Using oFormDownloadUpdate As FDownloadUpdateAzure = New FDownloadUpdateAzure
                ' Shares this class's UpdateManager, so the form sees the same URLs and result
                ' flags.
                oFormDownloadUpdate.oUpdateManager = oUpdateManager

                ' This is the name kept by the last verification pass. It is reset to an empty
                ' string at the start of each pass, so it stays empty when no newer main version
                ' was found.
                oFormDownloadUpdate.BlobToDownloadName = oUpdateManager.NewestMainAppBlobNameWithExtension

                ' The download starts before ShowDialog because ShowDialog blocks this method
                ' until the form closes. The form then shows the work already in progress.
                oFormDownloadUpdate.BGW_Download.RunWorkerAsync()

                oFormDownloadUpdate.ShowDialog()
            End Using

        Catch ex As Exception
            MsgBox("Error while downloading updates " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Looks for blob names that hold a version newer than the installed one. The newest match is
    ''' stored in NewMainAppVersionAvailable, NewMainAppVersionStr and
    ''' NewestMainAppBlobNameWithExtension.
    ''' </summary>
    Private Sub VerifyMainAppVersionFromAzure()
        Dim containerClient As BlobContainerClient
        Try
            'BMSversion-File: get Latest version - 
            If oUpdateManager.IsCustomApp AndAlso String.IsNullOrWhiteSpace(oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl) Then Exit Sub

            ' Defaults to the main application container. A custom app switches to its own
            ' container just below, which the early exit above ensures has a URL.
            containerClient = New BlobContainerClient(New Uri(oUpdateManager.oAzureContainerMainAppUpdateUrl))

            If oUpdateManager.IsCustomApp Then
                containerClient = New BlobContainerClient(New Uri(oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl))
            End If

            ' This Contains match is case-sensitive, unlike the upper-cased match in
            ' IsThereAnUpdate. Blobs whose names lack the prefix are never parsed.
            Dim BlobItemList = containerClient.GetBlobs.Where(Function(x) x.Name.Contains(oUpdateManager.AzureFileNamePrefix))
            Dim CurrentVersion As Version
            'set default value
            oUpdateManager.NewMainAppVersionAvailable = False
            oUpdateManager.NewMainAppVersionStr = ""
            oUpdateManager.NewestMainAppBlobNameWithExtension = ""
            ' Starts the running maximum at the installed version, so only strictly newer blobs
            ' count. The loop keeps the highest one whatever order the listing returns.
            Dim MaxVersionAvailable As Version = TorsatraSharedData.MainAppVersion
            For Each oBlobItem As BlobItem In BlobItemList
                CurrentVersion = ExtractFileVersionFromStringAzure(oBlobItem.Name)
                ' Names that do not parse come back as Nothing and are skipped.
                If Not IsNothing(CurrentVersion) AndAlso CurrentVersion.CompareTo(MaxVersionAvailable) > 0 Then
                    If oUpdateManager.oPromptForDownload Then
                        oUpdateManager.NewMainAppVersionAvailable = True
                        MaxVersionAvailable = CurrentVersion
                        oUpdateManager.NewMainAppVersionStr = MaxVersionAvailable.ToString
                        oUpdateManager.NewestMainAppBlobNameWithExtension = oBlobItem.Name
                    Else
                        ' In passive mode, a version only counts when its major or its minor part
                        ' is greater than the running maximum. For example, with 5.2.1 installed,
                        ' a blob for 5.2.3 is flagged in prompt mode but raises no alert in
                        ' passive mode, while 5.3.0 is flagged in both.
                        If CurrentVersion.Major > MaxVersionAvailable.Major OrElse CurrentVersion.Minor > MaxVersionAvailable.Minor Then
                            oUpdateManager.NewMainAppVersionAvailable = True
                            MaxVersionAvailable = CurrentVersion
                            oUpdateManager.NewMainAppVersionStr = MaxVersionAvailable.ToString
                            oUpdateManager.NewestMainAppBlobNameWithExtension = oBlobItem.Name
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            MsgBox("Error while checking for updates" & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True as soon as one matching blob is newer than its local copy, and returns False
    ''' when none is. The filter is matched case-insensitively by upper-casing both sides.
    ''' </summary>
    Private Function IsThereAnUpdate(oAddOnsUpdateUrl As String, DestinationFolder As String, FileNameFilter As String) As Boolean
        Dim containerClient As BlobContainerClient
        Try
            containerClient = New BlobContainerClient(New Uri(oAddOnsUpdateUrl))
            Dim BlobItemList = containerClient.GetBlobs.Where(Function(x) x.Name.ToUpper.Contains(FileNameFilter.ToUpper))

            Dim destFile As String
            Dim oLastModified As DateTime?
            Dim oCreationTime As DateTime?
            For Each oBlobItem As BlobItem In BlobItemList
                'do not use only filename for the case of dashboards because dashboards can have same name but be in different folders (for example: Dashboards/TemplateReports/Sales/...)
                destFile = IO.Path.Combine(DestinationFolder, oBlobItem.Name)
                ' Blobs without a LastModified value cannot be compared, so they are skipped.
                ' Taking .DateTime drops the offset, and the clock value is then compared with the
                ' local creation time.
                oLastModified = oBlobItem.Properties.LastModified?.DateTime
                If oLastModified Is Nothing Then
                    Continue For
                End If

                'the file exists and is written after the update in Azure
                oCreationTime = If(IO.File.Exists(destFile), IO.File.GetCreationTime(destFile), CType(Nothing, DateTime?))
                If oCreationTime IsNot Nothing AndAlso oCreationTime >= oLastModified Then
                    Continue For
                End If

                If oUpdateManager.oPromptForDownload Then
                    'don't verify the date
                    Return True
                Else
                    'the operation of checking if the file is created more than 14 days ago is mosly there to not show popup when the user has updated Dashboards and has
                    ' a date in the past because of the not aligned timezone (The scenario was that a local PC timezone was to 15 days in the past)
                    If oCreationTime Is Nothing OrElse oCreationTime.Value.AddDays(14) < oLastModified Then
                        Return True
                    End If
                End If
            Next

            Return False

        Catch ex As Exception
            ' Any failure, such as a blank or malformed URL or a listing error, is reported and
            ' treated as "no update", so the other checks in DoWork still run.
            MsgBox("Error while checking Add-ons/Std modules updates. " & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns Nothing for anything that cannot be read as a version, and it never throws to the
    ''' caller.
    ''' </summary>
    Private Function ExtractFileVersionFromStringAzure(oFileName As String) As Version
        Try
            Dim CurrentVersion As Version = Nothing
            If oFileName.Length > 0 Then

                ' The version text starts right after the prefix. The blob list was already
                ' filtered to names containing that prefix, so IndexOf finds it.
                Dim pos As Integer = oFileName.IndexOf(oUpdateManager.AzureFileNamePrefix) + oUpdateManager.AzureFileNamePrefix.Length
                ' The search for the extension starts after the prefix, so an earlier occurrence
                ' of the same text is ignored. A name without the extension after the prefix gives
                ' no version.
                Dim posEndName As Integer = oFileName.IndexOf(oUpdateManager.FileExtension, pos)
                If posEndName = -1 Then
                    Return Nothing
                End If

                ' Example: with prefix "TORSATRA-Imprint_" and blob "TORSATRA-Imprint_5_2_1"
                ' followed by FileExtension, the text between them is "5_2_1", which becomes
                ' version 5.2.1. Version needs two to four numeric parts. Anything else throws and
                ' is returned as Nothing, so such blobs are skipped.
                Dim sVersion As String = oFileName.Substring(pos, posEndName - pos).Replace("_", ".")

                CurrentVersion = New Version(sVersion)
            End If
            Return CurrentVersion
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Collects the current URLs, the prompt mode, the prefix and every result flag into one
    ''' message box, so an update check's inputs and outputs can be read at a glance.
    ''' </summary>
    Private Sub ShowUpdateManagerValuesForDebuggingOnly()
        MessageBox.Show(String.Format("MainAppName: {0}{1}", TorsatraSharedData.MainAppName, Environment.NewLine) &
                        String.Format("MainAppVersion: {0}{1}", TorsatraSharedData.MainAppVersion, Environment.NewLine) &
                        String.Format("oAzureContainerMainAppUpdateUrl: {0}{1}", oUpdateManager.oAzureContainerMainAppUpdateUrl, Environment.NewLine) &
                        String.Format("oAzureContainerStandardModulesUpdateUrl: {0}{1}", oUpdateManager.oAzureContainerStandardModulesUpdateUrl, Environment.NewLine) &
                        String.Format("oAzureContainerTrialAddOnsUpdateUrl: {0}{1}", oUpdateManager.oAzureContainerTrialAddOnsUpdateUrl, Environment.NewLine) &
                        String.Format("oAzureContainerRevealStdDashboardsUpdateUrl: {0}{1}", oUpdateManager.oAzureContainerRevealStdDashboardsUpdateUrl, Environment.NewLine) &
                        String.Format("oAzureContainerCustomAddOnsUpdateUrl: {0}{1}", oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl, Environment.NewLine) &
                        String.Format("oCALLING_FORM: {0}{1}", oUpdateManager.oCALLING_FORM.Name, Environment.NewLine) &
                        String.Format("oPromptForDownload: {0}{1}", oUpdateManager.oPromptForDownload, Environment.NewLine) &
                        String.Format("AzureFileNamePrefix: {0}{1}", oUpdateManager.AzureFileNamePrefix, Environment.NewLine) &
                        String.Format("NewMainAppVersionAvailable: {0}{1}", oUpdateManager.NewMainAppVersionAvailable, Environment.NewLine) &
                        String.Format("NewAddOnsAvailable: {0}{1}", oUpdateManager.NewAddOnsAvailable, Environment.NewLine) &
                        String.Format("NewTrialAddOnsAvailable: {0}{1}", oUpdateManager.NewTrialAddOnsAvailable, Environment.NewLine) &
                        String.Format("NewStdModuleAvailable: {0}{1}", oUpdateManager.NewStdModuleAvailable, Environment.NewLine) &
                        String.Format("NewDashboardsAvailable: {0}{1}", oUpdateManager.NewDashboardsAvailable, Environment.NewLine) &
                        String.Format("IsCustomApp: {0}{1}", oUpdateManager.IsCustomApp, Environment.NewLine) &
                        String.Format("NewMainAppVersionStr: {0}{1}", oUpdateManager.NewMainAppVersionStr, Environment.NewLine) &
                        String.Format("NewestMainAppBlobNameWithExtension: {0}{1}", oUpdateManager.NewestMainAppBlobNameWithExtension, Environment.NewLine),
                      "Update Manager Properties", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region
End Class
