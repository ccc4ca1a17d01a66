''' <summary>
''' Main MDI window: the constructor opens a local HTML start page in a browser child form when
''' WebView2 is available, and the Load handler builds the toolbar state. Load registers trial and
''' regular add-ons, then enables or hides the module tools from the Module1 flags. It also restores
''' the saved theme, runs a silent update check and builds the shared data object used later by
''' add-ons and the single sign-on dialog. The ToolClick handler dispatches every menu action: a
''' tool with a Tag opens an add-on, and any other tool goes through a Select Case on its key. Most
''' module cases check the user's permission, bring forward an open child form with the same Name,
''' or create a new child bound to the database list. Closing the window closes all children and
''' saves My.Settings.
''' </summary>
Public Class FPrincipal

    ''' <summary>
    ''' Created near the end of FPrincipal_Load and read by the ToolClick handler for add-ons and
    ''' the single sign-on dialog; it stays Nothing if Load throws before the assignment.
    ''' </summary>
    Private Property oAddOnSharedData As BMScommon.AddOnSharedData

    ''' <summary>
    ''' Holds the most recent home-page browser child; StartFWebBrowser replaces it on every
    ''' successful call, and it stays Nothing while WebView2 is unavailable.
    ''' </summary>
    Private oFWebBrowser As TorroRo.FWebBrowser
    ''' <summary>
    ''' StartFWebBrowser runs here, during construction, so the home page child exists before the
    ''' Load handler sets up the toolbar.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        StartFWebBrowser()

        ' The install tool is shown only when WebView2 is missing; this is the only place its
        ' visibility is set, so it does not change when the flag is updated later in the session.
        Me.UltraToolbarsManager1.Tools("Install Webview2").SharedProps.Visible = Not IsWebview2AvaibleForThisApp
    End Sub

    ''' <summary>
    ''' Called from the constructor and again from "Show Home Window" after all children are closed;
    ''' each call creates a brand new browser form.
    ''' </summary>
    Private Sub StartFWebBrowser()
        Try

            ' Without WebView2 nothing is created and no home page appears; oFWebBrowser keeps its
            ' previous value.
            If IsWebview2AvaibleForThisApp = False Then
                Exit Sub
            Else
            End If

            ' BaseDirectory is the executable folder, so the HTML file is resolved the same way
            ' wherever the app was started from.
            Dim oPath = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "Webview2\TorsatraAppDefaultPage.html")
            ' The HTML path, title text, version text and help link are all set in the
            ' initializer, before Show is called, and MdiParent = Me makes the page a child of
            ' this window.
            oFWebBrowser = New TorroRo.FWebBrowser With {
                .oLocalHtmlFileCompletePath = oPath,
            .oMainAppFriendlyNameForTitle = "TORSATRA-Inventory Reconciliation",
            .oMainAppCurrentVersion = "Current Ver: " & BMScommon.TorsatraSharedData.MainAppVersion.ToString,
            .oLinkForOnLineHelp = "https://support.example/help/bdi/",
            .MdiParent = Me}
            ' The footer HTML below is injected after Show, so the page is already created when
            ' the message is added.
            oFWebBrowser.Show()

            ' The footer text depends on the framework check: a red warning span with a tooltip
            ' when it returns False, otherwise a short green confirmation.
            Dim oExtraMsgHtml As String = ""
            If BMScommon.TorsatraSharedData.IsFramework4Dot8InstalledOnLocalPc = False Then
                oExtraMsgHtml = "<span style=""color:red; font-weight:bold;margin:auto;""title=""Installing .Net Framework 4.8 will be required to run this app in the near future."">This app will soon require Net Framework 4.8, which is not currently installed on this machine. Please install it to ensure that the app continues to work properly. </span>"
            Else
                oExtraMsgHtml = "<span style=""color:green; margin:auto;"">.Net Framework: Ok</span>"
            End If

            ' The string is raw HTML, including inline styles, and is inserted as is into the
            ' page's footer element.
            oFWebBrowser.WebView2AddInnerHTMLDirectlyToFooterMsgDiv(oExtraMsgHtml)

        Catch ex As Exception
            ' Any failure, including one raised while the browser starts, is reported and the app
            ' continues without a home page.
            MsgBox("Error while starting front page" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' The order of steps matters: preferences, add-ons, tool state, theme, update check, then
    ''' shared data. An exception at any step skips all the later steps, because they share one
    ''' handler.
    ''' </summary>
    Private Sub FPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Saves the current settings before anything else reads them.
            LoadUserPreferences2024()

            Dim oAddonsMgr As New TorroRo.AddOnsManager
            ' Trial add-ons are always loaded with True as the second argument. Regular add-ons
            ' follow MODULE_10_ACTIVE. The last argument is True only for the trial folder.
            oAddonsMgr.LoadAddOns(Me.UltraToolbarsManager1, True, BMScommon.TorsatraSharedData.AddOnsTrialsFolder, True) 'trial add ons
            oAddonsMgr.LoadAddOns(Me.UltraToolbarsManager1, Module1.MODULE_10_ACTIVE, BMScommon.TorsatraSharedData.AddOnsFolder, False)

            ' Two display modes: when HideDisabledMenuItems is False, inactive modules stay
            ' visible but disabled; otherwise they are hidden. "Physical Count" is always enabled
            ' in the first mode but follows MODULE_4_ACTIVE in the second, and "Add-Ons Explorer"
            ' is hidden only in the second.
            If Module1.HideDisabledMenuItems = False Then
                Me.UltraToolbarsManager1.Tools("Inventory").SharedProps.Enabled = Module1.MODULE_0_ACTIVE
                Me.UltraToolbarsManager1.Tools("Audit").SharedProps.Enabled = Module1.MODULE_1_ACTIVE
                Me.UltraToolbarsManager1.Tools("WIP").SharedProps.Enabled = Module1.MODULE_2_ACTIVE
                Me.UltraToolbarsManager1.Tools("Part Trace Tree").SharedProps.Enabled = Module1.MODULE_3_ACTIVE
                Me.UltraToolbarsManager1.Tools("Physical Count").SharedProps.Enabled = True
                Me.UltraToolbarsManager1.Tools("Label Generator").SharedProps.Enabled = Module1.MODULE_5_ACTIVE ' Label Generator
                Me.UltraToolbarsManager1.Tools("Trace Fix").SharedProps.Enabled = Module1.MODULE_6_ACTIVE ' Trace Fix
                Me.UltraToolbarsManager1.Tools("Labor Analytics").SharedProps.Enabled = Module1.MODULE_8_ACTIVE
                Me.UltraToolbarsManager1.Tools("Reports").SharedProps.Enabled = Module1.MODULE_9_ACTIVE ' reports
            Else
                Me.UltraToolbarsManager1.Tools("Inventory").SharedProps.Visible = Module1.MODULE_0_ACTIVE
                Me.UltraToolbarsManager1.Tools("Audit").SharedProps.Visible = Module1.MODULE_1_ACTIVE
                Me.UltraToolbarsManager1.Tools("WIP").SharedProps.Visible = Module1.MODULE_2_ACTIVE
                Me.UltraToolbarsManager1.Tools("Part Trace Tree").SharedProps.Visible = Module1.MODULE_3_ACTIVE
                Me.UltraToolbarsManager1.Tools("Physical Count").SharedProps.Visible = Module1.MODULE_4_ACTIVE
                Me.UltraToolbarsManager1.Tools("Label Generator").SharedProps.Visible = Module1.MODULE_5_ACTIVE ' Label Generator
                Me.UltraToolbarsManager1.Tools("Trace Fix").SharedProps.Visible = Module1.MODULE_6_ACTIVE ' Trace Fix
                Me.UltraToolbarsManager1.Tools("Labor Analytics").SharedProps.Visible = Module1.MODULE_8_ACTIVE
                Me.UltraToolbarsManager1.Tools("Reports").SharedProps.Visible = Module1.MODULE_9_ACTIVE ' reports
                Me.UltraToolbarsManager1.Tools("Add-Ons Explorer").SharedProps.Visible = False
            End If

            'Admin Menu
            Me.UltraToolbarsManager1.Tools("Modules Permissions").SharedProps.Enabled = oENABLE_PERMMSION_CTROL
            ' Both admin tools share one flag and are set the same way in either display mode.
            Me.UltraToolbarsManager1.Tools("Reports Permissions").SharedProps.Enabled = oENABLE_PERMMSION_CTROL

            ' The saved index is restored before the ToolValueChanged handler is attached, so this
            ' assignment does not fire SelectedThemeChanged and re-save the same value. If the
            ' tool is not a ComboBoxTool, TryCast yields Nothing and the resulting exception is
            ' reported below.
            TryCast(Me.UltraToolbarsManager1.Tools("Themes"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex = My.Settings.ThemeIndex

            ' Attached only once, here, so every later change of the combo saves and applies the
            ' theme.
            AddHandler Me.UltraToolbarsManager1.Tools("Themes").ToolValueChanged, AddressOf SelectedThemeChanged

            'Check for updates
            Dim oVersionControl As New TorroRo.AppVersionControl
            ' Startup check: oPromptForDownload is False here, unlike the "Check for Upgrades"
            ' menu action, which sets it to True.
            oVersionControl.oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl = AppSettings.MainAppSettings.CustomAddOnsUpdateUrl
            oVersionControl.oUpdateManager.oCALLING_FORM = Me
            oVersionControl.oUpdateManager.oPromptForDownload = False
            oVersionControl.CheckIfMainAppOrStdModulesOrAddOnsNewVersionIsAvailable()
            'end of check for updates

            oAddOnSharedData = New BMScommon.AddOnSharedData With {
                .SqlServerName = Module1.oSERVER_NAME,
                .SqlDatabasesArray = oDATABASE_NAMES_ARRAY,
                .SysadmPassword = Module1.oSYSADM_PSW,
                .CstringSysadm_DW = "",
                .CurrentUser = USUARIO,
                .LogFileFolderPath = BMScommon.TorsatraSharedData.ObfuscatedFolder,
                .ConfigFilesFolderPath = BMScommon.TorsatraSharedData.ConfigFilesFolder,
                .StringToBeUsedForAddOnValidation = Module1.oStringToBeUsedForAddOnValidation,
                .ParentTelemetry = Module1.oChiv,
                .CompanyName = BMScommon.TorsatraSharedData.CompanyName}

            BMScommon.TorsatraSharedData.IsFramework4Dot8InstalledOnLocalPc()

        Catch ex As Exception
            ' Startup errors are shown, but the form still opens with whatever state was set
            ' before the failure.
            MsgBox("Error while Starting TORSATRA-BDI " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub

    ''' <summary>
    ''' Closes each child before saving settings. Form.MdiChildren returns a new array, so closing
    ''' forms inside the loop does not disturb the enumeration.
    ''' </summary>
    Private Sub FPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            For Each oMdi As Form In Me.MdiChildren
                oMdi.Close()
            Next
            ' Saving here persists any setting that children changed while they closed.
            My.Settings.Save()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub SelectedThemeChanged()
        Try
            My.Settings.ThemeIndex = TryCast(Me.UltraToolbarsManager1.Tools("Themes"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex
            My.Settings.Save()
            APPLY_THEME(TryCast(Me.UltraToolbarsManager1.Tools("Themes"), Infragistics.Win.UltraWinToolbars.ComboBoxTool).SelectedIndex)
        Catch ex As Exception
            MsgBox("Error while loading theme" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Currently its only step is to save My.Settings; any error is shown to the user and does not
    ''' stop the Load handler.
    ''' </summary>
    Private Sub LoadUserPreferences2024()
        Try

            My.Settings.Save()
        Catch ex As Exception
            ' This block catches any exceptions that occur in the try block.

            MessageBox.Show($"An unexpected error occurred: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the month-end form from a separate DLL at run time instead of from this project.
    ''' </summary>
    Private Sub ShowFMonthEndForm()
        Try
            ' The DLL is expected directly inside the standard modules folder under a fixed file
            ' name.
            Dim FMonthEnd_dll_path = BMScommon.TorsatraSharedData.StandardModulesFolder & "\TORSATRAStdModMonthEnd.dll"
            Dim dllAssembly As Reflection.Assembly = Nothing
            If IO.File.Exists(FMonthEnd_dll_path) Then
                Try
                    ' Loading from the file's bytes instead of its path leaves the file unlocked,
                    ' so an update can replace it while the app is running; each call loads a
                    ' fresh copy into the AppDomain.
                    dllAssembly = Reflection.Assembly.Load(System.IO.File.ReadAllBytes(FMonthEnd_dll_path))
                Catch ex As System.Exception
                    MessageBox.Show("Failed to load new Month-End module: " & ex.Message, "TORSATRA365", MessageBoxButtons.OK)
                    ' A load failure is reported and nothing is opened.
                    Return
                End Try
            Else
                ' A missing file is reported, and the message points the user to the update
                ' process.
                MessageBox.Show("The application was not able to find the required module. Please run the 'Check for Updates' process and try again.", "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' The type name is fixed; its fields are set below. If the name does not resolve, GetType
            ' returns Nothing and CreateInstance throws, which the outer handler reports.
            Dim dllForm As System.Windows.Forms.Form = Activator.CreateInstance(dllAssembly.GetType("BrariTra.UI.FMonthEnd"))

            ' MdiParent and both public fields are set before Show, so the form reads its final
            ' values when it first displays.
            With dllForm
                .MdiParent = Me
                ' HasAdminRights reflects only the admin permission; a user who got here with only
                ' "MonthEnd-User" gets False. GetField returns Nothing for a missing or non-public
                ' field, and the resulting exception goes to the outer handler.
                .GetType().GetField("HasAdminRights").SetValue(dllForm, Module1.HAS_PERMISSION_TO_ACCESS_MODULE("MonthEnd-Admin", Module1.USUARIO))
                ' Passes the MODULE_13_ACTIVE flag into the form's oRunAsFullLicensedVersion
                ' field.
                .GetType().GetField("oRunAsFullLicensedVersion").SetValue(dllForm, Module1.MODULE_13_ACTIVE)
                .Show()
            End With
        Catch ex As Exception
            ' This block catches any exceptions that occur in the try block.

            MessageBox.Show($"An unexpected error occurred while opening Month-End from Std Modules: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for every toolbar click. A non-Nothing Tag marks an add-on tool; every
    ''' other tool is handled by its Key.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClickAsync(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Try
            ' For add-ons, the caption serves as the display name and the Tag is passed through to
            ' OpenCustomAssembly.
            If Not IsNothing(e.Tool.SharedProps.Tag) Then
                Dim AddOnName = e.Tool.SharedProps.Caption

                oChiv.TE("Open " & AddOnName)
                Dim oAddOnsMgr As New TorroRo.AddOnsManager
                ' Passes the shared data built in Load (Nothing if Load failed before it) together
                ' with this form as the owner.
                oAddOnsMgr.OpenCustomAssembly(oAddOnSharedData, e.Tool.SharedProps.Tag, Me, AddOnName)
                ' Exit Sub keeps add-on tools away from the key-based Select Case below.
                Exit Sub

            Else
                ' Keys not listed here do nothing.
                Select Case e.Tool.Key
                    Case "Inventory"

                        OpenFInventoryBackdated()

                    Case "Audit"
                        OpenFAuditPlus()


                    Case "WIP"

                        OpenFWIP()

                    ' Module pattern shared by most cases: check the permission for USUARIO, reuse
                    ' an open child of the same Name, or else create a new child form.
                    Case "Physical Count"

                        If HAS_PERMISSION_TO_ACCESS_MODULE("Physical Count", USUARIO) = True Then

                            ' Matching is by the child's Name property, so a form whose Name
                            ' differs from the string here is never reused and a second copy
                            ' opens.
                            For Each o_ChildForm In Me.MdiChildren
                                If o_ChildForm.Name = "FPhysicalCount2" Then
                                    o_ChildForm.Focus()
                                    o_ChildForm.WindowState = FormWindowState.Maximized
                                    Exit Sub
                                End If
                            Next


                            ' DataSource is set before Text, so the first database is preselected.
                            ' An empty database array makes index 0 throw; the error is reported
                            ' at the bottom of this handler and the form is never shown.
                            Dim oNewForm As New FPhysicalCount2
                            oNewForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                            oNewForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                            oNewForm.MdiParent = Me
                            oNewForm.Show()

                        Else
                            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
                        End If


                    Case "Label Generator"


                        If HAS_PERMISSION_TO_ACCESS_MODULE("Label Generator", USUARIO) = True Then

                            For Each o_ChildForm In Me.MdiChildren
                                If o_ChildForm.Name = "FLabels" Then
                                    o_ChildForm.Focus()
                                    o_ChildForm.WindowState = FormWindowState.Maximized
                                    Exit Sub
                                End If
                            Next

                            Dim newlabelsfrm As New FLabels
                            ' The labels form also receives the folder that holds the RDL template
                            ' files.
                            newlabelsfrm.oPathToLabelTemplatesFolder = BMScommon.TorsatraSharedData.RdlFilesFolder
                            newlabelsfrm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                            newlabelsfrm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                            newlabelsfrm.MdiParent = Me
                            newlabelsfrm.Show()

                        Else
                            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
                        End If

                    Case "Part Trace Tree"


                        If HAS_PERMISSION_TO_ACCESS_MODULE("Part Trace Tree", USUARIO) = True Then

                            For Each o_ChildForm In Me.MdiChildren
                                If o_ChildForm.Name = "FTraceTree" Then
                                    o_ChildForm.Focus()
                                    o_ChildForm.WindowState = FormWindowState.Maximized
                                    Exit Sub
                                End If
                            Next

                            Dim newTreefrm As New FTraceTree
                            newTreefrm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                            newTreefrm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                            newTreefrm.MdiParent = Me
                            newTreefrm.Show()

                        Else
                            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
                        End If

                    Case "Trace Fix"

                        If HAS_PERMISSION_TO_ACCESS_MODULE("Trace Fix", USUARIO) = True Then

                            For Each o_ChildForm In Me.MdiChildren
                                If o_ChildForm.Name = "FTraceFix" Then
                                    o_ChildForm.Focus()
                                    o_ChildForm.WindowState = FormWindowState.Maximized
                                    Exit Sub
                                End If
                            Next

                            Dim newTraceFixfrm As New FTraceFix
                            newTraceFixfrm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                            newTraceFixfrm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                            newTraceFixfrm.MdiParent = Me
                            newTraceFixfrm.Show()

                        Else
                            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
                        End If

                    Case "Labor Analytics"

                        If HAS_PERMISSION_TO_ACCESS_MODULE("Labor Analytics", USUARIO) = True Then

                            For Each o_ChildForm In Me.MdiChildren
                                If o_ChildForm.Name = "FLaborTickets" Then
                                    o_ChildForm.Focus()
                                    o_ChildForm.WindowState = FormWindowState.Maximized
                                    Exit Sub
                                End If
                            Next

                            Dim oLabors As New FLaborTickets
                            oLabors.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                            oLabors.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                            oLabors.MdiParent = Me
                            oLabors.Show()
                        Else
                            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
                        End If

                    Case "Reports"

                        If HAS_PERMISSION_TO_ACCESS_MODULE("Reports", USUARIO) = True Then

                            For Each o_ChildForm In Me.MdiChildren
                                If o_ChildForm.Name = "F_Dashboard" Then
                                    o_ChildForm.Focus()
                                    o_ChildForm.WindowState = FormWindowState.Maximized
                                    Exit Sub
                                End If
                            Next

                            ' Unlike the other modules, the reports form receives connection
                            ' details, the database list as a List and only the reports the
                            ' current user may run; no database is preselected.
                            Dim oFReports As New F_Dashboard With {.oServerName = oSERVER_NAME, .oSysadmPws = oSYSADM_PSW, .DatabaseList = oDATABASE_NAMES_ARRAY.ToList, .ReportFilesList = GetListOfReportsThatCurrentUserCanRun()}
                            oFReports.MdiParent = Me
                            oFReports.Show()
                            ' Called with a fixed label only after the reports form has been
                            ' shown.
                            oChiv.TE("Open BDI Reports")

                        Else
                            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
                        End If

                    Case "Logic Extender"
                        OpenFLogicExtender()

                    Case "Modules Permissions"
                        ' The ToUpper comparison makes the check case-insensitive, so "sysadm" and
                        ' "SysAdm" both pass.
                        If USUARIO.ToUpper <> "SYSADM" Then
                            MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information, "TORSATRA365")
                            Exit Sub
                        End If

                        ' Admin screens open modally with ShowDialog, not as MDI children, so the
                        ' handler waits until they close.
                        Dim omodulesPct As New FModulesPermissionCtrl
                        omodulesPct.ShowDialog()


                    Case "Reports Permissions"
                        If USUARIO.ToUpper <> "SYSADM" Then
                            MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information, "TORSATRA365")
                            Exit Sub
                        End If

                        Dim oRptPerm As New FReportPermissionCtrl
                        oRptPerm.ShowDialog()

                    Case "Single Sign-On"

                        If USUARIO.ToUpper <> "SYSADM" Then
                            MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information, "TORSATRA365")
                            Exit Sub
                        End If

                        Dim oFormSSOs As New TorroRo.FSingleSignOns
                        Dim oSSo As New BMScommon.SingleSignOn.SSO

                        ' Load returns the instance that replaces the empty one created above
                        ' before it is handed to the dialog.
                        oSSo = oSSo.Load()

                        oFormSSOs.oSSO = oSSo
                        ' The dialog receives the same shared data object that add-ons receive.
                        oFormSSOs.oAddOnSharedData = oAddOnSharedData
                        oFormSSOs.ShowDialog()


                    Case "Settings"
                        If USUARIO.ToUpper <> "SYSADM" Then
                            MsgBox("This area is only available for SYSADM", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                        Dim Settings2 As New FSettings
                        Settings2.ShowDialog()


                    ' Same update check as at startup, but with prompting turned on.
                    Case "Check for Upgrades"
                        Dim oVersionControl As New TorroRo.AppVersionControl
                        oVersionControl.oUpdateManager.oAzureContainerCustomAddOnsUpdateUrl = AppSettings.MainAppSettings.CustomAddOnsUpdateUrl
                        oVersionControl.oUpdateManager.oCALLING_FORM = Me
                        oVersionControl.oUpdateManager.oPromptForDownload = True
                        oVersionControl.CheckIfMainAppOrStdModulesOrAddOnsNewVersionIsAvailable()


                    Case "Verify Screen Resolution"

                        MsgBox(GetScreenResolution, MsgBoxStyle.Information, "TORSATRA365")


                    Case "About"
                        Dim newAboutBox As New FAboutBox1
                        newAboutBox.ShowDialog()

                    Case "OnlineHelp"
                        ' The URL is opened through the shell in the system's default handler.
                        Process.Start("https://support.example/help/bdi/")

                    ' Closes and disposes every child, including any existing home page, so after
                    ' StartFWebBrowser runs only one home page is open.
                    Case "Show Home Window"
                        For Each o_ChildForm In Me.MdiChildren
                            o_ChildForm.Close()
                            o_ChildForm.Dispose()
                        Next
                        StartFWebBrowser()
                    Case "Install Webview2"
                        ' Updates only the availability flag; the home page is not started here,
                        ' and the user must use "Show Home Window" to see it.
                        IsWebview2AvaibleForThisApp = (New TorroRo.Webview2Helper).IsWebview2Avaible(True)


                    Case "Deployment Details"
                        ' The host name is upper-cased and compared with a fixed literal, so this
                        ' screen opens on one machine only.
                        If System.Net.Dns.GetHostName.ToString.ToUpper = "ALIENWARE" Then
                            Dim newDeplotmentInfoScrn As New SynoNo.FDeploymentDetails

                            newDeplotmentInfoScrn.ShowDialog()
                        Else
                            MsgBox("This area is not accessible", MsgBoxStyle.Information, "TORSATRA365")
                        End If

                    Case "MonthEnd"
                        oChiv.TE("Open MonthEnd")

                        ' Either the admin or the user permission gives access; the permission
                        ' that decides admin rights is checked again inside ShowFMonthEndForm.
                        If HAS_PERMISSION_TO_ACCESS_MODULE("MonthEnd-Admin", USUARIO) = True OrElse HAS_PERMISSION_TO_ACCESS_MODULE("MonthEnd-User", USUARIO) = True Then

                            For Each o_ChildForm In Me.MdiChildren
                                ' Looks for the reflection-created form by its Name, so a second
                                ' click brings forward the existing instance instead of loading
                                ' the DLL again.
                                If o_ChildForm.Name = "FMonthEnd" Then
                                    o_ChildForm.Focus()
                                    o_ChildForm.WindowState = FormWindowState.Maximized
                                    Exit Sub
                                End If
                            Next

                            ShowFMonthEndForm()

                        Else
                            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information, "TORSATRA365")
                        End If


                End Select
            End If

        Catch ex As Exception
            ' Any exception from a case above, including one from a form constructor, ends up
            ' here.
            MsgBox("Error while opening menu item" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Same permission, reuse and create pattern as the modules handled inside the Select Case.
    ''' </summary>
    Private Sub OpenFInventoryBackdated()
        If HAS_PERMISSION_TO_ACCESS_MODULE("Inventory", USUARIO) = True Then

            For Each o_ChildForm In Me.MdiChildren
                If o_ChildForm.Name = "FInventoryBackdated" Then
                    o_ChildForm.Focus()
                    o_ChildForm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next

            Dim fInvent As New FInventoryBackdated
            fInvent.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
            fInvent.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
            fInvent.MdiParent = Me
            fInvent.Show()
        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub OpenFAuditPlus()
        If HAS_PERMISSION_TO_ACCESS_MODULE("Audit", USUARIO) = True Then

            For Each o_ChildForm In Me.MdiChildren
                If o_ChildForm.Name = "FAuditPlus" Then
                    o_ChildForm.Focus()
                    o_ChildForm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next

            Dim newAuditfrm As New FAuditPlus
            newAuditfrm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
            newAuditfrm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
            ' Only the audit form is set to open maximized on first open; the other modules are
            ' maximized only when reused.
            newAuditfrm.WindowState = FormWindowState.Maximized
            newAuditfrm.MdiParent = Me
            newAuditfrm.Show()
        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub OpenFWIP()
        If HAS_PERMISSION_TO_ACCESS_MODULE("WIP", USUARIO) = True Then

            For Each o_ChildForm In Me.MdiChildren
                If o_ChildForm.Name = "FWIP" Then
                    o_ChildForm.Focus()
                    o_ChildForm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next

            Dim newwipfrm As New FWIP
            newwipfrm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
            newwipfrm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
            newwipfrm.MdiParent = Me
            newwipfrm.Show()

        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Permission-gated like the other modules. The form is shown with ShowDialog and no MdiParent,
    ''' so it opens modally and the call returns only when it closes.
    ''' </summary>
    Private Sub OpenFLogicExtender()
        If HAS_PERMISSION_TO_ACCESS_MODULE("Logic Extender", USUARIO) = True Then


            For Each o_ChildForm In Me.MdiChildren
                If o_ChildForm.Name = "FLogicExtender" Then
                    o_ChildForm.Focus()
                    o_ChildForm.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next
            Dim oLExtender As New FLogicExtender()
            oLExtender.ShowDialog()

        Else
            MsgBox("You don’t have permission to access this module. Please check with your system administrator. " & vbNewLine & "Permissions are managed from the Admin Menu.", MsgBoxStyle.Information)
        End If
    End Sub


End Class
