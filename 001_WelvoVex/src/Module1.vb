Imports System.Reflection
Imports System.IO
Imports System.Deployment.Application
Imports System.Data.SqlClient
Imports WelvoVex.ValidateLicenseSvc1
Imports System.Xml
Imports System.Text
Imports System.ComponentModel
Imports Syncfusion.Licensing

''' <summary>
''' Starts the desktop application and holds the process-wide state its forms read: file paths,
''' connection data, module activation flags, tree colors and the loaded settings. Main runs the
''' startup in a fixed order. It sets up folders and the encrypted settings, reads the XML config
''' (rebuilding it when its version is older), decrypts the SYSADM password into a connection string
''' and shows the login form. It then validates subscription and trial ids against a web service and
''' turns each decrypted key's flag string into MODULE_n_ACTIVE values before opening the main form.
''' The logic extender routines run user-defined SQL once per grid row or tree node and merge the
''' first result into that row or node. The remaining helpers read the database version, site list,
''' users, report files and permission files, and many of them show a message box on failure instead
''' of throwing.
''' </summary>
Module Module1
    ''' <summary>
    ''' Main first creates a default collection and then, when config3.xml exists, replaces it with
    ''' the decrypted copy, so any reference taken before that swap points at the discarded default
    ''' object.
    ''' </summary>
    Public Property AppSettings As BravoBex.Settings_Bdi.AppSettingsCollections

    Public Property oChiv As BMScommon.Chiv
    Private Property oMainAppInfo As BMScommon.MainAppInfo

    ''' <summary>
    ''' LOAD_SETTINGS compares the SETTINGS_FILE_VERSION row of config.xml with this value and
    ''' rebuilds the file when the stored number is lower; RECREATE_CONFIG_FILE_2 writes this value
    ''' back into that row.
    ''' </summary>
    Private ReadOnly oCURRENT_SETTINGS_FILE_VERSION As Integer = 20170620

    ''' <summary>
    ''' Main compares this with the per-user My.Settings value; when this one is higher, every
    ''' user's saved grid layout files are deleted once and the new value is stored, so raising it
    ''' sends all grids back to their default layout on the next start.
    ''' </summary>
    Private Property oCURRENT_GRID_LAYOUT_VERSION As Integer = 20230925

    Public Property oCONFIG_FILE_WITH_PATH As String
    Public Property oREPORT_PERMISSIONS_FILE_WITH_PATH As String
    Public Property oMODULES_PERMISSIONS_FILE_WITH_PATH As String
    Public Property oAUDITS_FILE_WITH_PATH As String
    Public Property oTRACE_TREE_POST_PROC_QUERY_DEF_FILE_WITH_PATH As String

    Public Property oDGV_LT_FIELD_DEF_FILE_WITHPATH As String

    ''' <summary>
    ''' Set to True only by LOAD_SETTINGS; while it is False, HAS_PERMISSION_TO_ACCESS_MODULE and
    ''' GetListOfReportsThatCurrentUserCanRun allow everything to everyone.
    ''' </summary>
    Public Property oENABLE_PERMMSION_CTROL As Boolean = False
    Public Property oSPECIAL_PROCESSES_CODES As String = ""


    ''' <summary>
    ''' Grows by the COMMENTS text of each license row that Activation_Step_02 receives, is copied
    ''' to TorsatraSharedData for add-ons, and is searched for the text HideDisabledMenuItems.
    ''' </summary>
    Public Property oStringToBeUsedForAddOnValidation As String = ""


    ''' <summary>
    ''' Manifest resource name that APPLY_THEME loads for theme index 0; the other two themes are
    ''' named inline there.
    ''' </summary>
    Public Property oThemeStreamResourceName As String = "WelvoVex.TORSATRA_BDI_IG_Light_20160412.isl"

    Public Property oPART_IDENTIFICATION_LABEL_REPORT_PATH_AND_NAME As String = ""

    Public Property oLOCATION_IDENTIFICATION_LABEL_REPORT_PATH_AND_NAME As String = ""

    Public Property oEFFICIENCY_BY_DEPARTMENT_REPORT_PATH_AND_NAME As String = ""
    Public Property oEFFICIENCY_BY_DPT_BY_EMPL_REPORT_PATH_AND_NAME As String = ""
    Public Property oINDIRECT_ANALYSIS_REPORT_PATH_AND_NAME As String = ""
    Public Property oINDIRECT_ANALYSIS_BY_EMPL_REPORT_PATH_AND_NAME As String = ""
    Public Property oEMPLOYEE_SUMMARY_REPORT_PATH_AND_NAME As String = ""

    Public Property oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH As String = ""

    ''' <summary>
    ''' Activation_Step_04 ignores any decrypted key that does not begin with this text and strips
    ''' it before reading the module flags.
    ''' </summary>
    Public Property APP_NAME As String = "BDI"
    ''' <summary>
    ''' ENCRY adds this to each character code and DESENCRY subtracts it, so changing it makes every
    ''' stored SYSADM password decode to different text.
    ''' </summary>
    Public Property ENCRY_CODE As Integer = 15
    Public Property PIR As String = ""
    Public Property oTORSATRA_ACTIVATION_KEY As String

    'RENTAL
    Public oRENTAL_CONTRACT_ID As String = ""
    ''' <summary>
    ''' Filled by Activation_Step_02 for a subscription ("S") that the service reports as not
    ''' expired, or by Activation_Step_05 from the stored last-validated key.
    ''' </summary>
    Public oRENTAL_ACTIVATION_KEY As String = ""
    Public oRENTAL_EXPIRE_DATE As Date = CDate("1/1/1900")
    ''' <summary>
    ''' Passed as the decryption key argument for both the rental and the trial activation keys in
    ''' Activation_Step_01.
    ''' </summary>
    Public oRENTAL_PIR As String = "AppRental"

    'TRIAL
    Public oTRIAL_CONTRACT_ID As String = ""
    ''' <summary>
    ''' Trial key and expiry, filled by Activation_Step_02 when it is called with any value other
    ''' than "S".
    ''' </summary>
    Public oTRIAL_ACTIVATION_KEY As String = ""
    Public oTRIAL_EXPIRE_DATE As Date = CDate("1/1/1900")
    'DATABASE
    Public oSERVER_NAME As String = Nothing
    ''' <summary>
    ''' LOAD_SETTINGS fills this by splitting DATABASE_NAMES on commas; element 0 becomes
    ''' oMAIN_DATABASE_NAME, and Main shares the whole array with TorsatraSharedData after login.
    ''' </summary>
    Public oDATABASE_NAMES_ARRAY As String() = Nothing
    Public oMAIN_DATABASE_NAME As String = Nothing
    ''' <summary>
    ''' Current user id. DetermineStartWithSSO sets it from an SSO mapping, and the permission
    ''' helpers compare it with SYSADM; GetListOfReportsThatCurrentUserCanRun calls ToUpper on it,
    ''' so while it is Nothing that method ends in its catch and returns Nothing.
    ''' </summary>
    Public USUARIO As String = Nothing
    Public oPSW As String = Nothing
    ''' <summary>
    ''' Holds the SYSADM_ENCRIPTED_PSW value read from config.xml; Main turns it into oSYSADM_PSW
    ''' with DESENCRY and builds oCONEXSTRING_SYSADM from the result.
    ''' </summary>
    Public oSYSADM_ENCRIPTED_PSW As String = Nothing
    Public Property oSYSADM_PSW As String
    ''' <summary>
    ''' Built by Main only when config.xml exists; GetActiveUsers and the visual info refresh after
    ''' login both depend on it.
    ''' </summary>
    Public Property oCONEXSTRING_SYSADM As String
    Public oCSTRING_SYSADM_TRACE_FIX As String = ""
    Public oFOLD_TO_MATERIAL_COST As Boolean = False
    Public oFIFO_BY_LOCATION As Boolean = False


    Public LocalUserAppDataPath As String
    Public FORM_BACK_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))

    ''' <summary>
    ''' The module flags only ever go from False to True, set by Activation_Step_04 from a decrypted
    ''' key; Main checks flags 0 to 15 to decide whether the application counts as activated.
    ''' </summary>
    Public MODULE_0_ACTIVE As Boolean = False
    Public MODULE_1_ACTIVE As Boolean = False
    Public MODULE_2_ACTIVE As Boolean = False
    Public MODULE_3_ACTIVE As Boolean = False
    Public MODULE_4_ACTIVE As Boolean = False
    Public MODULE_5_ACTIVE As Boolean = False
    Public MODULE_6_ACTIVE As Boolean = False
    Public MODULE_7_ACTIVE As Boolean = False
    Public MODULE_8_ACTIVE As Boolean = False
    Public MODULE_9_ACTIVE As Boolean = False
    Public MODULE_10_ACTIVE As Boolean = False
    Public MODULE_11_ACTIVE As Boolean = False
    Public MODULE_12_ACTIVE As Boolean = False
    Public MODULE_13_ACTIVE As Boolean = False
    Public MODULE_14_ACTIVE As Boolean = False
    Public MODULE_15_ACTIVE As Boolean = False
    Public MODULE_16_ACTIVE As Boolean = False
    Public MODULE_17_ACTIVE As Boolean = False
    Public MODULE_18_ACTIVE As Boolean = False
    Public MODULE_19_ACTIVE As Boolean = False
    Public MODULE_20_ACTIVE As Boolean = False

    Public oRESET_GRID_LAYOUTS_FInventoryBackdated As Boolean = False
    Public oRESET_GRID_LAYOUTS_FtransDetails As Boolean = False
    '--- 20170203 SR-122
    Public oRESET_GRID_FGLtransDetails As Boolean = False
    Public oRESET_GRID_FWIP_GLtransDetails As Boolean = False
    Public oRESET_GRID_LAYOUTS_FWIP As Boolean = False
    Public oRESET_GRID_FWIP_Details As Boolean = False

    'Color Style for treeview
    Public App_RootNode As Infragistics.Win.Appearance
    ''' <summary>
    ''' These Appearance objects and App_RootNode are created and colored once in Main and shared,
    ''' so changing one of them changes every tree node that uses it.
    ''' </summary>
    Public App_CustomerOrderHeader As Infragistics.Win.Appearance
    Public App_CustomerOrderLine As Infragistics.Win.Appearance
    Public App_WorkOrderHeaderCard As Infragistics.Win.Appearance
    Public App_WorkOrderMainLeg As Infragistics.Win.Appearance
    Public App_WorkOrderLeg As Infragistics.Win.Appearance
    Public App_Requirement As Infragistics.Win.Appearance
    Public App_ShipToCustomerOrder As Infragistics.Win.Appearance
    Public App_ShipReturnFromCustomerOrder As Infragistics.Win.Appearance
    Public App_IssueToWorkOrder As Infragistics.Win.Appearance
    Public App_IssueReturn As Infragistics.Win.Appearance
    Public App_ReceiveFromWorkOrder As Infragistics.Win.Appearance
    Public App_ReceiveReturnWorkOrder As Infragistics.Win.Appearance
    Public App_ReceiveFromPO As Infragistics.Win.Appearance
    Public App_ReceiveFromUndefinedSource As Infragistics.Win.Appearance
    Public App_AdjustIn As Infragistics.Win.Appearance
    Public App_AdjustOut As Infragistics.Win.Appearance
    Public App_WOAlreadyExploded As Infragistics.Win.Appearance
    Public oTOTAL_TREE_NODES As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so that the InitializePrintPreview handler below follows whichever grid
    ''' is currently assigned to this field.
    ''' </summary>
    Friend WithEvents PUBLIC_GENERIC_DGV As Infragistics.Win.UltraWinGrid.UltraGrid
    ''' <summary>
    ''' Created in Main, which only sets its DatabasePlatfrormType; it is a separate instance from
    ''' the VisualInfoAllApps built after login and passed to oChiv.
    ''' </summary>
    Private oBDI_VisualInfoAllApps As BMScommon.VisualInfoAllApps
    Public Property LogToFileForDebuggingOnly As Boolean = False
    Public Property IsWebview2AvaibleForThisApp As Boolean = False
    Public Property HideDisabledMenuItems As Boolean = False

    Public Property oBARCODE_TYPE As String = ""
    ''' <summary>
    ''' Read by Main right after the login dialog closes; when True, Main returns without activating
    ''' modules or opening the main form.
    ''' </summary>
    Public Property oFloginCancelled As Boolean = False

    ''' <summary>
    ''' Codigo principal
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread>
    Sub Main()
        ' Any exception during startup ends in the catch at the bottom, which shows messages and
        ' returns, so the main form never opens after a startup failure.
        Try

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            BMScommon.TorsatraSharedData.CheckForUpdatesFromLocalNetworkWhenInstalled2024()

            SyncfusionLicenseProvider.RegisterLicense("YOUR-SYNCFUSION-LICENSE-KEY")

            ' The mode has to be set before any form or control is created; with CatchException,
            ' exceptions on the UI thread raise Application.ThreadException, handled by
            ' MyThreadException, instead of ending the process.
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)

            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf MyThreadException

            BMScommon.TorsatraSharedData.InitializeFoldersAndConfigDb("BDI", IO.Path.GetFullPath("D:\Ficticious V drive\DotNetApps\TORSATRA-BDI"))

            Dim oDllToDllHelper As New TorroRo.AddOnsManager
            ' Registered before any add-on type is touched: the runtime raises AssemblyResolve
            ' whenever it cannot locate a referenced assembly, and the add-on manager's handler
            ' gets the chance to supply it.
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf oDllToDllHelper.ResolveMissingAssembly
            AddHandler AppDomain.CurrentDomain.AssemblyLoad, AddressOf BMScommon.TorsatraSharedData.OnAssemblyLoad

            Dim TorsatraVersion As String
            If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then

                TorsatraVersion = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString
                Dim i As New TorroRo.AddOns.FInfragisticsAllCommonControls

            End If
            oBDI_VisualInfoAllApps = New BMScommon.VisualInfoAllApps

            ' The default object is built first so that ConfigEncryptedFilePath can be computed;
            ' when that encrypted file exists, the deserialized copy replaces the default object
            ' entirely.
            AppSettings = New BravoBex.Settings_Bdi.AppSettingsCollections(BMScommon.TorsatraSharedData.MainAppFolder)
            AppSettings.MainAppSettings.ConfigEncryptedFilePath = BMScommon.TorsatraSharedData.ConfigFilesFolder & "\config3.xml"
            If My.Computer.FileSystem.FileExists(AppSettings.MainAppSettings.ConfigEncryptedFilePath) Then
                AppSettings = BMScommon.SharedXmlSerializerUtility.LoadFromEncryptedXml(Of BravoBex.Settings_Bdi.AppSettingsCollections)(AppSettings.MainAppSettings.ConfigEncryptedFilePath)
            End If
            ' The folder and both file paths are set again after loading, because the deserialized
            ' copy carries whatever paths were saved and those would otherwise override the
            ' current install folders.
            AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder = BMScommon.TorsatraSharedData.MainAppFolder

            AppSettings.MainAppSettings.ConfigEncryptedFilePath = BMScommon.TorsatraSharedData.ConfigFilesFolder & "\config3.xml"
            AppSettings.MainAppSettingsNotInGrid.ConfigNotEncryptedFilePath = BMScommon.TorsatraSharedData.ConfigFilesFolder & "\config3 NOT ENCRYPTED.xml"

            ' The legacy XML config and the permission, audit and trace files each get their path
            ' here; LOAD_SETTINGS, RECREATE_CONFIG_FILE_2 and the permission helpers read these
            ' globals and never compute the paths themselves.
            oCONFIG_FILE_WITH_PATH = BMScommon.TorsatraSharedData.ConfigFilesFolder & "\config.xml"
            oAUDITS_FILE_WITH_PATH = BMScommon.TorsatraSharedData.ObfuscatedFolder & "\F7A3-E011.xct"

            oTRACE_TREE_POST_PROC_QUERY_DEF_FILE_WITH_PATH = BMScommon.TorsatraSharedData.ObfuscatedFolder & "\TraceTreePostProc.xml"

            oREPORT_PERMISSIONS_FILE_WITH_PATH = BMScommon.TorsatraSharedData.ObfuscatedFolder & "\RepPermission.frc"
            oMODULES_PERMISSIONS_FILE_WITH_PATH = BMScommon.TorsatraSharedData.ObfuscatedFolder & "\ModPermission.frc"

            oDGV_LT_FIELD_DEF_FILE_WITHPATH = BMScommon.TorsatraSharedData.ConfigFilesFolder & "\LT Grid Field Def.xml"

            ' These paths must be set before VERIFY_AND_CORRECT_FOLDERS_AND_TEMPLATES_IF_MISSING
            ' runs further down, since it writes the embedded report files to exactly these
            ' locations.
            oPART_IDENTIFICATION_LABEL_REPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\Part_Identification_Label.rdl"

            oLOCATION_IDENTIFICATION_LABEL_REPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\Location_Identification_Label.rdl"

            oEFFICIENCY_BY_DEPARTMENT_REPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\EfficiencyByDpt.rdl"
            oEFFICIENCY_BY_DPT_BY_EMPL_REPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\EfficiencyByDptByEmpl.rdl"
            oINDIRECT_ANALYSIS_REPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\IndirectAnalysis.rdl"
            oINDIRECT_ANALYSIS_BY_EMPL_REPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\IndirectAnalysisByEmpl.rdl"
            oEMPLOYEE_SUMMARY_REPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\EmployeeSummary.rdl"

            oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH = BMScommon.TorsatraSharedData.MainAppFolder & "\Report Files"

            'Color Style for treeview
            App_RootNode = New Infragistics.Win.Appearance
            App_CustomerOrderHeader = New Infragistics.Win.Appearance
            App_CustomerOrderLine = New Infragistics.Win.Appearance
            App_WorkOrderHeaderCard = New Infragistics.Win.Appearance
            App_WorkOrderMainLeg = New Infragistics.Win.Appearance
            App_WorkOrderLeg = New Infragistics.Win.Appearance
            App_Requirement = New Infragistics.Win.Appearance
            App_ShipToCustomerOrder = New Infragistics.Win.Appearance
            App_ShipReturnFromCustomerOrder = New Infragistics.Win.Appearance
            App_IssueToWorkOrder = New Infragistics.Win.Appearance
            App_IssueReturn = New Infragistics.Win.Appearance
            App_ReceiveFromWorkOrder = New Infragistics.Win.Appearance
            App_ReceiveReturnWorkOrder = New Infragistics.Win.Appearance
            App_ReceiveFromPO = New Infragistics.Win.Appearance
            App_ReceiveFromUndefinedSource = New Infragistics.Win.Appearance
            App_AdjustIn = New Infragistics.Win.Appearance
            App_AdjustOut = New Infragistics.Win.Appearance
            App_WOAlreadyExploded = New Infragistics.Win.Appearance

            ' Only the foreground color differs between the appearances, and several node kinds
            ' (returns, undefined receipts, adjustments, already exploded work orders) all use
            ' red.
            App_RootNode.ForeColor = Color.DarkMagenta
            App_CustomerOrderHeader.ForeColor = Color.DarkGreen
            App_CustomerOrderLine.ForeColor = Color.CadetBlue
            App_WorkOrderHeaderCard.ForeColor = Color.BlueViolet
            App_WorkOrderMainLeg.ForeColor = Color.RoyalBlue
            App_WorkOrderLeg.ForeColor = Color.Maroon
            App_Requirement.ForeColor = Color.Black
            App_ShipToCustomerOrder.ForeColor = Color.Chocolate
            App_ShipReturnFromCustomerOrder.ForeColor = Color.Red
            App_IssueToWorkOrder.ForeColor = Color.Green
            App_IssueReturn.ForeColor = Color.Red
            App_ReceiveFromWorkOrder.ForeColor = Color.DarkBlue
            App_ReceiveReturnWorkOrder.ForeColor = Color.Red
            App_ReceiveFromPO.ForeColor = Color.MediumVioletRed
            App_ReceiveFromUndefinedSource.ForeColor = Color.Red
            App_AdjustIn.ForeColor = Color.Red
            App_AdjustOut.ForeColor = Color.Red
            App_WOAlreadyExploded.ForeColor = Color.Red

            LocalUserAppDataPath = System.Windows.Forms.Application.UserAppDataPath

            'STEP 02 - 20230607
            VERIFY_AND_CORRECT_FOLDERS_AND_TEMPLATES_IF_MISSING()

            ' The theme index comes from per-user settings; an index outside 0 to 2 makes
            ' APPLY_THEME fail inside its own try, and the failure is swallowed there.
            APPLY_THEME(My.Settings.ThemeIndex)

            If My.Settings.oLocalCurrentGridLayoutVersion < oCURRENT_GRID_LAYOUT_VERSION Then
                Call TorroRo.InfraWinHelper.DeleteAllGridLayoutFilesForAllUsers()
                My.Settings.oLocalCurrentGridLayoutVersion = oCURRENT_GRID_LAYOUT_VERSION
                ' Saved straight away, so the layout deletion happens only once per user even if a
                ' later startup step fails.
                My.Settings.Save()
            End If

            ' Without config.xml there is no server or password, so the else branch offers the
            ' settings form and then calls EXIT_APPLICATION, which ends the process; nothing after
            ' this If runs in that case.
            If My.Computer.FileSystem.FileExists(oCONFIG_FILE_WITH_PATH) Then
                ' LOAD_SETTINGS may rebuild config.xml first, and it fills the server, database,
                ' key, license id and password globals used on the following lines.
                LOAD_SETTINGS()
                ' The license ids read from config.xml are copied into AppSettings, which is where
                ' Activation_Step_01 later looks for them.
                AppSettings.MainAppSettingsNotInGrid.SubscriptionId = oRENTAL_CONTRACT_ID
                AppSettings.MainAppSettingsNotInGrid.TrialKey = oTRIAL_CONTRACT_ID
                ' DESENCRY undoes the character shift; when config.xml has no password row the
                ' global is still Nothing, the call throws, and startup ends through the catch
                ' with the database connection message.
                oSYSADM_PSW = DESENCRY(oSYSADM_ENCRIPTED_PSW)
                ' The catalog is the first DATABASE_NAMES entry and the user is SYSADM; Connect
                ' Timeout is 20 seconds.
                oCONEXSTRING_SYSADM = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & oMAIN_DATABASE_NAME & ";Persist Security Info=True;User ID=SYSADM;Password=" & oSYSADM_PSW & ";Connect Timeout=20"
                AppSettings.MainAppSettingsNotInGrid.SysadmPassword = oSYSADM_PSW

                ' The result is kept in a local, but the call matters for its side effects: on a
                ' matching mapping it sets USUARIO and the SSO fields of AppSettings that the
                ' check after login reads.
                Dim StartWithSSO As Boolean = DetermineStartWithSSO()

                ' The login dialog is modal, and Main learns about a cancel through the shared
                ' oFloginCancelled flag.
                Dim oFormLogin As New Flogin1
                oFormLogin.ShowDialog()
                If oFloginCancelled Then
                    'User didn't login
                    Exit Sub
                End If

                ' A fresh VisualInfoAllApps is refreshed with the SYSADM connection string and
                ' handed to oChiv through MainAppInfo; oChiv has to exist before the license
                ' steps, Activation_Step_05 and GetScreenResolution, which call TE on it without a
                ' null check.
                Dim oVisualInfoAllApps As New BMScommon.VisualInfoAllApps
                oVisualInfoAllApps.ConnectionStringSysadmSql = oCONEXSTRING_SYSADM
                oVisualInfoAllApps.RefreshVisualInfo()

                oMainAppInfo = New BMScommon.MainAppInfo
                oMainAppInfo.AppName = BMScommon.TorsatraSharedData.MainAppName
                oMainAppInfo.AppVersion = BMScommon.TorsatraSharedData.MainAppVersion.ToString
                oMainAppInfo.VisualInfoAllApps = oVisualInfoAllApps
                oChiv = New BMScommon.Chiv(oMainAppInfo)

                If AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO Then
                    oChiv.TE("Login with SSO")
                End If

                ' IsFirstRun is only queried for a network deployment, since CurrentDeployment is
                ' not available otherwise; the result is only passed to oChiv.TE.
                If ApplicationDeployment.IsNetworkDeployed Then
                    If ApplicationDeployment.CurrentDeployment.IsFirstRun Then
                        oChiv.TE("IsFirstRun")
                    End If
                End If

                ' Server, databases, password and user reach TorsatraSharedData only after a
                ' successful login.
                BMScommon.TorsatraSharedData.SqlDatabasesArray = oDATABASE_NAMES_ARRAY
                BMScommon.TorsatraSharedData.SqlServerName = oSERVER_NAME
                BMScommon.TorsatraSharedData.SysadmPassword = oSYSADM_PSW
                BMScommon.TorsatraSharedData.CurrentUser = USUARIO


            Else
                ' Choosing Yes opens the settings form so a new file can be written, then exits;
                ' the user has to start the application again to load it.
                If MessageBox.Show("The configuration file file was not found. Would you like to open the settings window and re-create it?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
                    Dim ofrm2 As New FSettings
                    ofrm2.ShowDialog()
                    EXIT_APPLICATION("The application will exit. Please open it again.")
                Else
                    EXIT_APPLICATION("The application will exit.")
                End If
            End If

            If My.Settings.ClientAppVersion <> BMScommon.TorsatraSharedData.MainAppVersion.ToString Then
                My.Settings.ClientAppVersion = BMScommon.TorsatraSharedData.MainAppVersion.ToString
                My.Settings.Save()
            End If


            ' Runs after loading settings and logging in, because it needs the license ids copied
            ' into AppSettings above and the oChiv instance created after login.
            Activation_Step_01_ENABLE_TRIAL_OR_RENTAL_MODULES()


            ' Only flags 0 to 15 count here. When none is on, choosing Yes opens the settings form
            ' and exits; choosing No falls through, and the main form still opens with every
            ' module off.
            If Not (MODULE_0_ACTIVE _
                       OrElse MODULE_1_ACTIVE _
                       OrElse MODULE_2_ACTIVE _
                       OrElse MODULE_3_ACTIVE _
                       OrElse MODULE_4_ACTIVE _
                       OrElse MODULE_5_ACTIVE _
                       OrElse MODULE_6_ACTIVE _
                       OrElse MODULE_7_ACTIVE _
                       OrElse MODULE_8_ACTIVE _
                       OrElse MODULE_9_ACTIVE _
                       OrElse MODULE_10_ACTIVE _
                       OrElse MODULE_11_ACTIVE _
                       OrElse MODULE_12_ACTIVE _
                       OrElse MODULE_13_ACTIVE _
                       OrElse MODULE_14_ACTIVE _
                       OrElse MODULE_15_ACTIVE _
                     ) Then
                If MessageBox.Show("This application has not been activated yet. " & vbCrLf & "Would you like to open the settings window?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
                    Dim ofrm2 As New FSettings
                    ofrm2.ShowDialog()
                    EXIT_APPLICATION("The application will exit.")
                    Exit Sub
                End If
            End If


            ' A throwaway login form supplies a Graphics object for reading the horizontal DPI;
            ' above 96 DPI (100 % scaling) the user sees the summary from GetScreenResolution.
            Dim Foo As New Flogin1
            Using g As Graphics = Foo.CreateGraphics()
                If g.DpiX > 96.0F Then
                    MsgBox(GetScreenResolution(), MsgBoxStyle.Information, "TORSATRA365")
                End If
            End Using
            oBDI_VisualInfoAllApps.DatabasePlatfrormType = BMScommon.Enums.DatabasePlatform.SQL2012

            ' The same oChiv instance is handed to the helper library and to the shared data
            ' class.
            TorroRo.InfraWinHelper.oChiv = oChiv
            BMScommon.TorsatraSharedData.iChiv = oChiv


            BMScommon.TorsatraSharedData.StringToBeUsedForAddOnValidation = oStringToBeUsedForAddOnValidation
            Application.DoEvents()

            ' ShowDialog blocks until the main form closes, so Main, and with it the process, ends
            ' when the user closes that form; the WindowState line runs only after it has closed.
            Dim oFP As New FPrincipal

            oFP.ShowDialog()

            oFP.WindowState = FormWindowState.Maximized

        Catch ex As Exception


            ' A null-reference message is reported as a database connection problem, since startup
            ' globals such as the password, server and database names stay Nothing when config
            ' values are missing.
            If ex.Message.ToString.Contains("Object reference not set to an instance of an object") Then
                MsgBox("Can't connect to the the database. Please verify the settings." & vbCrLf & "If you can't open the Settings window, delete the Config.xml file located within the app main folder and try again." & vbCrLf & vbCrLf & "Error details: " & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

            Else
                MsgBox("Error while starting the TORSATRA-BDI app." & vbCrLf & " Please check the settings or delete the config file located within the app main folder and try again." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

            End If

            ' A second box repeats the error with the inner exception's message appended when
            ' there is one, and TE receives the same text only if oChiv had already been created.
            Dim sError As String = "...." & vbCrLf & ex.Message
            If Not IsNothing(ex.InnerException) Then
                sError &= ": " & ex.InnerException.Message
            End If

            MsgBox(sError, MsgBoxStyle.Information, "TORSATRA365")
            If Not IsNothing(oChiv) Then oChiv.TE(sError)
        End Try

    End Sub

    Sub UnhandledExceptionHandler(sender As Object, e As System.UnhandledExceptionEventArgs)
    End Sub
    Private Sub MyThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Try
            ' Receives UI-thread exceptions routed here by SetUnhandledExceptionMode; the empty
            ' catch keeps a failure in this handler, such as oChiv still being Nothing, from
            ' raising yet another exception.
            oChiv.TE("Error while launching / closing app." & vbCrLf & e.Exception.ToString)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Picks an embedded .isl style library by index and loads it into the Infragistics style
    ''' manager. Index 0 uses oThemeStreamResourceName and 1 and 2 use fixed resource names; any
    ''' other value, or a name that is not embedded, leaves the stream Nothing, and the exception
    ''' that follows is swallowed by the empty catch.
    ''' </summary>
    Public Sub APPLY_THEME(ByVal oTHEME_INDEX As String)
        Try
            Dim ThemeStream As System.IO.Stream = Nothing
            Select Case oTHEME_INDEX
                Case 0
                    ThemeStream = [Assembly].GetExecutingAssembly().GetManifestResourceStream(Nothing, oThemeStreamResourceName)
                Case 1
                    ThemeStream = [Assembly].GetExecutingAssembly().GetManifestResourceStream(Nothing, "WelvoVex.TORSATRA_IG_Dark_2013_9.isl")
                Case 2
                    ThemeStream = [Assembly].GetExecutingAssembly().GetManifestResourceStream(Nothing, "WelvoVex.TORSATRA_Office2007Blue_2013_9.isl")
            End Select

            ' Load the theme assembly specified by the application.
            Infragistics.Win.AppStyling.StyleManager.Load(ThemeStream)
            ThemeStream.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads config.xml into the typed DsConfig set and copies each known SETTING_NAME row into its
    ''' global. A setting with no row leaves its global unchanged, and any exception shows one
    ''' message and skips every setting after the failing one.
    ''' </summary>
    Private Sub LOAD_SETTINGS()
        Try

            'READ CONFIG TABLE
            Dim DsConfig As DsConfig = New DsConfig
            DsConfig.ReadXml(oCONFIG_FILE_WITH_PATH)

            Dim oDV As New DataView(DsConfig.CONFIG)

            'RECREATE CONFIG FILE IF WRONG VERSION
            oDV.RowFilter = "SETTING_NAME = 'SETTINGS_FILE_VERSION'"
            ' A missing version row or a stored version below the current one triggers a rebuild.
            ' The nested LOAD_SETTINGS runs only when the rebuilt file reports the current
            ' version, which stops it from recursing again; this call then carries on with the
            ' rows it read before the rebuild.
            If oDV.Count > 0 Then
                ' CInt throws on a non-numeric version value, which lands in the catch and skips
                ' every setting below.
                If CInt(oDV(0)("SETTING_VALUE").ToString) < oCURRENT_SETTINGS_FILE_VERSION Then
                    RECREATE_CONFIG_FILE_2()
                    If ConfigFileHasCurrentVersion() Then LOAD_SETTINGS()
                End If
            Else
                RECREATE_CONFIG_FILE_2()
                If ConfigFileHasCurrentVersion() Then LOAD_SETTINGS()
            End If

            oDV.RowFilter = "SETTING_NAME = 'SERVER_NAME'"
            If oDV.Count > 0 Then
                oSERVER_NAME = oDV(0)("SETTING_VALUE").ToString
            End If

            oDV.RowFilter = "SETTING_NAME = 'DATABASE_NAMES'"
            If oDV.Count > 0 Then
                ' Split keeps the spaces, so "DEMO, TEST" gives "DEMO" and " TEST"; only element
                ' 0, "DEMO", becomes the main database.
                oDATABASE_NAMES_ARRAY = oDV(0)("SETTING_VALUE").ToString.Split(","c)
                oMAIN_DATABASE_NAME = oDATABASE_NAMES_ARRAY(0)
            End If

            oDV.RowFilter = "SETTING_NAME = 'TORSATRA_ACTIVATION_KEY'"
            If oDV.Count > 0 Then
                oTORSATRA_ACTIVATION_KEY = oDV(0)("SETTING_VALUE").ToString
            End If


            oDV.RowFilter = "SETTING_NAME = 'SYSADM_ENCRIPTED_PSW'"
            If oDV.Count > 0 Then
                oSYSADM_ENCRIPTED_PSW = oDV(0)("SETTING_VALUE").ToString
            End If

            oDV.RowFilter = "SETTING_NAME = 'ENABLE_PERMMSION_CTROL'"
            If oDV.Count > 0 Then
                ' Any value whose upper case contains Y turns control on, for example "Y" or
                ' "yes"; other values leave the flag as it was, since it is never set back to
                ' False here.
                If oDV(0)("SETTING_VALUE").ToString.ToUpper.Contains("Y") Then
                    oENABLE_PERMMSION_CTROL = True
                End If
            End If

            oDV.RowFilter = "SETTING_NAME = 'SPECIAL_PROCESSES_CODES'"
            If oDV.Count > 0 Then
                oSPECIAL_PROCESSES_CODES = oDV(0)("SETTING_VALUE").ToString
            End If

            'RENTAL
            oDV.RowFilter = "SETTING_NAME = 'RENTAL_CONTRACT_ID'"
            If oDV.Count > 0 Then
                If oDV(0)("SETTING_VALUE").ToString.Length > 0 Then
                    oRENTAL_CONTRACT_ID = oDV(0)("SETTING_VALUE").ToString
                End If
            End If

            'TRIAL
            oDV.RowFilter = "SETTING_NAME = 'TRIAL_CONTRACT_ID'"
            If oDV.Count > 0 Then
                If oDV(0)("SETTING_VALUE").ToString.Length > 0 Then
                    oTRIAL_CONTRACT_ID = oDV(0)("SETTING_VALUE").ToString
                End If
            End If



            oDV.RowFilter = "SETTING_NAME = 'BARCODE_TYPE'"
            If oDV.Count > 0 Then
                If oDV(0)("SETTING_VALUE").ToString.Length > 0 Then
                    oBARCODE_TYPE = oDV(0)("SETTING_VALUE").ToString
                End If
            End If

        Catch ex As Exception
            MsgBox("Error while loading initial settings. Please check the config.xml file or try deleting it and re-launching the app." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Reads config.xml again from disk instead of using the set in memory, so it reflects what
    ''' RECREATE_CONFIG_FILE_2 wrote; a missing row, a non-numeric value or any read error counts as
    ''' not current.
    ''' </summary>
    Private Function ConfigFileHasCurrentVersion() As Boolean
        Try
            Dim ds As New DsConfig
            ds.ReadXml(oCONFIG_FILE_WITH_PATH)
            Dim dv As New DataView(ds.CONFIG)
            dv.RowFilter = "SETTING_NAME = 'SETTINGS_FILE_VERSION'"
            ' AndAlso stops before dv(0) is read when no row matched the filter.
            Return dv.Count > 0 AndAlso CInt(dv(0)("SETTING_VALUE").ToString) >= oCURRENT_SETTINGS_FILE_VERSION
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the message and ends the process with exit code 0 through Environment.Exit, so the
    ''' caller never gets control back; code after the call, such as the Exit Sub in Main, does not
    ''' run.
    ''' </summary>
    Public Sub EXIT_APPLICATION(oMESSAGE As String)
        Try
            MsgBox(oMESSAGE, MsgBoxStyle.Information, "TORSATRA365")
            Environment.Exit(0)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Prepares every print preview of PUBLIC_GENERIC_DGV: the dialog fills the screen's working
    ''' area, the grid is scaled to one page wide in landscape, and the grid's Text serves as both
    ''' the page header and the document name.
    ''' </summary>
    Private Sub PUBLIC_GENERIC_DGV_InitializePrintPreview(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintPreviewEventArgs) Handles PUBLIC_GENERIC_DGV.InitializePrintPreview
        Try
            e.PrintPreviewSettings.Zoom = 1.0

            e.PrintPreviewSettings.DialogLeft = System.Windows.Forms.SystemInformation.WorkingArea.X
            e.PrintPreviewSettings.DialogTop = System.Windows.Forms.SystemInformation.WorkingArea.Y
            e.PrintPreviewSettings.DialogWidth = System.Windows.Forms.SystemInformation.WorkingArea.Width
            e.PrintPreviewSettings.DialogHeight = System.Windows.Forms.SystemInformation.WorkingArea.Height

            ' Set the print document attributes.
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1

            ' Set Header attributes.
            e.DefaultLogicalPageLayoutInfo.PageHeader = PUBLIC_GENERIC_DGV.Text
            e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40

            ' Set the header font color and size.
            e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 14

            e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center

            ' Set the Header border style.
            e.DefaultLogicalPageLayoutInfo.PageHeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

            ' Set Footer attributes.
            ' Page << page number goes here >>.
            e.DefaultLogicalPageLayoutInfo.PageFooter = "Page <#>."
            e.DefaultLogicalPageLayoutInfo.PageFooterHeight = 40

            e.DefaultLogicalPageLayoutInfo.PageFooterAppearance.TextHAlign = Infragistics.Win.HAlign.Right


            ' Show the footer in italics.
            e.DefaultLogicalPageLayoutInfo.PageFooterAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True

            ' Set the Footer border style.
            e.DefaultLogicalPageLayoutInfo.PageFooterBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

            ' Set the clipping of the print area.
            e.DefaultLogicalPageLayoutInfo.ClippingOverride = Infragistics.Win.UltraWinGrid.ClippingOverride.Yes

            e.PrintDocument.DocumentName = PUBLIC_GENERIC_DGV.Text

            ' PageSettings margins are in hundredths of an inch, so 50 gives half an inch on every
            ' side.
            e.PrintDocument.DefaultPageSettings.Margins.Bottom = 50
            e.PrintDocument.DefaultPageSettings.Margins.Top = 50
            e.PrintDocument.DefaultPageSettings.Margins.Left = 50
            e.PrintDocument.DefaultPageSettings.Margins.Right = 50


            ' Set the page orientation.
            e.PrintDocument.DefaultPageSettings.Landscape = True

        Catch ex As Exception
            MsgBox("Error while printing" & vbCrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Restores what the application expects on disk at startup: it creates the reports module
    ''' folder and writes the seven embedded report definitions when they are absent, sets up the
    ''' trace tree package folder, and moves old smart-view layouts into their newer folders. Files
    ''' are written only when missing, so report files a user has edited are kept.
    ''' </summary>
    Private Sub VERIFY_AND_CORRECT_FOLDERS_AND_TEMPLATES_IF_MISSING()
        Try
            'REPORT TEMPLATES
            If Not My.Computer.FileSystem.DirectoryExists(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH) Then
                My.Computer.FileSystem.CreateDirectory(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH)
            End If

            ' The report definitions go to RdlFilesFolder, not the folder created above, and this
            ' method does not create that folder, so it has to exist already for these writes.
            If Not My.Computer.FileSystem.FileExists(oPART_IDENTIFICATION_LABEL_REPORT_PATH_AND_NAME) Then
                File.WriteAllBytes(oPART_IDENTIFICATION_LABEL_REPORT_PATH_AND_NAME, My.Resources.Part_Identification_Label)
            End If

            If Not My.Computer.FileSystem.FileExists(oLOCATION_IDENTIFICATION_LABEL_REPORT_PATH_AND_NAME) Then
                File.WriteAllBytes(oLOCATION_IDENTIFICATION_LABEL_REPORT_PATH_AND_NAME, My.Resources.Location_Identification_Label)
            End If


            If Not My.Computer.FileSystem.FileExists(oEFFICIENCY_BY_DEPARTMENT_REPORT_PATH_AND_NAME) Then
                File.WriteAllBytes(oEFFICIENCY_BY_DEPARTMENT_REPORT_PATH_AND_NAME, My.Resources.EfficiencyByDpt)
            End If


            If Not My.Computer.FileSystem.FileExists(oEFFICIENCY_BY_DPT_BY_EMPL_REPORT_PATH_AND_NAME) Then
                File.WriteAllBytes(oEFFICIENCY_BY_DPT_BY_EMPL_REPORT_PATH_AND_NAME, My.Resources.EfficiencyByDptByEmpl)
            End If

            If Not My.Computer.FileSystem.FileExists(oINDIRECT_ANALYSIS_REPORT_PATH_AND_NAME) Then
                File.WriteAllBytes(oINDIRECT_ANALYSIS_REPORT_PATH_AND_NAME, My.Resources.IndirectAnalysis)
            End If

            If Not My.Computer.FileSystem.FileExists(oINDIRECT_ANALYSIS_BY_EMPL_REPORT_PATH_AND_NAME) Then
                File.WriteAllBytes(oINDIRECT_ANALYSIS_BY_EMPL_REPORT_PATH_AND_NAME, My.Resources.IndirectAnalysisByEmpl)
            End If

            If Not My.Computer.FileSystem.FileExists(oEMPLOYEE_SUMMARY_REPORT_PATH_AND_NAME) Then
                File.WriteAllBytes(oEMPLOYEE_SUMMARY_REPORT_PATH_AND_NAME, My.Resources.EmployeeSummary)
            End If

            ' A blank setting falls back to a folder under the main application folder; the new
            ' value lives only in memory here and is stored the next time SaveAppSettingsChanges
            ' runs.
            If String.IsNullOrWhiteSpace(AppSettings.MainAppSettings.TraceTreeDocumentPackagesCompleteFolderPath) Then
                AppSettings.MainAppSettings.TraceTreeDocumentPackagesCompleteFolderPath = AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder & "\Trace Tree Doc Packages"
            End If


            If Not My.Computer.FileSystem.DirectoryExists(AppSettings.MainAppSettings.TraceTreeDocumentPackagesCompleteFolderPath) Then
                My.Computer.FileSystem.CreateDirectory(AppSettings.MainAppSettings.TraceTreeDocumentPackagesCompleteFolderPath)
            End If

            ' When an old smart-view folder exists, its new DGV_ folder is created and every .lyt
            ' file is moved there; the old folder itself stays, so this check and the move run on
            ' every start.
            If My.Computer.FileSystem.DirectoryExists(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\Inventory") Then
                If Not My.Computer.FileSystem.DirectoryExists(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_INVENTORY") Then
                    My.Computer.FileSystem.CreateDirectory(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_INVENTORY")
                End If
                MoveOldSmartViewsToNewCommonFolder(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\Inventory",
                                          BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_INVENTORY")
            End If

            If My.Computer.FileSystem.DirectoryExists(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\WIP") Then
                If Not My.Computer.FileSystem.DirectoryExists(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_WIP") Then
                    My.Computer.FileSystem.CreateDirectory(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_WIP")
                End If
                MoveOldSmartViewsToNewCommonFolder(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\WIP",
                                          BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_WIP")
            End If

            If My.Computer.FileSystem.DirectoryExists(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\LaborAnalytics") Then
                If Not My.Computer.FileSystem.DirectoryExists(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_LABOR_ANALYSIS") Then
                    My.Computer.FileSystem.CreateDirectory(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_LABOR_ANALYSIS")
                End If
                MoveOldSmartViewsToNewCommonFolder(BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\LaborAnalytics",
                                          BMScommon.TorsatraSharedData.GridSmartViewsFolder & "\DGV_LABOR_ANALYSIS")
            End If


            ' False means the shortcut goes into the main application folder instead of onto the
            ' desktop; a shortcut that already exists is left as it is.
            Call CreateShortCut("Shortcut to TORSATRA-BDI", False)

        Catch ex As Exception
            ' One catch covers every step, so a single failed write or move skips all later steps,
            ' including the other folder moves and the shortcut.
            MsgBox("Error while checking app files." & vbCrLf & ex.Message)
        End Try

    End Sub



    ''' <summary>
    ''' Rebuilds config.xml with the current list of settings while keeping the user's values. It
    ''' copies the old CONFIG rows aside, clears the set, adds one default row per known setting,
    ''' overwrites each default value with the old value of the same name, stamps the current
    ''' version and appends the GAUGE_SETTING rows before writing the file. Old rows that are
    ''' neither known names nor GAUGE_SETTING rows are dropped.
    ''' </summary>
    Public Sub RECREATE_CONFIG_FILE_2()
        Try
            Dim oCLEAN_SETTING_DS As New DsConfig

            ' A missing file is first written as an empty CONFIG table so that ReadXml below has
            ' something to read.
            If Not My.Computer.FileSystem.FileExists(oCONFIG_FILE_WITH_PATH) Then

                oCLEAN_SETTING_DS.CONFIG.WriteXml(oCONFIG_FILE_WITH_PATH)
                MsgBox("A new Configuration file with default values was created" & vbCrLf & "Please configure this app for your organization using the Settings window.", MsgBoxStyle.Information)
            End If
            oCLEAN_SETTING_DS.ReadXml(oCONFIG_FILE_WITH_PATH)
            Dim oCurrentSettingsVTable As New DataTable
            If Not IsNothing(oCLEAN_SETTING_DS.CONFIG) Then
                oCurrentSettingsVTable = oCLEAN_SETTING_DS.CONFIG.Copy
            End If


            ' Clear empties the typed set only; oCurrentSettingsVTable is a separate copy, so the
            ' old values survive for the restore step.
            oCLEAN_SETTING_DS.Clear()

            Dim oROW_N As DsConfig.CONFIGRow

            'GLOBAL MODULE
            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            ' The version row has to stay first, because the restore step writes the current
            ' version into row index 0.
            oROW_N.SETTING_NAME = "SETTINGS_FILE_VERSION"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "Settings File Version"
            oROW_N.SETTING_VALUE = oCURRENT_SETTINGS_FILE_VERSION
            oROW_N.SETTING_DESCRIPTION = "System Variable."
            oROW_N.SETTING_ORDER = "0"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "SERVER_NAME"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "SQL Server Name"
            oROW_N.SETTING_VALUE = "Enter the SQL Server name here"
            oROW_N.SETTING_DESCRIPTION = "The name of the SQL server where Visual is running."
            oROW_N.SETTING_ORDER = "1"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "DATABASE_NAMES"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "Database Name(s)"
            oROW_N.SETTING_VALUE = "Enter Visual Database name here"
            oROW_N.SETTING_DESCRIPTION = "The name of the Visual database (use comas as separator if more than one). Do not use spaces."
            oROW_N.SETTING_ORDER = "2"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "TORSATRA_ACTIVATION_KEY"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "TORSATRA Activation Key"
            oROW_N.SETTING_VALUE = "Not activated yet"
            oROW_N.SETTING_DESCRIPTION = "TORSATRA Activation Key to run the application. Send an email to support@vendor.example to get one."
            oROW_N.SETTING_ORDER = "0"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "SYSADM_ENCRIPTED_PSW"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "SYSADM Encripted Password"
            oROW_N.SETTING_VALUE = "Please enter through the box above"
            oROW_N.SETTING_DESCRIPTION = "Encripted SYSADM Password.Do not enter the password here, instead use the box above"
            oROW_N.SETTING_ORDER = "0"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "FTP_PASSWORD"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "Password to access FTP site and downloading updates"
            oROW_N.SETTING_VALUE = "<ftp-password>"
            oROW_N.SETTING_DESCRIPTION = "Password to access FTP site and downloading updates"
            oROW_N.SETTING_ORDER = "0"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "ENABLE_PERMMSION_CTROL"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "ENABLE_PERMMSION_CTROL"
            oROW_N.SETTING_VALUE = "N"
            oROW_N.SETTING_DESCRIPTION = ""
            oROW_N.SETTING_ORDER = "0"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "SPECIAL_PROCESSES_CODES"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "Special Processes Codes"
            oROW_N.SETTING_VALUE = ""
            oROW_N.SETTING_DESCRIPTION = "These are special codes to enable specific processes across the app. Use commas to separate codes if more than one was provided. Codes are not case sensitive."
            oROW_N.SETTING_ORDER = "5"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            'RENTAL
            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "RENTAL_CONTRACT_ID"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "Internal"
            oROW_N.SETTING_VALUE = ""
            oROW_N.SETTING_DESCRIPTION = ""
            oROW_N.SETTING_ORDER = "6"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            'TRIAL
            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "TRIAL_CONTRACT_ID"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "Internal"
            oROW_N.SETTING_VALUE = ""
            oROW_N.SETTING_DESCRIPTION = ""
            oROW_N.SETTING_ORDER = "7"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
            oROW_N.SETTING_NAME = "BARCODE_TYPE"
            oROW_N.SETTING_MODULE = "GLOBAL"
            oROW_N.SETTING_LABEL = "Barcode Type"
            oROW_N.SETTING_VALUE = ""
            oROW_N.SETTING_DESCRIPTION = "Defines the type of barcode used in the Label Generator module. " & vbCrLf & "Possible values are: " & vbCrLf & "Code39, Code39Extended, Code11, Codebar, Code32, Code93, Code93Extended, Code128A, Code128B, Code128C, DataMatrix, QRBarcode, UpcBarcode" & vbCrLf & "Note: if this field is left blank or the value selected does not match with one within the list, the Label Generator will default to QR."
            oROW_N.SETTING_ORDER = "8"
            oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)

            '-- RESTORE VALUES
            Dim oSETTING_NAME As String

            ' An empty old table, as with a brand-new file, skips the restore, so the placeholder
            ' texts above become the stored values.
            If oCurrentSettingsVTable.Rows.Count > 0 Then

                Dim oDVPV As New DataView(oCurrentSettingsVTable)
                For i2 As Integer = 0 To oCLEAN_SETTING_DS.CONFIG.Count - 1
                    oSETTING_NAME = oCLEAN_SETTING_DS.CONFIG(i2).SETTING_NAME
                    oDVPV.RowFilter = "SETTING_NAME = '" & oSETTING_NAME & "'"

                    ' Only the first old row with a given name is used; a name the old file lacks
                    ' keeps its default text.
                    If oDVPV.Count > 0 Then
                        oCLEAN_SETTING_DS.CONFIG(i2).SETTING_VALUE = oDVPV(0)("SETTING_VALUE").ToString
                    End If
                Next

                ' The loop above copied the old version number into row 0 as well, so the current
                ' version is written over it.
                oDVPV.RowFilter = "SETTING_NAME = 'SETTINGS_FILE_VERSION'"
                'store correct file version
                oCLEAN_SETTING_DS.CONFIG(0).SETTING_VALUE = oCURRENT_SETTINGS_FILE_VERSION
            End If


            ' GAUGE_SETTING rows vary in number, so they are not in the default list; each one
            ' found in the old file is appended with a number one higher than the largest
            ' SETTING_ORDER so far, used both as its order and as its name suffix, so the names
            ' are renumbered on every rebuild.
            If oCurrentSettingsVTable.Rows.Count > 0 Then
                For i2 As Integer = 0 To oCurrentSettingsVTable.Rows.Count - 1
                    If oCurrentSettingsVTable.Rows(i2).Item("SETTING_NAME").ToString.StartsWith("GAUGE_SETTING") Then
                        Dim ii As Short = oCLEAN_SETTING_DS.CONFIG.Compute("MAX(SETTING_ORDER)", "") + 1
                        oROW_N = CType(oCLEAN_SETTING_DS.CONFIG.NewRow, DsConfig.CONFIGRow)
                        oROW_N.SETTING_NAME = "GAUGE_SETTING" & ii
                        oROW_N.SETTING_MODULE = "GLOBAL"
                        oROW_N.SETTING_LABEL = "Gauge Setting"
                        oROW_N.SETTING_VALUE = oCurrentSettingsVTable.Rows(i2).Item("SETTING_VALUE").ToString
                        oROW_N.SETTING_DESCRIPTION = "Enter Database, Max Green Zone, Max Yellow Zone, Max Red Zone, Divider" & vbCrLf & "For example DEMO, 9000000, 10000000, 14000000, 1000000" & vbCrLf & "All components must be separated by comas"
                        oROW_N.SETTING_ORDER = ii
                        oCLEAN_SETTING_DS.CONFIG.Rows.Add(oROW_N)
                    End If

                Next
            End If


            ' The folder is checked right before the final write, because WriteXml does not create
            ' missing directories.
            If Not My.Computer.FileSystem.DirectoryExists(Path.GetDirectoryName(oCONFIG_FILE_WITH_PATH)) Then
                My.Computer.FileSystem.CreateDirectory(Path.GetDirectoryName(oCONFIG_FILE_WITH_PATH))
            End If

            oCLEAN_SETTING_DS.CONFIG.WriteXml(oCONFIG_FILE_WITH_PATH)

        Catch ex As Exception
            MsgBox("Error while recreating the Config file... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


    ''' <summary>
    ''' Fills oTable from a text command on a connection it creates; the data adapter opens and
    ''' closes that connection itself. Errors are not rethrown: the user sees a message plus each
    ''' column error of each failed row, and the caller keeps whatever rows arrived, possibly none.
    ''' </summary>
    Public Sub GenericTableFiller(ByRef oTable As DataTable, ByVal oSqlCommand As SqlClient.SqlCommand, ByVal oCstring As String)

        oSqlCommand.CommandType = CommandType.Text
        Using oSQLConexion As New SqlClient.SqlConnection(oCstring)
            oSqlCommand.Connection = oSQLConexion

            Using oSQLDataAdapter As New SqlClient.SqlDataAdapter(oSqlCommand)
                oSQLDataAdapter.SelectCommand = oSqlCommand
                ' CommandTimeout is in seconds, so 300000 allows about 83 hours for one query.
                oSqlCommand.CommandTimeout = 300000

                Try
                    oSQLDataAdapter.Fill(oTable)
                    Exit Sub
                Catch ex As Exception
                    MsgBox("Error while gathering data for  " & oTable.TableName & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
                    If oTable.HasErrors Then
                        Dim errors() As System.Data.DataRow = oTable.GetErrors()
                        For j As Integer = 0 To errors.GetUpperBound(0)
                            For Each col As Object In oTable.Columns
                                ' One message box per column for every row in error, after which
                                ' that row's errors are cleared.
                                MsgBox(col.ColumnName & ": " & errors(j).GetColumnError(col))
                            Next
                            errors(j).ClearErrors()
                        Next
                    End If

                End Try


            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Fills the site combo, or hides the site controls and the SiteId column when oDB_VERSION is
    ''' below 709. The list holds each active site id ordered by id, preceded by "%" only when there
    ''' are at least two sites and they all share one functional currency. The site last chosen,
    ''' kept in My.Settings, is reselected when present, otherwise the first entry.
    ''' </summary>
    Public Sub PopulateSiteList(ByVal oDB_VERSION As Integer, ByRef LblSite As Windows.Forms.Label, ByRef CMBO_SITE As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByRef oDGV As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal cString As String)
        Try

            CMBO_SITE.Items.Clear()
            ' oDB_VERSION is the dot-stripped integer that GetVisualVersion returns; below 709 the
            ' method returns with the combo left empty.
            If oDB_VERSION < 709 Then
                CMBO_SITE.Visible = False
                LblSite.Visible = False
                If oDGV.DisplayLayout.Bands(0).Columns.Exists("SiteId") Then
                    oDGV.DisplayLayout.Bands(0).Columns("SiteId").Hidden = True
                End If
                Exit Sub
            Else
                CMBO_SITE.Visible = True
                LblSite.Visible = True
                If oDGV.DisplayLayout.Bands(0).Columns.Exists("SiteId") Then
                    oDGV.DisplayLayout.Bands(0).Columns("SiteId").Hidden = False
                End If

            End If

            ' An XCData node holds the multi-line SQL, and its Value gives the text back exactly
            ' as written.
            Dim oSXMLEL2 As New XElement("s")
            oSXMLEL2.Add(New XCData(vbLf & "SELECT     SITE.ID, ACCOUNTING_ENTITY.FUNCTIONAL_CURRENCY_ID" & vbLf &
                      "FROM         SITE INNER JOIN" & vbLf &
                      "                      ACCOUNTING_ENTITY ON SITE.ENTITY_ID = ACCOUNTING_ENTITY.ID" & vbLf &
                      "WHERE     (SITE.STATUS = 'A')" & vbLf &
             "ORDER BY SITE.ID" & vbLf &
             vbLf & " "))

            Dim CommandText As String = oSXMLEL2.Value

            Dim oTemptable As New DataTable
            Dim oSqlCommand As New SqlCommand

            oSqlCommand.CommandText = CommandText
            GenericTableFiller(oTemptable, oSqlCommand, cString)
            oSqlCommand = Nothing

            ' The distinct counts decide the "%" entry: sites A and B both in USD give "%", A, B,
            ' while A in USD and B in EUR give only A, B.
            Dim oDistFuncCurrencies = From s In oTemptable
                Group s By FuncCurrency = s("FUNCTIONAL_CURRENCY_ID") Into Group
                Select FuncCurrency

            Dim oDistSites = From s In oTemptable
                Group s By SiteId = s("ID") Into Group
                Select SiteId

            If oDistFuncCurrencies.Count = 1 And oDistSites.Count > 1 Then
                CMBO_SITE.Items.Add("%")
            End If

            If oTemptable.Rows.Count > 0 Then
                For i As Integer = 0 To oTemptable.Rows.Count - 1
                    CMBO_SITE.Items.Add(oTemptable.Rows(i)("ID").ToString)
                Next
            End If

            ' FindStringExact returns -1 when the saved site is not listed, for example after it
            ' stopped being active, and the first entry, which is "%" when present, is selected
            ' instead.
            If CMBO_SITE.FindStringExact(My.Settings.LastSelectedSiteId) <> -1 Then
                CMBO_SITE.SelectedIndex = CMBO_SITE.FindStringExact(My.Settings.LastSelectedSiteId)
            Else
                CMBO_SITE.SelectedIndex = 0
            End If

        Catch ex As Exception
            MsgBox("Error while gathering sites " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Extends a data table with columns from the user-defined logic extender queries of the
    ''' calling module, taking active ones in StartingColumnPosition order. Each query runs once
    ''' with all parameters null to learn its result columns, which are added to dt when missing; it
    ''' then runs again for each row with that row's lookup values and copies the first result row
    ''' into the row, one round trip per row.
    ''' </summary>
    Public Sub AddInfoWithLogicExtender(ByVal oCallingModule As BravoBex.Settings_Bdi.AppModule, ByRef dt As DataTable, ByRef oDGV As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal Cstring As String, ByVal oBGW As System.ComponentModel.BackgroundWorker)
        Try
            dt.CaseSensitive = False


            For Each oQuery In AppSettings.ExtendedQueries.Where(Function(x) x.Module = oCallingModule And x.IsActive).OrderBy(Function(s) s.StartingColumnPosition)

                'Create a table to store extended data
                Dim dt2 As New DataTable
                Using oSqlConnection As New SqlConnection(Cstring)
                    Dim oSqlCommand As New SqlCommand(oQuery.Query, oSqlConnection)

                    ' LookUpColumnName lists dt columns separated by commas, and each becomes a
                    ' parameter named @ plus the trimmed name: "PART_ID, LOT_ID" gives @PART_ID
                    ' and @LOT_ID, so the query text must use those names.
                    Dim arrFilters() As String = oQuery.LookUpColumnName.Split(","c)
                    For Each sVariable As String In arrFilters
                        oSqlCommand.Parameters.AddWithValue("@" & sVariable.Trim(), DBNull.Value)
                    Next

                    Using oDa As New SqlDataAdapter()
                        oDa.SelectCommand = oSqlCommand
                        ' This run only needs the result's column schema; any rows it returns are
                        ' not used.
                        oDa.Fill(dt2)
                    End Using
                    oSqlCommand = Nothing
                End Using


                For Each dc2 As DataColumn In dt2.Columns

                    ' A query column whose name already exists in dt is not added again, so the
                    ' per-row step below overwrites that existing column's values.
                    If Not dt.Columns.Contains(dc2.ColumnName) Then
                        Dim dc As New DataColumn
                        dc.ColumnName = dc2.ColumnName
                        dc.Caption = dc2.Caption
                        dc.DataType = dc2.DataType

                        dc.AllowDBNull = True
                        dt.Columns.Add(dc)
                    End If
                Next


                Dim oOldMaxCount As Integer = dt.Rows.Count
                Dim counter = 1
                Using oSqlConnection As New SqlConnection(Cstring)
                    Dim oSqlCommand As New SqlCommand(oQuery.Query, oSqlConnection)


                    For Each oRow As DataRow In dt.Rows
                        ' The result table and parameters are reset for each row, so a row with no
                        ' match keeps its own values instead of inheriting the previous row's.
                        dt2.Clear()
                        oSqlCommand.Parameters.Clear()

                        Dim arrFilters() As String = oQuery.LookUpColumnName.Split(","c)
                        For Each sVariable As String In arrFilters
                            sVariable = sVariable.Trim()
                            ' Each lookup name must be a column of dt; a missing one throws, the
                            ' catch shows a single message, and the remaining rows and queries are
                            ' skipped.
                            If Not IsDBNull(oRow(sVariable)) Then
                                oSqlCommand.Parameters.AddWithValue("@" & sVariable.Trim(), oRow(sVariable))
                            Else
                                oSqlCommand.Parameters.AddWithValue("@" & sVariable.Trim(), DBNull.Value)
                            End If
                        Next

                        Using oDa As New SqlDataAdapter()
                            oDa.SelectCommand = oSqlCommand
                            oDa.Fill(dt2)
                        End Using

                        ' When the query returns several rows, only the first is used.
                        If dt2.Rows.Count > 0 Then
                            For Each oColumn As DataColumn In dt2.Columns
                                oRow(oColumn.ColumnName) = dt2(0)(oColumn)
                            Next
                        End If
                        If Not IsNothing(oBGW) Then
                            ' Progress is counter / total * 100 converted to an integer, so row 5
                            ' of 20 reports 25; counter restarts at 1 for each query.
                            oBGW.ReportProgress((counter / oOldMaxCount) * 100, "Running Logic Extender. Row " & counter & " of " & oOldMaxCount)
                        End If
                        counter += 1
                    Next
                    oSqlCommand = Nothing

                End Using

            Next
        Catch ex As Exception
            MsgBox("Error while running logic extender" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Formats the grid columns that AddInfoWithLogicExtender added, once the data is bound. To
    ''' learn their names it runs each active query again with null parameters, then gives those
    ''' columns consecutive visible positions from StartingColumnPosition, makes them read-only and
    ''' multi-line, applies the query's back color and right-aligns numeric types; for the Analytics
    ''' module they also go into a purple Logic Extender group.
    ''' </summary>
    Public Sub FormatGridAfterPostProcessing(ByVal oCallingModule As BravoBex.Settings_Bdi.AppModule, dt As DataTable, ByVal oDGV As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal Cstring As String)
        Try
            For Each oQuery In AppSettings.ExtendedQueries.Where(Function(x) x.Module = oCallingModule And x.IsActive).OrderBy(Function(s) s.StartingColumnPosition)

                Dim dt2 As New DataTable
                Using oSqlConnection As New SqlConnection(Cstring)
                    Dim oSqlCommand As New SqlCommand(oQuery.Query, oSqlConnection)

                    Dim arrFilters() As String = oQuery.LookUpColumnName.Split(","c)
                    For Each sVariable As String In arrFilters
                        oSqlCommand.Parameters.AddWithValue("@" & sVariable.Trim(), DBNull.Value)
                    Next


                    Using oDa As New SqlDataAdapter()
                        oDa.SelectCommand = oSqlCommand
                        oDa.Fill(dt2)
                    End Using
                    oSqlCommand = Nothing
                End Using

                ' Columns are placed in result order: a query starting at 5 that returns X and Y
                ' puts X at 5 and Y at 6; a column missing from the grid does not use up a
                ' position.
                Dim oPosition = oQuery.StartingColumnPosition

                For Each oColumn As DataColumn In dt2.Columns
                    If oDGV.DisplayLayout.Bands(0).Columns.Exists(oColumn.ColumnName) Then

                        oDGV.DisplayLayout.Bands(0).Columns(oColumn.ColumnName).Header.VisiblePosition = oPosition
                        oPosition += 1
                        oDGV.DisplayLayout.Bands(0).Columns(oColumn.ColumnName).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        oDGV.DisplayLayout.Bands(0).Columns(oColumn.ColumnName).CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                        oDGV.DisplayLayout.Bands(0).Columns(oColumn.ColumnName).VertScrollBar = True
                        If Not IsNothing(oQuery.BackGroundColor) Then
                            oDGV.DisplayLayout.Bands(0).Columns(oColumn.ColumnName).CellAppearance.BackColor = oQuery.BackGroundColor
                        End If

                        Select Case oColumn.DataType.ToString
                            Case "System.Integer",
                                 "System.Decimal",
                                 "System.Int32"
                                oDGV.DisplayLayout.Bands(0).Columns(oColumn.ColumnName).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        End Select
                    End If
                Next

                If oCallingModule = BravoBex.Settings_Bdi.AppModule.Analytics Then
                    ' The group is created once and reused by later queries, so the extender
                    ' columns of every query end up in the same group.
                    If Not oDGV.DisplayLayout.Bands(0).Groups.Exists("Logic Extender") Then
                        Dim NewGroup = New Infragistics.Win.UltraWinGrid.UltraGridGroup
                        NewGroup.Key = "Logic Extender"
                        NewGroup.Header.Caption = "Logic Extender"
                        NewGroup.Header.Appearance.BackColor = Color.Purple
                        NewGroup.Header.Appearance.ForeColor = Color.White
                        oDGV.DisplayLayout.Bands(0).Groups.Add(NewGroup)
                    End If

                    For Each oColumn As DataColumn In dt2.Columns
                        If oDGV.DisplayLayout.Bands(0).Columns.Exists(oColumn.ColumnName) Then
                            oDGV.DisplayLayout.Bands(0).Groups("Logic Extender").Columns.Add(oDGV.DisplayLayout.Bands(0).Columns(oColumn.ColumnName))
                        End If
                    Next
                End If
                dt2 = Nothing

            Next
        Catch ex As Exception
            MsgBox("Error while adding formatting from logic extender" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Tree version of the logic extender: for each active query of the module it adds the result
    ''' columns to the root column set, then walks the visible nodes from the first root node, runs
    ''' the query with that node's cell values and writes the results into the node's cells. The
    ''' Document Reference column collects every result row, one per line, while the other columns
    ''' take the first row only.
    ''' </summary>
    Public Sub AddInfoToTreeWithLogicExtender(ByVal oCallingModule As BravoBex.Settings_Bdi.AppModule, ByRef oTREE As Infragistics.Win.UltraWinTree.UltraTree, ByVal Cstring As String, ByVal oBGW As System.ComponentModel.BackgroundWorker)
        Try
            oTREE.ColumnSettings.AutoGenerateColumnSets = False

            For Each oQuery In AppSettings.ExtendedQueries.Where(Function(x) x.Module = oCallingModule And x.IsActive).OrderBy(Function(s) s.StartingColumnPosition)
                ' New columns start to the right of the existing ones and sit two layout units
                ' apart: with 3 columns present, the first new one gets OriginX 16 and the next
                ' 18.
                Dim oCurrentColumn As Int16 = (oTREE.ColumnSettings.RootColumnSet.Columns.Count * 2) + 10
                'Create a table to store extended data
                Dim dt2 As New DataTable
                ' Lookup names are checked against the first root node's cells; one missing name
                ' stops the whole method, skipping this and every later query. An empty tree makes
                ' Nodes(0) throw, which the catch reports.
                Dim oNode As Infragistics.Win.UltraWinTree.UltraTreeNode = oTREE.Nodes(0)
                Using oSqlConnection As New SqlConnection(Cstring)

                    Dim oSqlCommand As New SqlCommand(oQuery.Query, oSqlConnection)

                    Dim arrFilters() As String = oQuery.LookUpColumnName.Split(","c)
                    For Each sVariable As String In arrFilters
                        If oNode.Cells.Exists(sVariable.Trim()) = False Then
                            MsgBox("The parameter " & sVariable.Trim() & " defined in rule " & oQuery.QueryDescripton & " within module " & oQuery.Module.ToString & " does not exit. " & vbCrLf & "The Logic Extender will not run.", MsgBoxStyle.Critical, "TORSATRA365")
                            Exit Sub
                        End If
                        oSqlCommand.Parameters.AddWithValue("@" & sVariable.Trim(), DBNull.Value)
                    Next

                    Using oDa As New SqlDataAdapter()
                        oDa.SelectCommand = oSqlCommand
                        oDa.Fill(dt2)
                    End Using
                    oSqlCommand = Nothing
                End Using

                Dim oNewColumn As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn
                Dim oNewColumns As New List(Of Infragistics.Win.UltraWinTree.UltraTreeNodeColumn)
                For Each dc2 As DataColumn In dt2.Columns

                    If Not oTREE.ColumnSettings.RootColumnSet.Columns.Exists(dc2.ColumnName) Then
                        oNewColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn
                        oNewColumn.Key = dc2.ColumnName
                        oNewColumn.LayoutInfo.OriginX = oCurrentColumn
                        oNewColumn.LayoutInfo.OriginY = 0
                        oNewColumn.Text = dc2.Caption
                        oNewColumn.DataType = dc2.DataType
                        If Not IsNothing(oQuery.BackGroundColor) Then
                            oNewColumn.CellAppearance.BackColor = oQuery.BackGroundColor
                        End If
                        oTREE.ColumnSettings.RootColumnSet.Columns.Add(oNewColumn)
                        oCurrentColumn += 2
                    End If
                Next

                Dim oOldMaxCount As Integer = oTREE.GetNodeCount(True)
                Dim counter = 1
                Using oSqlConnection As New SqlConnection(Cstring)

                    Dim oSqlCommand As New SqlCommand(oQuery.Query, oSqlConnection)


                    Dim arrFilters() As String = oQuery.LookUpColumnName.Split(","c)
                    For Each sVariable As String In arrFilters
                        ' Parameters are created once per query as VarChar and only their values
                        ' are reassigned for each node.
                        oSqlCommand.Parameters.Add("@" & sVariable.Trim(), SqlDbType.VarChar)
                    Next


                    oNode = oTREE.Nodes(0)
                    Do

                        dt2.Clear()
                        Dim arrFilters2() As String = oQuery.LookUpColumnName.Split(","c)
                        For Each sVariable As String In arrFilters2
                            If Not IsNothing(oNode.Cells(sVariable.Trim()).Value) Then
                                oSqlCommand.Parameters("@" & sVariable.Trim()).Value = oNode.Cells(sVariable.Trim()).Value
                            Else
                                ' A node without a value sends the text -9999 in place of NULL.
                                oSqlCommand.Parameters("@" & sVariable.Trim()).Value = "-9999"
                            End If

                        Next

                        Using oDa As New SqlDataAdapter()
                            oDa.SelectCommand = oSqlCommand
                            oDa.Fill(dt2)
                        End Using

                        If dt2.Rows.Count > 0 Then
                            For Each oColumn As DataColumn In dt2.Columns
                                ' Every column except Document Reference takes its value from the
                                ' first result row only.
                                If oColumn.ColumnName <> "Document Reference" Then oNode.Cells(oColumn.ColumnName).Value = dt2(0)(oColumn)
                            Next

                        End If

                        If dt2.Rows.Count > 0 Then
                            For Each oRow As DataRow In dt2.Rows
                                For Each oColumn As DataColumn In dt2.Columns
                                    If oColumn.ColumnName = "Document Reference" Then
                                        If oNode.Cells(oColumn.ColumnName).Value Is Nothing Then
                                            oNode.Cells(oColumn.ColumnName).Value = oRow(oColumn)
                                        Else
                                            ' New references are appended after whatever the cell
                                            ' already holds, including text written by an earlier
                                            ' query, each on its own line.
                                            oNode.Cells(oColumn.ColumnName).Value = oNode.Cells(oColumn.ColumnName).Value & vbCrLf & oRow(oColumn)
                                        End If
                                    End If
                                Next
                            Next
                        End If

                        If Not IsNothing(oBGW) Then
                            ' The total comes from GetNodeCount(True), while NextVisibleNode below
                            ' moves only through nodes shown in the tree, so nodes under collapsed
                            ' parents are neither updated nor counted by counter.
                            oBGW.ReportProgress((counter / oOldMaxCount) * 100, "Running Logic Extender. Node " & counter & " of " & oOldMaxCount)
                        End If
                        counter += 1

                        oNode = oNode.NextVisibleNode

                        If Not IsNothing(oBGW) Then
                            ' Cancellation is checked after each node; on cancel the method
                            ' returns without running any remaining queries.
                            If oBGW.CancellationPending Then

                                Exit Sub
                            End If
                        End If
                    Loop Until IsNothing(oNode)

                    oSqlCommand = Nothing

                End Using
            Next
        Catch ex As Exception
            MessageBox.Show("Error while running Logic Extender on Tree" & vbCrLf & ex.Message, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Builds a label and value table from the grid's top-level group-by rows and shows it in the
    ''' FChartIt dialog. Each group row contributes its display text and the value of its child
    ''' band's WIP_SUMMARY summary, so that summary must be defined on the grid.
    ''' </summary>
    Public Sub CHART_IT(ByVal oDGV As Infragistics.Win.UltraWinGrid.UltraGrid)
        Try
            Dim dt2 As DataTable
            dt2 = New DataTable

            dt2.Columns.Add("SeriesLabel", GetType(String))
            dt2.Columns.Add("SeriesValue", GetType(Decimal))

            ' SeriesLabel is the primary key, so two groups with the same display text throw a
            ' constraint exception, which ends in the catch message about the grouping field.
            dt2.PrimaryKey = New DataColumn() {dt2.Columns("SeriesLabel")}

            dt2.Rows.Clear()

            ' Counting group-by rows first lets the method stop early with guidance when the grid
            ' is not grouped at all.
            Dim TA As IEnumerable = oDGV.Rows.GetRowEnumerator(Infragistics.Win.UltraWinGrid.GridRowType.GroupByRow)

            Dim iRows As Integer
            For Each G1 As Object In TA
                iRows += 1
            Next

            If iRows = 0 Then
                MsgBox("Please add some fields to the Group by box on the left and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If


            Dim ChartTitle As String = ""
            ' The chart title names only the first group-by column found in band 0.
            For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In oDGV.DisplayLayout.Bands(0).Columns
                If oColumn.IsGroupByColumn Then
                    ChartTitle = "Grouped by " & oColumn.Header.Caption
                    Exit For
                End If
            Next

            Dim iEmptyCounter = 1

            For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridGroupByRow In oDGV.Rows
                Dim SeriesLabel As String
                If oRow.IsGroupByRow Then
                    ' Groups with blank text get numbered labels, Empty Group 1, Empty Group 2 and
                    ' so on, so they do not clash on the primary key.
                    If oRow.ValueAsDisplayText.Length < 1 Then
                        SeriesLabel = "Empty Group " & iEmptyCounter
                        iEmptyCounter += 1
                    Else
                        SeriesLabel = oRow.ValueAsDisplayText
                    End If

                    dt2.Rows.Add(SeriesLabel, oRow.ChildBands(0).Rows.SummaryValues("WIP_SUMMARY").Value)


                End If
            Next

            Dim oCharitDialog As New FChartIt
            oCharitDialog.Text = "Chart it:  " & ChartTitle

            ' The dialog receives a copy, so its table shares no rows with dt2.
            oCharitDialog.UC_QuickChartForGrids1.dt2 = dt2.Copy
            oCharitDialog.ShowDialog()

        Catch ex As Exception
            MsgBox("The Chart couldn't be generated. Please try again using other field for grouping..." & vbCrLf & "This often happens when the data in field used for grouping has non-visible spaces or especial characters." & vbCrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the Windows user name in the saved SSO mappings, comparing trimmed upper-case text.
    ''' The first match sets USUARIO to the mapped user id in upper case and marks AppSettings for
    ''' SSO; no match returns False and changes nothing, and an error returns False after a message.
    ''' </summary>
    Private Function DetermineStartWithSSO() As Boolean
        Try
            Dim SSOsettings As New BMScommon.SingleSignOn.SSO
            SSOsettings = SSOsettings.Load()
            Dim CurrentNetWorkUser = Environment.UserName

            For Each oSSOMapping In SSOsettings.SSOMappings
                If oSSOMapping.NetworkLogin.Trim.ToUpper = CurrentNetWorkUser.Trim.ToUpper Then
                    USUARIO = oSSOMapping.VisualUserId.ToUpper.Trim
                    AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO = True
                    AppSettings.MainAppSettingsNotInGrid.NetworkLoginForSSO = CurrentNetWorkUser
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            MsgBox("Error while verifying SSO " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Moves every .lyt file from the old folder and all its subfolders flat into the new folder,
    ''' keeping only the file name. File.Move throws when the new folder already has a file with
    ''' that name; the catch then shows one message and the remaining files stay where they are.
    ''' </summary>
    Private Sub MoveOldSmartViewsToNewCommonFolder(ByVal OldFolder As String, ByVal NewFolder As String)
        Try
            Dim filenames As String() = Directory.GetFiles(OldFolder, "*.lyt", SearchOption.AllDirectories)
            For Each sFileName As String In filenames
                File.Move(sFileName, NewFolder & "\" & Path.GetFileName(sFileName))
            Next
        Catch ex As Exception
            MsgBox("Error while relocating SmartViews " & vbCrLf & ex.Message, MsgBoxStyle.Critical,
                   "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the subscription id and then the trial key against the web service, and decrypts
    ''' whichever activation keys came back into module flags. Both can run in one start, and
    ''' because flags only ever turn on, the enabled modules are the union of both keys.
    ''' </summary>
    Private Sub Activation_Step_01_ENABLE_TRIAL_OR_RENTAL_MODULES()
        Try
            If Not String.IsNullOrEmpty(AppSettings.MainAppSettingsNotInGrid.SubscriptionId) Then

                Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.SubscriptionId.Trim, False, "S")
                ' oRENTAL_ACTIVATION_KEY holds what the step above stored on success or what
                ' Activation_Step_05 restored from settings; otherwise it keeps its initial value.
                Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(oRENTAL_ACTIVATION_KEY, oRENTAL_PIR)
            End If
            If Not String.IsNullOrEmpty(AppSettings.MainAppSettingsNotInGrid.TrialKey) Then

                Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.TrialKey.Trim, False, "Trial")
                Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(oTRIAL_ACTIVATION_KEY, oRENTAL_PIR)
            End If
        Catch ex As Exception
            MsgBox("Error while enabling modules." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the license web service about one id, copies the returned rows into the typed
    ''' APP_RENTALS table by matching column names, and acts on the first row. A row not marked
    ''' expired stores its key and expiry as subscription or trial data and may show a bracketed
    ''' notice from COMMENTS. With no row, a normal start falls back to the stored license while a
    ''' connection test reports the id as invalid.
    ''' </summary>
    Public Sub Activation_Step_02_GetRentalActivationKeyFromCloud(ByVal oContractGuid As String, IsOnlyForTestingForTestingConnection As Boolean, RealSubscritionOrTrial As String)
        Try
            Dim oDsTem As New DsCloud
            oDsTem.APP_RENTALS.Clear()
            Dim dt As DataTable = Activation_Step_03_WebServiceLicenseValidator(oContractGuid)

            If Not IsNothing(dt) Then

                For Each oDr As DataRow In dt.Rows
                    Dim oDR2 As DsCloud.APP_RENTALSRow = CType(oDsTem.APP_RENTALS.NewRow, DsCloud.APP_RENTALSRow)

                    ' Only columns present in both tables are copied and null values are skipped,
                    ' so those fields keep the typed table's defaults.
                    For Each DC As DataColumn In oDsTem.APP_RENTALS.Columns
                        If oDr.Table.Columns.Contains(DC.ColumnName) Then
                            If Not IsDBNull(oDr.Item(DC.ColumnName)) Then
                                oDR2.Item(DC) = oDr.Item(DC.ColumnName)

                            End If
                        End If
                    Next

                    oDsTem.APP_RENTALS.Rows.Add(oDR2)
                Next


            End If
            If oDsTem.APP_RENTALS.Count > 0 Then


                ' An expired first row only shows a message and no key is stored, but its COMMENTS
                ' are still appended further down.
                If oDsTem.APP_RENTALS(0).ExpiredYN.ToUpper = "Y" Then
                    MsgBox("This application has License Id or Trial Key that has expired." & vbCrLf & "If you were given a Trial Key, remove it from the settings or contact TORSATRA365 (support@vendor.example)", MsgBoxStyle.Information, "TORSATRA365")

                Else
                    If RealSubscritionOrTrial = "S" Then
                        oRENTAL_ACTIVATION_KEY = oDsTem.APP_RENTALS(0).RENTAL_ACTIVATION_KEY
                        oRENTAL_EXPIRE_DATE = oDsTem.APP_RENTALS(0).EXPIRE_DATE

                        ' The last validated date and key are saved at most about once a day: a
                        ' validation 30 hours ago saves again, one 10 hours ago does not.
                        ' Activation_Step_05 relies on these two values when the service cannot be
                        ' reached.
                        If (Now() - AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedDate).TotalHours > 24 Then
                            'Record last validation date from cloud
                            AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedDate = Now()
                            AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedKey = oRENTAL_ACTIVATION_KEY
                            SaveAppSettingsChanges()
                        End If

                    Else
                        oTRIAL_ACTIVATION_KEY = oDsTem.APP_RENTALS(0).RENTAL_ACTIVATION_KEY
                        oTRIAL_EXPIRE_DATE = oDsTem.APP_RENTALS(0).EXPIRE_DATE
                    End If

                    If IsOnlyForTestingForTestingConnection Then
                        MsgBox("License Id / Trial Key successfully validated." & vbCrLf & oDsTem.APP_RENTALS(0).COMMENTS & vbCrLf & "Expire date: " & oDsTem.APP_RENTALS(0).EXPIRE_DATE.ToShortDateString, MsgBoxStyle.Information, "TORSATRA365")

                    Else
                        If Not String.IsNullOrWhiteSpace(oDsTem.APP_RENTALS(0).COMMENTS) Then

                            Dim errorStr As String = oDsTem.APP_RENTALS(0).COMMENTS

                            ' Only the text between the first [ and the next ] is shown: "Note
                            ' [Renew soon] x" shows "Renew soon". A ] that appears only before the
                            ' [ makes Substring throw, which goes to the catch and on to
                            ' Activation_Step_05.
                            If errorStr.Contains("[") AndAlso errorStr.Contains("]") Then

                                Dim p1 = errorStr.IndexOf("[")
                                Dim between As String = errorStr.Substring(p1 + 1, errorStr.IndexOf("]", p1 + 1) - p1 - 1)

                                If Not IsNothing(between) Then

                                    ' Text containing APPCRASH in any letter case is shown as
                                    ' critical and then ends the process through EXIT_APPLICATION.
                                    If between.ToUpper.Contains("APPCRASH") Then

                                        MsgBox(between, MsgBoxStyle.Critical, "TORSATRA365")
                                        EXIT_APPLICATION("StackOverflowException")
                                    Else
                                        MsgBox(between, MsgBoxStyle.Information, "TORSATRA365")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                ' Each successful call appends to the same string, so subscription and trial
                ' comments accumulate when both ids are set.
                oStringToBeUsedForAddOnValidation = oStringToBeUsedForAddOnValidation & oDsTem.APP_RENTALS(0).COMMENTS
                BMScommon.TorsatraSharedData.StringToBeUsedForAddOnValidation = oStringToBeUsedForAddOnValidation
                If oStringToBeUsedForAddOnValidation.Contains("HideDisabledMenuItems") Then
                    HideDisabledMenuItems = True
                End If
            Else
                If IsOnlyForTestingForTestingConnection Then
                    MsgBox("License Id / Trial Key is not valid." & vbCrLf & "Please contact TORSATRA365 (support@vendor.example)", MsgBoxStyle.Critical, "TORSATRA365")
                Else
                    Activation_Step_05_LaunchWithStoredLicense()
                End If
            End If
        Catch ex As Exception
            ' An exception anywhere in this method also falls back to the stored license, after
            ' the message.
            MsgBox("Error while validating License Id. " & vbCrLf & vbCrLf & "If the problem persists, please contact TORSATRA365 at support@vendor.example ", MsgBoxStyle.Critical, "TORSATRA365")
            Activation_Step_05_LaunchWithStoredLicense()
        End Try
    End Sub


    ''' <summary>
    ''' Calls the ValidateLicense web method and returns its table unchanged, or Nothing on any
    ''' error; Activation_Step_02 treats Nothing and zero rows alike. Along the way it stores
    ''' whether WebView2 is available and, when oChiv exists, passes it a line with the customer id,
    ''' OS, .NET and SSO details, or a failure note.
    ''' </summary>
    Public Function Activation_Step_03_WebServiceLicenseValidator(oLicenseId As String) As DataTable
        Try
            Dim oSer As New ValidateLicenseSvc1.ValidateLicenseSvcSoapClient
            Dim dt As DataTable = oSer.ValidateLicense(oLicenseId)
            Dim w2 = New TorroRo.Webview2Helper()
            IsWebview2AvaibleForThisApp = w2.IsWebview2Avaible(False)
            If dt.Rows.Count > 0 Then
                If Not IsNothing(oChiv) Then
                    oChiv.TE("WS Lic Validator --> Customer Id: " & dt(0)("CUSTOMER_ID") & " - " & My.Computer.Info.OSFullName & " - " & BMScommon.TorsatraSharedData.GetDotNetAndEnvironmentInfo() & " - WebView2=" & IsWebview2AvaibleForThisApp & " - SSO= " & AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO)
                End If
            Else
                If Not IsNothing(oChiv) Then
                    oChiv.TE("WS Lic Validator returned 0 rows/wrong lic")
                End If
            End If
            Return dt
        Catch ex As Exception
            If Not IsNothing(oChiv) Then
                oChiv.TE("WS Lic Validator Error. - " & ex.Message)
            End If
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Decrypts the activation key with clave, requires the APP_NAME prefix and reads the rest as
    ''' flag characters from the right: the last character is module 0, the one before it module 1,
    ''' and so on up to module 19. A "1" turns a module on; any other character leaves it as it was.
    ''' </summary>
    Private Sub Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(ByVal ActivationKey As String, ByVal clave As String)
        Try

            Dim oStringWithOutEncryption As String = TorroRo.SupportingRoutinesVb.Decrypt_Common(ActivationKey, clave)

            ' A key that does not decrypt to text starting with APP_NAME is ignored without any
            ' message.
            If Not Left(oStringWithOutEncryption, APP_NAME.Length) = APP_NAME Then
                Exit Sub
            End If

            ' For example, APP_NAME followed by twenty flags ending in "01" leaves those twenty
            ' flags, with module 0 on and module 1 off.
            oStringWithOutEncryption = Right(oStringWithOutEncryption, oStringWithOutEncryption.Length - APP_NAME.Length)
            Dim oModsEnabled As String = oStringWithOutEncryption

            ' Mid is 1-based and its start must be at least 1, and module n reads position Length
            ' - n, so the flag string needs at least 20 characters. With fewer, the first start
            ' below 1 throws, the catch shows the key message, and the flags already set stay on.
            If Mid(oStringWithOutEncryption, oStringWithOutEncryption.Length - 0, 1).ToString = "1" Then
                MODULE_0_ACTIVE = True
            End If


            If Mid(oModsEnabled, oModsEnabled.Length - 1, 1).ToString = "1" Then
                MODULE_1_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 2, 1).ToString = "1" Then
                MODULE_2_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 3, 1).ToString = "1" Then
                MODULE_3_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 4, 1).ToString = "1" Then
                MODULE_4_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 5, 1).ToString = "1" Then
                MODULE_5_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 6, 1).ToString = "1" Then
                MODULE_6_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 7, 1).ToString = "1" Then
                MODULE_7_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 8, 1).ToString = "1" Then
                MODULE_8_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 9, 1).ToString = "1" Then
                MODULE_9_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 10, 1).ToString = "1" Then
                MODULE_10_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 11, 1).ToString = "1" Then
                MODULE_11_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 12, 1).ToString = "1" Then
                MODULE_12_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 13, 1).ToString = "1" Then
                MODULE_13_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 14, 1).ToString = "1" Then
                MODULE_14_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 15, 1).ToString = "1" Then
                MODULE_15_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 16, 1).ToString = "1" Then
                MODULE_16_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 17, 1).ToString = "1" Then
                MODULE_17_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 18, 1).ToString = "1" Then
                MODULE_18_ACTIVE = True
            End If

            If Mid(oModsEnabled, oModsEnabled.Length - 19, 1).ToString = "1" Then
                MODULE_19_ACTIVE = True
            End If

        Catch ex As Exception
            MsgBox("There is a problem with the TORSATRA activation key", MsgBoxStyle.Information, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Fallback when the service gave no usable answer: if the last successful validation is less
    ''' than 45 days old, the saved key becomes the rental key, so a date 40 days back still starts
    ''' with modules and one 50 days back does not.
    ''' </summary>
    Private Sub Activation_Step_05_LaunchWithStoredLicense()

        Try
            If Not IsNothing(AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedDate) AndAlso
                    Not IsNothing(AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedKey) Then
                If AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedDate.AddDays(45) > Now() Then
                    MsgBox("The License Id was not validated, some functionality may not be available ", MsgBoxStyle.Critical, "TORSATRA365")
                    oRENTAL_ACTIVATION_KEY = AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedKey
                    oChiv.TE("Started app with License stored in settings")
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while Validating license (#258) " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Stamps LastUpdated and writes the whole AppSettings object to the encrypted config3.xml
    ''' path; on request it confirms success and copies the file into the backups folder with a time
    ''' stamp. A plain-text copy is written only when the machine's host name matches one of the two
    ''' names listed below.
    ''' </summary>
    Public Sub SaveAppSettingsChanges(Optional ShowConfirmationMsg As Boolean = False, Optional CreateBackup As Boolean = False)
        Try
            AppSettings.MainAppSettings.LastUpdated = Now()

            Dim OSuccess = BMScommon.SharedXmlSerializerUtility.SaveToEncryptedFile(AppSettings.MainAppSettings.ConfigEncryptedFilePath, AppSettings)
            If ShowConfirmationMsg Then
                If OSuccess Then
                    MsgBox("Changes Saved.", MsgBoxStyle.Information, "TORSATRA365")
                End If

            End If
            If CreateBackup Then
                BMScommon.SharedXmlSerializerUtility.CreateBackupFileWTimeStamp(AppSettings.MainAppSettings.ConfigEncryptedFilePath, BMScommon.TorsatraSharedData.ConfigFilesBackupsFolder)
            End If

            If System.Net.Dns.GetHostName().ToString.ToUpper = "DEVHOST1.EXAMPLE" OrElse System.Net.Dns.GetHostName().ToString.ToUpper = "DEVHOST2.EXAMPLE" Then
                BMScommon.SharedXmlSerializerUtility.SaveToXml(AppSettings.MainAppSettingsNotInGrid.ConfigNotEncryptedFilePath, AppSettings)
            End If
        Catch ex As Exception
            MsgBox("Error while updating config file. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' DES-encrypts UTF-8 text and returns it as Base64. The key is the UTF-8 bytes of the first
    ''' eight characters of strEncrKey, and DES needs exactly eight bytes, so a shorter key or one
    ''' with multi-byte characters throws; with the constant IV, the same text and key always give
    ''' the same output.
    ''' </summary>
    Public Function Encrypt(ByVal strText As String, ByVal strEncrKey As String) As String


        Dim byKey() As Byte = Nothing
        Dim IV() As Byte = {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8}

        Try


            byKey = System.Text.Encoding.UTF8.GetBytes(Left(strEncrKey, 8))
            Dim inputByteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(strText)
            Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
            Dim ms As New System.IO.MemoryStream()
            Dim cs As New System.Security.Cryptography.CryptoStream(ms, des.CreateEncryptor(byKey, IV), System.Security.Cryptography.CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()

            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            ' A failure comes back as an ordinary string starting with Error 28, so callers can
            ' tell it from a result only by its text.
            Return "Error 28 " & ex.Message
        End Try
    End Function


    ''' <summary>
    ''' Shifts each character code up by ENCRY_CODE: with 15, "A" (65) becomes "P" (80). Empty input
    ''' returns Nothing rather than an empty string, because OSALIDA is never assigned.
    ''' </summary>
    Public Function ENCRY(ByVal ENTRADA As String) As String

        Dim ENT As Char
        Dim OSALIDA As String = Nothing

        For J As Integer = 0 To ENTRADA.Length - 1
            ENT = CType(ENTRADA.Substring(J, 1), Char)
            OSALIDA += Chr(Asc(ENT) + ENCRY_CODE)
        Next

        ENCRY = OSALIDA

    End Function

    ''' <summary>
    ''' Reverses ENCRY by subtracting ENCRY_CODE, so "P" (80) gives back "A" (65). Empty input
    ''' returns Nothing, and Nothing as input throws on Length.
    ''' </summary>
    Public Function DESENCRY(ByVal ENTRADA As String) As String

        Dim ENT As Char
        Dim OSALIDA As String = Nothing

        For J As Integer = 0 To ENTRADA.Length - 1
            ENT = CType(ENTRADA.Substring(J, 1), Char)
            OSALIDA += Chr(Asc(ENT) - ENCRY_CODE)
        Next

        DESENCRY = OSALIDA

    End Function


    ''' <summary>
    ''' Creates a .lnk through the Windows Script Host COM object, pointing at Executable\Setup.exe
    ''' under the main application folder, and writes the icon from resources on first use. Returns
    ''' True when the link already exists, without updating it, or after saving a new one; on error
    ''' it shows the message and returns False.
    ''' </summary>
    Public Function CreateShortCut(ByVal shortcutName As String, ByVal oCreateOnDesktop As Boolean) As Boolean
        Try
            If Not My.Computer.FileSystem.FileExists(BMScommon.TorsatraSharedData.ConfigFilesFolder & "\AppIcon.ico") Then
                File.WriteAllBytes(BMScommon.TorsatraSharedData.ConfigFilesFolder & "\AppIcon.ico", My.Resources.AppIcon)
            End If
            Dim shortcutLocation As String

            If oCreateOnDesktop Then
                shortcutLocation = My.Computer.FileSystem.SpecialDirectories.Desktop
            Else
                shortcutLocation = AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder
            End If


            If My.Computer.FileSystem.FileExists(shortcutLocation & "\" & shortcutName & ".lnk") Then Return True

            Dim shell As IWshRuntimeLibrary.WshShell = New IWshRuntimeLibrary.WshShell
            Dim targetPath As String = AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder & "\Executable\Setup.exe"
            Dim workingDirectory As String = AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder & "\Executable"
            Dim IconLocation As String = AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder & "\Config Files\AppIcon.ico"
            Dim iIconNumber As Integer = 0

            Dim link As IWshRuntimeLibrary.IWshShortcut
            link = CType(shell.CreateShortcut(shortcutLocation & "\" & shortcutName & ".lnk"), IWshRuntimeLibrary.IWshShortcut)

            link.TargetPath = targetPath
            ' WindowStyle 1 opens the target in a normal window, and the icon location takes the
            ' form "path, index" with index 0.
            link.WindowStyle = 1
            link.Description = shortcutName
            link.WorkingDirectory = workingDirectory
            link.IconLocation = IconLocation & ", " & iIconNumber

            link.Save()

            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Describes the primary screen's pixel size and the DPI of a new form. Above 96 DPI it
    ''' prepends a warning with the scaling percent, so 120 DPI gives 125 %, and passes that warning
    ''' to oChiv.TE, which therefore must already exist.
    ''' </summary>
    Public Function GetScreenResolution() As String

        Try
            Dim iWidth As Integer = Windows.Forms.Screen.PrimaryScreen.Bounds.Width
            Dim iHeight As Integer = Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            Dim Foo As New Form()
            Using g As Graphics = Foo.CreateGraphics()


                Dim dpiX As Single, dpiY As Single
                With g
                    dpiX = .DpiX
                    dpiY = .DpiY

                End With

                Dim OwarningMessage As String = ""
                If dpiX > 96.0F Then
                    OwarningMessage = "The font-size is not 100%, some windows might not show correctly." & vbCrLf & "The current font size is: " & dpiX / 96.0F * 100.0F & "%" & "The scree resolution is: " & iWidth & " x " & iHeight & vbCrLf & vbCrLf
                    oChiv.TE(OwarningMessage)
                End If

                Return OwarningMessage & "Current Screen resolution: " & vbCrLf & "Width: " & iWidth & vbCrLf & "Height: " & iHeight & vbCrLf & "Dots per Inch (X): " & dpiX & vbCrLf & "Dots per Inch (Y): " & dpiY

            End Using

        Catch ex As Exception

            Return "Resolution cannot be determined"

        End Try


    End Function

    ''' <summary>
    ''' Reads DBVERSION from APPLICATION_GLOBAL and turns it into an integer by removing the dots,
    ''' so 1.2.3 becomes 123, the form that PopulateSiteList compares with 709. A missing row or a
    ''' non-numeric value throws, shows a message and returns 0.
    ''' </summary>
    Public Function GetVisualVersion(ByVal oConnectionString As String) As Integer

        Try

            Dim oSxmlEl2 As New XElement("s")
            oSxmlEl2.Add(New XCData(vbLf & vbLf &
                                    "       SELECT     DBVERSION" & vbLf &
                                    "FROM         APPLICATION_GLOBAL" & vbLf &
                                    vbLf & " "))

            Dim CommandText As String = oSxmlEl2.Value

            Dim oSqlConnection As New SqlConnection
            Dim oSqlCommand As New SqlCommand

            oSqlCommand.CommandText = CommandText
            oSqlCommand.Connection = oSqlConnection
            oSqlConnection.ConnectionString = oConnectionString

            oSqlConnection.Open()
            Dim sDbversion As String = Nothing
            Try
                sDbversion = oSqlCommand.ExecuteScalar
            Finally
                oSqlConnection.Close()
            End Try
            oSqlConnection = Nothing


            Return CType(sDbversion.Replace(".", ""), Integer)
        Catch ex As Exception
            MsgBox("Error while reading Visual Verison" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the server's productversion text begins with the character 8; any error
    ''' shows a message and returns False.
    ''' </summary>
    Public Function IsSql2000(ByVal oConnectionString As String) As Boolean

        Try

            Dim oSxmlEl2 As New XElement("s")
            oSxmlEl2.Add(New XCData(vbLf & vbLf &
                                    "  SELECT SERVERPROPERTY('productversion')" & vbLf &
                                    vbLf & " "))

            Dim CommandText As String = oSxmlEl2.Value

            Dim oSqlConnection As New SqlConnection
            Dim oSqlCommand As New SqlCommand

            oSqlCommand.CommandText = CommandText
            oSqlCommand.Connection = oSqlConnection
            oSqlConnection.ConnectionString = oConnectionString

            oSqlConnection.Open()
            Dim sDbversion As String = Nothing
            Try
                sDbversion = oSqlCommand.ExecuteScalar
            Finally
                oSqlConnection.Close()
            End Try

            If sDbversion.StartsWith("8") Then
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox("Error while reading Sql server Version" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a backup path in ConfigFilesBackupsFolder from the file name and the current time,
    ''' without zero padding, so a file saved at hour 9, minute 5, second 3 ends in _9_5_3 rather
    ''' than _09_05_03. Seconds are the finest unit, so two backups in the same second get the same
    ''' name.
    ''' </summary>
    Public Function BuildBackupFileNameWithPathAndTimeStamp(ByVal oOriginalFileNameWithPath) As String
        Try
            Dim oSaveTime As String = Now.Year & "_" & Now.Month & "_" & Now.Day & "_" & Now.Hour & "_" & Now.Minute & "_" & Now.Second
            Dim oOriginalFileNameNoExten As String = Path.GetFileNameWithoutExtension(oOriginalFileNameWithPath)
            Dim oFileExtension As String = System.IO.Path.GetExtension(oOriginalFileNameWithPath)

            Return BMScommon.TorsatraSharedData.ConfigFilesBackupsFolder & "\" & oOriginalFileNameNoExten & "_" & oSaveTime & oFileExtension

        Catch ex As Exception
            MsgBox("Error while building backup file name " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' SYSADM always gets access, everyone does while permission control is off, and nobody else
    ''' does when the permission file is missing; otherwise access needs a row with this module and
    ''' user, compared without case and with single quotes doubled for the filter. Errors return
    ''' False.
    ''' </summary>
    Public Function HAS_PERMISSION_TO_ACCESS_MODULE(ByVal oMODULE As String, ByVal oUSER_ID As String) As Boolean
        Try
            If oUSER_ID.ToUpper = "SYSADM" Then
                Return True
            End If

            If Not oENABLE_PERMMSION_CTROL Then
                Return True
            End If

            Dim ds As New DsPermissionsModules

            If My.Computer.FileSystem.FileExists(oMODULES_PERMISSIONS_FILE_WITH_PATH) Then
                ds.MODULES_PERMISSION_CTROL.ReadXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)
            Else
                Return False
            End If


            ds.MODULES_PERMISSION_CTROL.CaseSensitive = False
            Dim dv As New DataView(ds.MODULES_PERMISSION_CTROL)
            dv.RowFilter = "MODULE ='" & Replace(oMODULE, "'", "''") & "' AND " & "USER_ID='" & Replace(oUSER_ID, "'", "''") & "'"

            If dv.Count = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("Error while vefiying permissions" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

    End Function


    'STEP 13 -2023-09-06
    Public Function GetDescription(EnumConstant As [Enum]) As String

        ' Returns the Description attribute text of an enum member, or the member name when it has
        ' none.
        Dim fi As Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())

        Dim attr As ComponentModel.DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute),
         False), ComponentModel.DescriptionAttribute())

        If attr.Length > 0 Then

            Return attr(0).Description

        Else
            Return EnumConstant.ToString()

        End If
    End Function

    'STEP 15 (added) '- 2023-09-19
    Public Function ConvertListOfStringToCsv(listOfStrings As List(Of String)) As String
        ' Each item is wrapped in single quotes and joined with commas, so A and B give 'A','B',
        ' and an empty list gives an empty string.
        Dim delimiter As String = ","
        Return String.Join(delimiter, listOfStrings.Select(Function(x) $"'{x}'"))
    End Function

    ' Splits a comma separated site list (quoted or bare values) into its individual site ids.
    Public Function SplitSiteList(csv As String) As List(Of String)
        ' Inside quotes, a doubled quote is one quote and commas are kept. Outside quotes,
        ' whitespace is dropped, even within a bare value. For example, "'A', 'B''C' , D" gives A,
        ' B'C and D.
        Dim result As New List(Of String)
        ' A null or empty list gives no sites.
        If String.IsNullOrEmpty(csv) Then Return result
        Dim current As New System.Text.StringBuilder
        Dim inQuotes As Boolean = False
        Dim hasToken As Boolean = False
        Dim i As Integer = 0
        ' A quote that is never closed keeps the parser in quoted mode to the end, so 'A,B gives
        ' the single value A,B.
        While i < csv.Length
            Dim c As Char = csv(i)
            If inQuotes Then
                If c = "'"c Then
                    ' A doubled quote inside a quoted value is one literal quote, and both
                    ' characters are consumed.
                    If i + 1 < csv.Length AndAlso csv(i + 1) = "'"c Then
                        current.Append("'"c)
                        i += 1
                    Else
                        inQuotes = False
                    End If
                Else
                    current.Append(c)
                End If
            ElseIf c = "'"c Then
                ' Text right after a closing quote joins the same value, so 'A'B gives AB.
                inQuotes = True
                hasToken = True
            ElseIf c = ","c Then
                ' A comma always ends a value, so ",A" or "A,,B" give empty entries.
                result.Add(current.ToString())
                current.Clear()
                hasToken = False
            ElseIf Not Char.IsWhiteSpace(c) Then
                current.Append(c)
                hasToken = True
            End If
            i += 1
        End While
        ' hasToken keeps a final '' as an empty entry. A trailing comma adds nothing, because it
        ' clears both the buffer and the flag.
        If hasToken OrElse current.Length > 0 Then
            result.Add(current.ToString())
        End If
        Return result
    End Function

    ''' <summary>
    ''' Replaces every character that is invalid in a file name with an underscore. That set
    ''' includes the backslash and the colon, so C:\a\b.txt comes back as C__a_b.txt.
    ''' </summary>
    Public Function GetCleanFileNameWithPath(ByVal oDirtyFileNameWithPath As String) As String

        Dim invalid As Char() = IO.Path.GetInvalidFileNameChars()

        For Each c As Char In invalid
            oDirtyFileNameWithPath = oDirtyFileNameWithPath.Replace(c, "_")
        Next

        Return oDirtyFileNameWithPath

    End Function

    ''' <summary>
    ''' Lists user ids from SYSUSERAUTH through the SYSADM connection, leaving out names starting
    ''' with DB_, the fixed system names and names ending in #. Returns Nothing instead of an empty
    ''' list when no rows come back, which is also the result of a failed query, since
    ''' GenericTableFiller does not rethrow.
    ''' </summary>
    Public Function GetActiveUsers(oCstring As String) As List(Of String)

        Try
            Dim oSXMLEL2 As New XElement("s")
            ' [_] matches a literal underscore, because a bare _ in LIKE matches any single
            ' character.
            oSXMLEL2.Add(New XCData(vbLf & vbLf & "SELECT        NAME AS USER_ID" & vbLf &
                                        "FROM            SYSUSERAUTH AS A" & vbLf &
                                        "WHERE        (UPPER(NAME) NOT LIKE 'DB[_]%') AND (UPPER(NAME) NOT IN ('SYSADM', 'SYSREP', 'SYSSQL', 'EIS', 'SYS', 'DBO', 'GUEST', 'PUBLIC', 'SYSTEM', 'DBSNMP')) AND" & vbLf &
                                        "                          (NOT (UPPER(NAME) LIKE '%#'))" & vbLf &
                                        "ORDER BY USER_ID" & vbLf & vbLf & " "))

            Dim oSQLCommandText As String = oSXMLEL2.Value
            Dim oSqlCommand As New SqlClient.SqlCommand
            oSqlCommand.CommandText = oSQLCommandText
            Dim oTable As New DataTable
            Call GenericTableFiller(oTable, oSqlCommand, oCONEXSTRING_SYSADM)
            oSqlCommand = Nothing

            If oTable.Rows.Count = 0 Then
                Return Nothing
            End If

            Dim oActiveUsers As New List(Of String)
            For Each oRow In oTable.Rows
                oActiveUsers.Add(oRow(0))
            Next

            Return oActiveUsers

        Catch ex As Exception
            MsgBox("Error while getting list of valid users " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns full paths of every .rdl file in the reports module folder and its subfolders,
    ''' ordered by file name alone, so files from different subfolders interleave; a missing folder
    ''' shows a message and returns Nothing.
    ''' </summary>
    Public Function GetListOfReportFilesInReportFolder() As List(Of String)
        Try
            Dim patternConfigFile As String = "*.rdl"
            Dim di As DirectoryInfo = New DirectoryInfo(oRDL_FILES_FOR_REPORTS_MODULE_FOLDER_PATH)

            Dim RFiles() As FileInfo = di.GetFiles(patternConfigFile, SearchOption.AllDirectories)
            Dim oFileNameWPathList As New List(Of String)

            For Each Fi As FileInfo In RFiles.OrderBy(Function(x) x.Name)
                oFileNameWPathList.Add(Fi.FullName)
            Next

            Return oFileNameWPathList

        Catch ex As Exception
            MsgBox("Error while getting list of report files " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the reports the current user may run. SYSADM, or anyone while permission control is
    ''' off, gets every file in the reports folder; others get the paths listed for them in the
    ''' permission file that still exist in that folder, and without a permission file that list is
    ''' empty.
    ''' </summary>
    Public Function GetListOfReportsThatCurrentUserCanRun() As List(Of String)
        Try
            Dim oFilesActive As New List(Of String)
            Dim ds As New DsPermissions

            If IO.File.Exists(oREPORT_PERMISSIONS_FILE_WITH_PATH) Then
                ds.ReportsPermissions.ReadXml(oREPORT_PERMISSIONS_FILE_WITH_PATH)
            End If

            Dim oAllFilesList As New List(Of String)
            oAllFilesList = GetListOfReportFilesInReportFolder()


            If USUARIO.ToUpper = "SYSADM" Or oENABLE_PERMMSION_CTROL = False Then
                For Each oReportPath In oAllFilesList
                    oFilesActive.Add(oReportPath)
                Next
                Return oFilesActive.Distinct.ToList
            End If

            Dim dv As New DataView(ds.ReportsPermissions)
            ' Rows are matched with LIKE on the user id, after doubling any quote in it so the
            ' filter string stays well formed.
            dv.RowFilter = "UserId Like '" & Replace(USUARIO, "'", "''") & "'"

            For i As Integer = 0 To dv.Count - 1
                ' Paths are compared exactly, so a permission saved under a path that no longer
                ' matches the folder scan, for example after the main folder moved, grants
                ' nothing.
                If oAllFilesList.Contains(dv(i)("ReportPath")) Then
                    oFilesActive.Add(dv(i)("ReportPath"))
                End If
            Next

            Return oFilesActive.Distinct.ToList

        Catch ex As Exception
            MsgBox("Error while getting list of reports allowed to run " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try

    End Function


End Module
