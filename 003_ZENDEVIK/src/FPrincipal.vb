' Builds and runs the application's main MDI parent window: it hosts a web-view home page, the
' document-module windows, add-on windows and the admin dialogs. The constructor opens the home
' page before Load runs. Load then loads add-ons, enables menu tools from the module flags,
' restores window size, state and theme, builds the title bar, starts a silent update check, and
' fills the shared data object that add-ons and the single sign-on dialog receive.
' UltraToolbarsManager1_ToolClick is the single entry point for menu clicks. It sends tagged tools
' to the add-on manager and untagged tools through a permission check to an OPEN_ method. Each
' OPEN_ method reuses an existing MDI child found by its Name or creates one, and the public ones
' can also feed a document id to that child and run its Step_1 and Step_6 methods.
Imports System.IO
Imports System.Reflection
Imports BMScommon
Imports VelviDex.Settings

Public Class FPrincipal
#Region "Shel search window"
    ''' <summary>
    ''' Passed as the nShowCmd argument of ShellSearch; in the Windows show-window codes, 1 means
    ''' activate and display the window at its normal size.
    ''' </summary>
    Private Const SW_SHOWNORMAL As Integer = 1
    ''' <summary>
    ''' Maps to the ANSI entry point ShellExecuteA, so the string arguments are marshalled as ANSI.
    ''' In the code shown it is called once, from the "Search" case, with the verb "Find" and an
    ''' empty file. Its Integer result is ignored.
    ''' </summary>
    Private Declare Function ShellSearch Lib "shell32.dll" Alias "ShellExecuteA" (
    ByVal hwnd As Integer,
    ByVal lpOperation As String,
    ByVal lpFile As String,
    ByVal lpParameters As String,
    ByVal lpDirectory As String,
    ByVal nShowCmd As Integer) As Integer

#End Region
#Region "Local variables"
    ''' <summary>
    ''' Set in FPrincipal_Load, from the deployment version when network-deployed and from the
    ''' assembly version otherwise. It is read only to build the title text.
    ''' </summary>
    Private Property oVER As Version
    ''' <summary>
    ''' Assigned as the last step of the Load Try block. If an earlier step throws, it stays
    ''' Nothing, and that Nothing is what add-on clicks and the single sign-on dialog then receive.
    ''' </summary>
    Private Property oAddOnSharedData As AddOnSharedData
    ''' <summary>
    ''' Stays Nothing when WebView2 is unavailable. Each successful run of StartFWebBrowser replaces
    ''' it with a new home window.
    ''' </summary>
    Dim oFWebBrowser As TorroRo.FWebBrowser
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Order matters here: the designer controls must exist before StartFWebBrowser sets this form
    ''' as MdiParent, and before the toolbar tool is looked up by key.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Runs before the Load event, so the home window is already an MDI child when
        ' FPrincipal_Load starts. It depends on IsWebView2AvailableForThisApp having been set
        ' before this form is constructed.
        StartFWebBrowser()

        ' The "Install Webview2" tool is shown only when WebView2 is missing. This is the only
        ' place in this class where its visibility is set.
        UltraToolbarsManager1.Tools.Item("Install Webview2").SharedProps.Visible = Not IsWebView2AvailableForThisApp

        ' The helper is built with a reference to this form, and the local variable is not kept in
        ' any field of this class.
        If AppSettings.MainAppSettings.EnableVisualIntegration Then
            Dim oAutomationHelper_Main = New AutomationHelper_Main(Me)
        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Opens the home page as an MDI child, then writes a .NET Framework 4.8 status line into its
    ''' footer. It is called from the constructor and from the "Show Home Window" menu case. Any
    ''' exception is swallowed, so a failure leaves no home window and shows no message.
    ''' </summary>
    Private Sub StartFWebBrowser()
        Try
            ' Without WebView2 the method returns before creating anything, so oFWebBrowser keeps
            ' its previous value.
            If Not IsWebView2AvailableForThisApp Then
                Exit Sub
            End If

            ' This resolves against the executable's folder, wherever the process starts.
            Dim sMainDefaultPageFilePath = Path.Combine(Application.StartupPath, "Webview2\TorsatraAppDefaultPage.html")
            ' Create and configure the new FWebBrowser
            oFWebBrowser = New TorroRo.FWebBrowser() With {
            .oLocalHtmlFileCompletePath = sMainDefaultPageFilePath,
            .oMainAppFriendlyNameForTitle = "TORSATRA-Paperless",
            .oMainAppCurrentVersion = "ver: " + TorsatraSharedData.MainAppVersion.ToString(),
            .oLinkForOnLineHelp = "https://docs.example/help/Paperless/default.html",
            .MdiParent = Me
            }
            ' Show the form
            oFWebBrowser.Show()
            ' Starts empty. Exactly one of the two branches below replaces it with an HTML span,
            ' so the footer always receives one of the two messages.
            Dim sDotNet48InfoMsg = ""
            ' When 4.8 is missing, the footer shows a bold red notice with a hover title.
            ' Otherwise it shows a short green confirmation.
            If Not BMScommon.TorsatraSharedData.IsFramework4Dot8InstalledOnLocalPc() Then
                sDotNet48InfoMsg = "<span style=""color:red; font-weight:bold;margin:auto;""title=""Installing .Net Framework 4.8 will be required to run this app in the near future."">This app will soon require Net Framework 4.8, which is not currently installed on this machine. Please install it to ensure that the app continues to work properly. </span>"
            Else
                sDotNet48InfoMsg = "<span style=""color:green; margin:auto;"">.Net Framework: Ok</span>"
            End If
            ' Called after Show, on the window just created. The HTML is injected as given and is
            ' not escaped here.
            oFWebBrowser.WebView2AddInnerHTMLDirectlyToFooterMsgDiv(sDotNet48InfoMsg)
        Catch ex As Exception
            'Do nothing here
        End Try
    End Sub
#End Region

#Region "Load/Unload"
    ''' <summary>
    ''' Everything runs inside one Try. Because Tools.Item throws when a key is missing, a renamed
    ''' tool aborts every later step, including the title, the update check and oAddOnSharedData.
    ''' The user then sees one critical message box.
    ''' </summary>
    Private Sub FPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            '=== Load Add-On
            Dim oAddOnsMgr = New TorroRo.AddOnsManager
            ' Trial add-ons are loaded with True as the second argument. The regular add-ons
            ' folder on the next line passes Module_13_ACTIVE instead, and the last argument is
            ' True only for the trials call.
            oAddOnsMgr.LoadAddOns(UltraToolbarsManager1, True, TorsatraSharedData.AddOnsTrialsFolder, True)
            ' Both calls add their add-ons to the same toolbar manager. ToolClick later tells
            ' these tools apart from the built-in ones by their non-Nothing Tag.
            oAddOnsMgr.LoadAddOns(UltraToolbarsManager1, Module_13_ACTIVE, TorsatraSharedData.AddOnsFolder, False)
            '=== Set enabled menu items /fx Licensing
            UltraToolbarsManager1.Tools.Item("Invoices").SharedProps.Enabled = Module_0_ACTIVE
            UltraToolbarsManager1.Tools.Item("PackLists").SharedProps.Enabled = Module_1_ACTIVE
            UltraToolbarsManager1.Tools.Item("PO Acknowledgements").SharedProps.Enabled = Module_2_ACTIVE
            UltraToolbarsManager1.Tools.Item("Quotes").SharedProps.Enabled = Module_3_ACTIVE
            UltraToolbarsManager1.Tools.Item("CO Acknowledgements").SharedProps.Enabled = Module_4_ACTIVE
            UltraToolbarsManager1.Tools.Item("Travellers").SharedProps.Enabled = Module_5_ACTIVE
            UltraToolbarsManager1.Tools.Item("Customer Statements").SharedProps.Enabled = Module_6_ACTIVE
            UltraToolbarsManager1.Tools.Item("Dashboard").SharedProps.Enabled = Module_7_ACTIVE
            UltraToolbarsManager1.Tools.Item("Payments").SharedProps.Enabled = Module_8_ACTIVE
            UltraToolbarsManager1.Tools.Item("ACH").SharedProps.Enabled = Module_9_ACTIVE
            UltraToolbarsManager1.Tools.Item("Logic Extender").SharedProps.Enabled = True
            UltraToolbarsManager1.Tools.Item("Post Processor").SharedProps.Enabled = Module_12_ACTIVE
            UltraToolbarsManager1.Tools.Item("Wire Transfers").SharedProps.Enabled = Module_14_ACTIVE
            UltraToolbarsManager1.Tools.Item("Customer Summary").SharedProps.Enabled = Module_15_ACTIVE
            UltraToolbarsManager1.Tools.Item("RMA").SharedProps.Enabled = Module_16_ACTIVE
            UltraToolbarsManager1.Tools.Item("Dunning Letters").SharedProps.Enabled = Module_17_ACTIVE
            UltraToolbarsManager1.Tools.Item("PickLists").SharedProps.Enabled = True
            ' This only enables the menu entry. The "Permissions" click handler checks the
            ' database platform, this same setting and admin rights again.
            UltraToolbarsManager1.Tools.Item("Permissions").SharedProps.Enabled = AppSettings.MainAppSettings.EnablePermissionsCtrol

            '=== Restore Windows Settings
            Me.Size = My.Settings.WindowSize
            ' FPrincWindState is written back in FormClosing, together with WindowSize and
            ' ThemeIndex.
            Me.WindowState = My.Settings.FPrincWindState

            '=== Restore theme
            TryCast(UltraToolbarsManager1.Tools("Themes"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex = My.Settings.ThemeIndex
            ' The lambda ignores the event arguments and calls SelectedThemeChanged on every value
            ' change from now on.
            AddHandler UltraToolbarsManager1.Tools("Themes").ToolValueChanged, Sub() SelectedThemeChanged()

            ' A network-deployed (ClickOnce) copy reports its deployment version. A copy run
            ' directly reports the entry assembly's version.
            If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
                oVER = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion
            Else
                oVER = My.Application.Info.Version
            End If

            ' The instance name is taken from the config file name, after its first "~".
            Dim UiInstanceName As String
            Dim toBeReplacedStart As Integer
            Dim toBeReplacedEnd As Integer

            ' Contains is tested on the whole path, but IndexOf runs on the file name only. If the
            ' "~" appears only in a folder name, IndexOf returns -1, the start becomes 0 and the
            ' whole file name is used.
            If AppSettings.MainAppSettings.ConfigEncryptedFilePath.Contains("~") Then
                UiInstanceName = Path.GetFileNameWithoutExtension(AppSettings.MainAppSettings.ConfigEncryptedFilePath)
                ' Example: the file name "Config~Plant2" gives IndexOf 6, start 7 and end 13, so
                ' Substring(7, 6) is "Plant2".
                toBeReplacedStart = UiInstanceName.IndexOf("~") + 1
                toBeReplacedEnd = UiInstanceName.Length()
                ' When "~" is the last character, start equals end and nothing is assigned, so
                ' InstanceName keeps whatever value it already held.
                If toBeReplacedEnd > toBeReplacedStart Then
                    InstanceName = " - Configuration Instance Name: " & UiInstanceName.Substring(toBeReplacedStart, toBeReplacedEnd - toBeReplacedStart)
                End If
            End If


            ' The SQL Server title uses the configured database name, which may be a
            ' comma-separated list, followed by the current user and the instance suffix.
            If AppSettings.MainAppSettings.DatabasePlatfrormType = DatabasePlatform.SqlServer Then
                Me.Text = "TORSATRA-Paperless" & " - ver: " & oVER.ToString() & " - Database: " & AppSettings.MainAppSettings.SqlDatabaseName & "/" & USUARIO & InstanceName
            Else
                ' The Oracle title uses the Oracle database name and does not append InstanceName.
                Me.Text = "TORSATRA-Paperless" & " - ver: " & oVER.ToString() & " - Database: " & AppSettings.MainAppSettings.OracleDatabaseName & "/" & USUARIO
            End If

            '=== Check if there's a new version available for this app
            Dim oMainAppNewVersionChecker = New TorroRo.AppVersionControl()
            ' The same four settings are used by the "Check for Updates" menu case. The only
            ' difference is oPromptForDownload, which is False here for the startup check and True
            ' in the menu case.
            oMainAppNewVersionChecker.oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl = AppSettings.MainAppSettings.CustomAddOnsUpdateUrl
            oMainAppNewVersionChecker.oUpdateManager.oCALLING_FORM = Me
            oMainAppNewVersionChecker.oUpdateManager.oPromptForDownload = False
            ' This is a synchronous call inside Load, so the rest of startup waits for it, and any
            ' exception it throws skips building oAddOnSharedData.
            oMainAppNewVersionChecker.CheckIfMainAppOrStdModulesOrAddOnsNewVersionIsAvailable()

            ' The object is filled through a local variable and only then stored in the field. The
            ' field is therefore either Nothing or fully populated, never half filled.
            Dim local_oAddOnSharedData = New AddOnSharedData()
            local_oAddOnSharedData.SqlServerName = AppSettings.MainAppSettings.SqlServerName
            ' The database names are split on commas and not trimmed. For example, "DB1,DB2" gives
            ' two entries, while "DB1, DB2" gives "DB1" and " DB2".
            local_oAddOnSharedData.SqlDatabasesArray = AppSettings.MainAppSettings.SqlDatabaseName.Split(",")
            local_oAddOnSharedData.SysadmPassword = AppSettings.MainAppSettingsNotInGrid.SysadmPassword
            local_oAddOnSharedData.CurrentUser = USUARIO
            local_oAddOnSharedData.LogFileFolderPath = TorsatraSharedData.ObfuscatedFolder
            local_oAddOnSharedData.ConfigFilesFolderPath = TorsatraSharedData.ConfigFilesFolder
            local_oAddOnSharedData.StringToBeUsedForAddOnValidation = oStringToBeUsedForAddOnValidation
            ' The same oChiv object used for the TE calls in this class is handed to add-ons.
            local_oAddOnSharedData.ParentTelemetry = oChiv
            local_oAddOnSharedData.CompanyName = AppSettings.MainAppSettingsNotInGrid.CompanyName
            oAddOnSharedData = local_oAddOnSharedData

            ' The designer icon of the "PickLists" tool is replaced at run time with the
            ' application icon resource. The CType throws if that tool is not a ButtonTool.
            Dim oCustomTool As Infragistics.Win.UltraWinToolbars.ButtonTool = CType(UltraToolbarsManager1.Tools.Item("PickLists"), Infragistics.Win.UltraWinToolbars.ButtonTool)
            oCustomTool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.AppIcon

        Catch breaker As Exception
            ' A single message covers every failure in Load. Later steps do not run, so the title,
            ' the version and the add-on data may be missing.
            MsgBox("Error while opening TORSATRA-TELVENEX" + vbNewLine + breaker.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the window is first displayed, so the license warning appears over the visible
    ''' main window.
    ''' </summary>
    Private Sub FPrincipal_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '=== Check if db contains more than the allowed sites
        If oMAX_SITES_COUNT > 0 AndAlso oMAX_SITES_COUNT < AppSettings.MainAppSettingsNotInGrid.Sites.Count Then
            ' A limit of zero or less disables the check. Example: with a limit of 3 and 5 sites,
            ' the user sees this message and the same counts are passed to oChiv.TE.
            MsgBox("The current database contains " & AppSettings.MainAppSettingsNotInGrid.Sites.Count & " sites, which exceeds the maximum limit of " & oMAX_SITES_COUNT & " sites licensed for this application." + vbNewLine + "Please contact TELVENEX for further assistance.", MsgBoxStyle.Information, "TELVENEX")
            ' The company name is concatenated directly after the site count, with no separator
            ' before "Co: ".
            oChiv.TE("Max Lic Sites warning. Max allowed: " & oMAX_SITES_COUNT & " - Total existing: " & AppSettings.MainAppSettingsNotInGrid.Sites.Count & "Co: " + AppSettings.MainAppSettingsNotInGrid.CompanyName)
        End If
    End Sub

    ''' <summary>
    ''' The window settings are read before the children close, the children are closed, and the
    ''' settings are saved last. An exception at any step skips My.Settings.Save, and the empty
    ''' Catch hides it.
    ''' </summary>
    Private Sub FPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            '=== Save Window Settings
            My.Settings.ThemeIndex = TryCast(UltraToolbarsManager1.Tools("Themes"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex
            ' The state and size saved here are restored in FPrincipal_Load, with Size restored
            ' before WindowState.
            My.Settings.FPrincWindState = Me.WindowState
            My.Settings.WindowSize = Me.Size

            '=== Close children
            For Each oForm In Me.MdiChildren
                ' Each MDI child gets its own FormClosing. This form's closing is not cancelled if
                ' a child cancels its own close.
                oForm.Close()
            Next

            '=== Important or data will be lost
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Logic ToolEvents"
    ''' <summary>
    ''' Loads the Month-End form by reflection from a DLL in the standard-modules folder and shows
    ''' it as an MDI child. Reading the file's bytes instead of its path leaves the file on disk
    ''' unlocked, so an update can replace it. Each call loads another copy of the assembly into the
    ''' application domain.
    ''' </summary>
    Private Sub ShowFMonthEndForm()
        Try
            ' The file name is joined to the folder with a literal backslash, so
            ' StandardModulesFolder must not already end with one.
            Dim monthEndDllPath As String = TorsatraSharedData.StandardModulesFolder & "\TORSATRAStdModMonthEnd.dll"

            Dim oMonthEndAssembly As [Assembly] = Nothing

            ' Load the DLL if it exists
            If File.Exists(monthEndDllPath) Then
                ' Only the load step has its own Catch. Failures after loading, in GetType,
                ' CreateInstance or GetField, fall to the outer Catch, which shows the exception
                ' text.
                Try
                    ' Load the assembly from the file
                    oMonthEndAssembly = [Assembly].Load(File.ReadAllBytes(monthEndDllPath))
                Catch ex As Exception
                    ' The inner exception's message is not shown. The user sees only this fixed
                    ' text.
                    MessageBox.Show("Failed to load new Month-End module:", "TELVENEX", MessageBoxButtons.OK)
                    Return ' Exit if the DLL fails to load
                End Try
            Else
                ' A missing file ends here, before any form is created.
                MessageBox.Show("The application was not able to find the required module. Please run the 'Check for Updates' process and try again.", "TELVENEX", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return ' Exit if the DLL doesn't exist
            End If

            ' Create an instance of FMonthEnd from the loaded DLL using late binding
            Dim monthEndFormType As Type = oMonthEndAssembly.GetType("BrariTra.UI.FMonthEnd")
            ' Late bound: its fields are set below. A wrong type name makes GetType return Nothing,
            ' and CreateInstance then throws into the outer Catch.
            Dim monthEndForm As Form = CType(Activator.CreateInstance(monthEndFormType), Form)

            ' Set the MdiParent and show the form
            monthEndForm.MdiParent = Me
            ' GetField finds only public instance fields, and it returns Nothing when no field has
            ' this name. SetValue then throws into the outer Catch, and the form, already
            ' parented, is never shown.
            monthEndForm.GetType().GetField("HasAdminRights").SetValue(monthEndForm, HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.MonthEnd, USUARIO))
            ' Always False here. Both fields are set after MdiParent and before Show.
            monthEndForm.GetType().GetField("oRunAsFullLicensedVersion").SetValue(monthEndForm, False)
            ' The form is shown only after both reflected fields have been set.
            monthEndForm.Show()
        Catch ex As Exception
            MessageBox.Show($"An unexpected error occurred while opening Month-End from Std Modules: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Opens or reuses the invoices window. When an automation parameter set is given, it filters
    ''' on its document id, refreshes the list and runs the step 6 actions for that one document.
    ''' The menu passes no parameters, so only focus and maximize happen.
    ''' </summary>
    Public Sub OPEN_INVOICES(Optional oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet = Nothing)
        Dim oF_01_Invoices As F_01_Invoices = Nothing

        '=== See if module is already opened
        For Each Form In Me.MdiChildren
            ' The match is on the form's Name string, so renaming the designer Name would make
            ' this open a second window every time.
            If Form.Name = "F_01_Invoices" Then
                oF_01_Invoices = CType(Form, F_01_Invoices)
                Exit For
            End If
        Next

        ' A new window is shown in Normal state first and maximized after the automation block, so
        ' both paths end maximized and focused.
        If IsNothing(oF_01_Invoices) Then
            oF_01_Invoices = New F_01_Invoices
            oF_01_Invoices.MdiParent = Me
            oF_01_Invoices.WindowState = FormWindowState.Normal
            oF_01_Invoices.Show()
        End If

        '=== Dispatch Automation Helper commands
        If Not IsNothing(oAutomationHelper_TypedParametersSet) Then
            ' The id filter must be set before Step_1 so that the refreshed list contains the
            ' document that Step_6 then acts on.
            oF_01_Invoices.TB_INVOICE_ID.Value = oAutomationHelper_TypedParametersSet.oDocId
            oF_01_Invoices.Step_1_RefreshDocumentList()
            ' Any exception from these child calls propagates to the caller, because this method
            ' has no Try.
            oF_01_Invoices.Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet)
        End If

        ' This runs for both the reused window and the new one.
        oF_01_Invoices.Focus()
        oF_01_Invoices.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Checks the aging settings, then opens or focuses the customer statements window. The days
    ''' list must parse to exactly 4 integers and the description list must have exactly 5 entries.
    ''' For example, "30,60,90,120" has 4 entries and "Current,1-30,31-60,61-90,Over 90" has 5.
    ''' </summary>
    Private Sub OPEN_CUSTOMER_STATEMENTS()


        ' A non-numeric entry such as "30,x,90,120", or an empty one such as "30,,60,90", makes
        ' Int32.Parse throw. The empty Catch then ends the method with no message.
        Try

            ' In VB, = "" is also True for Nothing, so both tests reject a missing value.
            If AppSettings.CustomerStatementSettings.CustStatementAgingPeriodsDays Is Nothing OrElse (AppSettings.CustomerStatementSettings.CustStatementAgingPeriodsDays = "") Then
                MsgBox("The total number of time buckets for the customer statements must be 4. Please go under settings and fix them.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If


            ' The description list gets the same missing-value test as the days list.
            If AppSettings.CustomerStatementSettings.CustStatementAgingPeriodsDescription Is Nothing OrElse (AppSettings.CustomerStatementSettings.CustStatementAgingPeriodsDescription = "") Then
                MsgBox("The total number of time buckets descriptions for the customer statements must be 5. Please go under settings and fix them.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Each comma-separated part goes through Int32.Parse, which accepts surrounding spaces
            ' such as " 60".
            Dim oTimeBucketsList As List(Of Integer) = AppSettings.CustomerStatementSettings.CustStatementAgingPeriodsDays.Split(",").ToList.ConvertAll(Function(str) Int32.Parse(str))

            ' Example: "30,60,90" gives 3 buckets and is rejected with the same message as a
            ' missing setting.
            If oTimeBucketsList.Count <> 4 Then
                MsgBox("The total number of time buckets for the customer statements must be 4. Please go under settings and fix them.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Descriptions are split on commas without trimming, so a description cannot itself
            ' contain a comma.
            Dim oTimeBucketsDescrList = AppSettings.CustomerStatementSettings.CustStatementAgingPeriodsDescription.Split(",").ToList

            ' Five descriptions for four day buckets matches one more label than bucket, as the
            ' counts here require.
            If oTimeBucketsDescrList.Count <> 5 Then
                ' This message differs from the earlier empty-value message, though both checks
                ' lead to the same exit.
                MsgBox("The total number of time buckets descriptions for the customer statements does Not match with the number of time buckets . Please go under settings and fix them.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            '=== If the form is already opened, just select it and set focus
            For Each Form In Me.MdiChildren
                ' If a statements window already exists, it is focused and maximized, and no new
                ' window is created.
                If Form.Name = "F_02_CustStatements" Then
                    Form.Focus()
                    Form.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next

            '=== Open new form
            Dim F_02_CustStatements = New F_02_CustStatements
            F_02_CustStatements.MdiParent = Me
            F_02_CustStatements.WindowState = FormWindowState.Normal
            F_02_CustStatements.Show()
            F_02_CustStatements.WindowState = FormWindowState.Maximized
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works like OPEN_INVOICES, but sets the TB_DOC_ID filter of the CO acknowledgement window
    ''' before the refresh.
    ''' </summary>
    Public Sub OPEN_CO_ACKNOWLEDGEMENTS(Optional oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet = Nothing)

        Dim oF_03_CO_Ack As F_03_CO_Ack = Nothing

        '=== See if module is already opened
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_03_CO_Ack".
            If Form.Name = "F_03_CO_Ack" Then
                oF_03_CO_Ack = CType(Form, F_03_CO_Ack)
                Exit For
            End If
        Next

        ' A window is created only when no existing child matched the Name.
        If IsNothing(oF_03_CO_Ack) Then
            oF_03_CO_Ack = New F_03_CO_Ack
            oF_03_CO_Ack.MdiParent = Me
            oF_03_CO_Ack.WindowState = FormWindowState.Normal
            oF_03_CO_Ack.Show()
        End If

        '=== Dispatch Automation Helper commands
        If Not IsNothing(oAutomationHelper_TypedParametersSet) Then
            ' The id filter must be set before the refresh so that Step_6 finds the document in
            ' the list.
            oF_03_CO_Ack.TB_DOC_ID.Value = oAutomationHelper_TypedParametersSet.oDocId
            oF_03_CO_Ack.Step_1_RefreshDocumentList()
            oF_03_CO_Ack.Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet)
        End If

        ' This runs for both a new window and a reused one.
        oF_03_CO_Ack.Focus()
        oF_03_CO_Ack.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Opens or focuses the RMA window. There is no automation path and no Try, so a constructor
    ''' exception goes to the ToolClick Catch.
    ''' </summary>
    Private Sub OPEN_RMA()
        '=== If the form is already opened, just select it and set focus
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_13_RMA".
            If Form.Name = "F_13_RMA" Then
                Form.Focus()
                Form.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next

        '=== Open new form
        Dim F_13_RMA = New F_13_RMA
        F_13_RMA.MdiParent = Me
        F_13_RMA.WindowState = FormWindowState.Normal
        F_13_RMA.Show()
        F_13_RMA.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Same flow as OPEN_INVOICES, but it finds an existing window with FirstOrDefault instead of a
    ''' loop.
    ''' </summary>
    Public Sub OPEN_PO_ACKNOWLEDGEMENT(Optional oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet = Nothing)
        Dim oF_04_PO_Ack As F_04_PO_Ack = Nothing

        '=== See if module is already opened
        Dim oAlreadyOpenForm = Me.MdiChildren.FirstOrDefault(Function(f) f.Name = "F_04_PO_Ack")
        oF_04_PO_Ack = CType(oAlreadyOpenForm, F_04_PO_Ack)

        ' A window is created only when no child with the Name "F_04_PO_Ack" exists.
        If IsNothing(oF_04_PO_Ack) Then
            oF_04_PO_Ack = New F_04_PO_Ack
            oF_04_PO_Ack.MdiParent = Me
            oF_04_PO_Ack.WindowState = FormWindowState.Normal
            oF_04_PO_Ack.Show()
        End If

        '=== Dispatch Automation Helper commands
        If Not IsNothing(oAutomationHelper_TypedParametersSet) Then
            ' The filter is set before the refresh, then Step_6 runs the requested actions.
            oF_04_PO_Ack.TB_DOC_ID.Value = oAutomationHelper_TypedParametersSet.oDocId
            oF_04_PO_Ack.Step_1_RefreshDocumentList()
            oF_04_PO_Ack.Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet)
        End If

        ' This runs for both a new window and a reused one.
        oF_04_PO_Ack.Focus()
        oF_04_PO_Ack.WindowState = FormWindowState.Maximized

    End Sub
    ''' <summary>
    ''' Opens or focuses the payment notifications window. The Name searched is
    ''' "F_05_PaymentNotifications", not the local variable's name.
    ''' </summary>
    Private Sub OPEN_PAYMENTS()
        '=== If the form is already opened, just select it and set focus
        For Each Form In Me.MdiChildren
            ' A match focuses and maximizes the existing window and leaves.
            If Form.Name = "F_05_PaymentNotifications" Then
                Form.Focus()
                Form.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next

        '=== Open new form
        Dim F_05_Payments = New F_05_PaymentNotifications
        ' A new window is parented, shown Normal and then maximized.
        F_05_Payments.MdiParent = Me
        F_05_Payments.WindowState = FormWindowState.Normal
        F_05_Payments.Show()
        F_05_Payments.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Opens or focuses the ACH window. Which users reach it is decided in ToolClick.
    ''' </summary>
    Private Sub OPEN_ACH()
        '=== If the form is already opened, just select it and set focus
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_06_ACH".
            If Form.Name = "F_06_ACH" Then
                Form.Focus()
                Form.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next

        '=== Open new form
        Dim F_06_ACH = New F_06_ACH
        ' A new window is parented, shown Normal and then maximized.
        F_06_ACH.MdiParent = Me
        F_06_ACH.WindowState = FormWindowState.Normal
        F_06_ACH.Show()
        F_06_ACH.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Opens or focuses the wire transfers window.
    ''' </summary>
    Private Sub OPEN_WIRE_TRANSFERS()
        '=== If the form is already opened, just select it and set focus
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_11_WireTransfers".
            If Form.Name = "F_11_WireTransfers" Then
                Form.Focus()
                Form.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next

        '=== Open new form
        Dim F_11_Wiree = New F_11_WireTransfers
        ' A new window is parented, shown Normal and then maximized.
        F_11_Wiree.MdiParent = Me
        F_11_Wiree.WindowState = FormWindowState.Normal
        F_11_Wiree.Show()
        F_11_Wiree.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Same flow as OPEN_INVOICES for quotes, using the TB_DOC_ID filter.
    ''' </summary>
    Public Sub OPEN_QUOTES(Optional oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet = Nothing)
        Dim oF_07_Quotes As F_07_Quotes = Nothing

        '=== See if module is already opened
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_07_Quotes".
            If Form.Name = "F_07_Quotes" Then
                oF_07_Quotes = CType(Form, F_07_Quotes)
                Exit For
            End If
        Next

        ' A window is created only when none was found.
        If IsNothing(oF_07_Quotes) Then
            oF_07_Quotes = New F_07_Quotes
            oF_07_Quotes.MdiParent = Me
            oF_07_Quotes.WindowState = FormWindowState.Normal
            oF_07_Quotes.Show()
        End If

        '=== Dispatch Automation Helper commands
        If Not IsNothing(oAutomationHelper_TypedParametersSet) Then
            ' The filter is set before the refresh, then Step_6 runs the requested actions.
            oF_07_Quotes.TB_DOC_ID.Value = oAutomationHelper_TypedParametersSet.oDocId
            oF_07_Quotes.Step_1_RefreshDocumentList()
            oF_07_Quotes.Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet)
        End If

        ' This runs for both a new window and a reused one.
        oF_07_Quotes.Focus()
        oF_07_Quotes.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Opens or focuses the pack lists window.
    ''' </summary>
    Private Sub OPEN_PACKLISTS()
        '=== If the form is already opened, just select it and set focus
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_08_PackLists".
            If Form.Name = "F_08_PackLists" Then
                Form.Focus()
                Form.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next

        '=== Open new form
        Dim F_08_PackLists = New F_08_PackLists
        ' A new window is parented, shown Normal and then maximized.
        F_08_PackLists.MdiParent = Me
        F_08_PackLists.WindowState = FormWindowState.Normal
        F_08_PackLists.Show()
        F_08_PackLists.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Opens or reuses the travellers window. For automation, oDocId must hold five parts separated
    ''' by "~": a type flag, then base, lot, split and sub. For example, "W~1234~1~0~0" selects
    ''' radio index 0 and fills base "1234", lot "1", split "0" and sub "0".
    ''' </summary>
    Public Sub OPEN_TRAVELLERS(Optional oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet = Nothing)
        Dim oF_09_Travellers As F_09_Travellers = Nothing

        '=== See if module is already opened
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_09_Travellers".
            If Form.Name = "F_09_Travellers" Then
                oF_09_Travellers = CType(Form, F_09_Travellers)
                Exit For
            End If
        Next

        ' A window is created only when none was found.
        If IsNothing(oF_09_Travellers) Then
            oF_09_Travellers = New F_09_Travellers
            oF_09_Travellers.MdiParent = Me
            oF_09_Travellers.WindowState = FormWindowState.Normal
            oF_09_Travellers.Show()
        End If


        '=== Dispatch Automation Helper commands
        If Not IsNothing(oAutomationHelper_TypedParametersSet) Then
            'ClearFilters
            oF_09_Travellers.ClearData()

            'Fillting radio Button
            If oAutomationHelper_TypedParametersSet.oDocId.Split("~")(0) = "W" Then
                ' Only a first part exactly equal to "W" selects index 0. Any other value,
                ' including lowercase "w", selects index 1.
                oF_09_Travellers.OP_MASTER_WO.CheckedIndex = 0
            Else
                ' Index 1 is the choice for every first part other than "W".
                oF_09_Travellers.OP_MASTER_WO.CheckedIndex = 1
            End If
            'WO Filters
            oF_09_Travellers.TB_BASE.Value = oAutomationHelper_TypedParametersSet.oDocId.Split("~")(1)
            ' The id is split again on each line, and each line takes a fixed position from the
            ' result.
            oF_09_Travellers.TB_LOT.Value = oAutomationHelper_TypedParametersSet.oDocId.Split("~")(2)
            oF_09_Travellers.TB_SPLIT.Value = oAutomationHelper_TypedParametersSet.oDocId.Split("~")(3)
            oF_09_Travellers.TB_SUB.Value = oAutomationHelper_TypedParametersSet.oDocId.Split("~")(4)

            ' ClearData, which runs before this block, resets earlier filters, so the refresh uses
            ' only the five values just set.
            oF_09_Travellers.Step_1_RefreshDocumentList()
            ' The step 6 actions run against the single work order selected by those filters.
            oF_09_Travellers.Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet)

        End If

        ' This runs for both a new window and a reused one.
        oF_09_Travellers.Focus()
        oF_09_Travellers.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Opens or focuses the dashboard window.
    ''' </summary>
    Private Sub OPEN_DASHBOARD()
        '=== If the form is already opened, just select it and set focus
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_10_Dashboard".
            If Form.Name = "F_10_Dashboard" Then
                Form.Focus()
                Form.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next

        '=== Open new form
        Dim F_10_Dashboard = New F_10_Dashboard
        ' A new window is parented, shown Normal and then maximized.
        F_10_Dashboard.MdiParent = Me
        F_10_Dashboard.WindowState = FormWindowState.Normal
        F_10_Dashboard.Show()
        F_10_Dashboard.WindowState = FormWindowState.Maximized
    End Sub


    ''' <summary>
    ''' Opens or focuses the customer summary window.
    ''' </summary>
    Private Sub OPEN_CUSTOMERS_SUMMARY()
        '=== If the form is already opened, just select it and set focus
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_12_CustSummary".
            If Form.Name = "F_12_CustSummary" Then
                Form.Focus()
                Form.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next

        '=== Open new form
        Dim F_12_CustSummary = New F_12_CustSummary
        ' A new window is parented, shown Normal and then maximized.
        F_12_CustSummary.MdiParent = Me
        F_12_CustSummary.WindowState = FormWindowState.Normal
        F_12_CustSummary.Show()
        F_12_CustSummary.WindowState = FormWindowState.Maximized
    End Sub

    'DunningLetters
    Private Sub OPEN_DUNNING_LETTERS()
        '=== If the form is already opened, just select it and set focus
        For Each Form In Me.MdiChildren
            ' The dunning letters window is found by the Name "F_14_DunningLetters". A match is
            ' focused and maximized instead of opening a second copy.
            If Form.Name = "F_14_DunningLetters" Then
                Form.Focus()
                Form.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next

        '=== Open new form
        Dim F_14_DunningLetters = New F_14_DunningLetters
        ' A new window is parented, shown Normal and then maximized.
        F_14_DunningLetters.MdiParent = Me
        F_14_DunningLetters.WindowState = FormWindowState.Normal
        F_14_DunningLetters.Show()
        F_14_DunningLetters.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Same flow as OPEN_INVOICES, but the automation id goes into TbFilterCoOrPartId, which holds
    ''' either a customer order id or a part id.
    ''' </summary>
    Public Sub OPEN_PICKLISTS(Optional oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet = Nothing)
        Dim oF_15_PickLists As F_15_PickLists = Nothing

        '=== See if module is already opened
        For Each Form In Me.MdiChildren
            ' The lookup is by the Name "F_15_PickLists".
            If Form.Name = "F_15_PickLists" Then
                oF_15_PickLists = CType(Form, F_15_PickLists)
                Exit For
            End If
        Next

        ' A window is created only when none was found.
        If IsNothing(oF_15_PickLists) Then
            oF_15_PickLists = New F_15_PickLists
            oF_15_PickLists.MdiParent = Me
            oF_15_PickLists.WindowState = FormWindowState.Normal
            oF_15_PickLists.Show()
        End If


        '=== Dispatch Automation Helper commands
        If Not IsNothing(oAutomationHelper_TypedParametersSet) Then
            ' The filter is set before the refresh, then Step_6 runs the requested actions.
            oF_15_PickLists.TbFilterCoOrPartId.Value = oAutomationHelper_TypedParametersSet.oDocId
            oF_15_PickLists.Step_1_RefreshDocumentList()
            oF_15_PickLists.Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet)
        End If

        ' This runs for both a new window and a reused one.
        oF_15_PickLists.Focus()
        oF_15_PickLists.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Starts the Outlook application through COM interop and lists each account's type and SMTP
    ''' address in one message box. If Outlook cannot start or has no profile, the exception text
    ''' appears in the critical box.
    ''' </summary>
    Private Sub VerifyLocalOutlookAccounts()
        Try
            Dim sSMTP As String = ""

            Dim oOutlook As New Microsoft.Office.Interop.Outlook.Application
            Dim lAccounts As Microsoft.Office.Interop.Outlook.Accounts = oOutlook.Session.Accounts
            ' With zero accounts, the whole text is replaced by a warning that emails cannot be
            ' sent.
            If lAccounts.Count > 0 Then
                For Each lAccount As Microsoft.Office.Interop.Outlook.Account In lAccounts
                    ' Every "ol" in the enum name is removed, so olImap is shown as "Imap".
                    sSMTP = sSMTP & "Type: " & lAccount.AccountType.ToString.Replace("ol", "") & vbNewLine & "Account smtp: " & lAccount.SmtpAddress & vbNewLine & "-------------------------------------" + vbNewLine
                Next
                ' The usage note is added once, after the last account's separator line.
                sSMTP = sSMTP & vbNewLine & "Note: Enter the desired account name within each module so emails are sent through that email account. "
            Else
                sSMTP = "There are no accounts available in the local Outlook. You will not be able to send emails."
            End If
            ' The message is built in full before being shown once.
            MsgBox(sSMTP, MsgBoxStyle.Information, "Available accounts in local Outlook")
        Catch breaker As Exception
            MsgBox("Error while verifying local Outlook Accounts " & vbNewLine & breaker.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub
    ''' <summary>
    ''' Inject sharedMailbox methods
    ''' </summary>
    Private Sub VerifyLocalOutlookAccountsAndSharedMailboxes()
        ' Gets the account and shared-mailbox names from OutlookAccounts and shows them in one
        ' message, each followed by a blank line.
        Try
            ' Any exception raised by OutlookAccounts is caught below and shown with its message.
            Dim accountList As List(Of String) = OutlookAccounts.GetOutlookEmailAccounts()
            Dim accountListReadyForDisplay As String

            For Each oOutlookAccount In accountList
                ' String concatenation in VB treats the initial Nothing as an empty string, so the
                ' first entry starts the text cleanly.
                accountListReadyForDisplay = accountListReadyForDisplay & oOutlookAccount & vbNewLine & vbNewLine
            Next

            ' If the list is empty, the message box opens with no text.
            System.Windows.Forms.MessageBox.Show(accountListReadyForDisplay, "Outlook Accounts and Shared Mailboxes", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MsgBox("Error while verifying Outlook accounts and shared mailboxes: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the installed printer names, one per line, under a heading in a single message box.
    ''' </summary>
    Private Sub VerifyLocalPrinters()
        Try
            Dim sPrinters As String = ""
            Dim sFullMsg As String = ""
            ' InstalledPrinters returns the printer names known to the local print system for the
            ' current user.
            For Each sPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                sPrinters = sPrinters & sPrinter & vbNewLine
            Next
            ' If no printers are installed, only the heading is shown.
            sFullMsg = "Printers installed on this machine: " & vbNewLine & vbNewLine & sPrinters

            MsgBox(sFullMsg, MsgBoxStyle.Information, "TELVENEX")
        Catch breaker As Exception
            MsgBox("Error while verifying local printers" & vbNewLine & breaker.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the selected theme index at once, so a crash before FormClosing does not lose the
    ''' choice, then applies the theme.
    ''' </summary>
    Private Sub SelectedThemeChanged()
        Try
            ' The ComboBoxTool is looked up twice, once here and once when applying, and each
            ' lookup reads the same SelectedIndex.
            My.Settings.ThemeIndex = TryCast(UltraToolbarsManager1.Tools("Themes"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex
            My.Settings.Save()
            ' The theme is passed to APPLY_THEME as the index's string form, for example index 2
            ' becomes "2".
            APPLY_THEME(CStr(TryCast(UltraToolbarsManager1.Tools("Themes"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex))
        Catch breaker As Exception
            ' A failure shows the exception text in a plain message box.
            MsgBox("Error while loading theme" & vbNewLine & breaker.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Routes every toolbar click. Tools with a Tag open an add-on, and all other tools are matched
    ''' by Key in the Select Case. Exceptions from any branch, including those thrown inside the
    ''' OPEN_ methods, end up in the Catch at the bottom.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Try

            ' Any tool with a Tag is treated as an add-on, and its Tag must be a
            ' TorroRo.AddOnsExtraInfo or the CType throws. Built-in tools must keep Tag as
            ' Nothing to reach the Select Case below.
            If Not IsNothing(e.Tool.SharedProps.Tag) Then
                '=== This tool has a custom tag declared so is a custom AddOn

                Dim sCustomMenuCaption As String = e.Tool.SharedProps.Caption
                ' The caption of the clicked tool is passed to oChiv.TE before the add-on is
                ' opened.
                oChiv.TE("Open " & sCustomMenuCaption)


                '=== Open a custom assembly
                Dim oAddOnMngr = New TorroRo.AddOnsManager()

                ' oAddOnSharedData is Nothing here if FPrincipal_Load failed before its last step.
                oAddOnMngr.OpenCustomAssembly(oAddOnSharedData, CType(e.Tool.SharedProps.Tag, TorroRo.AddOnsExtraInfo), Me, sCustomMenuCaption)

            Else
                ' A key with no matching Case does nothing, so a new designer tool needs its own
                ' Case here.
                Select Case e.Tool.Key
                    Case "Invoices"
                        ' Every module case follows this pattern: check
                        ' HAS_PERMISSION_TO_ACCESS_MODULE for the current user, then call the
                        ' opener with no automation parameters, or show the standard refusal.
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.Invoices, USUARIO) Then
                            OPEN_INVOICES()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Customer Statements"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.CustomerStatement, USUARIO) Then
                            OPEN_CUSTOMER_STATEMENTS()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "CO Acknowledgements"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.COAck, USUARIO) Then
                            OPEN_CO_ACKNOWLEDGEMENTS()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "RMA"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.RMA, USUARIO) Then
                            OPEN_RMA()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "PO Acknowledgements"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.POAck, USUARIO) Then
                            OPEN_PO_ACKNOWLEDGEMENT()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Payments"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.PaymentNotications, USUARIO) Then
                            OPEN_PAYMENTS()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "ACH"
                        ' ACH opens when any one of the four Operations permissions is granted. Or
                        ' evaluates all four checks even after one returns True.
                        If (HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.OperationsAdd, USUARIO) Or
                         HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.OperationsDelete, USUARIO) Or
                         HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.OperationsEdit, USUARIO) Or
                         HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.OperationsView, USUARIO)) Then
                            OPEN_ACH()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Wire Transfers"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.WireTransfers, USUARIO) Then
                            OPEN_WIRE_TRANSFERS()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Quotes"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.Quotes, USUARIO) Then
                            OPEN_QUOTES()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "PackLists"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.PackLists, USUARIO) Then
                            OPEN_PACKLISTS()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Travellers"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.Travellers, USUARIO) Then
                            OPEN_TRAVELLERS()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Dashboard"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.Dashboard, USUARIO) Then
                            OPEN_DASHBOARD()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Customer Summary"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.CustomerSummary, USUARIO) Then
                            OPEN_CUSTOMERS_SUMMARY()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Dunning Letters"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.DunningLetters, USUARIO) Then
                            OPEN_DUNNING_LETTERS()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "PickLists"
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.Picklists, USUARIO) Then
                            OPEN_PICKLISTS()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Settings Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                    Case "Application Log"
                        ' This and the next dialog are modal, and the same check-free path runs
                        ' for every user.
                        Dim f = New FLogReader
                        f.ShowDialog()
                    Case "PDF Zipper"
                        ' FPDFzipper is used as the form's default instance.
                        FPDFzipper.ShowDialog()
                    Case "Search"
                        ' The empty file, parameters and directory strings leave only the "Find"
                        ' verb for the shell to act on.
                        ShellSearch(0, "Find", "", "", "", SW_SHOWNORMAL)
                    Case "Logic Extender"
                        ' The user name is compared case-insensitively, so "sysadm" also passes.
                        ' AndAlso skips the permission lookup for that user.
                        If USUARIO.ToUpper <> "SYSADM" AndAlso HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.MenuSettings, USUARIO) = False Then
                            MsgBox("This area is only available for SYSADM or an user with Administrator rights.", MsgBoxStyle.Information, "TELVENEX")
                            Exit Sub
                        End If
                        ' FLogicExtender opens as a modal dialog only after the admin check
                        ' passes.
                        FLogicExtender.ShowDialog()
                    Case "Post Processor"
                        ' Post Processor uses the same admin gate as Logic Extender.
                        If USUARIO.ToUpper <> "SYSADM" AndAlso HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.MenuSettings, USUARIO) = False Then
                            MsgBox("This area is only available for SYSADM or an user with Administrator rights.", MsgBoxStyle.Information, "TELVENEX")
                            Exit Sub
                        End If
                        FPostProcessor.ShowDialog()

                    Case "Settings"
                        ' Settings uses the same admin gate.
                        If USUARIO.ToUpper <> "SYSADM" AndAlso HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.MenuSettings, USUARIO) = False Then
                            MsgBox("This area is only available for SYSADM or an user with Administrator rights.", MsgBoxStyle.Information, "TELVENEX")
                            Exit Sub
                        End If
                        ' My.Forms gives the project's default FSettings2 instance, so repeated
                        ' clicks reuse one form object.
                        Dim oSettingsForm = My.Forms.FSettings2
                        oSettingsForm.ShowDialog()
                    Case "Permissions"
                        ' The checks run in order: Oracle is refused first, then a disabled
                        ' permissions setting, and only then are admin rights checked.
                        If AppSettings.MainAppSettings.DatabasePlatfrormType = DatabasePlatform.Oracle Then
                            MsgBox("This module is not available for Oracle.", MsgBoxStyle.Information, "TELVENEX")
                        ElseIf AppSettings.MainAppSettings.EnablePermissionsCtrol = False Then
                            MsgBox("You have the turn of the Permissions Control under setting to access this module.", MsgBoxStyle.Information)
                        Else
                            ' The admin gate for Permissions runs only after the platform and
                            ' setting checks have passed.
                            If USUARIO.ToUpper <> "SYSADM" AndAlso HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.MenuSettings, USUARIO) = False Then
                                MsgBox("This area is only available for SYSADM or an user with Administrator rights.", MsgBoxStyle.Information, "TELVENEX")
                                Exit Sub
                            End If
                            FPermissionCtrl.ShowDialog()
                        End If
                    Case "Check for Updates"
                        ' Same setup as the startup check in FPrincipal_Load, except that
                        ' oPromptForDownload is True here.
                        Dim oMainAppNewVersionChecker = New TorroRo.AppVersionControl()
                        oMainAppNewVersionChecker.oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl = AppSettings.MainAppSettings.CustomAddOnsUpdateUrl
                        oMainAppNewVersionChecker.oUpdateManager.oCALLING_FORM = Me
                        oMainAppNewVersionChecker.oUpdateManager.oPromptForDownload = True
                        oMainAppNewVersionChecker.CheckIfMainAppOrStdModulesOrAddOnsNewVersionIsAvailable()

                        ' The update check runs first, and the call to oChiv.TE follows it.
                        oChiv.TE("Check for Updates")
                    Case "About us"
                        ' StartPosition is set on the default instance before every display.
                        FAboutBox.StartPosition = FormStartPosition.CenterScreen
                        FAboutBox.ShowDialog()
                    Case "Ms Report Builder"
                        ' The report builder info dialog uses the same default-instance pattern.
                        FReportBuilderInfo.StartPosition = FormStartPosition.CenterScreen
                        FReportBuilderInfo.ShowDialog()
                    Case "Verify Local Outlook Accounts"
                        ' This menu item shows the accounts and shared mailboxes, not the plain
                        ' account list built by VerifyLocalOutlookAccounts.
                        VerifyLocalOutlookAccountsAndSharedMailboxes()
                    Case "ShowInstalledPrinters"
                        VerifyLocalPrinters()
                    Case "OnlineHelp"
                        ' Process.Start with a web address hands it to the system's default
                        ' browser.
                        Process.Start("https://docs.example/help/Paperless/")

                    Case "Single Sign-On"
                        ' Only this user name passes, with no permission-based alternative, unlike
                        ' the admin gate used elsewhere.
                        If USUARIO.ToUpper <> "SYSADM" Then
                            MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information, "TELVENEX")
                            Exit Sub
                        End If
                        '=== SSO
                        Dim oFSingleSignOns_2 = New TorroRo.FSingleSignOns
                        ' The empty instance is replaced by what Load returns, and that result is
                        ' passed to the dialog.
                        Dim oSSO = New BMScommon.SingleSignOn.SSO
                        oSSO = oSSO.Load()
                        oFSingleSignOns_2.oSSO = oSSO
                        ' The dialog gets the same shared data object as the add-ons, which may be
                        ' Nothing after a failed startup.
                        oFSingleSignOns_2.oAddOnSharedData = oAddOnSharedData
                        oFSingleSignOns_2.ShowDialog()
                    Case "Close All Windows"
                        '=== Close children
                        For Each Form In Me.MdiChildren
                            ' Every child except the home window is closed, and the home window is
                            ' matched by the Name "FWebBrowser".
                            If Form.Name <> "FWebBrowser" Then
                                Form.Close()
                            End If
                        Next
                    Case "Show Home Window"

                        '=== If the form is already opened, just select it and set focus
                        For Each Form In Me.MdiChildren
                            ' If the home window exists, it is focused and maximized. Otherwise a
                            ' new one is started below.
                            If Form.Name = "FWebBrowser" Then
                                Form.Focus()
                                Form.WindowState = FormWindowState.Maximized
                                Exit Sub
                            End If
                        Next
                        ' If WebView2 is still unavailable, StartFWebBrowser returns quietly and
                        ' no home window appears.
                        StartFWebBrowser()

                    Case "Install Webview2"
                        ' The helper's result replaces the flag that StartFWebBrowser checks, so
                        ' "Show Home Window" can work without a restart once the install succeeds.
                        IsWebView2AvailableForThisApp = New TorroRo.Webview2Helper().IsWebview2Avaible(True)
                    Case "VisualIntegrationAutomation"
                        ' F_20_VisualIntegration opens through its default instance as a modal
                        ' dialog.
                        F_20_VisualIntegration.ShowDialog()
                    Case "Resume Notifications"
                        ' The default button is No, so pressing Enter leaves the notification
                        ' setting unchanged.
                        Dim dr As DialogResult = MessageBox.Show("Do you want to start seeing Notifications again?", "TELVENEX", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                        If dr = Windows.Forms.DialogResult.Yes Then
                            ' Only Yes resets the stored cancellation date to a fixed past value
                            ' and saves it at once. No and Cancel change nothing.
                            My.Settings.NotificationsCancelationDate = CDate("1/1/2000")
                            My.Settings.Save()
                        End If
                    Case "Deployment Details"

                        ' The deployment details form opens as a modal dialog.
                        Dim oDeployment As SynoNo.FDeploymentDetails = New SynoNo.FDeploymentDetails
                        oDeployment.ShowDialog()
                    Case "Show Deployment Folder"
                        Dim sFullDeploymentFolderPath As String = String.Empty
                        ' A network-deployed copy reports its ClickOnce data directory, and a copy
                        ' run directly reports the executable's base directory.
                        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
                            sFullDeploymentFolderPath = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.DataDirectory
                        Else
                            sFullDeploymentFolderPath = AppDomain.CurrentDomain.BaseDirectory
                        End If

                        ' The central folder comes from the settings, while the local folder is
                        ' the one just computed.
                        MsgBox("The application is running from the following central folder:" + vbNewLine + AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder + vbNewLine + vbNewLine + "Local folder: " & vbNewLine + sFullDeploymentFolderPath, MsgBoxStyle.Information, "TELVENEX")

                    Case "Month-End"
                        oChiv.TE("Open MonthEnd")
                        ' Both sides of the OrElse make the same MonthEnd check. A window whose
                        ' Name is "FMonthEnd" is reused before any assembly load is attempted.
                        If HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.MonthEnd, USUARIO) OrElse HAS_PERMISSION_TO_ACCESS_MODULE(AppModule.MonthEnd, USUARIO) Then
                            For Each monthEndFrm In Me.MdiChildren
                                If monthEndFrm.Name = "FMonthEnd" Then
                                    monthEndFrm.Focus()
                                    monthEndFrm.WindowState = FormWindowState.Maximized
                                    Exit Sub
                                End If
                            Next

                            ' The DLL is loaded and a new instance is created only when no
                            ' Month-End window is open.
                            ShowFMonthEndForm()
                        Else : MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TELVENEX")
                        End If
                End Select

            End If
        Catch breaker As Exception
            ' Any exception from a menu branch is reported here, with the menu context and the
            ' exception text.
            MsgBox("Error while selecting menu item " & vbNewLine & breaker.Message, MsgBoxStyle.Critical, "TELVENEX")
        End Try
    End Sub
#End Region


End Class
