' Checks remote blob containers for a newer main application build and for newer add-ons or
' dashboards, then reports the result through a desktop alert or a dialog and can hand off to a
' download form. The public entry point picks a blob-name prefix from the main app name and starts
' a background worker. Its work handler fills shared flags, a version string and a blob name, and
' the completion handler reads those fields to choose a message. Main app versions are parsed from
' blob names, while add-on freshness comes from comparing local file creation times with blob
' modification times. The prefix must be set before the worker runs, because both the main app
' filter and the version parser read it.
Imports System.ComponentModel
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports System.IO

''' <summary>
''' Callers set oPromptForDownload, oCALLING_FORM and, if used, the custom container URL before
''' calling the entry point, since the worker reads them during the check.
''' </summary>
Public Class AppVersionCtrol


    ''' <summary>
    ''' True makes the check interactive: any higher version counts, add-on dates are compared
    ''' without slack, and every outcome, including "up to date", is shown in a dialog. False gives
    ''' a silent check that only raises a desktop alert and uses looser thresholds.
    ''' </summary>
    Public Property oPromptForDownload As Boolean
    ''' <summary>
    ''' Only passed on to the download form; nothing in this class reads it.
    ''' </summary>
    Public Property oCALLING_FORM As Form

    Const oAzureContainerMainAppUpdateUrl As String = "https://downloads.example/allapps"
    Public Const oAzureContainerTrialAddOnsUpdateUrl As String = "https://downloads.example/trialaddons" '07/01/2023
    Public Const oAzureContainerRevealStdDashboardsUpdateUrl As String = "https://downloads.example/revealstandarddashboards" '01/29/2024
    ''' <summary>
    ''' Optional. When blank, custom add-ons are not checked, and a custom app skips its main app
    ''' check, because this same container holds its packages.
    ''' </summary>
    Public Property oAzureContainerCustomAddOnsUpdateUrl As String

    ''' <summary>
    ''' Marks where the version part of a main app blob name ends.
    ''' </summary>
    Const FileExtension As String = ".zip"

    ''' <summary>
    ''' Filled by the entry point and read on the worker thread by both the blob filter and the
    ''' version parser.
    ''' </summary>
    Private Property AzureFileNamePrefix As String = ""
    Private Property NewMainAppVersionAvailable As Boolean = False
    ''' <summary>
    ''' The add-on and dashboard flags are only ever set to True in this class, so they accumulate
    ''' across every container checked in one run and stay True on later runs of the same instance.
    ''' </summary>
    Private Property NewAddOnsAvailable As Boolean = False
    Private Property NewDashboardsAvailable As Boolean = False
    Private Property IsCustomApp As Boolean = False
    Private Property NewMainAppVersionStr As String
    ''' <summary>
    ''' Full name of the chosen main app blob, handed to the download form so it knows which blob to
    ''' fetch.
    ''' </summary>
    Private Property NewestMainAppBlobNameWithExtension As String

#Region "New Version from Azure"
    ''' <summary>
    ''' Runs the remote checks off the calling thread; results are shown from its completion
    ''' handler.
    ''' </summary>
    Private WithEvents BWG_CheckNewVersion As New BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
    Private WithEvents UltraDesktopAlert1 As New Infragistics.Win.Misc.UltraDesktopAlert With {.AutoClose = Infragistics.Win.DefaultableBoolean.True}
    Sub New()
        UltraDesktopAlert1.Appearance.Image = My.Resources.NewFile
        UltraDesktopAlert1.ImageSize = New Size(32, 32)


        UltraDesktopAlert1.UseAppStyling = False
    End Sub


    ''' <summary>
    ''' The four built-in apps have fixed prefixes; any other name is treated as a custom app whose
    ''' blobs are named after the app itself plus an underscore.
    ''' </summary>
    Public Sub CheckIfMainAppOrAddOnsNewVersionIsAvailable()
        Try
            Select Case BMScommon.TorsatraSharedData.MainAppName
                Case "EBD"
                    AzureFileNamePrefix = "TORSATRA-eBoard_"
                Case "BDI"
                    AzureFileNamePrefix = "TORSATRA-BackdatedInventory_"
                Case "QUASATOR"
                    AzureFileNamePrefix = "TORSATRA-TORTEREN_"
                Case "Imprint"
                    AzureFileNamePrefix = "TORSATRA-Imprint_"
                Case Else
                    'Custom App
                    AzureFileNamePrefix = BMScommon.TorsatraSharedData.MainAppName & "_"
                    ' Switches both the main app container and the download source to the custom
                    ' URL later on.
                    IsCustomApp = True
            End Select
            'Main App Version and Add-Ons from Azure
            BWG_CheckNewVersion.RunWorkerAsync(BMScommon.TorsatraSharedData.MainAppVersion)

        Catch ex As Exception
            ' Also reached if the check is started again while the worker is still busy, because
            ' RunWorkerAsync then throws.
            MsgBox("Error while checking if a new version is available " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The main app check resets its own results first, while the add-on
    ''' checks only ever raise flags.
    ''' </summary>
    Private Sub BWG_CheckNewVersion_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BWG_CheckNewVersion.DoWork
        Try
            'Main App
            VerifyMainAppVersionFromAzure()
            'Add-Ons and Dashboards
            VerifyAddOnsVersionFromAzure(oAzureContainerTrialAddOnsUpdateUrl, BMScommon.TorsatraSharedData.AddOnsTrialsFolder)
            VerifyAddOnsVersionFromAzure(oAzureContainerRevealStdDashboardsUpdateUrl, BMScommon.TorsatraSharedData.RevealDashboardsTorsatraTemplatesFolder)
            ' The custom container is checked last, and only when a URL was supplied; its files
            ' are compared against the custom add-ons folder.
            If Not String.IsNullOrWhiteSpace(Me.oAzureContainerCustomAddOnsUpdateUrl) Then
                VerifyAddOnsVersionFromAzure(oAzureContainerCustomAddOnsUpdateUrl, BMScommon.TorsatraSharedData.AddOnsFolder)
            End If
        Catch ex As Exception
            MsgBox("Error while checking latest version. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs once DoWork returns and turns the flags into one of four cases, then either alerts or
    ''' prompts.
    ''' </summary>
    Private Sub BWG_CheckNewVersion_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BWG_CheckNewVersion.RunWorkerCompleted
        Dim intValue As Integer
        Try


            ' Later tests override earlier ones, so the dashboard flag still counts. For example,
            ' with no main app or add-on update but a dashboard update, this line gives 0 and the
            ' case 2 line then replaces it with 2.
            If Me.NewMainAppVersionAvailable = False And NewAddOnsAvailable = False Then intValue = 0 'No updates 
            If Me.NewMainAppVersionAvailable = True And NewAddOnsAvailable = False Then intValue = 1 'Only New Main App Version 
            If Me.NewMainAppVersionAvailable = False And (NewAddOnsAvailable = True Or NewDashboardsAvailable) Then intValue = 2 'Only New Add Ons Version Available
            ' With a new main app, no add-on update and a dashboard update, the case 1 line gives
            ' 1 and this line raises it to 3.
            If Me.NewMainAppVersionAvailable = True And (NewAddOnsAvailable = True Or NewDashboardsAvailable = True) Then intValue = 3 'New Main App Version and Add Ons Version Available


            ' Silent mode shows nothing when nothing is new; the alert only points the user to the
            ' manual check.
            If oPromptForDownload = False Then
                Select Case intValue
                    Case 0

                    Case 1
                        'Alert new main app version
                        UltraDesktopAlert1.Show("", "An update is available.( ver " & NewMainAppVersionStr & ")." & vbCrLf & "Press 'Check for Updates under the Admin menu for details.")

                    Case 2
                        'Alert new Add-Ons/Dashboards version
                        UltraDesktopAlert1.Show("", "There are updates for one or more add-ons/Dashboards available" & vbCrLf & "Press 'Check for Updates under the Admin menu for details.")

                    Case 3
                        'Alert new Main App version and add-ons version
                        UltraDesktopAlert1.Show("", "An update is available.( ver " & NewMainAppVersionStr & ")." & vbCrLf & "There are also updates for one or more add-ons/Dashboards." & vbCrLf & "Press 'Check for Updates under the Admin menu for details.")

                End Select


            End If
            ' Interactive mode always answers, even when everything is current.
            If oPromptForDownload Then
                Select Case intValue
                    Case 0
                        'Prompt for no updates
                        MsgBox("Your software and add-ons are up to date.", MsgBoxStyle.Information, "TORSATRA365")
                    Case 1
                        'Prompt for new main app version
                        If MessageBox.Show(String.Format("There is a new update available (v{0})" & vbCrLf & "The installed Version is: " & BMScommon.TorsatraSharedData.MainAppVersion.ToString & vbCrLf & "Do you want to download and install the new update?", NewMainAppVersionStr.ToString, vbCrLf), "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            ' The account check happens only after the user agrees and ignores
                            ' case. Exit Sub leaves the handler without downloading.
                            If BMScommon.TorsatraSharedData.CurrentUser.ToUpper <> "SYSADM" Then
                                MsgBox("You have to be logged in as SYSADM to check for upgrades", MsgBoxStyle.Information, "TORSATRA365")
                                Exit Sub
                            End If
                            DownloadAndInstallUpdates()
                        End If

                    Case 2
                        'Prompt for new Add-ons version or Dashboards
                        If MessageBox.Show("There are updates for one or more add-ons available.." & vbCrLf & "Do you want to download and install the new update?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            If BMScommon.TorsatraSharedData.CurrentUser.ToUpper <> "SYSADM" Then
                                MsgBox("You have to be logged in as SYSADM to check for upgrades", MsgBoxStyle.Information, "TORSATRA365")
                                Exit Sub
                            End If
                            DownloadAndInstallUpdates()
                        End If


                    Case 3
                        'Prompt for new main app version and add-ons version
                        If MessageBox.Show(String.Format("There is a new update available (v{0})" & vbCrLf & "The installed Version is: " & BMScommon.TorsatraSharedData.MainAppVersion.ToString & vbCrLf & "There are updates for one or more add-ons available." & vbCrLf & "Do you want to download and install the new update?", NewMainAppVersionStr.ToString, vbCrLf), "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            If BMScommon.TorsatraSharedData.CurrentUser.ToUpper <> "SYSADM" Then
                                MsgBox("You have to be logged in as SYSADM to check for upgrades", MsgBoxStyle.Information, "TORSATRA365")
                                Exit Sub
                            End If
                            DownloadAndInstallUpdates()
                        End If
                End Select

            End If

        Catch ex As Exception
            MsgBox("Error while while checking for updates. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Builds the download form from the local folders, the container URLs and the current flags,
    ''' so it knows which of main app, add-ons and dashboards to fetch.
    ''' </summary>
    Private Sub DownloadAndInstallUpdates()

        Try
            Dim oFDownloadUpdate As New FDownloadUpdateAzure With
            {
             .oParentAppMainFolder = BMScommon.TorsatraSharedData.MainAppFolder,
             .oParentAppBackupsFolder = BMScommon.TorsatraSharedData.BackupsFolder,
             .oTrialAddOnsFolder = BMScommon.TorsatraSharedData.AddOnsTrialsFolder,
             .oCustomAddOnsFolder = BMScommon.TorsatraSharedData.AddOnsFolder,
             .oRevealDashboardsTemplatesFolder = BMScommon.TorsatraSharedData.RevealDashboardsTorsatraTemplatesFolder
            }

            ' A custom app's main package comes from its custom container, which is where
            ' VerifyMainAppVersionFromAzure looked for it.
            If IsCustomApp Then
                oFDownloadUpdate.oAzureContainerMainAppUpdateUrl = oAzureContainerCustomAddOnsUpdateUrl
            Else
                oFDownloadUpdate.oAzureContainerMainAppUpdateUrl = oAzureContainerMainAppUpdateUrl
            End If
            oFDownloadUpdate.oAzureContainerTrialAddOnsUpdateUrl = oAzureContainerTrialAddOnsUpdateUrl
            oFDownloadUpdate.oAzureContainerRevealStdDashboardsUpdateUrl = oAzureContainerRevealStdDashboardsUpdateUrl
            oFDownloadUpdate.oAzureContainerCustomAddOnsUpdateUrl = oAzureContainerCustomAddOnsUpdateUrl

            'New Main App Version Available
            oFDownloadUpdate.NewMainAppVersionAvailable = NewMainAppVersionAvailable
            oFDownloadUpdate.NewAddOnsAvailable = NewAddOnsAvailable
            oFDownloadUpdate.NewDashboardsAvailable = NewDashboardsAvailable
            oFDownloadUpdate.BlobToDownloadName = NewestMainAppBlobNameWithExtension
            oFDownloadUpdate.oCALLING_FORM = oCALLING_FORM

            ' The download starts before ShowDialog because ShowDialog blocks until the form
            ' closes; the form is disposed only after that.
            oFDownloadUpdate.BGW_Download.RunWorkerAsync()
            oFDownloadUpdate.ShowDialog()
            oFDownloadUpdate.Dispose()
        Catch ex As Exception
            MsgBox("Error while downloading updates " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Scans the main app container for prefixed blobs and keeps the qualifying version above the
    ''' installed one, storing its text and blob name for the prompt and the download.
    ''' </summary>
    Private Sub VerifyMainAppVersionFromAzure()
        Dim NewMainAppVersion As Version

        Dim currVersion As Version

        Try
            'Custom app
            If IsCustomApp = True Then
                ' With no custom URL there is no container to read, so the result fields keep
                ' their earlier values.
                If String.IsNullOrWhiteSpace(oAzureContainerCustomAddOnsUpdateUrl) Then Exit Sub
            End If

            'TORSATRA Official App 
            Dim BCC As New BlobContainerClient(New System.Uri(oAzureContainerMainAppUpdateUrl), CType(Nothing, BlobClientOptions))
            If IsCustomApp Then 'Custom app
                BCC = New BlobContainerClient(New System.Uri(oAzureContainerCustomAddOnsUpdateUrl), CType(Nothing, BlobClientOptions))
            End If

            ' Contains, not StartsWith, so the prefix may appear anywhere in the name; the listing
            ' is fetched lazily as the loop below runs.
            Dim blobs = BCC.GetBlobs().Where(Function(x) x.Name.Contains(AzureFileNamePrefix))

            ' Reset before scanning so an earlier run's result does not survive; currVersion then
            ' serves as a rising bar.
            NewMainAppVersionAvailable = False
            NewMainAppVersionStr = ""
            NewestMainAppBlobNameWithExtension = ""
            currVersion = BMScommon.TorsatraSharedData.MainAppVersion

            For Each myBlob As Azure.Storage.Blobs.Models.BlobItem In blobs
                NewMainAppVersion = ExtractFileVersionFromStringAzure(myBlob.Name)
                If Not IsNothing(NewMainAppVersion) Then
                    ' Each accepted blob becomes the new bar, so in prompt mode the highest
                    ' version wins whatever the listing order.
                    If NewMainAppVersion.CompareTo(currVersion) > 0 Then
                        If oPromptForDownload = True Then
                            NewMainAppVersionAvailable = True
                            currVersion = NewMainAppVersion
                            NewMainAppVersionStr = currVersion.ToString
                            NewestMainAppBlobNameWithExtension = myBlob.Name
                        Else
                            ' Silent mode ignores build and revision bumps. With 5.2.1 installed,
                            ' a blob at 5.2.3 is flagged only when prompting, while 5.3.0 passes
                            ' here because its minor part is higher. CompareTo above already rules
                            ' out a lower major part.
                            If NewMainAppVersion.Major > currVersion.Major OrElse NewMainAppVersion.Minor > currVersion.Minor Then
                                NewMainAppVersionAvailable = True
                                currVersion = NewMainAppVersion
                                NewMainAppVersionStr = currVersion.ToString
                                NewestMainAppBlobNameWithExtension = myBlob.Name
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox("Error while checking for updates" & vbCrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Compares each matching blob with the same-named file in DestinationFolder and raises the
    ''' add-on or dashboard flag when the blob looks newer; it never clears a flag.
    ''' </summary>
    Public Sub VerifyAddOnsVersionFromAzure(oAddOnsUpdateUrl As String, DestinationFolder As String)
        Try
            Dim blobClient = New BlobContainerClient(New System.Uri(oAddOnsUpdateUrl), CType(Nothing, BlobClientOptions))
            ' Only names starting with "TORSATRAAddOn" count as add-ons; every other match sets the
            ' dashboards flag.
            Dim blobs = blobClient.GetBlobs().Where(Function(x) (x.Name.StartsWith("TORSATRAAddOn") Or x.Name.EndsWith("rdash") Or x.Name.EndsWith("dei") Or x.Name.EndsWith("bsv")))

            Dim AddOnDestinationFullPath As String
            Dim AddOnBlobLastModifiedDate As DateTime

            For Each myBlob As Azure.Storage.Blobs.Models.BlobItem In blobs
                AddOnDestinationFullPath = DestinationFolder & "\" & myBlob.Name
                ' DateTime drops the offset, so the blob time is compared as a plain clock value
                ' against the local creation time.
                AddOnBlobLastModifiedDate = myBlob.Properties.LastModified.Value.DateTime
                If File.Exists(AddOnDestinationFullPath) Then
                    If oPromptForDownload = True Then ' Check for creation date or last modified (when TORSATRA365 was used to update it )
                        If File.GetCreationTime(AddOnDestinationFullPath) < AddOnBlobLastModifiedDate Then
                            'There is a new update for this add-on
                            If myBlob.Name.StartsWith("TORSATRAAddOn") Then
                                NewAddOnsAvailable = True
                            Else
                                NewDashboardsAvailable = True
                            End If
                        End If
                    Else
                        'Silent check for auto-download : The last modified date of Add-Ons blobs in Azure will always be > the last modified date after TORSATRA365 update.
                        'The installation of a trial while beign logged as SysAdm can cause the issue and returns an incorrect true.Forcing a +14 days on the file Creation time
                        If File.GetCreationTime(AddOnDestinationFullPath).AddDays(14) < AddOnBlobLastModifiedDate Then
                            ' The outer test allows 14 days of slack. A file created 10 days
                            ' before the blob changed is flagged in prompt mode but not here,
                            ' while one created 20 days before is flagged in both modes.
                            If File.GetCreationTime(AddOnDestinationFullPath) < AddOnBlobLastModifiedDate Then
                                'There is a new update for this add-on
                                If myBlob.Name.StartsWith("TORSATRAAddOn") Then
                                    NewAddOnsAvailable = True
                                Else
                                    NewDashboardsAvailable = True
                                End If
                            End If
                        End If
                    End If
                Else
                    'Add-On not found. Download the last version available
                    If File.GetCreationTime(AddOnDestinationFullPath) < AddOnBlobLastModifiedDate Then
                        ' For a missing file, GetCreationTime returns the earliest file time
                        ' instead of throwing, so the test above holds for any normal blob time
                        ' and the missing item is flagged.
                        If myBlob.Name.StartsWith("TORSATRAAddOn") Then
                            NewAddOnsAvailable = True
                        Else
                            NewDashboardsAvailable = True
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox("Error while checking Add-ons updates. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the version encoded in a blob name, or Nothing when no ".zip" follows the prefix or
    ''' the text in between is not a valid version.
    ''' </summary>
    Private Function ExtractFileVersionFromStringAzure(oFileName As String) As Version

        Try
            Dim AppVersionString As String
            Dim FileVersion As Version = Nothing
            If oFileName.Length > 0 Then

                ' Blobs reach here only after the Contains filter on the prefix, so IndexOf finds
                ' it. For "TORSATRA-Imprint_5_2_1.zip" the start lands after "TORSATRA-Imprint_",
                ' the end at ".zip", giving "5_2_1", which becomes "5.2.1".
                Dim intStartIndex As Integer = oFileName.IndexOf(AzureFileNamePrefix) + AzureFileNamePrefix.Length
                Dim intEndIndex As Integer = oFileName.IndexOf(FileExtension, intStartIndex)

                ' A name with no ".zip" after the prefix yields Nothing, so the caller skips that
                ' blob.
                If intEndIndex = -1 Then Return Nothing

                AppVersionString = oFileName.Substring(intStartIndex, intEndIndex - intStartIndex)
                AppVersionString = AppVersionString.Replace("_", ".")

                ' Version needs two to four numeric parts, so "TORSATRA-Imprint_5.zip" gives "5",
                ' which throws and is turned into Nothing by the Catch.
                FileVersion = New Version(AppVersionString)
            End If
            Return FileVersion
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


#End Region



End Class
