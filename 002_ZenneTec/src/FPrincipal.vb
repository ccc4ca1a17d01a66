' The main MDI window builds a ribbon of module buttons, enables or hides them from module flags
' and per-user permissions, and opens each module as a child window when its button is clicked.
' The constructor opens the home browser window before Load runs. Load first copies the user's
' stored preferences over the local settings file, so every later My.Settings read sees them, and
' FormClosing copies that file back. Many open actions follow one pattern: check permission,
' record the form name for its ribbon tab, reuse an open child with that Name, or else create,
' configure and show a new one. AfterRibbonTabSelected reads the recorded names to bring back the
' window last opened from a tab.
#Region "Imports"

Imports TorroRo

Imports BMScommon
#End Region

''' <summary>
''' Hosts every module window as an MDI child and keeps track of which child each ribbon tab last
''' opened.
''' </summary>
Public Class FPrincipal

#Region "Proprieties"
    ''' <summary>
    ''' Built at the end of Load and handed to add-on assemblies and to the single sign-on dialog.
    ''' It stays Nothing until Load gets that far, so an exception earlier in Load leaves it unset
    ''' for those later clicks.
    ''' </summary>
    Private Property oAddOnSharedData As AddOnSharedData
    ''' <summary>
    ''' Built in Load and passed as the same object to the toolbar manager's Shared property, to
    ''' dashboard windows and to the maintenance and permissions dialogs. Theme changes are written
    ''' into it before a dashboard opens and from the theme combo.
    ''' </summary>
    Private Property oTorsatraRevealConfigParameters As QuaveTra.Utilities.TorsatraRevealConfigParameters
    ''' <summary>
    ''' These five properties hold the Name of the child form last opened from each ribbon tab. They
    ''' are written by the click handlers and read by AfterRibbonTabSelected. The empty start value
    ''' matches no child, so selecting a tab before anything was opened from it does nothing.
    ''' </summary>
    Private Property FinBoardTab_LastActivatedFormName As String = ""
    Private Property AuditsTab_LastActivatedFormName As String = ""
    Private Property MonthEndTab_LastActivatedFormName As String = ""
    Private Property SalesTab_LastActivatedFormName As String = ""
    Private Property DashboardsTab_LastActivatedFormName As String = ""
    ''' <summary>
    ''' Set only when WebView2 is available. Show Home Window searches the children by the name
    ''' FWebBrowser rather than using this field.
    ''' </summary>
    Private oFWebBrowser As FWebBrowser
#End Region


    ''' <summary>
    ''' InitializeComponent runs first so the toolbar tools exist before they are looked up by key
    ''' below. The home window is opened here, before Load runs.
    ''' </summary>
    Public Sub New()

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        StartFWebBrowser()

        ' The host name is upper-cased before the comparison, so the match ignores case as long as
        ' the literals stay upper case. On the two listed machines the Sales Analysis button stays
        ' visible with a caption flagging it as restricted; on any other machine it is hidden.
        If Net.Dns.GetHostName().ToString().ToUpper() = "DEVHOST1.EXAMPLE" OrElse Net.Dns.GetHostName().ToString().ToUpper() = "DEVHOST2.EXAMPLE" Then
            Me.ultraToolbarsManager1.Tools("Sales Analysis").SharedProps.Caption = "Sales Analysis (TORSATRA ONLY)"
        Else
            Me.ultraToolbarsManager1.Tools("Sales Analysis").SharedProps.Visible = False
        End If

        ' The install button is shown only when WebView2 is missing. The visibility is set only
        ' here, when the window is constructed.
        Me.ultraToolbarsManager1.Tools("Install Webview2").SharedProps.Visible = Not IsWebview2AvaibleForThisApp
    End Sub
    ''' <summary>
    ''' Opens the home page as an MDI child in the embedded browser, then writes a .NET Framework
    ''' status line into its footer. Without WebView2 it returns at once and shows no window and no
    ''' error. It is also called from Show Home Window when no home window is open. Any failure is
    ''' reported in a message box, and the main window goes on without a home page.
    ''' </summary>
    Private Sub StartFWebBrowser()

        Try
            If Not IsWebview2AvaibleForThisApp Then Return
            ' The page path is resolved against the folder of the application executable.
            Dim oMainAppDefaulPage As String = IO.Path.Combine(Application.StartupPath, "Webview2\TorsatraAppDefaultPage.html")
            Me.oFWebBrowser = New TorroRo.FWebBrowser
            With oFWebBrowser
                .oLocalHtmlFileCompletePath = oMainAppDefaulPage
                .oMainAppFriendlyNameForTitle = "TORSATRA-eBoard"
                .oMainAppCurrentVersion = "ver: " & BMScommon.TorsatraSharedData.MainAppVersion.ToString()
                .oLinkForOnLineHelp = "https://docs.example/help/eboard/"
                .MdiParent = Me
                .Show()

                ' A red warning with a tooltip is built when Framework 4.8 is missing, and a short
                ' green confirmation otherwise. Either span is injected as raw HTML into the
                ' footer div.
                Dim oNetFrameWorkipWarningMsg As String = ""
                If Not TorsatraSharedData.IsFramework4Dot8InstalledOnLocalPc() Then
                    oNetFrameWorkipWarningMsg = "<span style=""color:red; font-weight:bold;margin:auto;""title=""Installing .Net Framework 4.8 will be required to run this app in the near future."">This app will soon require Net Framework 4.8, which is not currently installed on this machine. Please install it to ensure that the app continues to work properly. </span>"
                Else
                    oNetFrameWorkipWarningMsg = "<span style=""color:green; margin:auto;"">.Net Framework: Ok</span>"
                End If
                .WebView2AddInnerHTMLDirectlyToFooterMsgDiv(oNetFrameWorkipWarningMsg)
            End With

        Catch ex As Exception
            MsgBox("Error while starting front page" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

#Region "Form Behaviors Methods"
    ''' <summary>
    ''' Order matters: preferences are restored first, because EnableWebBoardPrincipalDefPage,
    ''' RevealDashboardTheme and ShowDashboardTemplates are read further down. Everything runs in
    ''' one Try, so an exception stops the remaining steps. For example, a failure while loading
    ''' add-ons leaves oAddOnSharedData and the dashboard parameters unset.
    ''' </summary>
    Private Sub FPrincipal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try


            LoadUserPreferences2024()

            With New torroRo.AddOnsManager

                ' Trial add-ons are always loaded; the licensed add-ons folder is loaded only when
                ' MODULE_12_ACTIVE. The last argument is True only for the trial folder.
                .LoadAddOns(Me.ultraToolbarsManager1, True, TorsatraSharedData.AddOnsTrialsFolder, True)
                .LoadAddOns(Me.ultraToolbarsManager1, MODULE_12_ACTIVE, TorsatraSharedData.AddOnsFolder, False)
            End With
            Me.ultraToolbarsManager1.CreationFilter = New CreationFilter()

            'enable or disbable depending if the user has permision to access a module
            Dim isVisible As Boolean = False
            ' Financial Reports and Report Builder share one switch: enabled when module 0 or
            ' module 1 is active. Both flags are evaluated, since Or does not short-circuit.
            If MODULE_0_ACTIVE Or MODULE_1_ACTIVE Then isVisible = True

            ' Each key is checked against a fixed list of independent If statements. A tool whose
            ' key matches none of them keeps its designer state. This only sets Enabled; most
            ' modules check the user's permission again when clicked.
            For Each oToolButton As Infragistics.Win.UltraWinToolbars.ToolBase In Me.ultraToolbarsManager1.Tools

                If oToolButton.key = "Financial Reports" Then oToolButton.SharedProps.Enabled = isVisible
                If oToolButton.key = "Report Builder" Then oToolButton.SharedProps.Enabled = isVisible


                If oToolButton.key = "GP Analysis" Then oToolButton.SharedProps.Enabled = MODULE_2_ACTIVE
                If oToolButton.key = "GP Mfg" Then oToolButton.SharedProps.Enabled = MODULE_2_ACTIVE


                If oToolButton.key = "Consolidator" Then oToolButton.SharedProps.Enabled = MODULE_3_ACTIVE

                If oToolButton.key = "General Ledger" Then oToolButton.SharedProps.Enabled = MODULE_5_ACTIVE

                If oToolButton.key = "PO Accrual" Then oToolButton.SharedProps.Enabled = MODULE_6_ACTIVE
                If oToolButton.key = "AP Audits" Then oToolButton.SharedProps.Enabled = MODULE_6_ACTIVE
                If oToolButton.key = "AR Audits" Then oToolButton.SharedProps.Enabled = MODULE_6_ACTIVE
                If oToolButton.key = "Cash Analysis" Then oToolButton.SharedProps.Enabled = MODULE_6_ACTIVE
                If oToolButton.key = "Mfg Audits" Then oToolButton.SharedProps.Enabled = MODULE_6_ACTIVE
                If oToolButton.key = "Audits Editor" Then oToolButton.SharedProps.Enabled = MODULE_6_ACTIVE

                If oToolButton.key = "LogicExtender" Then oToolButton.SharedProps.Enabled = MODULE_8_ACTIVE

                ' Dashboards and MonthEnd are always enabled. Who may use them is decided at click
                ' time by the Dashboards-View/Edit and MonthEnd-Admin/User permissions.
                If oToolButton.key = "GPRevealDashboard" Then oToolButton.SharedProps.Enabled = True
                If oToolButton.key = "MonthEnd" Then oToolButton.SharedProps.Enabled = True

            Next

            ' The badge is set whether or not the constructor hid the Sales Analysis button.
            Me.ultraToolbarsManager1.Tools("Sales Analysis").SharedProps.NotificationBadgeText = "Trial"
            Me.ultraToolbarsManager1.Tools("WebBoard").SharedProps.Enabled = True

            ' Only the shared WebBoard address is checked here. A user default page alone does not
            ' make the button visible, even though the click handler would accept it.
            If String.IsNullOrEmpty(AppSettings.MainAppSettings.WebBoardIpAddress) Then
                Me.ultraToolbarsManager1.Tools("WebBoard").SharedProps.Visible = False
            End If
            ' The light edition only renames the ribbon here; the Report Builder click refuses to
            ' open in that edition.
            If zenneTec.Module1.FINBOARD_LIGHT_ONLY Then
                Me.ultraToolbarsManager1.Ribbon.Caption = "FinBoard Light"
            End If

            'load initial webdashboard, if enabled in settings
            If My.Settings.EnableWebBoardPrincipalDefPage Then LoadInitialWebDashBoardInPrincipal()
            'Check for  app updates (prompt to download but do not check for add-in updates)
            With New AppVersionCtrol
                ' Runs the update check without a download prompt, unlike the Check for Updates
                ' button, which sets oPromptForDownload to True.
                .oAzureContainerCustomAddOnsUpdateUrl = AppSettings.MainAppSettings.CustomAddOnsUpdateUrl
                .oCALLING_FORM = Me
                .oPromptForDownload = False
                .CheckIfMainAppOrAddOnsNewVersionIsAvailable()
            End With

            ' Collects connection, folder and user data for add-ons. The database list is split on
            ' commas without trimming, so "DB1, DB2" gives "DB1" and " DB2".
            Dim oNewAddOnSharedData As New AddOnSharedData
            With oNewAddOnSharedData
                .SqlServerName = AppSettings.MainAppSettings.SqlServerName
                .SqlDatabasesArray = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
                .SysadmPassword = AppSettings.MainAppSettingsNotInGrid.SysadmPassword
                .CurrentUser = USUARIO
                .MainAppFolder = TorsatraSharedData.MainAppFolder
                .LogFileFolderPath = TorsatraSharedData.ObfuscatedFolder
                .ConfigFilesFolderPath = TorsatraSharedData.ConfigFilesFolder
                .StringToBeUsedForAddOnValidation = zenneTec.Module1.oStringToBeUsedForAddOnValidation
                ' With a Nothing type, GetManifestResourceStream needs the full manifest resource
                ' name. If no resource has that name, it returns Nothing.
                .ThemeStream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Nothing, zenneTec.Module1.oThemeStreamResourceName)
                .ParentTelemetry = zenneTec.Module1.oChiv
                .CompanyName = TorsatraSharedData.CompanyName
            End With
            ' The field is assigned only after every property is filled, so add-ons never see a
            ' partly built object.
            oAddOnSharedData = oNewAddOnSharedData


            ' Dashboards use only the first configured database, trimmed: "DB1, DB2" gives "DB1".
            ' Editing is allowed only for users with the Dashboards-Edit permission.
            oTorsatraRevealConfigParameters = New QuaveTra.Utilities.TorsatraRevealConfigParameters
            oTorsatraRevealConfigParameters.DashboardsFolderCompletePath = TorsatraSharedData.RevealDashboardsFolder
            oTorsatraRevealConfigParameters.DashboardsBackupFolderCompletePath = TorsatraSharedData.RevealDashboardsBackupsFolder
            oTorsatraRevealConfigParameters.DashboardsPermissionsFolderCompletePath = TorsatraSharedData.ObfuscatedFolder & "\DashboardPermissions.frc"
            oTorsatraRevealConfigParameters.SqlServerNameVisual = zenneTec.Module1.AppSettings.MainAppSettings.SqlServerName.Trim
            oTorsatraRevealConfigParameters.DatabaseNameVisual = zenneTec.Module1.AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0).Trim
            oTorsatraRevealConfigParameters.SysadmPwdVisual = zenneTec.Module1.AppSettings.MainAppSettingsNotInGrid.SysadmPassword
            oTorsatraRevealConfigParameters.EnableEditingDashboard = zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Dashboards-Edit", zenneTec.Module1.USUARIO)
            oTorsatraRevealConfigParameters.Theme = My.Settings.RevealDashboardTheme

            ' The Templates and Admin groups are shown only to dashboard editors.
            ' ShowHideRevealDashboardTemplates, called below, may hide Templates again according
            ' to the saved checkbox.
            Me.ultraToolbarsManager1.Ribbon.Tabs("Dashboards").Groups("Templates").Visible = zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Dashboards-Edit", zenneTec.Module1.USUARIO)
            Me.ultraToolbarsManager1.Ribbon.Tabs("Dashboards").Groups("Admin").Visible = zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Dashboards-Edit", zenneTec.Module1.USUARIO)
            ' Restores the last chosen theme into the combo, so later reads of the combo return
            ' it.
            TryCast(Me.ultraToolbarsManager1.Tools("DashboardTheme"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).Text = My.Settings.RevealDashboardTheme

            ' The Shared parameters are set before the buttons are rebuilt from the dashboards
            ' folder for this user. Refresh Menu Items repeats the same order.
            QuaveTra.Utilities.RevealToolbarManager.oTorsatraRevealConfigParameters = oTorsatraRevealConfigParameters
            With New QuaveTra.Utilities.RevealToolbarManager
                .RefreshRevealDashboardsButtons(Me.ultraToolbarsManager1, TorsatraSharedData.RevealDashboardsFolder, USUARIO)
            End With
            ' Restores the checkbox, then applies it. For users without Dashboards-Edit, ShowHide
            ' does nothing, so the groups stay hidden as set above.
            TryCast(Me.ultraToolbarsManager1.Tools("ShowDashboardTemplates"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = My.Settings.ShowDashboardTemplates
            ShowHideRevealDashboardTemplates()


        Catch ex As Exception
            MsgBox("Error while Starting TORSATRA-eBoard " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub
    ''' <summary>
    ''' Children are closed first, then settings are saved, and only then is the settings file
    ''' copied to the preferences folder. Saving before the copy puts the current values on disk.
    ''' Errors go to oChiv.TE instead of a message box, and closing goes ahead.
    ''' </summary>
    Private Sub FPrincipal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'cerrar todos los MDI
        Try

            Dim child As Form
            For Each child In Me.MdiChildren

                child.Close()
            Next


            My.Settings.Save()

            SaveUserPreferences2024()
        Catch ex As Exception
            oChiv.TE("Error while closing TORSATRA-eBoard (Principal) 2024" & vbNewLine & ex.Message)
        End Try
    End Sub
