Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports Azure.Storage.Blobs
Imports BMScommon

''' <summary>
''' Downloads what the update checks found: the main application's build (BlobToDownloadName,
''' unpacked in the backups folder to be installed), and the add-ons, standard modules and dashboard
''' templates whose blobs are newer than their local copies. AppVersionControl hands over its
''' oUpdateManager; AppVersionCtrol sets the containers, folders and flags one by one. The caller
''' starts BGW_Download before showing the form, which closes when the download ends.
''' </summary>
Public Class FDownloadUpdateAzure
	Inherits Form

	Public Property oUpdateManager As UpdateManager
	Public Property BlobToDownloadName As String = ""
	Public Property oCALLING_FORM As Form
	Public Property oParentAppMainFolder As String
	Public Property oParentAppBackupsFolder As String
	Public Property oTrialAddOnsFolder As String
	Public Property oCustomAddOnsFolder As String
	Public Property oRevealDashboardsTemplatesFolder As String
	Public Property oAzureContainerMainAppUpdateUrl As String
	Public Property oAzureContainerTrialAddOnsUpdateUrl As String
	Public Property oAzureContainerRevealStdDashboardsUpdateUrl As String
	Public Property oAzureContainerCustomAddOnsUpdateUrl As String
	Public Property NewMainAppVersionAvailable As Boolean
	Public Property NewAddOnsAvailable As Boolean
	Public Property NewDashboardsAvailable As Boolean

	Public WithEvents BGW_Download As New BackgroundWorker With {.WorkerReportsProgress = True}
	Private ReadOnly LblProgress As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
	Private ReadOnly ProgressBar1 As New ProgressBar With {.Dock = DockStyle.Bottom, .Style = ProgressBarStyle.Marquee}
	Private MainAppFolderToInstall As String = ""

	Public Sub New()
		Text = "Downloading updates"
		ClientSize = New Size(420, 90)
		StartPosition = FormStartPosition.CenterScreen
		ControlBox = False
		Controls.AddRange(New Control() {LblProgress, ProgressBar1})
	End Sub

	Private Sub BGW_Download_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW_Download.DoWork
		If Not IsNothing(oUpdateManager) Then
			With oUpdateManager
				oAzureContainerMainAppUpdateUrl = If(.IsCustomApp, .oAzureContainerCustomAddOnsUpdateUrl, .oAzureContainerMainAppUpdateUrl)
				oAzureContainerTrialAddOnsUpdateUrl = .oAzureContainerTrialAddOnsUpdateUrl
				oAzureContainerRevealStdDashboardsUpdateUrl = .oAzureContainerRevealStdDashboardsUpdateUrl
				oAzureContainerCustomAddOnsUpdateUrl = .oAzureContainerCustomAddOnsUpdateUrl
			End With
			oParentAppBackupsFolder = TorsatraSharedData.BackupsFolder
			oTrialAddOnsFolder = TorsatraSharedData.AddOnsTrialsFolder
			oCustomAddOnsFolder = TorsatraSharedData.AddOnsFolder
			oRevealDashboardsTemplatesFolder = TorsatraSharedData.RevealDashboardsTorsatraTemplatesFolder
			DownloadNewerBlobs(oUpdateManager.oAzureContainerStandardModulesUpdateUrl, TorsatraSharedData.StandardModulesFolder, "TORSATRAStdMod")
		End If

		If Not String.IsNullOrEmpty(BlobToDownloadName) Then
			BGW_Download.ReportProgress(0, "Downloading " & BlobToDownloadName)
			Dim sZipFile As String = Path.Combine(oParentAppBackupsFolder, BlobToDownloadName)
			Call New BlobContainerClient(New Uri(oAzureContainerMainAppUpdateUrl)).GetBlobClient(BlobToDownloadName).DownloadTo(sZipFile)
			MainAppFolderToInstall = Path.Combine(oParentAppBackupsFolder, Path.GetFileNameWithoutExtension(sZipFile))
			If Directory.Exists(MainAppFolderToInstall) Then Directory.Delete(MainAppFolderToInstall, True)
			ZipFile.ExtractToDirectory(sZipFile, MainAppFolderToInstall)
		End If

		DownloadNewerBlobs(oAzureContainerTrialAddOnsUpdateUrl, oTrialAddOnsFolder, "TORSATRAAddOn")
		If Not String.IsNullOrWhiteSpace(oAzureContainerCustomAddOnsUpdateUrl) Then DownloadNewerBlobs(oAzureContainerCustomAddOnsUpdateUrl, oCustomAddOnsFolder, "TORSATRAAddOn")
		For Each sDashboardExtension As String In {"rdash", "dei", "bsv"}
			DownloadNewerBlobs(oAzureContainerRevealStdDashboardsUpdateUrl, oRevealDashboardsTemplatesFolder, sDashboardExtension)
		Next
	End Sub

	''' <summary>
	''' Downloads each blob whose name contains the filter (any case) and that is newer than the
	''' local file of the same name, as the update checks compare them.
	''' </summary>
	Private Sub DownloadNewerBlobs(sContainerUrl As String, sDestinationFolder As String, sFileNameFilter As String)
		Dim oContainer As New BlobContainerClient(New Uri(sContainerUrl))
		For Each oBlobItem In oContainer.GetBlobs().Where(Function(x) x.Name.ToUpper.Contains(sFileNameFilter.ToUpper))
			Dim sFile As String = Path.Combine(sDestinationFolder, oBlobItem.Name)
			If File.Exists(sFile) AndAlso File.GetCreationTime(sFile) >= oBlobItem.Properties.LastModified?.DateTime Then Continue For
			BGW_Download.ReportProgress(0, "Downloading " & oBlobItem.Name)
			Directory.CreateDirectory(Path.GetDirectoryName(sFile))
			' Deleted first, so that the new copy gets a new creation time.
			File.Delete(sFile)
			oContainer.GetBlobClient(oBlobItem.Name).DownloadTo(sFile)
		Next
	End Sub

	Private Sub BGW_Download_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGW_Download.ProgressChanged
		LblProgress.Text = CStr(e.UserState)
	End Sub

	Private Sub BGW_Download_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW_Download.RunWorkerCompleted
		If Not IsNothing(e.Error) Then
			MsgBox("Error while downloading updates " & vbCrLf & e.Error.Message, MsgBoxStyle.Critical, "TORSATRA365")
		ElseIf MainAppFolderToInstall <> "" Then
			MsgBox("The updates were downloaded." & vbCrLf & "Close the application and install the new version from:" & vbCrLf & MainAppFolderToInstall, MsgBoxStyle.Information, "TORSATRA365")
		Else
			MsgBox("The updates were downloaded. They are used from the next start of the application.", MsgBoxStyle.Information, "TORSATRA365")
		End If
		Close()
	End Sub
End Class
