Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.ComponentModel
Imports System.IO
Imports BMScommon.SingleSignOn
Imports System.Deployment.Application
Imports BMScommon
Imports VelviDex.Settings
Imports System.Configuration
Imports System.Reflection
Imports Oracle.ManagedDataAccess.Client
Imports System.Text.RegularExpressions
Imports BMScommon.OracleScriptsExecutor
Imports BMScommon.SqlScriptsExecutor
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SQLite
Imports TorroRo

''' <summary>
''' Module1 holds the application's shared state and its startup path. Main prepares folders, the
''' SQLite config table, settings and theme, runs SSO detection, login and license activation, then
''' opens the main form. The other public members are helpers the forms call for grids, PDF folder
''' paths, email checks, document references and post-processing scripts. The public fields act as
''' globals, so USUARIO, AppSettings, oChiv and the MODULE_n_ACTIVE flags must be filled by Main's
''' sequence before a form reads them.
''' </summary>
Module Module1

    ''' <summary>
    ''' Main creates this from the main app folder and then fills it with LoadFromEncryptedXml.
    ''' Almost every helper below reads connection strings, the database platform type and feature
    ''' switches from it, so calling a helper before Main has loaded the encrypted config leaves it
    ''' working on a bare instance or on Nothing.
    ''' </summary>
    Public Property AppSettings As VelviDex.Settings.AppSettingsCollections
    ''' <summary>
    ''' Main creates this only when the encrypted config exists, because it needs the loaded company
    ''' name and DB version. It is then handed to InfraWinHelper and TorsatraSharedData. Many
    ''' helpers call oChiv.TE directly and so assume Main got that far. The license validator and
    ''' its fallback are the only places that test it for Nothing first.
    ''' </summary>
    Public Property oChiv As BMScommon.Chiv
    ''' <summary>
    ''' At startup this number is compared with My.Settings.oLocalCurrentGridLayoutVersion. When the
    ''' stored number is lower, every saved grid layout file is deleted and the stored number is
    ''' raised to match, so the reset happens once per user settings. Raising this constant to any
    ''' larger integer forces one more reset; lowering it has no effect.
    ''' </summary>
    Public Property oCURRENT_GRID_LAYOUT_VERSION As Integer = 20230223 'We need to reset the layouts every time we move a column.


    Public Property USUARIO As String = "" 'We are not handling Roles
    Public Property oPSW As String = vbNullString

    Public Property oLOG_FILE_WITH_PATH As String
    Public oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD As String = ""
    Public oRDL_FILES_FOLDER_PATH_ORACLE_TEMPLATES As String = ""
    ''' <summary>
    ''' Activation_Step_02 fills this for a subscription lookup ("S"), or Activation_Step_05 fills
    ''' it from the stored key. Activation_Step_01 then decodes it in Activation_Step_04. It starts
    ''' as an empty string rather than Nothing, so Step 04's Is Nothing guard does not stop it.
    ''' </summary>
    Public oRENTAL_ACTIVATION_KEY As String = ""
    ''' <summary>
    ''' Filled from EXPIRE_DATE of the first returned rental row when a subscription lookup succeeds
    ''' and the row is not expired. The string initializer is converted to a Date by VB.
    ''' </summary>
    Public oRENTAL_EXPIRE_DATE As DateTime = "1/1/1900"
    ''' <summary>
    ''' Passed as the clave argument to Decrypt for both the rental key and the trial key. Decrypt
    ''' takes only the first eight characters of it as the DES key.
    ''' </summary>
    Public oRENTAL_PIR As String = "<ACTIVATION_KEY_SECRET>"
    ''' <summary>
    ''' Activation_Step_02 fills this when it is called with "T". Activation_Step_01 then decodes it
    ''' with the same oRENTAL_PIR key used for the subscription key.
    ''' </summary>
    Public oTRIAL_ACTIVATION_KEY As String = ""

    ''' <summary>
    ''' Filled from EXPIRE_DATE of the first returned rental row on a successful trial lookup that
    ''' is not expired.
    ''' </summary>
    Public Property oTRIAL_EXPIRE_DATE As Date = "1/1/1900"

    ''' <summary>
    ''' Each subscription or trial lookup that returns a row appends that row's COMMENTS, expired or
    ''' not. The running total is then copied into
    ''' TorsatraSharedData.StringToBeUsedForAddOnValidation, so with both a subscription and a trial
    ''' key the two comments end up concatenated.
    ''' </summary>
    Public oStringToBeUsedForAddOnValidation As String = "" 'This is exclusively used to test the AddOns for RentalApps since they access other modules directly

    'PASS info TO the TABS on the Form AND THEY MUST CHECK A VALUE ON LOAD TO SEE IF THE GRID LAYOUT MUST BE RESET
    Public oRESET_GRID_LAYOUTS_INV As Boolean = False
    Public oRESET_GRID_LAYOUTS_CO As Boolean = False
    Public oRESET_GRID_LAYOUTS_CUST_STMT As Boolean = False
    Public oRESET_GRID_LAYOUTS_CUST_SUMMARY As Boolean = False
    Public oRESET_GRID_LAYOUTS_PO As Boolean = False
    Public oRESET_GRID_LAYOUTS_QUO As Boolean = False
    Public oRESET_GRID_LAYOUTS_PACKLIST As Boolean = False
    Public oRESET_GRID_LAYOUTS_PICKLIST As Boolean = False
    Public oRESET_GRID_LAYOUTS_PAYMENT As Boolean = False
    Public oRESET_GRID_LAYOUTS_ACH As Boolean = False
    Public oRESET_GRID_LAYOUTS_WIRE_TRANSFER As Boolean = False
    Public oRESET_GRID_LAYOUTS_TRAVELLERS As Boolean = False
    Public oRESET_GRID_LAYOUTS_RMA As Boolean = False
    Public oRESET_GRID_LAYOUTS_DUNNING_LETTERS As Boolean = False

    ''' <summary>
    ''' Module switches. Activation_Step_04 turns on 0 through 19 from the decrypted key, and the
    ''' special function code turns on 0 through 20. No code in this module sets a flag back to
    ''' False. After both steps, Main treats the app as not activated when flags 0 through 14 are
    ''' all still False.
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

    ''' <summary>
    ''' PrepareForDocuSign stores the USER_DEF_FIELDS ID of the 'Envelope Id' field here. It stays
    ''' an empty string until that method runs, and it becomes Nothing when the query finds no row,
    ''' because ExecuteScalar then returns Nothing.
    ''' </summary>
    Public oPoDocuSignCustomizableUdfId As String = ""

    ''' <summary>
    ''' Activation_Step_03 sets this each time the web service call returns without an exception.
    ''' When no subscription or trial key is configured the validator is never called, so the flag
    ''' stays False.
    ''' </summary>
    Public Property IsWebView2AvailableForThisApp As Boolean = False

    ''' <summary>
    ''' Main reads this as soon as the login dialog closes. When it is True, Main returns at once,
    ''' before licensing or the main form.
    ''' </summary>
    Public Property oFloginCancelled As Boolean = False
    ''' <summary>
    ''' Copied from MAX_SITES_COUNT in the first row the license web service returns, when that
    ''' value is not DBNull. Otherwise it keeps 0 or the value from an earlier lookup.
    ''' </summary>
    Public Property oMAX_SITES_COUNT As Integer = 0
    Public Property InstanceName As String = ""

    ''' <summary>
    ''' Startup entry point; its steps must run in this order. First come the shared folders and the
    ''' SQLite table, then the log and RDL paths, the grid layout reset, the settings object,
    ''' missing folders and templates, and the theme. Next it either loads the encrypted config and
    ''' runs SSO plus login, or offers to create the config and exits. Only then does it validate
    ''' licenses, check that a module is enabled, warn about DPI, create RDL subfolders, publish
    ''' settings to BMScommon and show FPrincipal modally. When FPrincipal closes, Main returns and
    ''' the app ends.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        ' All startup steps share this Try, so a failure anywhere stops startup with one of the
        ' two messages in the catch instead of an unhandled exception.
        Try

            'Begin Version 2024 Automatic Updates Solution
            '=============================================
            'If this method is called, IMMEDIATELY, it will check if the app was installed as 2024 version.
            '
            'HOWEVER, the INITIAL INSTALLATION MUST HAPPEN manually from a shared folder. 
            'If not, the SSO will not be able to show the next time the user logs-in.
            '
            'IMPORTANT Before clicking each Publish task: Create a new settings Version in Settings Options --> Set Version prompt. 
            'Add the description of the release and set it to Published two minutes before actually running the publishing tasks.

            BMScommon.TorsatraSharedData.CheckForUpdatesFromLocalNetworkWhenInstalled2024()

            ' AssemblyResolve is raised when the runtime cannot find an assembly by itself.
            ' Hooking the add-on manager's resolver here, before settings and forms load, lets
            ' add-on references be resolved during the rest of startup.
            Dim oAddOnManager As New TorroRo.AddOnsManager
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf oAddOnManager.ResolveMissingAssembly
            ' AssemblyLoad is raised for every assembly loaded into the domain after this point,
            ' so the shared handler sees each one loaded by the rest of startup.
            AddHandler AppDomain.CurrentDomain.AssemblyLoad, AddressOf BMScommon.TorsatraSharedData.OnAssemblyLoad

            ' This must run first, because the table creation and every path assignment below read
            ' TorsatraSharedData folder properties and the config database connection after this
            ' call.
            BMScommon.TorsatraSharedData.InitializeFoldersAndConfigDb("QUASATOR", IO.Path.GetFullPath("D:\Ficticious V drive\DotNetApps\TORSATRA-TORTEREN"), Nothing)
            ' Creates the last-sent table, or adds its newer columns if they are missing, so that
            ' UpdateLastSentDateInSqliteConfigDb and GetLastSentDateFromSqliteConfigDb later find
            ' the schema they query.
            CreatePaperlessDocumentsLastSentTableInConfigDb()
            ' The per-user roaming-and-local config path is taken now but only checked later, once
            ' oChiv exists, so that a missing user.config can be passed to oChiv.TE.
            Dim confif As Configuration = ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal)
            Dim ConfigFilePath As String = confif.FilePath
            'End Version 2024 Automatic Updates Solution
            '=============================================

            oLOG_FILE_WITH_PATH = BMScommon.TorsatraSharedData.ObfuscatedFolder + "\App Log QUASATOR.torsatra"
            ' Both RDL paths must be set before
            ' VERIFY_AND_CORRECT_FOLDERS_AND_TEMPLATES_IF_MISSING runs. That method creates both
            ' folders and writes the Oracle templates zip into the second one.
            oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD = BMScommon.TorsatraSharedData.RdlFilesFolder + "\Dashboard Reports"
            oRDL_FILES_FOLDER_PATH_ORACLE_TEMPLATES = BMScommon.TorsatraSharedData.RdlFilesFolder + "\Oracle Templates"
            ' For example, if the stored value is below the constant, all layout files are deleted
            ' and the stored value is set equal to the constant, so the next start skips this
            ' block.
            If My.Settings.oLocalCurrentGridLayoutVersion < oCURRENT_GRID_LAYOUT_VERSION Then
                InfraWinHelper.DeleteAllGridLayoutFilesForAllUsers()
                My.Settings.oLocalCurrentGridLayoutVersion = oCURRENT_GRID_LAYOUT_VERSION
            End If

            ' The two config file paths are set right after construction so that the FileExists
            ' test below and the settings window can find config2.xml and its unencrypted
            ' companion.
            AppSettings = New VelviDex.Settings.AppSettingsCollections(BMScommon.TorsatraSharedData.MainAppFolder)
            AppSettings.MainAppSettings.ConfigEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder + "\config2.xml"
            AppSettings.MainAppSettingsNotInGrid.ConfigNotEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder + "\config2NotEncrypted.xml"

            ' This runs before the config check, so even a first start without config2.xml still
            ' gets its folders, templates and shortcut.
            VERIFY_AND_CORRECT_FOLDERS_AND_TEMPLATES_IF_MISSING()

            'These two settings are not dependent on the settings in sql config
            APPLY_THEME(My.Settings.ThemeIndex)

            ' The encrypted config decides the path. With the file, the user goes through SSO
            ' detection and the login dialog. Without it, the app offers the settings window and
            ' then ends through EXIT_APPLICATION whichever answer is given.
            If My.Computer.FileSystem.FileExists(AppSettings.MainAppSettings.ConfigEncryptedFilePath) Then

                AppSettings.LoadFromEncryptedXml()
                ' Whatever the loaded file held for the main folder and the two config paths is
                ' overwritten here with the current machine's TorsatraSharedData folders.
                AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder = BMScommon.TorsatraSharedData.MainAppFolder
                AppSettings.MainAppSettings.ConfigEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder + "\config2.xml"
                AppSettings.MainAppSettingsNotInGrid.ConfigNotEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder + "\config2NotEncrypted.xml"

                ' oChiv needs the loaded company name and DB version, which is why it is built
                ' only after LoadFromEncryptedXml. Every later oChiv.TE call depends on this line
                ' having run.
                oChiv = New Chiv(TorsatraSharedData.MainAppName, TorsatraSharedData.MainAppVersion.ToString, AppSettings.MainAppSettingsNotInGrid.CompanyName, AppSettings.MainAppSettingsNotInGrid.DbVersion.ToString)

                'First verify that the user config file exists.
                If Not My.Computer.FileSystem.FileExists(ConfigFilePath) Then
                    oChiv.TE("User Config file not found.")
                End If

                'This function checks the username in the settings and if not empty, checks if the current pc login matches the mapping in SSO
                DetermineStartWithSSO()

                ' DetermineStartWithSSO has already run, so USUARIO and StartAppWithSSO are set
                ' before the login dialog opens.
                Dim oFlogin As New Flogin1
                oFlogin.ShowDialog()

                ' Returning here leaves Main, which ends the process, because no other form has
                ' been started.
                If oFloginCancelled Then
                    Exit Sub
                End If


            Else
                If MessageBox.Show("The configuration file file was not found. " + vbNewLine + "Would you like to open the settings window and create it?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then
                    ' The settings window opens modally. EXIT_APPLICATION then ends the process
                    ' with End, so a config created in that window is read only on the next start.
                    Dim oFsettings = My.Forms.FSettings2
                    oFsettings.ShowDialog()

                    EXIT_APPLICATION("The application will exit. " + vbNewLine + "Please open it again.")
                Else
                    EXIT_APPLICATION("The application will exit.")
                End If
            End If

            'Code below determines if the app was upgraded and informs the SysAdm that he should share the updated MSI file/folder with the end user.
            If My.Settings.ClientAppVersion <> TorsatraSharedData.MainAppVersion.ToString Then
                ' A difference between the stored client version and the running assembly version
                ' is written back and saved at once, so this oChiv.TE message is sent once per
                ' version change per user profile.
                My.Settings.ClientAppVersion = TorsatraSharedData.MainAppVersion.ToString
                My.Settings.Save()
                oChiv.TE("Updated client to " + TorsatraSharedData.MainAppVersion.ToString)
            End If

            'Everything below is only executed after the app is ran
            Activation_Step_01_ENABLE_TRIAL_OR_RENTAL_MODULES()

            'Validate if app was activated with special function code
            ActivateAppUsingSpecialFunctionCode()

            ' Only flags 0 through 14 take part in this test, so a key that enables only
            ' higher-numbered modules still counts as not activated here.
            If MODULE_0_ACTIVE = False _
         AndAlso MODULE_1_ACTIVE = False _
          AndAlso MODULE_2_ACTIVE = False _
           AndAlso MODULE_3_ACTIVE = False _
           AndAlso MODULE_4_ACTIVE = False _
           AndAlso MODULE_5_ACTIVE = False _
           AndAlso MODULE_6_ACTIVE = False _
           AndAlso MODULE_7_ACTIVE = False _
           AndAlso MODULE_8_ACTIVE = False _
           AndAlso MODULE_9_ACTIVE = False _
           AndAlso MODULE_10_ACTIVE = False _
           AndAlso MODULE_11_ACTIVE = False _
           AndAlso MODULE_12_ACTIVE = False _
           AndAlso MODULE_13_ACTIVE = False _
           AndAlso MODULE_14_ACTIVE = False Then
                If MessageBox.Show("This application has not been activated yet." + vbNewLine + "Would you like to open the settings window?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then
                    ' At this point USUARIO comes from SSO or from the login dialog. Any user
                    ' other than SYSADM is stopped before the settings window opens.
                    If USUARIO.ToUpper <> "SYSADM" Then
                        MsgBox("You must login as SYSADM", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If

                    Dim oFsettings = My.Forms.FSettings2
                    oFsettings.ShowDialog()

                    EXIT_APPLICATION("The application will exit.")

                Else
                    EXIT_APPLICATION("The application will exit.")
                End If
                ' Reached only when EXIT_APPLICATION returns instead of ending the process, which
                ' happens when its MsgBox throws.
                Exit Sub

            End If

            'Added March 2023
            'Warning message for low screen resolution
            Using oGraphicQuasator As Graphics = Flogin1.CreateGraphics()
                If oGraphicQuasator.DpiX > 96 Then
                    MsgBox(GetScreenResolution, MsgBoxStyle.Information, "TORSATRA365")
                End If
            End Using

            ' This runs after login and licensing because it queries SQL Server through
            ' AppSettings.ConnectionStringSysadmSql. For the OracleEbsi platform it returns at
            ' once.
            CREATE_SUBFOLDERS_FOR_RDL_FROM_CUSTOMIZABLE_UDF(TorsatraSharedData.RdlFilesFolder)
            InfraWinHelper.oChiv = oChiv

            ' Settings are copied into BMScommon's shared data only after login, so CurrentUser
            ' receives the final USUARIO value and iChiv receives the oChiv built above.
            BMScommon.TorsatraSharedData.SqlDatabasesArray = {AppSettings.MainAppSettings.SqlDatabaseName}
            BMScommon.TorsatraSharedData.SqlServerName = AppSettings.MainAppSettings.SqlServerName
            BMScommon.TorsatraSharedData.SysadmPassword = AppSettings.MainAppSettingsNotInGrid.SysadmPassword
            BMScommon.TorsatraSharedData.CurrentUser = USUARIO
            BMScommon.TorsatraSharedData.iChiv = oChiv

            ' IsNetworkDeployed is tested first, and AndAlso short-circuits, because
            ' ApplicationDeployment.CurrentDeployment throws when the app was not
            ' network-deployed.
            If ApplicationDeployment.IsNetworkDeployed AndAlso ApplicationDeployment.CurrentDeployment.IsFirstRun Then
                oChiv.TE("IsFirstRun " + Environment.UserName)
            End If

            ' The main form is shown modally from Main. When it closes, Main returns and the
            ' process ends.
            Dim oFprincipal As New FPrincipal
            oFprincipal.WindowState = FormWindowState.Maximized
            oFprincipal.ShowDialog()

        Catch ex As Exception
            ' Failures that surface as a null reference are reported as a database connection
            ' problem, with advice about deleting config2.xml. Every other exception gets the
            ' general startup message.
            If ex.Message.ToString.Contains("Object reference not set to an instance of an object") Then
                MsgBox("Can't connect to the database. Please verify the settings." + vbNewLine + "If you can't open the Settings window, delete the config2.xml file located in the Config Files subfolder within the app main folder and try again." + vbNewLine + vbNewLine + "Error details: " + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Else
                MsgBox("Error while starting the TORSATRA-QUASATOR app." + vbNewLine + " Please check the settings or delete the config file located within the app main folder and try again." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the license steps. It acts only while today is before the cutoff date written in
    ''' the comparison, and only when the SpecialFunction setting equals the fixed code. In that
    ''' case it turns on all 21 module flags; otherwise the flags stay as the license steps left
    ''' them. VB converts the string literal to a Date before comparing.
    ''' </summary>
    Private Sub ActivateAppUsingSpecialFunctionCode()
        Try

            'Validate if app was activated with special function code
            If Today.Date < "2025/01/01" Then
                If Not String.IsNullOrEmpty(AppSettings.MainAppSettings.SpecialFunction) Then
                    If AppSettings.MainAppSettings.SpecialFunction = "<SPECIAL_FUNCTION_CODE>" Then
                        'Add records for all modules
                        MODULE_0_ACTIVE = True
                        MODULE_1_ACTIVE = True
                        MODULE_2_ACTIVE = True
                        MODULE_3_ACTIVE = True
                        MODULE_4_ACTIVE = True
                        MODULE_5_ACTIVE = True
                        MODULE_6_ACTIVE = True
                        MODULE_7_ACTIVE = True
                        MODULE_8_ACTIVE = True
                        MODULE_9_ACTIVE = True
                        MODULE_10_ACTIVE = True
                        MODULE_11_ACTIVE = True
                        MODULE_12_ACTIVE = True
                        MODULE_13_ACTIVE = True
                        MODULE_14_ACTIVE = True
                        MODULE_15_ACTIVE = True
                        MODULE_16_ACTIVE = True
                        MODULE_17_ACTIVE = True
                        MODULE_18_ACTIVE = True
                        MODULE_19_ACTIVE = True
                        MODULE_20_ACTIVE = True

                        oChiv.TE("Paperless activated with special function")

                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while running special function" + vbNewLine + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one of three embedded style libraries globally through the Infragistics StyleManager,
    ''' then disposes the resource stream. The index arrives as a string and is matched against the
    ''' numeric cases 0, 1 and 2. Main passes My.Settings.ThemeIndex.
    ''' </summary>
    Public Sub APPLY_THEME(oTHEME_INDEX As String)
        Try
            Dim Theme2Apply As System.IO.Stream = Nothing
            Select Case oTHEME_INDEX
                Case 0
                    Theme2Apply = [Assembly].GetExecutingAssembly().GetManifestResourceStream(Nothing, "ZENDEVIK.TORSATRA_IG_Light_2013_11_25.isl")
                Case 1
                    Theme2Apply = [Assembly].GetExecutingAssembly().GetManifestResourceStream(Nothing, "ZENDEVIK.TORSATRA_IG_Dark_2013_9.isl")
                Case 2
                    Theme2Apply = [Assembly].GetExecutingAssembly().GetManifestResourceStream(Nothing, "ZENDEVIK.TORSATRA_Office2007Blue_2013_9.isl")
            End Select
            Infragistics.Win.AppStyling.StyleManager.Load(Theme2Apply)
            Theme2Apply.Dispose()
        Catch ex As Exception
            MsgBox("Error while loading theme" + vbNewLine + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Creates the folder only when it does not exist yet. A failure shows a message and returns
    ''' normally, so callers continue even when the folder could not be made.
    ''' </summary>
    Public Sub CREATE_FOLDER_FOR_PDF_FILES(oCOMPLETE_PATH As String)
        Try
            If Not My.Computer.FileSystem.DirectoryExists(oCOMPLETE_PATH) Then
                My.Computer.FileSystem.CreateDirectory(oCOMPLETE_PATH)
            End If
        Catch ex As Exception
            MsgBox("There was a problem creating the required folders..." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Shows the message, then the End statement stops the whole process immediately. No code after
    ''' a call to this method runs unless the MsgBox itself throws.
    ''' </summary>
    Public Sub EXIT_APPLICATION(oMESSAGE As String)
        Try
            MsgBox(oMESSAGE, MsgBoxStyle.Information)
            End
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Each entry is one line: the timestamp, USUARIO, the app version and the message with CR and
    ''' LF removed, so a multi-line message still stays on one line. The file is opened in append
    ''' mode and closed on every call. Any failure, including a path that is still Nothing, is
    ''' swallowed, so logging does not interrupt the caller.
    ''' </summary>
    Public Sub LOG_TO_FILE(msg As String)
        Try
            Dim oStreamWriter As New System.IO.StreamWriter(oLOG_FILE_WITH_PATH, True)
            oStreamWriter.WriteLine(Now & " | " & USUARIO & " | " & TorsatraSharedData.MainAppVersion.ToString & " | " & msg.Replace(vbCr, "").Replace(vbLf, ""))
            oStreamWriter.Close()
        Catch ex As Exception 'Aug 21, 2020 this error is supressed
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Creates the Signatures, Oracle templates and dashboard folders and the shortcut. It writes
    ''' each embedded RDL template, the notes file and the Oracle zip only when the target file is
    ''' absent, so a template a user has edited is kept. All steps share one Try, so the first
    ''' failure skips every step after it and shows a single message.
    ''' </summary>
    Private Sub VERIFY_AND_CORRECT_FOLDERS_AND_TEMPLATES_IF_MISSING()
        Try
            'Check if Signatures subfolder exists within config Files
            'This is used in auto-signatures
            If Not My.Computer.FileSystem.DirectoryExists(TorsatraSharedData.ConfigFilesFolder + "\Signatures") Then
                My.Computer.FileSystem.CreateDirectory(TorsatraSharedData.ConfigFilesFolder + "\Signatures")
            End If

            'Check for folder with Paperless RDL Templates for Oracle
            If Not My.Computer.FileSystem.DirectoryExists(oRDL_FILES_FOLDER_PATH_ORACLE_TEMPLATES) Then
                My.Computer.FileSystem.CreateDirectory(oRDL_FILES_FOLDER_PATH_ORACLE_TEMPLATES)
            End If

            'Check for folder with folder for Dashboards
            If Not My.Computer.FileSystem.DirectoryExists(oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD) Then
                My.Computer.FileSystem.CreateDirectory(oRDL_FILES_FOLDER_PATH_FOR_DASHBOARD)
            End If

            ' Called with False, so the shortcut goes into MainApplicationFolder rather than on
            ' the desktop. CreateShortCut leaves an existing .lnk file unchanged.
            CreateShortCut("Shortcut to TORSATRA-Paperless", False)

            'Check if template files for SQL server exists
            Dim oInvoiceTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-InvoiceTemplate-SQL2016.rdl"
            ' The same pattern repeats for each template below: a file name in RdlFilesFolder is
            ' paired with one embedded resource and written only when that name is missing. To
            ' roll out a changed template, the old file must be removed or the name changed,
            ' because this code does not overwrite an existing file.
            If Not My.Computer.FileSystem.FileExists(oInvoiceTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oInvoiceTemplateFilePath, My.Resources.TORSATRA_InvoiceTemplate_SQL2016)
            End If

            Dim oCustStmtTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-CustStmtTemplate-SQL2016.rdl"
            If Not My.Computer.FileSystem.FileExists(oCustStmtTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oCustStmtTemplateFilePath, My.Resources.TORSATRA_CustStmtTemplate_SQL2016)
            End If

            Dim oCustStmtTemplateFilePathB As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-CustStmtTemplate-SQL2016-B.rdl"
            If Not My.Computer.FileSystem.FileExists(oCustStmtTemplateFilePathB) Then
                System.IO.File.WriteAllBytes(oCustStmtTemplateFilePathB, My.Resources.TORSATRA_CustStmtTemplate_SQL2016_B)
            End If

            Dim oRMATemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-RMATemplate-SQL.rdl"
            If Not My.Computer.FileSystem.FileExists(oRMATemplateFilePath) Then
                System.IO.File.WriteAllBytes(oRMATemplateFilePath, My.Resources.TORSATRA_RMATemplate_SQL)
            End If

            Dim oPaymentTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-PaymentTemplate-SQL2016.rdl"
            If Not My.Computer.FileSystem.FileExists(oPaymentTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oPaymentTemplateFilePath, My.Resources.TORSATRA_PaymentTemplate_SQL2016)
            End If

            Dim oPoTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-POTemplate-SQL2016.rdl"
            If Not My.Computer.FileSystem.FileExists(oPoTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oPoTemplateFilePath, My.Resources.TORSATRA_POTemplate_SQL2016)
            End If

            Dim oVendorSummaryTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-VendorSummaryTemplate-SQL2016.rdl"
            If Not My.Computer.FileSystem.FileExists(oVendorSummaryTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oVendorSummaryTemplateFilePath, My.Resources.TORSATRA_VendorSummaryTemplate_SQL2016)
            End If

            Dim oTravelerTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-TravellerTemplate-SQL2016.rdl"
            If Not My.Computer.FileSystem.FileExists(oTravelerTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oTravelerTemplateFilePath, My.Resources.TORSATRA_TravellerTemplate_SQL2016)
            End If

            Dim oPackListTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-PackListTemplate-SQL2016.rdl"
            If Not My.Computer.FileSystem.FileExists(oPackListTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oPackListTemplateFilePath, My.Resources.TORSATRA_PackListTemplate_SQL2016)
            End If

            Dim oPickListTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-PickListTemplate.rdl"
            If Not My.Computer.FileSystem.FileExists(oPickListTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oPickListTemplateFilePath, My.Resources.TORSATRA_PickListTemplate)
            End If

            Dim oQuoteTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-QuoteTemplate-SQL2016.rdl"
            If Not My.Computer.FileSystem.FileExists(oQuoteTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oQuoteTemplateFilePath, My.Resources.TORSATRA_QuoteTemplate_SQL2016)
            End If

            Dim oCustOrderTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-CustOrderTemplate-SQL2016.rdl"
            If Not My.Computer.FileSystem.FileExists(oCustOrderTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oCustOrderTemplateFilePath, My.Resources.TORSATRA_CustOrderTemplate_SQL2016)
            End If

            Dim oCustomerSummaryTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-CustomerSummaryTemplate-SQL.rdl"
            If Not My.Computer.FileSystem.FileExists(oCustomerSummaryTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oCustomerSummaryTemplateFilePath, My.Resources.TORSATRA_CustomerSummaryTemplate_SQL)
            End If

            Dim oDunningLetterTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-DunningLetterTemplate-SQL.rdl"
            If Not My.Computer.FileSystem.FileExists(oDunningLetterTemplateFilePath) Then
                System.IO.File.WriteAllBytes(oDunningLetterTemplateFilePath, My.Resources.TORSATRA_DunningLetterTemplate_SQL)
            End If

            Dim oDunningLetterTemplateFilePathV7 As String = TorsatraSharedData.RdlFilesFolder + "\TORSATRA-DunningLetterTemplate-Visual700-SQL.rdl"
            If Not My.Computer.FileSystem.FileExists(oDunningLetterTemplateFilePathV7) Then
                System.IO.File.WriteAllBytes(oDunningLetterTemplateFilePathV7, My.Resources.TORSATRA_DunningLetterTemplate_Visual700_SQL)
            End If

            Dim oReadMeFile As String = TorsatraSharedData.RdlFilesFolder + "\SSRS Report Template notes.txt"
            If Not My.Computer.FileSystem.FileExists(oReadMeFile) Then
                ' The notes resource is text, so WriteAllText is used here instead of
                ' WriteAllBytes.
                System.IO.File.WriteAllText(oReadMeFile, My.Resources.SSRS_Report_Template_notes)
            End If


            Dim oZipFileWithOracleTemplatesPath As String = oRDL_FILES_FOLDER_PATH_ORACLE_TEMPLATES + "\RDLTemplates-Oracle.zip"
            If Not My.Computer.FileSystem.FileExists(oZipFileWithOracleTemplatesPath) Then
                ' The zip is written into the Oracle templates folder created above. It is stored
                ' as it is and is not extracted here.
                System.IO.File.WriteAllBytes(oZipFileWithOracleTemplatesPath, My.Resources.RDLTemplates_Oracle)
            End If

        Catch ex As Exception
            MsgBox("Error while checking app files." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Reads each distinct, non-null text value of the user-defined field labelled 'RDL Subfolder'
    ''' and makes a folder with that name under TorsatraSharedData.RdlFilesFolder.
    ''' GetRdlCompletePath2024 then uses these folders when a caller passes the same name as
    ''' RdlSubfolder. Folders that already exist are skipped, so running this at every start only
    ''' adds folders for new values.
    ''' </summary>
    Private Sub CREATE_SUBFOLDERS_FOR_RDL_FROM_CUSTOMIZABLE_UDF(oRDL_MAIN_FOLDER As String)
        Try


            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.OracleEbsi Then Exit Sub

            Dim dt As New DataTable
            dt.TableName = "USER_DEF_FIELDS"
            ' The inner query finds the ID of the field definition row, the one with DOCUMENT_ID
            ' NULL and the 'RDL Subfolder' label. Joining on that ID brings in every row carrying
            ' it, and GROUP BY with HAVING reduces them to distinct, non-null folder names sorted
            ' by name.
            Dim oSQL As String = <s><![CDATA[

SELECT     USER_DEF_FIELDS.STRING_VAL AS SubFolderName
FROM         USER_DEF_FIELDS INNER JOIN
                          (SELECT     ID
                            FROM          USER_DEF_FIELDS AS USER_DEF_FIELDS_1
                            WHERE      (DOCUMENT_ID IS NULL) AND (LABEL = 'RDL Subfolder')) AS Z ON USER_DEF_FIELDS.ID = Z.ID
GROUP BY USER_DEF_FIELDS.STRING_VAL
HAVING      (NOT (USER_DEF_FIELDS.STRING_VAL IS NULL))
ORDER BY SubFolderName



 ]]></s>.Value

            Dim oCMD As New System.Data.SqlClient.SqlCommand
            oCMD.CommandText = oSQL
            GenericTableFillerSql(dt, oCMD, AppSettings.ConnectionStringSysadmSql, False)

            If dt.Rows.Count = 0 Then Exit Sub

            For Each oDataRow As DataRow In dt.Rows
                Dim folderName As String = oDataRow("SubFolderName").ToString()

                If Not My.Computer.FileSystem.DirectoryExists(TorsatraSharedData.RdlFilesFolder + "\" + folderName) Then
                    My.Computer.FileSystem.CreateDirectory(TorsatraSharedData.RdlFilesFolder + "\" + folderName)
                End If
            Next

        Catch ex As Exception
            MsgBox("Error while creating RDL subfolders for languages. " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the caller's table and refills it from Oracle with CUSTOMER_ID and CONTACT_EMAIL rows
    ''' for one document type and one customer. CONTACT_NO 0 selects the customer's own email; any
    ''' other number selects the matching CUSTOMER_CONTACT email. NVL turns a missing email into a
    ''' single space, which IsValidEmailAddress later rejects as blank.
    ''' </summary>
    Public Sub GET_EMAILS_FROM_ORACLE_NEWER652(dt As DataTable, oDOC_TYPE As String, oCUST_ID As String)
        Try
            dt.Clear()
            Dim strSQL As String = <s><![CDATA[

                        SELECT     CUST_CONT_EML_DOC.CUSTOMER_ID,
                      NVL(CASE WHEN CUST_CONT_EML_DOC.CONTACT_NO = 0 THEN CUSTOMER.CONTACT_EMAIL ELSE CUSTOMER_CONTACT.CONTACT_EMAIL END, ' ')
                      AS CONTACT_EMAIL
FROM         CUST_CONT_EML_DOC INNER JOIN
                      CUSTOMER ON CUST_CONT_EML_DOC.CUSTOMER_ID = CUSTOMER.ID LEFT OUTER JOIN
                      CUSTOMER_CONTACT ON CUST_CONT_EML_DOC.CUSTOMER_ID = CUSTOMER_CONTACT.CUSTOMER_ID AND
                      CUST_CONT_EML_DOC.CONTACT_NO = CUSTOMER_CONTACT.CONTACT_NO
WHERE     (CUST_CONT_EML_DOC.DOCUMENT_TYPE = :oDOCUMENT_TYPE) AND (CUST_CONT_EML_DOC.CUSTOMER_ID = :oCUSTOMER_ID)


 ]]></s>.Value
            Dim oOpenConnection As New OracleConnection(AppSettings.ConnectionStringSysadmOracle)
            Dim oOracleCommand As OracleCommand = oOpenConnection.CreateCommand()
            ' BindByName makes the Oracle provider match :oDOCUMENT_TYPE and :oCUSTOMER_ID by name
            ' instead of by position.
            oOracleCommand.BindByName = True
            oOracleCommand.CommandText = strSQL
            oOracleCommand.CommandType = CommandType.Text
            oOracleCommand.BindByName = True
            oOracleCommand.Parameters.Add("oDOCUMENT_TYPE", OracleDbType.Varchar2)
            oOracleCommand.Parameters.Add("oCUSTOMER_ID", OracleDbType.Varchar2)

            oOracleCommand.Parameters("oDOCUMENT_TYPE").Value = oDOC_TYPE
            oOracleCommand.Parameters("oCUSTOMER_ID").Value = oCUST_ID

            ' The connection is still closed here, so the adapter opens it for Fill and closes it
            ' again afterwards.
            Dim oOracleDataAdapter As New OracleDataAdapter(oOracleCommand)
            oOracleDataAdapter.Fill(dt)


            oOpenConnection.Close()
            oOpenConnection.Dispose()
        Catch ex As Exception
            MsgBox("Error while gathering email addresses from Oracle" + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Appends extra columns to a module's grid from user-defined lookup queries. Each active
    ''' ExtendedQuery for the calling module is run once to learn its columns, which are added to
    ''' dt. It is then run once per dt row with that row's lookup value, and the first result row is
    ''' copied in. Finally the new grid columns are positioned, made read-only and, when numeric,
    ''' right-aligned. SQL Server and Oracle follow the same steps, differing only in provider and
    ''' parameter prefix.
    ''' </summary>
    Public Sub AddInfoWithLogicExtender(ByVal oCallingModule As VelviDex.Settings.AppModule, dt As DataTable, oDGV As UltraGrid)
        Try
            dt.CaseSensitive = False 'This is slow but if I don't do it, sometimes the data comes as lowercase and it doesn't copy it

            ' Queries run in order of StartingColumnPosition. Each query both adds its columns and
            ' fills them, so a later query whose columns share names with an earlier one
            ' overwrites those values.
            For Each oQuery As VelviDex.Settings.ExtendedQuery In AppSettings.ExtendedQueries.Where(Function(x) x.Module = oCallingModule And x.IsActive).OrderBy(Function(s) s.StartingColumnPosition)
                Dim oInfoToBeAppended As New DataTable

                If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.SqlServer Then
                    Using connection As New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                        ' First pass: the query runs once with a lookup value meant to match
                        ' nothing, so the result mainly carries the column schema that the loop
                        ' below copies into dt.
                        Dim cmd As New SqlClient.SqlCommand(oQuery.Query, connection)
                        cmd.Parameters.Add("@" + oQuery.LookUpColumnName, SqlDbType.VarChar)
                        cmd.Parameters("@" + oQuery.LookUpColumnName).Value = "This column does not exist"
                        Using da As New SqlClient.SqlDataAdapter
                            da.SelectCommand = cmd
                            da.Fill(oInfoToBeAppended)
                        End Using
                    End Using

                    Dim oStartingColumnPosition As Integer = oQuery.StartingColumnPosition

                    'Add the columns to the dt
                    For Each oDataColumn As DataColumn In oInfoToBeAppended.Columns
                        ' A column dt already has is reused, and its values are overwritten below.
                        ' New columns allow DBNull, so rows whose lookup finds nothing stay empty.
                        If Not dt.Columns.Contains(oDataColumn.ColumnName) Then
                            Dim dataCol As New DataColumn
                            dataCol.ColumnName = oDataColumn.ColumnName
                            dataCol.Caption = oDataColumn.Caption
                            dataCol.DataType = oDataColumn.DataType
                            dataCol.AllowDBNull = True
                            dt.Columns.Add(dataCol)
                            oStartingColumnPosition += 1
                        End If
                    Next

                    'Now fill the values based on the lookup column
                    Using connection As New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                        ' Second pass: one command serves every row, and only the parameter value
                        ' changes. oInfoToBeAppended is cleared first, so a row with a DBNull
                        ' lookup value, or one whose query returns nothing, gets no values. Only
                        ' row 0 is copied. For example, with lookup column PART_ID and columns
                        ' DESCRIPTION and WEIGHT, a row with PART_ID 'P1' receives the first
                        ' returned DESCRIPTION and WEIGHT.
                        Dim cmd As New SqlClient.SqlCommand(oQuery.Query, connection)
                        cmd.Parameters.Add("@" + oQuery.LookUpColumnName, SqlDbType.VarChar)
                        For Each oDataRow As DataRow In dt.Rows
                            oInfoToBeAppended.Clear()
                            If Not IsDBNull(oDataRow(oQuery.LookUpColumnName)) Then
                                cmd.Parameters("@" + oQuery.LookUpColumnName).Value = oDataRow(oQuery.LookUpColumnName)
                                Using da As New SqlClient.SqlDataAdapter
                                    da.SelectCommand = cmd
                                    da.Fill(oInfoToBeAppended)
                                End Using
                            End If
                            If oInfoToBeAppended.Rows.Count > 0 Then
                                For Each oTableColumn As DataColumn In oInfoToBeAppended.Columns
                                    oDataRow(oTableColumn.ColumnName) = oInfoToBeAppended(0)(oTableColumn)
                                Next
                            End If
                        Next
                    End Using

                Else
                    'Warning: I can't delete the last entered character in TORSATRA-QUASATOR which happens to be the comma.
                    'This query must come formatted with the comma (only) at the end
                    '
                    '     Comma at the end. Fine.

                    'No colon allowed at the end. Throws an exception
                    oQuery.Query = oQuery.Query.TrimEnd(" ", ";")

                    ' The TrimEnd above changes the stored ExtendedQuery text itself, so the
                    ' trimmed query stays in AppSettings for later calls. From here the Oracle
                    ' side repeats the SQL Server steps, using ':' plus LookUpColumnName as the
                    ' parameter name.
                    Using connection As New OracleConnection(AppSettings.ConnectionStringSysadmOracle)
                        Dim cmd As New OracleCommand(oQuery.Query, connection)
                        cmd.BindByName = True
                        cmd.Parameters.Add(":" + oQuery.LookUpColumnName, OracleDbType.Varchar2)
                        cmd.Parameters(":" + oQuery.LookUpColumnName).Value = "you don exist"
                        Using da As New OracleDataAdapter
                            da.SelectCommand = cmd
                            da.Fill(oInfoToBeAppended)
                        End Using
                    End Using

                    Dim oStartingColumnPosition As Integer = oQuery.StartingColumnPosition

                    'Add the columns to the dt
                    For Each oDataColumn As DataColumn In oInfoToBeAppended.Columns
                        If Not dt.Columns.Contains(oDataColumn.ColumnName) Then
                            Dim dataCol As New DataColumn
                            dataCol.ColumnName = oDataColumn.ColumnName
                            dataCol.Caption = oDataColumn.Caption
                            dataCol.DataType = oDataColumn.DataType
                            dataCol.AllowDBNull = True
                            dt.Columns.Add(dataCol)
                            oStartingColumnPosition += 1
                        End If
                    Next

                    'Now fill the values based on the lookup column
                    Using connection As New OracleConnection(AppSettings.ConnectionStringSysadmOracle)
                        Dim cmd As New OracleCommand(oQuery.Query, connection)
                        cmd.Parameters.Add(":" + oQuery.LookUpColumnName, OracleDbType.Varchar2)
                        For Each oDataRow As DataRow In dt.Rows
                            oInfoToBeAppended.Clear()
                            If Not IsDBNull(oDataRow(oQuery.LookUpColumnName)) Then
                                cmd.Parameters(":" + oQuery.LookUpColumnName).Value = oDataRow(oQuery.LookUpColumnName)
                                Using da As New OracleDataAdapter
                                    da.SelectCommand = cmd
                                    da.Fill(oInfoToBeAppended)
                                End Using
                            End If
                            If oInfoToBeAppended.Rows.Count > 0 Then
                                For Each oTableColumn As DataColumn In oInfoToBeAppended.Columns
                                    oDataRow(oTableColumn.ColumnName) = oInfoToBeAppended(0)(oTableColumn)
                                Next
                            End If
                        Next
                    End Using
                End If

                ' The query's columns get consecutive VisiblePosition values starting at
                ' StartingColumnPosition. For example, a start of 3 with DESCRIPTION and WEIGHT
                ' puts them at positions 3 and 4. The columns are looked up by name, so oDGV must
                ' be showing dt, where the added columns appear in band 0; a missing column raises
                ' and ends in the catch.
                Dim oStart As Integer = oQuery.StartingColumnPosition
                'Now readjust the grid columns
                For Each oGridColumn As DataColumn In oInfoToBeAppended.Columns
                    oDGV.DisplayLayout.Bands(0).Columns(oGridColumn.ColumnName).Header.VisiblePosition = oStart
                    oStart += 1
                    oDGV.DisplayLayout.Bands(0).Columns(oGridColumn.ColumnName).CellActivation = Activation.NoEdit

                    Select Case oGridColumn.DataType.ToString
                        Case "System.Int32", "System.Decimal"
                            If oDGV.DisplayLayout.Bands(0).Columns.Exists(oGridColumn.ColumnName) Then
                                oDGV.DisplayLayout.Bands(0).Columns(oGridColumn.ColumnName).CellAppearance.TextHAlign = HAlign.Right
                            End If
                    End Select

                Next
            Next

            ' Runs once after all queries, so the friendly captions also cover the columns added
            ' above.
            InfraWinHelper.AddFriendlyColumnNames(oDGV)
        Catch ex As Exception
            MsgBox("Error while running logic extender" + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the site filter combo and the SITE_ID grid column from the DB version, the Sites
    ''' list and the viewable-sites option. Whenever the filter is hidden, the combo gets a single
    ''' "%" item and SITE_ID is hidden. When it is shown, the items are either "%" plus every site
    ''' or only the user's viewable sites.
    ''' </summary>
    Public Sub PopulateComboSites(ByRef oCombo As UltraComboEditor, ByRef oLabel As Label, ByRef oDGV As UltraGrid)
        Try
            ' Below DB version 709, and likewise when Sites holds exactly one site, the site combo
            ' and label are hidden and SITE_ID is hidden in the grid.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then

                oCombo.Visible = False
                oLabel.Visible = False
                oCombo.Items.Add("%")
                oDGV.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
            Else
                oCombo.Items.Clear()
                If IsNothing(AppSettings.MainAppSettingsNotInGrid.Sites) Then
                    oCombo.Visible = False
                    oLabel.Visible = False
                    oCombo.Items.Add("%")
                    oDGV.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
                    MsgBox("It was not able to read the Sites. Please go to Settings and press 'Save' to refresh the Sites. ", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If
                If AppSettings.MainAppSettingsNotInGrid.Sites.Count > 0 Then
                    If AppSettings.MainAppSettingsNotInGrid.Sites.Count = 1 Then
                        oCombo.Visible = False
                        oLabel.Visible = False
                        oCombo.Items.Add("%")
                        oDGV.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
                    Else
                        oCombo.Visible = True
                        oLabel.Visible = True
                        oDGV.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
                        ' "%" plus every site is offered when the viewable-sites option is off or
                        ' the user is SYSADM. Otherwise the list is limited to the user's rows in
                        ' USER_SITE.
                        If Not AppSettings.MainAppSettings.EnableViewableSites Or USUARIO.ToUpper = "SYSADM" Then
                            oCombo.Items.Add("%")
                            For Each aSite As String In AppSettings.MainAppSettingsNotInGrid.Sites
                                oCombo.Items.Add(aSite)
                            Next
                        Else
                            ' GetViewableSites runs here and again in the loop below, so the query
                            ' reaches the database twice. When it fails it returns Nothing, the
                            ' .Rows access raises, and control lands in this method's catch.
                            If GetViewableSites().Rows.Count = 0 Then
                                MsgBox("The Option for Viewable Sites has been enabled within the Settings and you are not assigned to any Site Id." + vbNewLine + "Please check with the System Administrator and try again.", MsgBoxStyle.Information, "TORSATRA365")
                                Exit Sub
                            End If
                            For Each oDRow As DataRow In GetViewableSites().Rows
                                oCombo.Items.Add(oDRow("SITE_ID"))
                            Next
                        End If

                    End If

                End If
                ' The first item is selected: "%" in the unrestricted cases, otherwise the first
                ' viewable site in DEFAULT_SITE-descending order.
                oCombo.SelectedItem = oCombo.Items(0)
            End If

        Catch ex As Exception
            MsgBox("Error while populating Site list " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's table with every customer ID and name, with '' for a null name, ordered
    ''' by ID, using the SYSADM SQL Server connection. On error it shows a message and leaves the
    ''' table as GenericTableFillerSql left it.
    ''' </summary>
    Public Sub GetCustomerList(dt As DataTable)
        Try


            Dim oSQL As String = <s><![CDATA[

SELECT        ID, ISNULL(NAME, '') AS CustomerName
FROM            CUSTOMER
ORDER BY ID

 ]]></s>.Value
            Dim SqlCommand As New SqlClient.SqlCommand
            SqlCommand.CommandText = oSQL
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(dt, SqlCommand, AppSettings.ConnectionStringSysadmSql, True)

        Catch ex As Exception
            MsgBox("Error while getting Customer list. " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Returns up to 1000 SITE_IDs that USUARIO may view (VIEWABLE_SITES = 'Y'), ordered by
    ''' DEFAULT_SITE descending and then by SITE_ID. On error it shows a message and returns
    ''' Nothing, so a caller reading .Rows must expect Nothing.
    ''' </summary>
    Public Function GetViewableSites() As DataTable
        Try

            Dim oSQL As String = <s><![CDATA[

SELECT        TOP (1000) SITE_ID
FROM            USER_SITE
WHERE        (USER_ID = @USER_ID) AND (VIEWABLE_SITES = N'Y')
ORDER BY DEFAULT_SITE DESC, SITE_ID

 ]]></s>.Value
            Dim oSQLCommand As New SqlClient.SqlCommand
            oSQLCommand.Parameters.Add("@USER_ID", SqlDbType.VarChar)
            oSQLCommand.Parameters("@USER_ID").Value = USUARIO
            oSQLCommand.CommandText = oSQL

            Dim dt As New DataTable
            GenericTableFillerSql(dt, oSQLCommand, AppSettings.ConnectionStringSysadmSql, True)

            Return dt

        Catch ex As Exception
            MsgBox("Error while getting viewable sites. " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try
    End Function

    ' True when the upper-cased query holds the upper-cased value; a blank value never matches.
    Public Function QueryContains(queryText As String, value As Object) As Boolean
        Dim v As String = If(IsNothing(value) OrElse IsDBNull(value), "", value.ToString())
        Return v <> "" AndAlso queryText.ToUpper.Contains(v.ToUpper)
    End Function

    ''' <summary>
    ''' Runs each active post-processor script for the calling module against the document just
    ''' handled. On SQL Server only POAck and CustomerStatement scripts run, and on Oracle only
    ''' CustomerStatement; other modules pass through without effect. A script must pass three text
    ''' checks before it runs. The first script that fails a check ends the whole method, so the
    ''' scripts after it do not run either.
    ''' </summary>
    Public Sub RunPostProcessorScripts(ByVal oCallingModule As VelviDex.Settings.AppModule, ByVal oDOC_ID As String, oSourceDataRow As DataRow)
        Try
            'Enhanced in v2022
            For Each oPostProcessorScript As VelviDex.Settings.PostProcessorScript In AppSettings.PostProcessorScripts.Where(Function(x) x.Module = oCallingModule And x.IsActive)
                If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.SqlServer Then
                    Select Case oCallingModule
                        ' The checks work on the raw text. After ToUpper it must start with UPDATE
                        ' or INSERT with no leading space or comment, and it must not contain
                        ' DELETE anywhere, so a column named IS_DELETED is rejected too. At least
                        ' one non-blank WhereClauseValidation value must appear in it, ignoring
                        ' case. For example, "UPDATE PURCHASE_ORDER SET X = 1 WHERE ID = @PO_ID"
                        ' with "@PO_ID" as validation 1 passes.
                        Case VelviDex.Settings.AppModule.POAck
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            'The WHERE should contain    @PO_ID   because it is used to provide the Doc Id
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            '            As
                            'UPDATE PURCHASE_ORDER
                            'SET      USER_ID = USER_ID + '_VM'
                            'WHERE        (ID = @PO_ID)

                            If oPostProcessorScript.Query.ToUpper.StartsWith("UPDATE") = False And oPostProcessorScript.Query.ToUpper.StartsWith("INSERT") = False Then
                                MsgBox("Error while running Post Processing Script. The script must start with UPDATE or INSERT" + vbNewLine + "Remove all comments or spaces as they may cause the validation to fail.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            ElseIf oPostProcessorScript.Query.ToUpper.Contains("DELETE") Then
                                MsgBox("Error while running Post Processing Script. The query can't contains the reserved key word DELETE.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            ElseIf QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation1) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation2) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation3) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation4) = False Then

                                MsgBox("Error while running Post Processing Script. There is a problem in the Where clause" + vbNewLine + "The script must contain " + vbNewLine + oPostProcessorScript.WhereClauseValidation1 + vbNewLine + "Or" + vbNewLine + oPostProcessorScript.WhereClauseValidation2 + vbNewLine + "Remove all comments or spaces as they may cause the validation to fail.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            Else
                                Dim oSqlCommand As New SqlClient.SqlCommand
                                oSqlCommand.CommandText = oPostProcessorScript.Query
                                ' The document id is supplied as @PO_ID. A script that uses
                                ' another parameter name fails when executed, and the catch shows
                                ' the error.
                                oSqlCommand.Parameters.Add("@PO_ID", SqlDbType.VarChar)
                                oSqlCommand.Parameters("@PO_ID").Value = oDOC_ID
                                ' Runs with a 600 timeout. The log entry is written only when at
                                ' least one row was affected and logging is enabled.
                                If GenericExecuteNonQuerySql(oSqlCommand, AppSettings.ConnectionStringSysadmSql, 600) > 0 Then
                                    If AppSettings.MainAppSettings.EnableLogging Then
                                        LOG_TO_FILE("Ran Post Processor " + oPostProcessorScript.ScriptName + " on PO: " + oDOC_ID)
                                    End If
                                End If
                            End If

                        ' Same checks as POAck, but the script receives the customer id and the
                        ' row's TempEmailSentTimeStamp instead of @PO_ID.
                        Case VelviDex.Settings.AppModule.CustomerStatement
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            'The WHERE should contain    @CUSTOMER_ID   because it is used to provide the Doc Id
                            'CUSTOMER also provides the TempEmailSentTimeStamp, so it can also contain 
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            '            As
                            'UPDATE CUSTOMER
                            'SET      USER_ID = USER_ID + '_VM'
                            'WHERE CUSTOMER_ID = @CUSTOMER_ID AND  TempEmailSentTimeStamp = @TempEmailSentTimeStamp

                            If oPostProcessorScript.Query.ToUpper.StartsWith("UPDATE") = False And oPostProcessorScript.Query.ToUpper.StartsWith("INSERT") = False Then
                                MsgBox("Error while running Post Processing Script. The script must start with UPDATE or INSERT" + vbNewLine + "Remove all comments or spaces as they may cause the validation to fail.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            ElseIf oPostProcessorScript.Query.ToUpper.Contains("DELETE") Then
                                MsgBox("Error while running Post Processing Script. The query can't contains the reserved key word DELETE.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            ElseIf QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation1) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation2) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation3) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation4) = False Then

                                MsgBox("Error while running Post Processing Script. There is a problem in the Where clause" + vbNewLine + "The script must contain " + vbNewLine + oPostProcessorScript.WhereClauseValidation1 + vbNewLine + "Or" + vbNewLine + oPostProcessorScript.WhereClauseValidation2 + vbNewLine + "Remove all comments or spaces as they may cause the validation to fail.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            Else
                                Dim oSqlCommand As New SqlClient.SqlCommand
                                oSqlCommand.CommandText = oPostProcessorScript.Query

                                oSqlCommand.Parameters.Add("CUSTOMER_ID", SqlDbType.VarChar)
                                oSqlCommand.Parameters("CUSTOMER_ID").Value = oDOC_ID


                                oSqlCommand.Parameters.Add("TempEmailSentTimeStamp", SqlDbType.DateTime)
                                ' The timestamp comes from the source grid row, so oSourceDataRow
                                ' must have a TempEmailSentTimeStamp column. Without it this line
                                ' raises and the catch shows a message.
                                oSqlCommand.Parameters("TempEmailSentTimeStamp").Value = oSourceDataRow("TempEmailSentTimeStamp")

                                oSqlCommand.CommandType = CommandType.Text

                                If GenericExecuteNonQuerySql(oSqlCommand, AppSettings.ConnectionStringSysadmSql, 600) > 0 Then
                                    If AppSettings.MainAppSettings.EnableLogging Then
                                        LOG_TO_FILE("Ran Post Processor " + oPostProcessorScript.ScriptName + " on Customer: " + oDOC_ID)
                                    End If
                                End If
                            End If

                    End Select
                Else 'Oracle
                    Select Case oCallingModule
                        Case VelviDex.Settings.AppModule.CustomerStatement
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            'The WHERE should contain    @CUSTOMER_ID   because it is used to provide the Doc Id
                            'CUSTOMER also provides the TempEmailSentTimeStamp, so it can also contain 
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            '            As
                            'UPDATE CUSTOMER
                            'SET      USER_ID = USER_ID + '_VM'
                            'WHERE CUSTOMER_ID = @CUSTOMER_ID AND  TempEmailSentTimeStamp = @TempEmailSentTimeStamp

                            If oPostProcessorScript.Query.ToUpper.StartsWith("UPDATE") = False And oPostProcessorScript.Query.ToUpper.StartsWith("INSERT") = False Then
                                MsgBox("Error while running Post Processing Script. The script must start with UPDATE or INSERT" + vbNewLine + "Remove all comments or spaces as they may cause the validation to fail.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            ElseIf oPostProcessorScript.Query.ToUpper.Contains("DELETE") Then
                                MsgBox("Error while running Post Processing Script. The query can't contains the reserved key word DELETE.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            ElseIf QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation1) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation2) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation3) = False And
                                QueryContains(oPostProcessorScript.Query, oPostProcessorScript.WhereClauseValidation4) = False Then

                                MsgBox("Error while running Post Processing Script. There is a problem in the Where clause" + vbNewLine + "The script must contain " + vbNewLine + oPostProcessorScript.WhereClauseValidation1 + vbNewLine + "Or" + vbNewLine + oPostProcessorScript.WhereClauseValidation2 + vbNewLine + "Remove all comments or spaces as they may cause the validation to fail.", MsgBoxStyle.Critical, "TORSATRA365")
                                Exit Sub
                            Else
                                ' The Oracle version binds by name, runs through
                                ' GenericExecuteScalarOracle, and logs only when that result is
                                ' greater than 0.
                                Dim oSqlCommand As New OracleCommand
                                oSqlCommand.BindByName = True
                                oSqlCommand.CommandText = oPostProcessorScript.Query

                                oSqlCommand.Parameters.Add("CUSTOMER_ID", OracleDbType.Varchar2)
                                oSqlCommand.Parameters("CUSTOMER_ID").Value = oDOC_ID

                                oSqlCommand.Parameters.Add("TempEmailSentTimeStamp", OracleDbType.Date)
                                oSqlCommand.Parameters("TempEmailSentTimeStamp").Value = oSourceDataRow("TempEmailSentTimeStamp")

                                oSqlCommand.CommandType = CommandType.Text
                                If GenericExecuteScalarOracle(oSqlCommand, AppSettings.ConnectionStringSysadmOracle) > 0 Then
                                    If AppSettings.MainAppSettings.EnableLogging Then
                                        LOG_TO_FILE("Ran Post Processor " + oPostProcessorScript.ScriptName + " on Customer: " + oDOC_ID)
                                    End If
                                End If
                            End If

                    End Select
                End If
            Next
        Catch ex As Exception
            MsgBox("Error while running Post Processor Scripts." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the base table only, without the PicklistLastPrintedDate or CustomerOrderId columns.
    ''' Main calls CreatePaperlessDocumentsLastSentTableInConfigDb instead.
    ''' </summary>
    Private Sub CreatePaperlessDocumentsLastSentTableInConfigDb_OLD()
        Dim createTableSQL As String = "CREATE TABLE IF NOT EXISTS  PaperlessDocumentsLastSent (SiteId TEXT, CurrencyId TEXT, CustomerId TEXT, CustStatementLastSent TEXT, DunningLetterLastSent TEXT, PRIMARY KEY(SiteId, CurrencyId, CustomerId))"

        Using conn As New SQLiteConnection(TorsatraSharedData.TorsatraConfigDbConnection)
            Try
                conn.Open()

                Using cmd As New SQLiteCommand(createTableSQL, conn)
                    cmd.ExecuteNonQuery()
                End Using

            Catch ex As Exception
                MsgBox("Error while verifying tables in config db." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            End Try
        End Using
    End Sub
    Private Sub CreatePaperlessDocumentsLastSentTableInConfigDb()
        'Add/modification November 2024 to add what in previous step was added to existing tables
        Dim createTableSQL As String = "CREATE TABLE IF NOT EXISTS PaperlessDocumentsLastSent (SiteId TEXT, CurrencyId TEXT, CustomerId TEXT, CustStatementLastSent TEXT, DunningLetterLastSent TEXT, PRIMARY KEY(SiteId, CurrencyId, CustomerId))"
        Dim addPicklistPrintedDateColumnSQL As String = "ALTER TABLE PaperlessDocumentsLastSent ADD COLUMN PicklistLastPrintedDate DATE"
        Dim addCustomerOrderIdColumnSQL As String = "ALTER TABLE PaperlessDocumentsLastSent ADD COLUMN CustomerOrderId TEXT"

        Using conn As New SQLiteConnection(TorsatraSharedData.TorsatraConfigDbConnection)
            Try
                conn.Open()
                'Create table - first time this change is executed, it will be also created in SQLITE db
                Using cmd As New SQLiteCommand(createTableSQL, conn)
                    cmd.ExecuteNonQuery()
                End Using

                'Look if Picklist does exist as a column
                Dim columnExists As Boolean = False
                Using cmdCheck As New SQLiteCommand("PRAGMA table_info(PaperlessDocumentsLastSent);", conn)
                    Using reader As SQLiteDataReader = cmdCheck.ExecuteReader()
                        While reader.Read()
                            If reader("name").ToString() = "PicklistLastPrintedDate" Then
                                columnExists = True
                                Exit While
                            End If
                        End While
                    End Using
                End Using
                'If column does not exist, add it
                If Not columnExists Then
                    Using cmdAdd As New SQLiteCommand(addPicklistPrintedDateColumnSQL, conn)
                        cmdAdd.ExecuteNonQuery()
                    End Using
                End If

                'Look if CustomerOrderId exist as a column
                Dim customerOrderIdColumnExists As Boolean = False
                Using cmdCheck As New SQLiteCommand("PRAGMA table_info(PaperlessDocumentsLastSent);", conn)
                    Using reader As SQLiteDataReader = cmdCheck.ExecuteReader()
                        While reader.Read()
                            If reader("name").ToString() = "CustomerOrderId" Then
                                customerOrderIdColumnExists = True
                                Exit While
                            End If
                        End While
                    End Using
                End Using
                'If column does not exist, add it
                If Not customerOrderIdColumnExists Then
                    Using cmdAdd As New SQLiteCommand(addCustomerOrderIdColumnSQL, conn)
                        cmdAdd.ExecuteNonQuery()
                    End Using
                End If

            Catch ex As Exception
                MsgBox("Error while verifying tables in config db." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            End Try
        End Using
    End Sub
    'Entire procedure will produce an error if using NET or running within VS. Account given doesn't have permissions to delete files in OS account
    Public Sub UpdateLastSentDateInSqliteConfigDb(oAppmodule As AppModule, SiteId As String, CurrencyId As String, CustomerId As String, CustomerOrderId As String, DateValue As String)
        Try
            Dim updateSql As String = ""
            Dim insertSql As String = ""
            Select Case oAppmodule
                Case AppModule.CustomerStatement
                    updateSql = "UPDATE PaperlessDocumentsLastSent SET CustStatementLastSent = @dateValue WHERE SiteId = @siteId AND CurrencyId = @currencyId AND CustomerId = @customerId"
                    insertSql = "INSERT INTO PaperlessDocumentsLastSent (SiteId, CurrencyId, CustomerId, CustStatementLastSent) VALUES (@siteId, @currencyId, @customerId, @dateValue)"
                Case AppModule.DunningLetters
                    updateSql = "UPDATE PaperlessDocumentsLastSent SET DunningLetterLastSent = @dateValue WHERE SiteId = @siteId AND CurrencyId = @currencyId AND CustomerId = @customerId"
                    insertSql = "INSERT INTO PaperlessDocumentsLastSent (SiteId, CurrencyId, CustomerId, DunningLetterLastSent) VALUES (@siteId, @currencyId, @customerId, @dateValue)"
                Case AppModule.PickLists
                    updateSql = "UPDATE PaperlessDocumentsLastSent SET PicklistLastPrintedDate = @dateValue WHERE  CustomerOrderId = @CustomerOrderId"
                    insertSql = "INSERT INTO PaperlessDocumentsLastSent (CustomerOrderId, PicklistLastPrintedDate) VALUES (@CustomerOrderId,@dateValue)"
            End Select

            Using conn As New SQLiteConnection(TorsatraSharedData.TorsatraConfigDbConnection)

                conn.Open()

                Dim cmd As New SQLiteCommand(updateSql, conn)
                cmd.Parameters.AddWithValue("@SiteId", SiteId)
                cmd.Parameters.AddWithValue("@CurrencyId", CurrencyId)
                cmd.Parameters.AddWithValue("@CustomerId", CustomerId)
                cmd.Parameters.AddWithValue("@CustomerOrderId", CustomerOrderId)
                ' The date is stored as text exactly as given. GetLastSentDateFromSqliteConfigDb
                ' reads it back with Date.Parse, so the caller must pass a form that Date.Parse
                ' accepts.
                cmd.Parameters.AddWithValue("@dateValue", DateValue)

                Dim affectedRows As Integer = cmd.ExecuteNonQuery()

                If affectedRows = 0 Then
                    cmd.CommandText = insertSql
                    cmd.ExecuteNonQuery()
                End If
            End Using
        Catch ex As Exception
            MsgBox("Error while updating last cust statement or dunning letter last date sent." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the last-sent or last-printed value for the module's key, using the same keys as
    ''' UpdateLastSentDateInSqliteConfigDb. It returns Nothing when there is no row, when the value
    ''' is NULL or empty, or after any error, which also shows a message. A stored text value is
    ''' turned into a Date with Date.Parse.
    ''' </summary>
    Public Function GetLastSentDateFromSqliteConfigDb(oAppmodule As AppModule, SiteId As String, CurrencyId As String, CustomerId As String, CustomerOrderId As String) As Date?
        Dim selectSql As String = ""
        Dim dateValue As Date? = Nothing

        Try
            Select Case oAppmodule
                Case AppModule.CustomerStatement
                    selectSql = "SELECT CustStatementLastSent FROM PaperlessDocumentsLastSent WHERE SiteId = @SiteId AND CurrencyId = @CurrencyId AND CustomerId = @CustomerId;"
                Case AppModule.DunningLetters
                    selectSql = "SELECT DunningLetterLastSent FROM PaperlessDocumentsLastSent WHERE SiteId = @SiteId AND CurrencyId = @CurrencyId AND CustomerId = @CustomerId;"
                Case AppModule.PickLists
                    selectSql = "SELECT PicklistLastPrintedDate FROM PaperlessDocumentsLastSent WHERE CustomerOrderId = @CustomerOrderId;"
            End Select

            Using conn As New SQLiteConnection(TorsatraSharedData.TorsatraConfigDbConnection)
                conn.Open()

                Dim cmd As New SQLiteCommand(selectSql, conn)
                cmd.Parameters.AddWithValue("@SiteId", SiteId)
                cmd.Parameters.AddWithValue("@CurrencyId", CurrencyId)
                cmd.Parameters.AddWithValue("@CustomerId", CustomerId)
                cmd.Parameters.AddWithValue("@CustomerOrderId", CustomerOrderId)

                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    If reader.Read() AndAlso Not reader.IsDBNull(0) Then
                        Dim dateString As String = reader.GetString(0)
                        If Not String.IsNullOrEmpty(dateString) Then
                            dateValue = Date.Parse(dateString)
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error while retrieving last cust statement or dunning letter or picklist last date printed/sent." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

        Return dateValue
    End Function
    ''' <summary>
    ''' Step 3: saves the current My.Settings first. If a saved copy exists in the user preferences
    ''' folder, it then overwrites the config file with that copy and reloads, so the copy's values
    ''' replace what was just saved. Without a copy only the save happens.
    ''' </summary>
    Public Sub LoadUserPreferences2024()
        'Step 3 of preserving user preferences
        '======================================
        Try
            'Save current settings to user.config
            My.Settings.Save()

            'Get the path where the app installed version 2024 stores the user preferences
            Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)
            Dim ConfigFilePath As String = config.FilePath

            'Get the path to the user.config copy saved in the user folder
            Dim sourceFilePath As String = TorsatraSharedData.GetCurrentUserPreferencesFolder() & "\user.config"

            ' Validar si el archivo de origen existe
            If File.Exists(sourceFilePath) Then
                ' Validar si el directorio de configuración existe
                If Not Directory.Exists(Path.GetDirectoryName(ConfigFilePath)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(ConfigFilePath))
                End If

                ' Copiar el archivo user.config al directorio de configuración
                File.Copy(sourceFilePath, ConfigFilePath, True)

                ' Cargar la configuración desde el archivo user.config
                My.Settings.Reload()

            End If
        Catch ex As Exception
            MessageBox.Show($"An unexpected error occurred: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Step 2: copies the current user.config into the user preferences folder, replacing any older
    ''' copy and creating the folder when needed. Only what is already on disk is copied, because
    ''' this method does not call My.Settings.Save; if the config file does not exist yet, nothing
    ''' is copied.
    ''' </summary>
    Public Sub SaveUserPreferences2024()
        'Step 2 of preserving user preferences
        '======================================
        Try
            ' Obtener la ruta del archivo de configuración del usuario
            Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)
            Dim settingsFilePath As String = config.FilePath

            ' Obtener la ruta del directorio de datos de la aplicación roaming
            Dim destinationFolderPath As String = TorsatraSharedData.GetCurrentUserPreferencesFolder()


            Dim destinationFilePath As String = destinationFolderPath & "\user.config"

            ' Validar si el directorio de destino existe
            Dim destinationDirectory As String = Path.GetDirectoryName(destinationFilePath)
            If Not Directory.Exists(destinationDirectory) Then
                Directory.CreateDirectory(destinationDirectory)
            End If

            ' Validar si el archivo de configuración existe en el directorio de configuración del usuario
            If File.Exists(settingsFilePath) Then
                ' Copiar el archivo user.config al directorio de datos de la aplicación
                File.Copy(settingsFilePath, destinationFilePath, True)
            End If
        Catch ex As Exception
            MessageBox.Show($"An unexpected error occurred: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Handles the subscription id first, then the trial key. Each one is fetched into its global
    ''' by Step 02 and then decoded by Step 04. Step 02 catches its own errors, so Step 04 runs for
    ''' every non-empty id, and the flags from the two keys add up.
    ''' </summary>
    Private Sub Activation_Step_01_ENABLE_TRIAL_OR_RENTAL_MODULES()
        Try

            If AppSettings.MainAppSettingsNotInGrid.SubscriptionId <> "" Then
                Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.SubscriptionId.Trim, False, "S")
                Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(oRENTAL_ACTIVATION_KEY, oRENTAL_PIR)
            End If

            If AppSettings.MainAppSettingsNotInGrid.TrialKey <> "" Then
                Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.TrialKey.Trim, False, "T")
                Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(oTRIAL_ACTIVATION_KEY, oRENTAL_PIR)
            End If

        Catch ex As Exception
            MsgBox("Error while enabling subscription based modules" + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a subscription id or trial key through Activation_Step_03 and copies the first
    ''' returned row's key and expiry into the rental or trial globals, according to
    ''' RealSubscriptionOrTrial. With IsOnlyForTestingForTestingConnection set it only reports the
    ''' outcome. Otherwise it shows any bracketed notice from COMMENTS, and when no row comes back
    ''' it falls back to the stored license in Activation_Step_05.
    ''' </summary>
    Public Sub Activation_Step_02_GetRentalActivationKeyFromCloud(ByVal oContractGuid As String, IsOnlyForTestingForTestingConnection As Boolean, RealSubscriptionOrTrial As String)

        Try
            Dim DsCloud As New DsCloud
            DsCloud.APP_RENTALS.Clear()
            Dim dt As DataTable = Activation_Step_03_WebServiceLicenseValidator(oContractGuid)
            If Not IsNothing(dt) Then


                For Each dataR As DataRow In dt.Rows
                    ' Only columns present in both tables are copied, and DBNull values are
                    ' skipped, so those fields keep the typed table's defaults.
                    Dim newDataRow As DsCloud.APP_RENTALSRow = DsCloud.APP_RENTALS.NewRow
                    For Each dataC As DataColumn In DsCloud.APP_RENTALS.Columns
                        If dataR.Table.Columns.Contains(dataC.ColumnName) Then
                            If Not IsDBNull(dataR(dataC.ColumnName)) Then
                                newDataRow(dataC) = dataR(dataC.ColumnName)
                            End If

                        End If
                    Next
                    DsCloud.APP_RENTALS.Rows.Add(newDataRow)
                Next
            End If

            If DsCloud.APP_RENTALS.Count > 0 Then
                ' Only the first rental row is used. ExpiredYN "Y" shows a notice and stores no
                ' key, but that row's COMMENTS are still appended below.
                If DsCloud.APP_RENTALS(0).ExpiredYN.ToUpper = "Y" Then
                    MsgBox("This application has License Id or Trial Key that has expired." + vbNewLine + "If you were given a Trial Key, remove it from the settings or contact TORSATRA365 (info@torsatra365.example)", MsgBoxStyle.Information, "TORSATRA365")
                Else
                    If RealSubscriptionOrTrial = "S" Then
                        oRENTAL_ACTIVATION_KEY = DsCloud.APP_RENTALS(0).RENTAL_ACTIVATION_KEY
                        oRENTAL_EXPIRE_DATE = DsCloud.APP_RENTALS(0).EXPIRE_DATE
                        ' The stored fallback key is refreshed at most once a day. For example, if
                        ' the last validation was 25 hours ago, the date and key are saved and the
                        ' encrypted file is rewritten; at 23 hours nothing is saved.
                        If (Now - AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedDate).TotalHours > 24 Then
                            AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedDate = Now
                            AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedKey = oRENTAL_ACTIVATION_KEY
                            AppSettings.SaveToEncryptedFile(False)
                        End If

                    Else
                        oTRIAL_ACTIVATION_KEY = DsCloud.APP_RENTALS(0).RENTAL_ACTIVATION_KEY
                        oTRIAL_EXPIRE_DATE = DsCloud.APP_RENTALS(0).EXPIRE_DATE
                    End If

                    If IsOnlyForTestingForTestingConnection Then
                        MsgBox("License Id / Trial Key successfully validated." + vbNewLine + DsCloud.APP_RENTALS(0).COMMENTS + vbNewLine + "Expire date: " + DsCloud.APP_RENTALS(0).EXPIRE_DATE.ToShortDateString, MsgBoxStyle.Information, "TORSATRA365")
                    Else
                        If Not String.IsNullOrWhiteSpace(DsCloud.APP_RENTALS(0).COMMENTS) Then
                            Dim sComments As String = DsCloud.APP_RENTALS(0).COMMENTS
                            If sComments.Contains("[") AndAlso sComments.Contains("]") Then
                                ' The text between the first '[' and the next ']' is shown. For
                                ' example, "abc [Renew soon] def" gives startIndex 4 and a closing
                                ' bracket at 15, so the length is 15 - 4 - 1 = 10, which yields
                                ' "Renew soon".
                                Dim startIndex As Integer = sComments.IndexOf("[")
                                ' Then extract the text between "[" and "]"
                                Dim sTextInsideBrackets As String = sComments.Substring(startIndex + 1, sComments.IndexOf("]", startIndex + 1) - startIndex - 1)
                                If Not IsNothing(sTextInsideBrackets) Then
                                    MsgBox(sTextInsideBrackets, MsgBoxStyle.Information, "TORSATRA365")
                                End If
                            End If
                        End If


                    End If
                End If
                oStringToBeUsedForAddOnValidation = oStringToBeUsedForAddOnValidation + DsCloud.APP_RENTALS(0).COMMENTS

                TorsatraSharedData.StringToBeUsedForAddOnValidation = oStringToBeUsedForAddOnValidation
            Else
                ' Reached when no row came back, whether the service failed (dt is Nothing) or
                ' returned zero rows. A test only reports that the key is invalid; a normal start
                ' tries the stored license instead.
                If IsOnlyForTestingForTestingConnection Then
                    MsgBox("License Id / Trial Key is not valid." + vbNewLine + "Please contact TORSATRA365 (info@torsatra365.example)", MsgBoxStyle.Critical, "TORSATRA365")
                Else
                    Activation_Step_05_LaunchWithStoredLicense()
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while validating License Id. " + vbNewLine + vbNewLine + "If the problem persists, please contact TORSATRA365 at info@torsatra365.example " _
                   , MsgBoxStyle.Critical, "TORSATRA365")
            ' A failure while reading the service result also falls back to the stored license,
            ' after the message.
            Activation_Step_05_LaunchWithStoredLicense()
        End Try
    End Sub
    ''' <summary>
    ''' Calls the license web service with the id and returns its table. It also checks WebView2
    ''' availability and records the result in IsWebView2AvailableForThisApp, and it copies
    ''' MAX_SITES_COUNT from the first row. Any exception, such as no network or the service being
    ''' down, returns Nothing, which Step 02 treats the same as zero rows.
    ''' </summary>
    Private Function Activation_Step_03_WebServiceLicenseValidator(ByVal oLicenseId As String) As DataTable
        Try
            Dim oServicio As New BMScommon.ServiceReference1.ValidateLicenseSvcSoapClient

            Dim oDt As DataTable = oServicio.ValidateLicense(oLicenseId)

            'Start WebView2 Runtime check procedure
            '=======================================
            'This method is only checked once the 8xx or 9xx Step1 has been executed. 
            ' if the WEB Service doesn't exist, it won't gather the runtimes info
            ' If the PC is not registered (ie. no license Id or trial key), it won't gather the runtimes info
            Dim webView2Validator As New TorroRo.Webview2Helper()
            IsWebView2AvailableForThisApp = webView2Validator.IsWebview2Avaible(False)
            'End WebView2 Runtime check procedure
            '=======================================

            If oDt.Rows.Count > 0 Then
                If Not IsNothing(oChiv) Then
                    oChiv.TE("WS Lic Validator --> Customer Id: " & oDt(0)("CUSTOMER_ID") & " - " & My.Computer.Info.OSFullName & " - " & TorsatraSharedData.GetDotNetAndEnvironmentInfo & " - WebView2=" & IsWebView2AvailableForThisApp & " - SSO= " & AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO & " - Sites= " & AppSettings.MainAppSettingsNotInGrid.Sites.Count)
                End If
            Else
                If Not IsNothing(oChiv) Then
                    oChiv.TE("WS Lic Validator returned 0 rows/wrong lic")
                End If

            End If
            If oDt.Rows.Count > 0 Then
                If Not IsDBNull(oDt.Rows(0)("MAX_SITES_COUNT")) Then
                    oMAX_SITES_COUNT = Convert.ToInt32(oDt.Rows(0)("MAX_SITES_COUNT"))
                End If
            End If
            Return oDt

        Catch ex As Exception
            'Typically occurs when no internet connection or web service is down or no license id returns rows

            'Beware that when the web service cannot be reached and throws this error, it is executed a litle after the splash screen is shown 
            If Not IsNothing(oChiv) Then
                oChiv.TE("WS Lic Validator Error. - " + ex.Message)
            End If
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Decrypts the key with clave and accepts it only when the plain text starts with MainAppName.
    ''' It strips that prefix and reads the rest as a string of flag characters counted from the
    ''' right. A failed decryption returns the "Error 29" text, which fails the prefix check, so no
    ''' flag changes.
    ''' </summary>
    Private Sub Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(ByVal ActivationKey As String, ByVal clave As String)
        Try
            If ActivationKey Is Nothing Then Exit Sub
            Dim oDecryptedActivationKey As String = Decrypt(ActivationKey, clave)
            If Left(oDecryptedActivationKey, TorsatraSharedData.MainAppName.Length) <> TorsatraSharedData.MainAppName Then Exit Sub
            oDecryptedActivationKey = Right(oDecryptedActivationKey, oDecryptedActivationKey.Length - TorsatraSharedData.MainAppName.Length)

            Dim sKey As String = oDecryptedActivationKey
            ' Module N reads the character N places from the end, with 0 as the last character.
            ' For example, a remainder ending in "0101" turns on modules 0 and 2. Checking module
            ' 19 needs at least 20 characters: with fewer, Mid gets a start of 0 or less and
            ' raises. Flags set before that point stay set, and the catch shows the key message.
            If Mid(oDecryptedActivationKey, oDecryptedActivationKey.Length - 0, 1).ToString = "1" Then
                MODULE_0_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 1, 1).ToString = "1" Then
                MODULE_1_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 2, 1).ToString = "1" Then
                MODULE_2_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 3, 1).ToString = "1" Then
                MODULE_3_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 4, 1).ToString = "1" Then
                MODULE_4_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 5, 1).ToString = "1" Then
                MODULE_5_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 6, 1).ToString = "1" Then
                MODULE_6_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 7, 1).ToString = "1" Then
                MODULE_7_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 8, 1).ToString = "1" Then
                MODULE_8_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 9, 1).ToString = "1" Then
                MODULE_9_ACTIVE = True
                AppSettings.MainAppSettings.EnablePermissionsCtrol = True
                'This value is not stored in the settings
            End If
            If Mid(sKey, sKey.Length - 10, 1).ToString = "1" Then
                MODULE_10_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 11, 1).ToString = "1" Then
                MODULE_11_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 12, 1).ToString = "1" Then
                MODULE_12_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 13, 1).ToString = "1" Then
                MODULE_13_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 14, 1).ToString = "1" Then
                MODULE_14_ACTIVE = True
                ' Module 14, like module 9, also switches on permission control in memory for this
                ' session.
                AppSettings.MainAppSettings.EnablePermissionsCtrol = True
            End If
            If Mid(sKey, sKey.Length - 15, 1).ToString = "1" Then
                MODULE_15_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 16, 1).ToString = "1" Then
                MODULE_16_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 17, 1).ToString = "1" Then
                MODULE_17_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 18, 1).ToString = "1" Then
                MODULE_18_ACTIVE = True
            End If
            If Mid(sKey, sKey.Length - 19, 1).ToString = "1" Then
                MODULE_19_ACTIVE = True
            End If
        Catch ex As Exception
            MsgBox("There is a problem with the TORSATRA activation key" + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub
    ''' <summary>
    ''' Used when the license service gave nothing. If the last successful validation is less than
    ''' 45 days old, the stored key becomes the rental key that Step 04 decodes next. For example, a
    ''' key validated 30 days ago is used; one validated 50 days ago is not, and the method returns
    ''' without a message.
    ''' </summary>
    Private Sub Activation_Step_05_LaunchWithStoredLicense()
        Try


            If Not IsNothing(AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedDate) Then
                If Not IsNothing(AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedKey) Then
                    If AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedDate.AddDays(45) > Now Then
                        MsgBox("The License Id was not validated, some functionality may not be available ", MsgBoxStyle.Critical, "TORSATRA365")
                        oRENTAL_ACTIVATION_KEY = AppSettings.MainAppSettingsNotInGrid.LastLicenseValidatedKey
                        oChiv.TE("Started app with License stored in settings")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while Validating license (#258) " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Attaches the email double-click, cell-change highlight and currency-format handlers, then
    ''' adds a tooltip and an info icon to the emailAddress and LastSent headers. Each call attaches
    ''' the handlers again, so calling it twice on one grid runs each handler twice per event. The
    ''' catch is empty: if emailAddress is missing, the rest, including the LastSent styling, is
    ''' skipped silently.
    ''' </summary>
    Public Sub AdditionalFormatGridPaperless(oGrid As UltraWinGrid.UltraGrid)
        Try


            'Enhancement 7075
            'Used to facilitate finding/entering customer email addresses
            AddHandler oGrid.DoubleClickCell, AddressOf EmailCellDoubleClick 'We are going to use a custom function so that the grid is not readonly

            'Added October 2020 - Bug
            'Grid was not highlighting rows as they were modified
            'Cell Change event is better than After Cell Update because it works on cell with combos
            AddHandler oGrid.CellChange, AddressOf GenericGridCellChange

            AddHandler oGrid.InitializeRow, AddressOf FixCurrencySymbolOnGrid

            'Added January 2023
            'Tooltips were not being shown correctly on UserDefined textbox/checkbox columns, so we defined a custom tooltip

            oGrid.DisplayLayout.Bands(0).Columns("emailAddress").Header.ToolTipText = "Double-click on the desired cell to edit/add email addresses."
            ' One Appearance object is shared by both headers, so changing it later changes both.
            Dim oAppearance As New Appearance()

            oAppearance.Image = My.Resources.information
            oAppearance.ImageHAlign = HAlign.Left
            oGrid.DisplayLayout.Bands(0).Columns("emailAddress").Header.Appearance = oAppearance


            Dim oColumnEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = oGrid.DisplayLayout.Bands(0).Columns.GetEnumerator
            While oColumnEnum.MoveNext
                Dim oColumn As UltraGridColumn = oColumnEnum.Current
                If oColumn.Key = "LastSent" Then
                    oColumn.Header.ToolTipText = "Displays the date on which a Customer Statement or Dunning Letter was emailed to a specific combination of Customer ID, Site ID, and Currency ID.
                Check the online help to manually create the required Customizable User Defined Field."
                    oColumn.Header.Appearance = oAppearance
                    oColumn.CellAppearance.BackColor = Color.AliceBlue
                    oColumn.CellAppearance.TextHAlign = HAlign.Right
                End If
            End While
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only emailAddress cells react. IgnoreRowColActivation lets this one cell be edited while the
    ''' row and column keep their read-only activation. The bold red font marks every cell the user
    ''' has opened this way and stays after editing ends.
    ''' </summary>
    Private Sub EmailCellDoubleClick(sender As Object, e As DoubleClickCellEventArgs)
        Try
            If e.Cell.Column.Key = "emailAddress" Then
                e.Cell.IgnoreRowColActivation = True 'Important
                e.Cell.Activation = Activation.AllowEdit
                e.Cell.Activate()

                CType(sender, UltraGrid).PerformAction(UltraGridAction.EnterEditMode)
                CType(sender, UltraGrid).PerformAction(UltraGridAction.FirstCellInRow)
                CType(sender, UltraGrid).PerformAction(UltraGridAction.EnterEditMode)

                e.Cell.Appearance.FontData.Bold = DefaultableBoolean.True
                e.Cell.Appearance.ForeColor = Color.Red
            End If

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Every change, including a pick in a combo cell, turns the cell LightSteelBlue. Nothing in
    ''' this module resets the color.
    ''' </summary>
    Private Sub GenericGridCellChange(sender As Object, e As CellEventArgs)
        e.Cell.Appearance.BackColor = Color.LightSteelBlue
    End Sub
    ''' <summary>
    ''' Moves summaries out of the bottom footer and hides them completely when the visible rows mix
    ''' currencies. It returns without changes when the grid is empty, has no CURRENCY_ID column, or
    ''' is already grouped (its first row is a group-by row).
    ''' </summary>
    Public Sub HideTotalsIfMoreThanOneCurrency(ByRef oDGV As UltraGrid)
        'The way we try to prevent UltraGrid to group is failing
        Try
            If oDGV.Rows.Count = 0 Then Exit Sub
            If Not oDGV.DisplayLayout.Bands(0).Columns.Exists("CURRENCY_ID") Then Exit Sub 'Working

            If oDGV.Rows(0).IsGroupByRow Then Exit Sub
            Dim oCurrencyId As String = oDGV.Rows(0).Cells("CURRENCY_ID").Value

            ' Summaries first go to group-by row footers only, so no grand total shows at the
            ' bottom. If the filtered-in rows hold more than one CURRENCY_ID, they are hidden
            ' completely. For example, rows in USD, USD and EUR give 2 currencies, so no totals
            ' are shown.
            For Each oSummarySetting As SummarySettings In oDGV.DisplayLayout.Bands(0).Summaries
                oSummarySetting.SummaryDisplayArea = SummaryDisplayAreas.GroupByRowsFooter
            Next
            Dim currenciesInGrid = oDGV.Rows.GetFilteredInNonGroupByRows().GroupBy(Function(r) r.Cells("CURRENCY_ID").Value).Count
            If currenciesInGrid > 1 Then
                For Each oSummarySetting As SummarySettings In oDGV.DisplayLayout.Bands(0).Summaries
                    oSummarySetting.SummaryDisplayArea = SummaryDisplayAreas.None
                Next
            End If

        Catch ex As Exception
            MsgBox("Error while hiding totals due to more than one currency " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try
    End Sub
    ''' <summary>
    ''' InitializeRow handler that formats a row's money cells with that row's own currency symbol.
    ''' It works only when UseCurrencySymbolInMonetaryFields is on and the row has a Currency_Symbol
    ''' cell. Periods are removed from the symbol, so "S/." becomes the format "S/###,###,###0.00",
    ''' while a DBNull symbol falls back to "$". One editor instance is shared by the listed cells
    ''' in the row, and columns the row lacks are skipped.
    ''' </summary>
    Public Sub FixCurrencySymbolOnGrid(ByVal sender As Object, e As InitializeRowEventArgs)
        Try
            If Not AppSettings.MainAppSettings.UseCurrencySymbolInMonetaryFields Then Exit Sub
            If Not e.Row.Cells.Exists("Currency_Symbol") Then Exit Sub

            Dim oDefaultEditorOwnerSettings As New DefaultEditorOwnerSettings
            If IsDBNull(e.Row.Cells("Currency_Symbol").Value) Then
                oDefaultEditorOwnerSettings.Format = "$###,###,###0.00"
            Else
                oDefaultEditorOwnerSettings.Format = e.Row.Cells("Currency_Symbol").Value.ToString.Replace(".", "") + "###,###,###0.00"
            End If

            Dim oDefaultEditorOwner As New DefaultEditorOwner(oDefaultEditorOwnerSettings)
            Dim ultraEditor As New EditorWithText(oDefaultEditorOwner)
            If e.Row.Cells.Exists("TOTAL_AMOUNT") Then
                ' ResetFormat clears the column-level format, so the row's own editor format shows
                ' for this cell.
                e.Row.Cells("TOTAL_AMOUNT").Column.ResetFormat()
                e.Row.Cells("TOTAL_AMOUNT").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("Balance") Then
                e.Row.Cells("Balance").Column.ResetFormat()
                e.Row.Cells("Balance").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("Bucket_0") Then
                e.Row.Cells("Bucket_0").Column.ResetFormat()
                e.Row.Cells("Bucket_0").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("Bucket_1") Then
                e.Row.Cells("Bucket_1").Column.ResetFormat()
                e.Row.Cells("Bucket_1").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("Bucket_2") Then
                e.Row.Cells("Bucket_2").Column.ResetFormat()
                e.Row.Cells("Bucket_2").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("Bucket_3") Then
                e.Row.Cells("Bucket_3").Column.ResetFormat()
                e.Row.Cells("Bucket_3").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("Bucket_4") Then
                e.Row.Cells("Bucket_4").Column.ResetFormat()
                e.Row.Cells("Bucket_4").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("TOTAL_AMT_ORDERED") Then
                e.Row.Cells("TOTAL_AMT_ORDERED").Column.ResetFormat()
                e.Row.Cells("TOTAL_AMT_ORDERED").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("TOTAL_AMT_SHIPPED") Then
                e.Row.Cells("TOTAL_AMT_SHIPPED").Column.ResetFormat()
                e.Row.Cells("TOTAL_AMT_SHIPPED").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("PO_TOTAL_AMT_ORDERED") Then
                e.Row.Cells("PO_TOTAL_AMT_ORDERED").Column.ResetFormat()
                e.Row.Cells("PO_TOTAL_AMT_ORDERED").Editor = ultraEditor
            End If
            If e.Row.Cells.Exists("ChequeAmount") Then
                e.Row.Cells("ChequeAmount").Column.ResetFormat()
                e.Row.Cells("ChequeAmount").Editor = ultraEditor
            End If
        Catch ex As Exception
            MsgBox("Error while formatting currency fields " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Same choice as GetRdlCompletePath2024, except that a rooted ReportName is not treated as a
    ''' full path here and is combined with the folders like any other name.
    ''' </summary>
    Public Function GetRldCompletePath2024_OLD(RdlFileCompletePath As String, RdlSubfolder As String, oModuleSettings As VelviDex.Settings.GenericModuleSettings) As String
        Dim RdlMainTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\" + oModuleSettings.ReportName
        Dim RdlTemplateFilePath As String = ""
        'This routine checks first if the calling method passes the folder name. 
        'If not, then it checks if it's overriden in the settings (preferred for languages)
        If Not String.IsNullOrEmpty(RdlFileCompletePath) AndAlso My.Computer.FileSystem.FileExists(RdlFileCompletePath) Then
            RdlTemplateFilePath = RdlFileCompletePath
        Else
            If Not String.IsNullOrEmpty(RdlSubfolder) Then
                If My.Computer.FileSystem.DirectoryExists(TorsatraSharedData.RdlFilesFolder + "\" + RdlSubfolder) Then
                    RdlTemplateFilePath = TorsatraSharedData.RdlFilesFolder + "\" + RdlSubfolder + "\" + oModuleSettings.ReportName

                Else
                    RdlTemplateFilePath = RdlMainTemplateFilePath
                End If
            Else
                RdlTemplateFilePath = RdlMainTemplateFilePath
            End If
        End If
        Return RdlTemplateFilePath

    End Function
    ''' <summary>
    ''' Precedence: a rooted ReportName is used as is; next an explicit path whose file exists; next
    ''' RdlSubfolder when that folder exists; otherwise the main RDL folder. For example, ReportName
    ''' "Inv.rdl" with an existing subfolder "FR" gives RdlFilesFolder\FR\Inv.rdl. The file inside
    ''' the subfolder itself is not checked.
    ''' </summary>
    Public Function GetRdlCompletePath2024(RdlFileCompletePath As String, RdlSubfolder As String, oModuleSettings As VelviDex.Settings.GenericModuleSettings) As String
        Dim RdlMainTemplateFilePath As String = TorsatraSharedData.RdlFilesFolder + "\" + oModuleSettings.ReportName
        Dim RdlTemplateFilePath As String = ""
        'This routine checks first if the calling method passes the folder name. 
        'If not, then it checks if it's overriden in the settings (preferred for languages)

        If Path.IsPathRooted(oModuleSettings.ReportName) Then
            ' ReportName is a full path
            RdlTemplateFilePath = oModuleSettings.ReportName
        ElseIf Not String.IsNullOrEmpty(RdlFileCompletePath) AndAlso My.Computer.FileSystem.FileExists(RdlFileCompletePath) Then
            ' RdlFileCompletePath is provided and the file exists
            RdlTemplateFilePath = RdlFileCompletePath
        ElseIf Not String.IsNullOrEmpty(RdlSubfolder) AndAlso My.Computer.FileSystem.DirectoryExists(TorsatraSharedData.RdlFilesFolder & "\" & RdlSubfolder) Then
            ' Subfolder exists
            RdlTemplateFilePath = TorsatraSharedData.RdlFilesFolder & "\" & RdlSubfolder & "\" & oModuleSettings.ReportName
        Else
            ' Default path
            RdlTemplateFilePath = RdlMainTemplateFilePath
        End If

        Return RdlTemplateFilePath

    End Function
    ''' <summary>
    ''' Only builds the folder path for a module's PDF files from its PdfFolderStructure; it does
    ''' not create the folder (CREATE_FOLDER_FOR_PDF_FILES does). For example, root "F:\Stmt", id
    ''' "C1" and grouping "G2" give "F:\Stmt\C1\G2" for id-first structures and "F:\Stmt\G2\C1" for
    ''' date-first ones. NotGrouped returns the root alone, BankAccountId uses the id argument, and
    ''' unknown options fall back to id then date. Errors return "".
    ''' </summary>
    Public Function FUNC_PATH_TO_FOLDER(oModuleSettings As VelviDex.Settings.GenericModuleSettings, oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING As String, oDATE_STRING_or_OTHER_GROUPING As String, Optional oCUSTOMER_NAME_or_VENDOR_NAME As String = "CustOrVendName", Optional oBankAccount As String = "BankAccount") As String
        Try
            Dim oPathToFolder As String = "" 'This is the complete path to the folders that will contain the PDF files
            Dim oRootFolderToStorePdfFiles As String = oModuleSettings.PdfFileFolderPath
            Select Case oModuleSettings.PdfFolderStructure
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate, VelviDex.Settings.FolderStructure.FolderStructureOptions.FirstByVendorIdThenByDate 'ie. F:\CustStmt\C0001\20141231
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING + "\" + oDATE_STRING_or_OTHER_GROUPING
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.FirstByDateThenByCustomerId, VelviDex.Settings.FolderStructure.FolderStructureOptions.FirstByDateThenByVendorId
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oDATE_STRING_or_OTHER_GROUPING + "\" + oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.id_date_oldest 'ie. F:\CustStmt\C0001\20141231
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING + "\" + oDATE_STRING_or_OTHER_GROUPING
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.date_id_oldest
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oDATE_STRING_or_OTHER_GROUPING + "\" + oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.FirstByVendorNameThenByDate
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oCUSTOMER_NAME_or_VENDOR_NAME + "\" + oDATE_STRING_or_OTHER_GROUPING
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.FirstByDateThenByVendorName
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oDATE_STRING_or_OTHER_GROUPING + "\" + oCUSTOMER_NAME_or_VENDOR_NAME
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.ByCustomerId, VelviDex.Settings.FolderStructure.FolderStructureOptions.ByVendorId
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.id_nodategroupStage2
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.ByDate
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oDATE_STRING_or_OTHER_GROUPING
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.NotGrouped
                    oPathToFolder = oRootFolderToStorePdfFiles
                Case VelviDex.Settings.FolderStructure.FolderStructureOptions.BankAccountId
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING
                Case Else
                    oPathToFolder = oRootFolderToStorePdfFiles + "\" + oCUSTOMER_ID_or_VENDOR_ID_or_OTHER_GROUPING + "\" + oDATE_STRING_or_OTHER_GROUPING
            End Select


            Return oPathToFolder
        Catch ex As Exception
            MsgBox("Error while creating name for folder " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' True when at least one running process has the name passed to GetProcessesByName.
    ''' </summary>
    Public Function OUTLOOK_RUNNING() As Boolean
        If System.Diagnostics.Process.GetProcessesByName("Outlook").Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    'Added November 2022
    'Single email and multiple emails separated by ";"
    Public Function IsValidEmailAddress(ByVal emailList As String) As Boolean
        Try
            'Sometimes the data in sql is null and the function ALLOWS it
            If IsNothing(emailList) Then
                Return False
            End If
            If String.IsNullOrWhiteSpace(emailList) Then
                Return False
            End If

            emailList = emailList.Trim ' Quita espacios en blanco al inicio y al final del email integral

            ' Use split to remove double spaces 
            Dim arrEmailList As String()  'This is because some emails come with double space and the function return false even when they are good
            arrEmailList = emailList.Trim.Split(";")
            For Each email As String In arrEmailList
                email = email.Trim
                If email.EndsWith(";") Then
                    email = email.Substring(0, email.Length - 1)
                End If

                If email = "" Then Continue For

                If Not Regex.Match(email.Trim,
                    "\A(?:[a-z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-z0-9!#$%&'*+/=?^_`{|}~-]+)*@(?:[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\.)+[a-z0-9](?:[a-z0-9-]*[a-z0-9])?)\Z",
                     RegexOptions.IgnoreCase).Success Then
                    If AppSettings.MainAppSettings.EnableLogging Then
                        LOG_TO_FILE("Email address: " & email & " is not valid.")
                    End If
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            'We don't want to throw a message to the user 
            'Sometimes the data in sql is null and an exception is thrown but this function continues to work

            Dim errorMessage As String = "Error while validating email addresses." + vbNewLine + ex.Message
            If ex.InnerException IsNot Nothing Then
                errorMessage += ": " & ex.InnerException.Message
            End If
            LOG_TO_FILE(errorMessage)
            MsgBox(errorMessage, MsgBoxStyle.Information, "TORSATRA365")
            oChiv.TE(errorMessage)

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Working since VM launched with and without SSO
    ''' </summary>
    ''' <param name="oInvoiceId"></param>
    Public Sub FlagIndividualInvoiceAsProcessed(oInvoiceId As String)
        ' Just flag the processed invoices so that a dunning letter is not automatically sent
        Try

            Dim oUpdateRecord As String = <![CDATA[
    SET NOCOUNT OFF
    UPDATE RECEIVABLE
    SET    USER_ID = CASE WHEN LEN(USER_ID + '_.') <= 15 THEN USER_ID + '_.' 
                          ELSE LEFT(USER_ID, LEN(USER_ID) - 2) + '_.' 
                          END
    WHERE        (INVOICE_ID = @INVOICE_ID)
    ]]>.Value()

            Dim oUpdate As New SqlClient.SqlCommand
            oUpdate.CommandText = oUpdateRecord
            oUpdate.Parameters.AddWithValue("@INVOICE_ID", oInvoiceId)


            GenericExecuteNonQuerySql(oUpdate, AppSettings.ConnectionStringSysadmSql, 600)

            LOG_TO_FILE("Individually flagged invoice " & oInvoiceId & " as processed after sending email.")
        Catch ex As Exception
            Dim errorMessage As String = "Error while flagging invoices as processed." + vbNewLine + ex.Message
            If ex.InnerException IsNot Nothing Then
                errorMessage += ": " & ex.InnerException.Message
            End If
            LOG_TO_FILE(errorMessage)

            MsgBox(errorMessage, MsgBoxStyle.Information, "TORSATRA365")
            oChiv.TE(errorMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the app icon into the config folder if missing, then creates a .lnk to
    ''' Executable\Setup.exe under the main app folder, on the desktop or in the main app folder. An
    ''' existing .lnk with the same name returns True without being updated. Any failure returns
    ''' False without a message.
    ''' </summary>
    Public Function CreateShortCut(ByVal shortcutName As String, ByVal oCreateOnDesktop As Boolean) As Boolean
        Try


            If Not My.Computer.FileSystem.FileExists(TorsatraSharedData.ConfigFilesFolder + "\AppIcon.ico") Then
                System.IO.File.WriteAllBytes(TorsatraSharedData.ConfigFilesFolder + "\AppIcon.ico", My.Resources.AppIcon)
            End If

            Dim ShortcutLocation As String
            If oCreateOnDesktop Then
                ShortcutLocation = My.Computer.FileSystem.SpecialDirectories.Desktop
            Else
                'Both below options (Desktop or MainAppFolder without "Shortcut to " placed in Config Files Folder are valid
                ShortcutLocation = AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder
            End If

            If My.Computer.FileSystem.FileExists(ShortcutLocation + "\" + shortcutName + ".lnk") Then
                Return True
            End If


            ' Create a short cut On the desktop/root of main app folder. 
            ' =============================
            Dim shell As New IWshRuntimeLibrary.WshShell
            Dim shortcutPath As String = ShortcutLocation + "\" + shortcutName + ".lnk"
            Dim shortcut As IWshRuntimeLibrary.IWshShortcut = DirectCast(shell.CreateShortcut(shortcutPath), IWshRuntimeLibrary.IWshShortcut)
            Dim targetPath As String = AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder + "\Executable\Setup.exe"
            Dim workingDirectory As String = AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder + "\Executable"
            Dim iconPath As String = TorsatraSharedData.ConfigFilesFolder + "\AppIcon.ico"
            Dim iconIndex As Integer = 0

            shortcut.TargetPath = targetPath
            shortcut.WindowStyle = 1
            shortcut.Description = shortcutName
            shortcut.WorkingDirectory = workingDirectory
            shortcut.IconLocation = iconPath & ", " & iconIndex
            shortcut.Save()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' SYSADM, or any user while permission control is off, passes at once. Otherwise a Permission
    ''' entry for this user on the Gral module grants every module, and failing that an entry for
    ''' the calling module is required. The lookup builds new Permission objects holding only Module
    ''' and UserId and relies on Permissions.Contains, so it depends on how Permission instances
    ''' compare. Errors return False.
    ''' </summary>
    Public Function HAS_PERMISSION_TO_ACCESS_MODULE(ByVal oCallingModule As VelviDex.Settings.AppModule, ByVal oUSER_ID As String) As Boolean
        Try


            If oUSER_ID.ToUpper = "SYSADM" Or AppSettings.MainAppSettings.EnablePermissionsCtrol = False Then Return True

            Dim o1 As New VelviDex.Settings.Permission
            o1.Module = VelviDex.Settings.AppModule.Gral

            o1.UserId = oUSER_ID
            If AppSettings.Permissions.Contains(o1) Then
                Return True
            End If

            Dim o2 As New VelviDex.Settings.Permission
            o2.Module = oCallingModule
            o2.UserId = oUSER_ID
            If AppSettings.Permissions.Contains(o2) Then
                Return True
            End If

            Return False
        Catch ex As Exception
            MsgBox("Error while verifying permissions." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a text with the primary screen's size and DPI. When DPI X is above 96 it adds a
    ''' scaling warning and passes that warning to oChiv.TE; the percentage is dpiX / 96 * 100, so
    ''' 144 DPI gives 150%. Main calls it only when DPI X is above 96, so there the warning is
    ''' always included.
    ''' </summary>
    Public Function GetScreenResolution() As String
        Try


            Dim screenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
            Dim screenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
            Dim oResolutionInfo As New Form
            Using graphics As Graphics = oResolutionInfo.CreateGraphics()
                Dim dpiX As Single = graphics.DpiX
                Dim dpiY As Single = graphics.DpiY
                Dim s1 As String = ""
                ' If DPI or ScreenResolution is not 100% (approx to 96dpi) add a warning
                If dpiX > 96 Then
                    s1 = "The font-size is not 100%, some windows might not show correctly." + vbNewLine + "The current font size is: " + (((dpiX / 96) * 100)).ToString + "%" + "The scree resolution is: " + screenWidth.ToString + " x " + screenHeight.ToString + vbNewLine + vbNewLine
                    oChiv.TE(s1)
                End If

                Return s1 + "Current Screen resolution: " + vbNewLine + "Width: " + screenWidth.ToString + vbNewLine + "Height: " + screenHeight.ToString + vbNewLine + "Dots per Inch (X): " + dpiX.ToString + vbNewLine + "Dots per Inch (Y): " + dpiY.ToString
            End Using

        Catch ex As Exception
            Return "Resolution cannot be determined"
        End Try
    End Function
    ''' <summary>
    ''' DES decryption of a Base64 string. The key is the UTF-8 bytes of the first eight characters
    ''' of sDecrKey, used with a fixed IV, and the result is decoded as UTF-8. Any failure (bad
    ''' Base64, wrong key length, padding) returns text starting with "Error 29" instead of
    ''' throwing, so callers must check the content.
    ''' </summary>
    Public Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
        Try


            Dim byKey() As Byte
            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
            Dim inputByteArray(strText.Length) As Byte
            byKey = System.Text.Encoding.UTF8.GetBytes(Left(sDecrKey, 8))
            Dim des As New DESCryptoServiceProvider()
            inputByteArray = Convert.FromBase64String(strText)
            Dim ms As New System.IO.MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Return System.Text.Encoding.UTF8.GetString(ms.ToArray())

        Catch ex As Exception
            Return "Error 29 " + ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Lists the full paths of documents attached to a source document and allowed for email. The
    ''' parameters are matched with LIKE, so '%' or '_' in them act as wildcards. Zero rows returns
    ''' Nothing rather than an empty list, and so does an error after its message. The DocPath is
    ''' DOC_FILE_PATH + "\" + ID, which rebuilds the full path that AdddDocReferenceInVisual split
    ''' apart.
    ''' </summary>
    Public Function GetAssociatedDocs(ByVal oSourceType As String, ByVal oDocId As String) As List(Of String)
        Try

            Dim dt As New DataTable
            dt.TableName = "DOCUMENT_REFERENCE"
            Dim oSQL As String = <s><![CDATA[

                     --Declare @oSOURCE_TYPE as varchar (1) -- For PO this is R
    --Set @oSOURCE_TYPE = 'R'

    --Declare @oDOC_ID as varchar (30) -- This is the PO id or CO id for which I need to pull ref docs
    --Set @oDOC_ID = 'PO-30097'

    SELECT        [DOCUMENT].DOC_FILE_PATH + '\' + [DOCUMENT].ID AS DocPath
    FROM            DOCUMENT_REFERENCE INNER JOIN
                             [DOCUMENT] ON DOCUMENT_REFERENCE.DOCUMENT_ID = [DOCUMENT].ID
    WHERE        (DOCUMENT_REFERENCE.ID LIKE @oDOC_ID) AND (DOCUMENT_REFERENCE.SOURCE_TYPE LIKE @oSOURCE_TYPE) AND ([DOCUMENT].ALLOW_EMAIL = 'Y')
    ORDER BY DocPath

     ]]></s>.Value
            Dim oCMD As New System.Data.SqlClient.SqlCommand
            oCMD.CommandText = oSQL
            oCMD.Parameters.Add("@oSOURCE_TYPE", SqlDbType.VarChar)
            oCMD.Parameters.Add("@oDOC_ID", SqlDbType.VarChar)
            oCMD.Parameters("@oSOURCE_TYPE").Value = oSourceType
            oCMD.Parameters("@oDOC_ID").Value = oDocId
            GenericTableFillerSql(dt, oCMD, AppSettings.ConnectionStringSysadmSql, True)

            If dt.Rows.Count = 0 Then Return Nothing

            Dim oListOfFiles As New List(Of String)
            For Each oDataRow As DataRow In dt.Rows
                oListOfFiles.Add(oDataRow(0))
            Next
            Return oListOfFiles
        Catch ex As Exception
            MsgBox("Error while getting list of associated docs " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the enum value's DescriptionAttribute text, or the plain enum name when it has no
    ''' such attribute.
    ''' </summary>
    Public Function GetDescription(EnumConstant As [Enum]) As String

        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())

        Dim attributes() As DescriptionAttribute = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        If attributes.Length > 0 Then
            Return attributes(0).Description
        Else
            Return EnumConstant.ToString()
        End If

    End Function
    Public Function AdddDocReferenceInVisual(oSourceType As String, oDocId As String, oCompletePdfFileNameWithExtension As String) As Int16
        Try
            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.OracleEbsi Then Return 0

            Dim oInsertDocRef As String = <s><![CDATA[

    --Declare @DOCUMENT_ID as varchar (80) --This is the Visual Document  ie. PO ID
    --Declare @FILE_NAME as varchar (30)
    --Declare @DOC_FILE_PATH as varchar (128)
    --Declare @SOURCE_TYPE as char (1)

    --set @DOCUMENT_ID = 'PO-30099Bqqqq'
    --set @FILE_NAME = 'PO-PO-30035q.pdf'
    --set @DOC_FILE_PATH = 'D:\somewhereaaa\'
    --set @SOURCE_TYPE = 'R'

    SET NOCOUNT OFF;     --Added Dec 20, 2019 forces to return number of records affected
    --Creates definition or Document
    BEGIN
       IF NOT EXISTS (SELECT        ID
    FROM            [DOCUMENT]
    WHERE        (ID = @FILE_NAME))
       BEGIN
           INSERT INTO [DOCUMENT]
                             (ID, REFERENCE_TYPE, DOC_FILE_PATH, ALLOW_EMAIL, PATH_TYPE)
    VALUES        (@FILE_NAME, 'G',@DOC_FILE_PATH, 'Y', 'N')
       END
    END

    --Adds referene to dcoument
    BEGIN
       IF NOT EXISTS (SELECT        ID, DOCUMENT_ID, LINE_NO, CREATE_DATE, SOURCE_TYPE
    FROM            DOCUMENT_REFERENCE
    WHERE        (ID = @DOCUMENT_ID) AND (DOCUMENT_ID =  @FILE_NAME) AND (LINE_NO = 0) AND (SOURCE_TYPE = @SOURCE_TYPE))
       BEGIN
         INSERT INTO DOCUMENT_REFERENCE
                             (ID, DOCUMENT_ID, LINE_NO, CREATE_DATE, SOURCE_TYPE)
    VALUES        (@DOCUMENT_ID, @FILE_NAME, 0, GETDATE(),@SOURCE_TYPE)
       END
    END

     ]]></s>.Value
            Dim oQuery As New SqlClient.SqlCommand()
            With oQuery
                .CommandText = oInsertDocRef

                .Parameters.Add("@DOCUMENT_ID", SqlDbType.VarChar)
                .Parameters.Add("@FILE_NAME", SqlDbType.VarChar)
                .Parameters.Add("@DOC_FILE_PATH", SqlDbType.VarChar)
                .Parameters.Add("@SOURCE_TYPE", SqlDbType.VarChar)

                .Parameters("@DOCUMENT_ID").Value = oDocId
                .Parameters("@FILE_NAME").Value = Path.GetFileName(oCompletePdfFileNameWithExtension)
                .Parameters("@DOC_FILE_PATH").Value = Path.GetDirectoryName(oCompletePdfFileNameWithExtension)
                .Parameters("@SOURCE_TYPE").Value = oSourceType
            End With

            If GenericExecuteNonQuerySql(oQuery, AppSettings.ConnectionStringSysadmSql, 600) > 0 Then
                If AppSettings.MainAppSettings.EnableLogging Then
                    LOG_TO_FILE("Added Doc Refence to: " + oDocId)
                End If
            End If

        Catch ex As Exception
            MsgBox("Error while adding document reference " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Marks each top-level row whose emailAddress fails IsValidEmailAddress. Its cell turns
    ''' yellow, and InvalidEmail is set to True when that column exists. A DBNull address becomes ""
    ''' and is flagged. Valid rows are left unchanged, so earlier marks are not cleared.
    ''' </summary>
    Public Sub Step_2a_HighlightEmailsWithProblems(oDGV As UltraGrid)
        Try
            For Each row As UltraGridRow In oDGV.Rows
                If IsValidEmailAddress((row.Cells("emailAddress").Value).ToString) = False Then
                    row.Cells("emailAddress").Appearance.BackColor = Color.Yellow
                    If oDGV.DisplayLayout.Bands(0).Columns.Exists("InvalidEmail") Then
                        row.Cells("InvalidEmail").Value = True
                    End If
                End If
            Next
        Catch ex As Exception
            'We don't want to throw a message to the user 
            'Sometimes the data in sql is null and an exception is thrown but this function continues to work

            Dim errorMessage As String = "Checking emails" + vbNewLine + ex.Message
            If ex.InnerException IsNot Nothing Then
                errorMessage += ": " & ex.InnerException.Message
            End If
            MsgBox(errorMessage, MsgBoxStyle.Information, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Expects yyyyMMdd text: characters 0–3 give the year, 4–5 the month and 6–7 the day, and VB
    ''' converts each to an integer. Text that is too short or does not parse falls to the catch and
    ''' returns the fallback date written there.
    ''' </summary>
    Public Function DateStringToDateTORSATRA(oDate As String) As Date
        Try
            Return New DateTime(oDate.Substring(0, 4), oDate.Substring(4, 2), oDate.Substring(6, 2))
        Catch ex As Exception
            Return "1900/1/1"
        End Try
    End Function
    ''' <summary>
    ''' Looks up the Windows user name in the saved SSO mappings, comparing trimmed and upper-cased
    ''' values. The first match sets USUARIO to its upper-cased user id and marks the settings as
    ''' started with SSO for that network login. No match returns False and leaves USUARIO
    ''' unchanged; an error shows a message and returns False.
    ''' </summary>
    Private Function DetermineStartWithSSO() As Boolean
        Try
            'Sailent Single Sign On 
            Dim oSSO As New BMScommon.SingleSignOn.SSO
            oSSO = oSSO.Load


            'Get windows user name
            Dim aString As String = Environment.UserName


            For Each a As BMScommon.SingleSignOn.SSOMapping In oSSO.SSOMappings
                If a.NetworkLogin.Trim.ToUpper = aString.Trim.ToUpper Then
                    USUARIO = a.VisualUserId.ToUpper.Trim
                    AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO = True
                    AppSettings.MainAppSettingsNotInGrid.NetworkLoginForSSO = aString
                    Return True
                End If
            Next

            'If we reach this point, then it can't find the SSO Mapping Record for the given network Login

            Return False
        Catch ex As Exception
            MsgBox("Error while verifying SSO " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Stores the ID of the 'Envelope Id' user-defined field in oPoDocuSignCustomizableUdfId, then
    ''' adds an empty string column DocuSignEnvelopeInfo to the table and styles its grid column as
    ''' a clickable link. The connection is to SQL Server despite the variable names. The column is
    ''' added with Columns.Add, so calling this twice on the same table raises a duplicate-name
    ''' error, and the catch shows it.
    ''' </summary>
    Public Sub PrepareForDocuSign(oTable As DataTable, oDGV As UltraWinGrid.UltraGrid)
        Try


            Dim strSQL2 As String = <s><![CDATA[

SELECT        ID
FROM            USER_DEF_FIELDS
WHERE        (PROGRAM_ID = 'VMPURENT') AND (TAB_ID = 'DocuSign') AND (LABEL = 'Envelope Id')

 ]]></s>.Value
            Using oOracleConnection As New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                Dim oOracleCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL2, oOracleConnection)
                oOracleConnection.Open()
                oPoDocuSignCustomizableUdfId = oOracleCommand.ExecuteScalar
            End Using


            ' The grid styling below looks up the column by name, so the grid must already be
            ' showing oTable for the new column to exist in band 0.
            oTable.Columns.Add("DocuSignEnvelopeInfo", GetType(String))

            'The code below adds whatever needed to display a field in the grid
            oDGV.DisplayLayout.Bands(0).Columns("DocuSignEnvelopeInfo").CellAppearance.Cursor = Cursors.Hand


            oDGV.DisplayLayout.Bands(0).Columns("DocuSignEnvelopeInfo").CellAppearance.ForeColor = Color.Blue
            oDGV.DisplayLayout.Bands(0).Columns("DocuSignEnvelopeInfo").Header.Caption = "DocuSign Info"
            oDGV.DisplayLayout.Bands(0).Columns("DocuSignEnvelopeInfo").Header.ToolTipText = "This is the information attached to the DocuSign envelope." + vbNewLine + "Click to open the link."
            oDGV.DisplayLayout.Bands(0).Columns("DocuSignEnvelopeInfo").CellAppearance.BackColor = Color.Lavender
            oDGV.DisplayLayout.Bands(0).Columns("DocuSignEnvelopeInfo").CellAppearance.FontData.Underline = DefaultableBoolean.True


        Catch ex As Exception
            MsgBox("Error while preparing for DocuSign " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Module