#End Region

#Region "WebBoad"
    ''' <summary>
    ''' Appends rdUsername and rdPassword query parameters, using &amp; when the address already has
    ''' a query and ? otherwise. For example, "page" becomes "page?rdUsername=U&amp;rdPassword=P",
    ''' and "page?x=1" becomes "page?x=1&amp;rdUsername=U&amp;rdPassword=P". Values are appended as
    ''' they are, without URL encoding. An empty address yields just the query string. A Nothing
    ''' address throws inside Contains and returns "".
    ''' </summary>
    Private Function WebPageAddressBuilderAddUserAndPsw(ByVal PageAddress As String) As String

        Try

            If PageAddress.Contains("?") Then

                WebPageAddressBuilderAddUserAndPsw = PageAddress & "&rdUsername=" & USUARIO & "&rdPassword=" & oPSW
            Else
                WebPageAddressBuilderAddUserAndPsw = PageAddress & "?rdUsername=" & USUARIO & "&rdPassword=" & oPSW

            End If

        Catch ex As Exception
            WebPageAddressBuilderAddUserAndPsw = ""
        End Try

    End Function
    ''' <summary>
    ''' Opens the WebBoard as the start page. The ribbon is collapsed to hover mode to leave room
    ''' for it.
    ''' </summary>
    Private Sub LoadInitialWebDashBoardInPrincipal()
        Try
            'load principal default page for webboard
            Me.ultraToolbarsManager1.Ribbon.DisplayMode = Infragistics.Win.UltraWinToolbars.RibbonDisplayMode.MinimizedOnHover


            Dim oWebBoardPage As String
            ' The user's own default page wins over the shared WebBoard address.
            If Not String.IsNullOrEmpty(My.Settings.WebBoardPrincipalDefPage) Then
                oWebBoardPage = WebPageAddressBuilderAddUserAndPsw(My.Settings.WebBoardPrincipalDefPage)
            Else
                oWebBoardPage = WebPageAddressBuilderAddUserAndPsw(AppSettings.MainAppSettings.WebBoardIpAddress)
            End If
            ' The page opens in the embedded browser, as the window the WebBoard button looks for.
            ' Like the home window, it needs WebView2.
            If IsWebview2AvaibleForThisApp Then
                ' The Name FWebBoard is what the WebBoard button searches for, so this window is
                ' reused instead of opened twice.
                Dim oFWebBoard As New FWebBrowser(oWebBoardPage) With {.Name = "FWebBoard", .MdiParent = Me}
                oFWebBoard.Show()
            End If

        Catch ex As Exception
            MsgBox("Error while opening embedded browser. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps per-user settings in the preferences folder. OpenExeConfiguration with
    ''' PerUserRoamingAndLocal gives the path of the local user.config. When a stored copy exists,
    ''' it overwrites that file, and Reload makes My.Settings read it. With no stored copy, the
    ''' current settings stay. Save runs first, so whatever it writes is then replaced by the copy.
    ''' </summary>
    Private Sub LoadUserPreferences2024()
        Try
            My.Settings.Save()
            Dim user_config_path = System.Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath
            Dim preferences_user_config_path = TorsatraSharedData.GetCurrentUserPreferencesFolder & "\user.config"
            If IO.File.Exists(preferences_user_config_path) Then

                ' The local settings folder may not exist yet on a first run, and File.Copy does
                ' not create directories.
                If Not IO.Directory.Exists(IO.Path.GetDirectoryName(user_config_path)) Then
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(user_config_path))
                End If
                IO.File.Copy(preferences_user_config_path, user_config_path, True)
                My.Settings.Reload()
            End If

        Catch ex As Exception
            MessageBox.Show($"An unexpected error occurred: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Mirror of LoadUserPreferences2024: copies the local user.config back to the preferences
    ''' folder, creating that folder when needed. If no local file has been written yet, nothing is
    ''' copied. FormClosing calls it after My.Settings.Save, so the copied file holds the values
    ''' current at exit.
    ''' </summary>
    Private Sub SaveUserPreferences2024()
        Try

            Dim user_config_path = System.Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath

            Dim preferences_user_config_path = TorsatraSharedData.GetCurrentUserPreferencesFolder & "\user.config"
            Dim directory = System.IO.Path.GetDirectoryName(preferences_user_config_path)
            If Not IO.Directory.Exists(directory) Then IO.Directory.CreateDirectory(directory)

            If Not IO.File.Exists(user_config_path) Then Exit Sub
            IO.File.Copy(user_config_path, preferences_user_config_path, True)

        Catch ex As Exception
            MessageBox.Show($"An unexpected error occurred: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

#Region "Click Botones"
    ''' <summary>
    ''' For the five tabs that open modules, this focuses and maximizes the child whose Name matches
    ''' the form last opened from that tab. If no child matches, nothing happens. The empty cases
    ''' and any unlisted tab do nothing.
    ''' </summary>
    Private Sub ultraToolbarsManager1_AfterRibbonTabSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.RibbonTabEventArgs) Handles ultraToolbarsManager1.AfterRibbonTabSelected


        Select Case e.Tab.Key

            Case "FinBoard"
                Dim oChildForm As Form
                For Each oChildForm In Me.MdiChildren

                    If oChildForm.Name = FinBoardTab_LastActivatedFormName Then
                        oChildForm.Focus()

                        oChildForm.WindowState = FormWindowState.Maximized
                        Exit Sub
                    End If
                Next

            Case "TabAudits"

                Dim oChildForm As Form
                For Each oChildForm In Me.MdiChildren

                    If oChildForm.Name = AuditsTab_LastActivatedFormName Then
                        oChildForm.Focus()
                        oChildForm.WindowState = FormWindowState.Maximized
                        Exit Sub
                    End If
                Next

            Case "Month-End"

                Dim oChildForm As Form
                For Each oChildForm In Me.MdiChildren

                    If oChildForm.Name = MonthEndTab_LastActivatedFormName Then
                        oChildForm.Focus()
                        oChildForm.WindowState = FormWindowState.Maximized
                        Exit Sub
                    End If
                Next
            ' Each time the Sales tab is selected, GP dashboard buttons are copied onto it before
            ' the last Sales window is restored.
            Case "Sales"

                'copy Gp dashboards to GrossProfit Reveal Ribbontab
                CopyGPDashboardsToGrossProfitRibbonTab()

                Dim oChildForm As Form
                For Each oChildForm In Me.MdiChildren

                    If oChildForm.Name = SalesTab_LastActivatedFormName Then
                        oChildForm.Focus()
                        oChildForm.WindowState = FormWindowState.Maximized
                        Exit Sub
                    End If
                Next

            Case "Dashboards"

                Dim oChildForm As Form
                For Each oChildForm In Me.MdiChildren

                    If oChildForm.Name = DashboardsTab_LastActivatedFormName Then
                        oChildForm.Focus()
                        oChildForm.WindowState = FormWindowState.Maximized
                        Exit Sub
                    End If
                Next

            Case "Add-Ons"

            Case "Add-Ons Explorer"

            Case "Admin"


            Case "Help"

        End Select
    End Sub
    ''' <summary>
    ''' Copies onto the first group of the Sales tab every button in the Dashboards group whose
    ''' caption contains "GP" (case-sensitive). Exists checks prevent duplicates on repeated calls.
    ''' The Templates group is used only as a fallback, when the Dashboards group holds no GP button
    ''' at all.
    ''' </summary>
    Private Sub CopyGPDashboardsToGrossProfitRibbonTab()


        'copy Dashboards group to the GrossProfit Reveal Ribbontab


        Dim oDashboardsGroup = Me.ultraToolbarsManager1.Ribbon.Tabs("Dashboards").Groups("Dashboards")
        Dim oTargetGroup = Me.ultraToolbarsManager1.Ribbon.Tabs("Dashboards").Groups("Templates")
        Dim oDestGroup = Me.ultraToolbarsManager1.Ribbon.Tabs("Sales").Groups(0)

        ' index counts every GP button found, whether newly added or already present. For example,
        ' if the Dashboards group holds "GP Summary" and "Sales Map", index ends at 1 and
        ' Templates is not scanned. If it holds no GP button, index stays 0 and the Templates GP
        ' buttons are copied instead.
        Dim index = 0S


        For Each oSourceTool As Infragistics.Win.UltraWinToolbars.ToolBase In oDashboardsGroup.Tools

            If TypeOf oSourceTool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                If oSourceTool.SharedProps.Caption.Contains("GP") Then
                    If oDestGroup.Tools.Exists(oSourceTool.Key) Then
                        index += 1
                    Else
                        oDestGroup.Tools.Add(oSourceTool)
                        index += 1
                    End If

                End If

            End If

        Next

        If index = 0 Then
            For Each oSourceTool As Infragistics.Win.UltraWinToolbars.ToolBase In oTargetGroup.Tools

                If TypeOf oSourceTool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                    If oSourceTool.SharedProps.Caption.Contains("GP") Then
                        If oDestGroup.Tools.Exists(oSourceTool.Key) = False Then
                            oDestGroup.Tools.Add(oSourceTool)

                        End If

                    End If

                End If

            Next

        End If


    End Sub

    ''' <summary>
    ''' Highlights the clicked button, handles tools identified by their Tag, then switches on the
    ''' tool key. The key switch also runs after tag handling, unless a branch exits. Any exception
    ''' is shown with the key of the tool that failed.
    ''' </summary>
    Private Sub ultraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick


        Try

            'pintar boton presionado
            HighlightClickedButton(e.Tool)

            '-----------------------------------------------------------------------------------------------------
            'usado para el agregar de paquetes Add-ons
            '-----------------------------------------------------------------------------------------------------

            If Not IsNothing(e.Tool.SharedProps.Tag) Then
                ' Select Case True takes the first case that is true. An AddOnsExtraInfo tag is
                ' handled as an add-on and never reaches the string prefix test below.
                Select Case True

                    Case Not IsNothing(TryCast(e.Tool.SharedProps.Tag, AddOnsExtraInfo))
                        Dim oToolName = e.Tool.SharedProps.Caption
                        zenneTec.Module1.oChiv.TE("Open " & oToolName)
                        With New AddOnsManager
                            .OpenCustomAssembly(Me.oAddOnSharedData, e.Tool.SharedProps.Tag, Me, oToolName)

                        End With

                    ' A tag of "Reveal Dashboard~Q1.abc" gives the dashboard name "Q1.abc" and the
                    ' tool name "Q1". All dashboards open as tabs of one shared window.
                    Case e.Tool.SharedProps.Tag.ToString.StartsWith("Reveal Dashboard~")
                        ' Set before the permission check, so even a refused click makes the
                        ' Dashboards tab target the dashboards window.
                        Me.DashboardsTab_LastActivatedFormName = "FRevealDashboardsWithTabs"
                        ' Either the View or the Edit permission is enough to open a dashboard.
                        If HAS_PERMISSION_TO_ACCESS_MODULE("Dashboards-View", USUARIO) = False AndAlso HAS_PERMISSION_TO_ACCESS_MODULE("Dashboards-Edit", USUARIO) = False Then
                            MsgBox("You don’t have permission to access the dashboards. Please check with your system administrator. ", MsgBoxStyle.Information, "TORSATRA365")
                            Exit Sub
                        End If
                        Dim oDashboardName As String = e.Tool.SharedProps.Tag.ToString.Replace("Reveal Dashboard~", "")

                        Dim oToolName As String = IO.Path.GetFileNameWithoutExtension(oDashboardName)
                        ' The theme currently in the combo is copied into the shared parameters,
                        ' so new and refreshed dashboards use it.
                        Me.oTorsatraRevealConfigParameters.Theme = TryCast(Me.ultraToolbarsManager1.Tools("DashboardTheme"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).Text
                        zenneTec.Module1.oChiv.TE("Open Reveal " & oToolName)


                        ' An open dashboards window is reused: the dashboard is added as a tab, or
                        ' refreshed if it is already there.
                        For Each child As Global.System.Windows.Forms.Form In Me.MdiChildren

                            If child.Name = "FRevealDashboardsWithTabs" Then
                                child.Focus()
                                TryCast(child, QuaveTra.UI.FRevealDashboardsWithTabs).AddOrRefreshDashboard(oDashboardName)
                                child.WindowState = FormWindowState.Maximized

                                Exit Sub
                            End If
                        Next

                        ' No dashboards window is open: a new one receives the shared parameters
                        ' before the first dashboard is added and the window is shown maximized.
                        Dim RevealUI As New QuaveTra.UI.FRevealDashboardsWithTabs
                        With RevealUI
                            .myRevealConfigParameters = Me.oTorsatraRevealConfigParameters
                            .AddOrRefreshDashboard(oDashboardName)
                            .MdiParent = Me
                            .WindowState = FormWindowState.Maximized
                            .Show()
                        End With


                End Select
            End If


            Select Case e.Tool.Key

                Case "Financial Reports"
                    Me.FinBoardTab_LastActivatedFormName = "FFinBoard"

                    Dim oChildForm As Form
                    For Each oChildForm In Me.MdiChildren

                        If oChildForm.Name = "FFinBoard" Then
                            oChildForm.Focus()

                            oChildForm.WindowState = FormWindowState.Maximized
                            Exit Sub
                        End If
                    Next
                    ' Only the module flags set in Load gate this button; no per-user permission
                    ' is checked. The database combo lists the comma-separated names, and the
                    ' first is selected: "DB1,DB2" lists DB1 and DB2 and selects DB1.
                    Dim Forma As New FFinBoard
                    Forma.CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
                    Forma.CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0)
                    Forma.MdiParent = Me
                    Forma.Show()


                Case "Report Builder"

                    ' The edition check comes before the permission check, so light-edition users
                    ' are refused whatever their permissions.
                    If zenneTec.Module1.FINBOARD_LIGHT_ONLY Then
                        MsgBox("The FinBoard Light version only allows you to run built-in reports." & vbNewLine & "Please upgrade to the full version to open the Report Builder.", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Report Builder", zenneTec.Module1.USUARIO) Then
                        Me.FinBoardTab_LastActivatedFormName = "FReportBuilder"

                        Dim oChildForm As Form
                        For Each oChildForm In Me.MdiChildren

                            If oChildForm.Name = "FReportBuilder" Then
                                oChildForm.Focus()

                                oChildForm.WindowState = FormWindowState.Maximized
                                Exit Sub
                            End If
                        Next
                        Dim oFReportBuilder As New FReportBuilder()
                        oFReportBuilder.CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
                        oFReportBuilder.CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0)
                        oFReportBuilder.MdiParent = Me
                        oFReportBuilder.Show()

                    Else
                        MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
                    End If
                Case "General Ledger"
                    zenneTec.Module1.oChiv.TE("Open General Ledger")

                    If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("General Ledger", zenneTec.Module1.USUARIO) Then
                        Me.FinBoardTab_LastActivatedFormName = "FGeneralLedger"

                        Dim oChildForm As Form
                        For Each oChildForm In Me.MdiChildren

                            If oChildForm.Name = "FGeneralLedger" Then
                                oChildForm.Focus()

                                oChildForm.WindowState = FormWindowState.Maximized
                                Exit Sub
                            End If
                        Next
                        Dim oFGeneralLedger As New FGeneralLedger()
                        oFGeneralLedger.CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
                        oFGeneralLedger.CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0)
                        oFGeneralLedger.MdiParent = Me
                        oFGeneralLedger.Show()
                    Else
                        MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
                    End If

                Case "Consolidator"
                    zenneTec.Module1.oChiv.TE("Open Consolidator")
                    If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Consolidator", zenneTec.Module1.USUARIO) Then
                        Me.FinBoardTab_LastActivatedFormName = "FConsolidator"
                        Dim oChildForm As Form
                        For Each oChildForm In Me.MdiChildren

                            If oChildForm.Name = "FConsolidator" Then
                                oChildForm.Focus()

                                oChildForm.WindowState = FormWindowState.Maximized
                                Exit Sub
                            End If
                        Next

                        Dim New_Cons As New FConsolidator
                        New_Cons.MdiParent = Me
                        New_Cons.Show()
                    Else
                        MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
                    End If
                Case "PO Accrual"
                    OpenFPOAccrual2()

                Case "AP Audits"
                    OpenFAPAudits()

                Case "AR Audits"
                    OpenFARAudits()

                Case "Mfg Audits"
                    OpenFMfgAudits()

                Case "Audits Editor"
                    OpenFAuditsEditor()

                Case "Cash Analysis"
                    zenneTec.Module1.oChiv.TE("Open Cash Analysis")

                    If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Cash Analysis", zenneTec.Module1.USUARIO) Then
                        Me.AuditsTab_LastActivatedFormName = "FCashAnalysis"

                        Dim oChildForm As Form
                        For Each oChildForm In Me.MdiChildren

                            If oChildForm.Name = "FCashAnalysis" Then
                                oChildForm.Focus()

                                oChildForm.WindowState = FormWindowState.Maximized
                                Exit Sub
                            End If
                        Next
                        Dim oFCashAnalysisForm As New FCashAnalysis()
                        oFCashAnalysisForm.CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
                        oFCashAnalysisForm.CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0)
                        oFCashAnalysisForm.MdiParent = Me
                        oFCashAnalysisForm.Show()
                    Else
                        MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
                    End If

                Case "MonthEnd"
                    zenneTec.Module1.oChiv.TE("Open MonthEnd")

                    ' Either the Admin or the User permission opens the form, but HasAdminRights
                    ' is set only from the Admin permission. MODULE_13_ACTIVE decides whether it
                    ' runs as the fully licensed version.
                    If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("MonthEnd-Admin", zenneTec.Module1.USUARIO) OrElse zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("MonthEnd-User", zenneTec.Module1.USUARIO) Then
                        Me.MonthEndTab_LastActivatedFormName = "FMonthEnd"
                        Dim oChildForm As Form
                        For Each oChildForm In Me.MdiChildren

                            If oChildForm.Name = "FMonthEnd" Then
                                oChildForm.Focus()

                                oChildForm.WindowState = FormWindowState.Maximized
                                Exit Sub
                            End If
                        Next

                        Dim oUserControlResolution As New BrariTra.UI.FMonthEnd
                        With oUserControlResolution
                            .HasAdminRights = zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("MonthEnd-Admin", zenneTec.Module1.USUARIO)
                            .MdiParent = Me
                            .oChiv = zenneTec.Module1.oChiv
                            .oRunAsFullLicensedVersion = MODULE_13_ACTIVE
                            .Show()
                        End With

                    Else
                        MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
                    End If
                Case "GP Analysis"
                    OpenF_GP()
                Case "GP Mfg"
                    zenneTec.Module1.oChiv.TE("Open GP Mfg")

                    ' Either Gross Profit permission opens GP Mfg. Or evaluates both permission
                    ' calls.
                    If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Gross Profit", zenneTec.Module1.USUARIO) Or zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Gross Profit-DM", zenneTec.Module1.USUARIO) Then
                        Me.SalesTab_LastActivatedFormName = "F_GPMfg"
                        Dim oChildForm As Form
                        For Each oChildForm In Me.MdiChildren

                            If oChildForm.Name = "F_GPMfg" Then
                                oChildForm.Focus()

                                oChildForm.WindowState = FormWindowState.Maximized
                                Exit Sub
                            End If
                        Next
                        Dim GPMfg_Report As New F_GPMfg
                        GPMfg_Report.CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
                        GPMfg_Report.CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0)
                        GPMfg_Report.MdiParent = Me
                        GPMfg_Report.Show()
                    Else
                        MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
                    End If
                Case "Sales Analysis"
                    zenneTec.Module1.oChiv.TE("Open Sales Analysis")

                    If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Sales Analysis", zenneTec.Module1.USUARIO) Then
                        Me.SalesTab_LastActivatedFormName = "FSalesAnalysis"
                        Dim oChildForm As Form
                        For Each oChildForm In Me.MdiChildren

                            If oChildForm.Name = "FSalesAnalysis" Then
                                oChildForm.Focus()
                                oChildForm.WindowState = FormWindowState.Maximized
                                Exit Sub
                            End If
                        Next
                        Dim oFSalesAnalysis As New FSalesAnalysis
                        oFSalesAnalysis.CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
                        oFSalesAnalysis.CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0)
                        oFSalesAnalysis.MdiParent = Me
                        oFSalesAnalysis.Show()
                        ' Only this module maximizes a newly created window; the others open in
                        ' their default state.
                        oFSalesAnalysis.WindowState = FormWindowState.Maximized

                    Else
                        MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
                    End If

                Case "LogicExtender"
                    OpenFLogicExtender()
                Case "Settings"
                    OpenFSettings2()
                Case "Reports Permissions"
                    zenneTec.Module1.oChiv.TE("Open Report Permissions")


                    ' These administration areas open for the user SYSADM (in any letter case) or
                    ' for any user with the Administrator permission. Their dialogs are modal and
                    ' are never reused.
                    If zenneTec.Module1.USUARIO.ToUpper <> "SYSADM" AndAlso (zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Administrator", zenneTec.Module1.USUARIO) = False) Then
                        MsgBox("This area is only available for SYSADM.", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    With New FReportPermissionCtrl
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End With

                Case "Modules Permissions"
                    zenneTec.Module1.oChiv.TE("Open Module Permissions")

                    If zenneTec.Module1.USUARIO.ToUpper <> "SYSADM" AndAlso (zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Administrator", zenneTec.Module1.USUARIO) = False) Then
                        MsgBox("This area is only available for SYSADM.", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    With New FModulesPermissionCtrl
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End With
                Case "Check for Updates"
                    'FORCE DOWNLOAD OF NEW VERSIONS (BOTH MAIN APP AND ADD-ON VERSION)
                    With New AppVersionCtrol
                        .oAzureContainerCustomAddOnsUpdateUrl = AppSettings.MainAppSettings.CustomAddOnsUpdateUrl
                        .oCALLING_FORM = Me
                        .oPromptForDownload = True
                        .CheckIfMainAppOrAddOnsNewVersionIsAvailable()
                    End With
                    zenneTec.Module1.oChiv.TE("Check for Updates")

                Case "Screen Resolution"
                    MsgBox(zenneTec.Module1.SCREEN_RESOLUTION)

                Case "Exit"
                    Application.Exit()
                ' Opens the WebBoard inside the app. It needs either a user default page or the
                ' shared address. The WebBoard ribbon tab is selected before an existing FWebBoard
                ' window is looked for.
                Case "WebBoard"

                    'open in the app tab (inside Main App)

                    If String.IsNullOrEmpty(My.Settings.WebBoardPrincipalDefPage) AndAlso String.IsNullOrEmpty(AppSettings.MainAppSettings.WebBoardIpAddress) Then
                        MsgBox("There is no IP or Address defined for the WebBoard. " & vbNewLine & "Please verify the settings and try again.", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    Me.ultraToolbarsManager1.Ribbon.SelectedTab = ultraToolbarsManager1.Ribbon.Tabs("RibbonTabWebBoard")
                    Dim oChildForm As Form
                    For Each oChildForm In Me.MdiChildren

                        If oChildForm.Name = "FWebBoard" Then
                            oChildForm.Focus()

                            oChildForm.WindowState = FormWindowState.Maximized
                            Exit Sub
                        End If
                    Next

                    Dim oWebBoardPage As String
                    If Not String.IsNullOrEmpty(My.Settings.WebBoardPrincipalDefPage) Then
                        oWebBoardPage = WebPageAddressBuilderAddUserAndPsw(My.Settings.WebBoardPrincipalDefPage)
                    Else
                        oWebBoardPage = WebPageAddressBuilderAddUserAndPsw(AppSettings.MainAppSettings.WebBoardIpAddress)
                    End If
                    ' No web board window is open: open one in the embedded browser, as at start.
                    If IsWebview2AvaibleForThisApp Then
                        Dim oFWebBoard As New FWebBrowser(oWebBoardPage) With {.Name = "FWebBoard", .MdiParent = Me}
                        oFWebBoard.Show()
                    End If
                Case "WebBoardUserPreferences"


                    Dim Fpref As New FWebBoardUserDefaults
                    Fpref.ShowDialog()
                ' Opens the WebBoard in the system's default browser. Unlike the embedded window,
                ' no user name or password is appended to the address.
                Case "Open in Browser"

                    If String.IsNullOrEmpty(My.Settings.WebBoardPrincipalDefPage) AndAlso String.IsNullOrEmpty(AppSettings.MainAppSettings.WebBoardIpAddress) Then
                        MsgBox("There is no IP or Address defined for the WebBoard. " & vbNewLine & "Please verify the settings and try again.", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    Dim oPageToOpen As String

                    If Not String.IsNullOrEmpty(My.Settings.WebBoardPrincipalDefPage) Then
                        oPageToOpen = My.Settings.WebBoardPrincipalDefPage
                    Else
                        oPageToOpen = AppSettings.MainAppSettings.WebBoardIpAddress
                    End If

                    'open WebBoard on default browser
                    System.Diagnostics.Process.Start(oPageToOpen)

                Case "OnlineHelp"
                    zenneTec.Module1.oChiv.TE("Open OnlineHelp")
                    System.Diagnostics.Process.Start("https://docs.example/help/eboard")

                Case "Release Notes"
                    zenneTec.Module1.oChiv.TE("Open Release Notes")

                    With New SynoNo.FAppReleaseNotes("eBoard")
                        .ShowDialog()
                    End With
                ' SSO.Load returns the instance that is handed to the dialog, together with the
                ' shared add-on data built in Load.
                Case "Single Sign-On"
                    If zenneTec.Module1.USUARIO.ToUpper <> "SYSADM" AndAlso (zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Administrator", zenneTec.Module1.USUARIO) = False) Then
                        MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    With New TorroRo.FSingleSignOns
                        Dim oSSoSingleSignOn As BMScommon.SingleSignOn.SSO = New BMScommon.SingleSignOn.SSO

                        oSSoSingleSignOn = oSSoSingleSignOn.Load()
                        .oSSO = oSSoSingleSignOn
                        .oAddOnSharedData = Me.oAddOnSharedData
                        .ShowDialog()

                    End With

                Case "Customer Portal"
                    zenneTec.Module1.oChiv.TE("Open Customer Portal")
                    System.Diagnostics.Process.Start("https://portal.example/requests/MaintainRequest/add/0")

                Case "ShowDashboardTemplates"
                    ShowHideRevealDashboardTemplates()


                ' Rebuilds the dashboard buttons from the folder in the same order as Load: Shared
                ' parameters first, then the refresh.
                Case "Refresh Menu Items"
                    With New QuaveTra.Utilities.RevealToolbarManager
                        QuaveTra.Utilities.RevealToolbarManager.oTorsatraRevealConfigParameters = oTorsatraRevealConfigParameters
                        .RefreshRevealDashboardsButtons(Me.ultraToolbarsManager1, TorsatraSharedData.RevealDashboardsFolder, USUARIO)
                    End With

                Case "RevealDashboardMaintenance"
                    zenneTec.Module1.oChiv.TE("Open Reveal Dashboard Maintenance")

                    If zenneTec.Module1.USUARIO.ToUpper <> "SYSADM" AndAlso (zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Administrator", zenneTec.Module1.USUARIO) = False) Then
                        MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    With New QuaveTra.UI.FRevealDashboardMaintenance
                        .oTorsatraRevealConfigParameters = oTorsatraRevealConfigParameters
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End With

                Case "Dashboards Permissions"
                    zenneTec.Module1.oChiv.TE("Open Dashboards Permissions")

                    If zenneTec.Module1.USUARIO.ToUpper <> "SYSADM" AndAlso (zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Administrator", zenneTec.Module1.USUARIO) = False) Then
                        MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    With New QuaveTra.UI.FRevealDashboardPermissions
                        .myRevealConfigParameters = Me.oTorsatraRevealConfigParameters
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End With


                Case "RevealDashboardExtraInfo"
                    OpenFRevealDashboardExtraInfo()
                ' Every child except the home window, named FWebBrowser, is closed; the WebBoard
                ' window FWebBoard is closed too.
                Case "Close All Windows"
                    For Each oChildForm As Form In Me.MdiChildren
                        If oChildForm.Name <> "FWebBrowser" Then oChildForm.Close()
                    Next

                ' An open home window is brought forward; otherwise a new one is started, which
                ' does nothing without WebView2.
                Case "Show Home Window"

                    For Each oChildForm As Form In Me.MdiChildren

                        If oChildForm.Name = "FWebBrowser" Then
                            oChildForm.Focus()
                            oChildForm.WindowState = FormWindowState.Maximized
                            Exit Sub
                        End If
                    Next
                    StartFWebBrowser()

                Case "Install Webview2"
                    ' The result replaces the flag that StartFWebBrowser and the WebBoard openings
                    ' check.
                    IsWebview2AvaibleForThisApp = New TorroRo.Webview2Helper().IsWebview2Avaible(True)

                Case "Deployment Details"
                    Dim fDeploymentDetails As New SynoNo.FDeploymentDetails

                    fDeploymentDetails.ShowDialog()
            End Select

        Catch ex As Exception
            MsgBox("Error while opening module " & e.Tool.Key & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub

    ''' <summary>
    ''' Opens PO Accrual for users with its permission, reusing an open window.
    ''' </summary>
    Private Sub OpenFPOAccrual2()
        zenneTec.Module1.oChiv.TE("Open PO Accrual")

        If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("PO Accrual", zenneTec.Module1.USUARIO) Then
            Me.AuditsTab_LastActivatedFormName = "FPOAccrual2"
            Dim oChildForm As Form
            For Each oChildForm In Me.MdiChildren

                If oChildForm.Name = "FPOAccrual2" Then
                    oChildForm.Focus()

                    oChildForm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next

            Dim oPoAccrualForm As New ElmeLia.FPOAccrual2
            ' The Step Definitions tab is kept only when the special functions code matches and
            ' module 19 is active. If the code matches but module 19 is off, the tab is hidden.
            If (AppSettings.MainAppSettings.SpecialFunctionsCode <> "TORSATRA PO Accrual") OrElse MODULE_19_ACTIVE = False Then

                'disable Step Definitions tab
                oPoAccrualForm.MainTabControl.Tabs("StepDefinitions_TORSATRA_ONLY").Visible = False

            End If

            oPoAccrualForm.MdiParent = Me
            oPoAccrualForm.Show()

        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
        End If
    End Sub

    ''' <summary>
    ''' AP, AR and Mfg audits share one generic form type. Each instance gets its own Name, so the
    ''' reuse lookup tells them apart. The ribbon filter groups are set both when reusing and when
    ''' creating: AP shows date and voucher filters, AR only the date filter, Mfg neither.
    ''' </summary>
    Private Sub OpenFAPAudits()
        zenneTec.Module1.oChiv.TE("Open AP Audits")

        If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("AP Audits", zenneTec.Module1.USUARIO) Then
            Me.AuditsTab_LastActivatedFormName = "FAPAudits"

            Dim oChildForm As Form
            For Each oChildForm In Me.MdiChildren

                If oChildForm.Name = "FAPAudits" Then
                    oChildForm.Focus()
                    oChildForm.WindowState = FormWindowState.Maximized

                    Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupDateFilters").Visible = True
                    Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupVoucherFilter").Visible = True
                    Exit Sub
                End If
            Next

            Dim oGenericAuditsForm As New ElmeLia.FGenericAudits
            oGenericAuditsForm.Name = "FAPAudits"

            With oGenericAuditsForm
                .oAppSettings = zenneTec.Module1.AppSettings
                .oTitle = "Accounts Payable Audits"
                'Costing|System|Finance|Manufacturing|Purchasing
                .oAuditsFilter = New List(Of String) From {"AP Audits", "AP_Audits", "-", "-", "-"}
                .MdiParent = Me
                .Show()

                Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupDateFilters").Visible = True
                Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupVoucherFilter").Visible = True
            End With

        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
        End If
    End Sub

    Private Sub OpenFARAudits()
        zenneTec.Module1.oChiv.TE("Open AR Audits")
        If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("AR Audits", zenneTec.Module1.USUARIO) Then

            Me.AuditsTab_LastActivatedFormName = "FARAudits"
            Dim oChildForm As Form
            For Each oChildForm In Me.MdiChildren

                If oChildForm.Name = "FARAudits" Then
                    oChildForm.Focus()
                    oChildForm.WindowState = FormWindowState.Maximized

                    Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupDateFilters").Visible = True
                    Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupVoucherFilter").Visible = False
                    Exit Sub
                End If
            Next

            Dim oGenericAuditsForm As New ElmeLia.FGenericAudits
            oGenericAuditsForm.Name = "FARAudits"
            With oGenericAuditsForm
                .oTitle = "Accounts Receivable Audits"
                .oAuditsFilter = New List(Of String) From {"AR Audits", "AR_Audits", "-", "-", "-"}

                .MdiParent = Me
                .Show()
                Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupDateFilters").Visible = True
                Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupVoucherFilter").Visible = False
            End With
        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
        End If
    End Sub

    Private Sub OpenFMfgAudits()
        zenneTec.Module1.oChiv.TE("Open Mfg Audits")

        If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Mfg Audits", zenneTec.Module1.USUARIO) Then
            Me.AuditsTab_LastActivatedFormName = "FMfgAudits"


            Dim oChildForm As Form
            For Each oChildForm In Me.MdiChildren

                If oChildForm.Name = "FMfgAudits" Then
                    oChildForm.Focus()
                    oChildForm.WindowState = FormWindowState.Maximized

                    Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupDateFilters").Visible = False
                    Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupVoucherFilter").Visible = False
                    Exit Sub
                End If
            Next

            Dim oGenericAuditsForm As New ElmeLia.FGenericAudits
            oGenericAuditsForm.Name = "FMfgAudits"
            With oGenericAuditsForm
                .oTitle = "Manufacturing Audits"
                ' Manufacturing audits use all five category slots, instead of placeholders.
                .oAuditsFilter = New List(Of String) From {"Costing", "System", "Finance", "Manufacturing", "Purchasing"}

                .MdiParent = Me
                .Show()
                Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupDateFilters").Visible = False
                Me.ultraToolbarsManager1.Ribbon.Tabs("TabAudits").Groups("GroupVoucherFilter").Visible = False
            End With
        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
        End If
    End Sub

    ''' <summary>
    ''' Named explicitly so the reuse lookup above can find it on the next click.
    ''' </summary>
    Private Sub OpenFAuditsEditor()
        zenneTec.Module1.oChiv.TE("Open Audits Editor")

        If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Audits Editor", zenneTec.Module1.USUARIO) Then
            Me.AuditsTab_LastActivatedFormName = "FAuditsEditor"

            Dim oChildForm As Form
            For Each oChildForm In Me.MdiChildren

                If oChildForm.Name = "FAuditsEditor" Then
                    oChildForm.Focus()

                    oChildForm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next
            Dim oFAuditsEditor As New ElmeLia.FAuditsEditor()
            oFAuditsEditor.Name = "FAuditsEditor"
            oFAuditsEditor.MdiParent = Me
            oFAuditsEditor.Show()
        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
        End If
    End Sub

    Private Sub OpenF_GP()
        zenneTec.Module1.oChiv.TE("Open GP Analysis")

        If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Gross Profit", zenneTec.Module1.USUARIO) Or zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Gross Profit-DM", zenneTec.Module1.USUARIO) Then
            Me.SalesTab_LastActivatedFormName = "F_GP"
            Dim oChildForm As Form
            For Each oChildForm In Me.MdiChildren

                If oChildForm.Name = "F_GP" Then
                    oChildForm.Focus()

                    oChildForm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next
            Dim GP_Report As New F_GP
            GP_Report.CMBO_DATABASES.DataSource = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")
            GP_Report.CMBO_DATABASES.Text = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(",")(0)
            GP_Report.MdiParent = Me
            GP_Report.Show()
        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
        End If
    End Sub

    ''' <summary>
    ''' Opens as a modal dialog after the permission check, so it is never reused as an MDI child.
    ''' </summary>
    Private Sub OpenFLogicExtender()
        zenneTec.Module1.oChiv.TE("Open Logic Extender")

        If zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Logic Extender", zenneTec.Module1.USUARIO) Then
            Dim oForm As New FLogicExtender
            oForm.ShowDialog()
        Else
            MsgBox("You don’t have permission to access this module." & vbNewLine & "Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
        End If
    End Sub

    Private Sub OpenFSettings2()
        zenneTec.Module1.oChiv.TE("Open Settings")


        If zenneTec.Module1.USUARIO.ToUpper <> "SYSADM" AndAlso (zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Administrator", zenneTec.Module1.USUARIO) = False) Then
            MsgBox("This area is only available for SYSADM.", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If
        Dim oFSettings2 As New FSettings2
        oFSettings2.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the extra-info dialog for the dashboard in the selected tab of the dashboards window.
    ''' The dialog opens once for each viewer control on that tab page. If the window is open but no
    ''' tab is selected, it returns without a message. The prompt appears only when no dashboards
    ''' window is open.
    ''' </summary>
    Private Sub OpenFRevealDashboardExtraInfo()
        zenneTec.Module1.oChiv.TE("Open Dashboard Extra Info")

        If zenneTec.Module1.USUARIO.ToUpper <> "SYSADM" AndAlso (zenneTec.Module1.HAS_PERMISSION_TO_ACCESS_MODULE("Administrator", zenneTec.Module1.USUARIO) = False) Then
            MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If
        Dim oChildForm As Form
        For Each oChildForm In Me.MdiChildren

            If oChildForm.Name = "FRevealDashboardsWithTabs" Then
                oChildForm.Focus()
                If Not IsNothing(TryCast(oChildForm, QuaveTra.UI.FRevealDashboardsWithTabs).TabControlDashboards.SelectedTab) Then
                    For Each ctrl As Global.System.Windows.Forms.UserControl In TryCast(oChildForm, QuaveTra.UI.FRevealDashboardsWithTabs).TabControlDashboards.SelectedTab.TabPage.Controls
                        If ctrl.GetType Is GetType(QuaveTra.UI.UcRevealViewer) Then
                            With New QuaveTra.UI.FRevealDashboardExtraInfo
                                .StartPosition = FormStartPosition.CenterScreen
                                .UcRevealViewer = TryCast(ctrl, QuaveTra.UI.UcRevealViewer)
                                .ShowDialog()
                            End With
                        End If

                    Next
                End If

                Exit Sub

            End If
        Next
        MsgBox("Please select a dashboard and try again.", MsgBoxStyle.Information, "TORSATRA365")
    End Sub

    ''' <summary>
    ''' Clears the back color of every button tool, then paints the clicked one, so only one button
    ''' is highlighted at a time. A clicked tool that is not a ButtonTool clears the highlight and
    ''' paints nothing.
    ''' </summary>
    Private Sub HighlightClickedButton(ByVal but As Infragistics.Win.UltraWinToolbars.ToolBase)


        Try
            'pintar boton presionado
            For Each butt As Infragistics.Win.UltraWinToolbars.ToolBase In Me.ultraToolbarsManager1.Tools
                If Not IsNothing(TryCast(butt, Infragistics.Win.UltraWinToolbars.ButtonTool)) Then
                    TryCast(butt, Infragistics.Win.UltraWinToolbars.ButtonTool).SharedProps.AppearancesLarge.Appearance.ResetBackColor()
                    TryCast(butt, Infragistics.Win.UltraWinToolbars.ButtonTool).SharedProps.AppearancesSmall.Appearance.ResetBackColor()
                End If

            Next
            If Not IsNothing(TryCast(but, Infragistics.Win.UltraWinToolbars.ButtonTool)) Then
                TryCast(but, Infragistics.Win.UltraWinToolbars.ButtonTool).SharedProps.AppearancesLarge.Appearance.BackColor = System.Drawing.ColorTranslator.FromHtml("#06AF8F")
                TryCast(but, Infragistics.Win.UltraWinToolbars.ButtonTool).SharedProps.AppearancesSmall.Appearance.BackColor = System.Drawing.ColorTranslator.FromHtml("#06AF8F")

            End If
        Catch ex As Exception
            MsgBox("Error while while highlighting selected button " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

#End Region

#Region "Reveal Dashboards Related"
    ''' <summary>
    ''' Whichever tool raised the event, the theme is always read from the DashboardTheme combo. It
    ''' is stored in the shared parameters and in My.Settings, which FormClosing saves. It is
    ''' applied at once to an open dashboards window, which is also focused and maximized.
    ''' </summary>
    Private Sub ultraToolbarsManager1_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles ultraToolbarsManager1.ToolValueChanged
        zenneTec.Module1.oChiv.TE("Changed Reveal theme")
        Me.oTorsatraRevealConfigParameters.Theme = TryCast(Me.ultraToolbarsManager1.Tools("DashboardTheme"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).Text
        My.Settings.RevealDashboardTheme = TryCast(Me.ultraToolbarsManager1.Tools("DashboardTheme"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).Text

        For Each child As Global.System.Windows.Forms.Form In Me.MdiChildren

            If child.Name = "FRevealDashboardsWithTabs" Then
                child.Focus()
                Dim oTheme = TryCast(Me.ultraToolbarsManager1.Tools("DashboardTheme"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).Text
                TryCast(child, QuaveTra.UI.FRevealDashboardsWithTabs).ApplySelectedTheme(oTheme)
                child.WindowState = FormWindowState.Maximized

                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only dashboard editors are affected: the Templates group follows the checkbox, and the
    ''' choice is saved immediately. For other users, the group keeps the hidden state set in Load.
    ''' </summary>
    Private Sub ShowHideRevealDashboardTemplates()
        'show ribbon group with the templates of dashboards (only if myuser has permission to edit dashboards)

        If HAS_PERMISSION_TO_ACCESS_MODULE("Dashboards-Edit", USUARIO) Then

            Me.ultraToolbarsManager1.Ribbon.Tabs("Dashboards").Groups("Templates").Visible = TryCast(Me.ultraToolbarsManager1.Tools("ShowDashboardTemplates"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked
            My.Settings.ShowDashboardTemplates = TryCast(Me.ultraToolbarsManager1.Tools("ShowDashboardTemplates"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked
            My.Settings.Save()
        End If
    End Sub


#End Region


End Class
