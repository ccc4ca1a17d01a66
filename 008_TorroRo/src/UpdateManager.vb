Imports Azure.Storage.Blobs
Imports BMScommon
Imports System.IO.Compression


Public Class UpdateManager


    ''' <summary>
    ''' Unlike the other container addresses, which are ReadOnly fields, this one is a settable
    ''' property and stays empty until assigned, so it can vary per instance.
    ''' </summary>
    Public Property oAzureContainerCustomAddOnsUpdateUrl As String = String.Empty

    Public Property oPromptForDownload As Boolean = False

    ''' <summary>
    ''' Nothing until a caller assigns it, so any use must allow for Nothing.
    ''' </summary>
    Public Property oCALLING_FORM As System.Windows.Forms.Form = Nothing


    ' Pointer to connection to Azure storage account BLOB created containers
    ' Note:
    '   Each different application is a different Azure Container
    '   AND
    '   'Trial' Add-ons are in their own Azure Container
    '     eg. BMSapp_Container1 might be a VisualTORSATRA application
    '   AND
    '   1.) Accounting BMSapp_Container1
    '   2.) ImageBase Trial BMSapp_Container1_Trial

    Public ReadOnly oAzureContainerMainAppUpdateUrl As String = "https://appsupdatesstorage.example/allapps"
    Public ReadOnly oAzureContainerTrialAddOnsUpdateUrl As String = "https://appsupdatesstorage.example/trialaddons"

    ' Standard Modules Container - includes Getting Started and Training Videos
    ' All Apps Present This Same Container
    Public ReadOnly oAzureContainerStandardModulesUpdateUrl As String = "https://appsupdatesstorage.example/standard-modules"

    ' X Customer All Standard Dashboards
    '   may include many "reports" (ie dashboards) .zip
    Public ReadOnly oAzureContainerRevealStdDashboardsUpdateUrl As String = "https://appsupdatesstorage.example/revealstandarddashboards"


    Public ReadOnly FileExtension As String = ".zip"


    ' *************************************************************************************
    ' DO NOT SET AzureFileNamePrefix Here - It Is Set at run time
    ' *************************************************************************************
    Public Property AzureFileNamePrefix As String = String.Empty


    ''' <summary>
    ''' All availability flags start False, so a new instance reports no updates until a check sets
    ''' them.
    ''' </summary>
    Public Property NewMainAppVersionAvailable As Boolean = False
    Public Property NewAddOnsAvailable As Boolean = False
    Public Property NewTrialAddOnsAvailable As Boolean = False

    Public Property NewStdModuleAvailable As Boolean = False
    Public Property NewDashboardsAvailable As Boolean = False

    Public Property IsCustomApp As Boolean = False
    Public Property NewMainAppVersionStr As String = String.Empty

    ''' <summary>
    ''' Empty until set, like the version text above.
    ''' </summary>
    Public Property NewestMainAppBlobNameWithExtension As String = String.Empty

End Class
