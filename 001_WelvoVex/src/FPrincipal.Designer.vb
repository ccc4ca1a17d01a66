Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPrincipal
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ToolBarTORSATRA As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ToolBarTORSATRA")
        Dim Inventory As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Inventory")
        Dim Audit As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Audit")
        Dim WIP As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WIP")
        Dim LaborAnalytics As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Labor Analytics")
        Dim PhysicalCount As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Physical Count")
        Dim LabelGenerator As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Label Generator")
        Dim PartTraceTree As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Part Trace Tree")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MonthEnd")
        Dim TraceFix As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Trace Fix")
        Dim Reports As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reports")
        Dim AddOnsExplorer As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add-Ons Explorer")
        Dim Admin As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Admin")
        Dim Help As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim Inventory1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Inventory")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Settings As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Admin2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Admin")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Settings3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Logic Extender")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Single Sign-On")
        Dim ModulesPermissions As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Modules Permissions")
        Dim ReportsPermissions As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reports Permissions")
        Dim Themes As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Themes")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Verify Screen Resolution")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Home Window")
        Dim DeploymentDetails As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Deployment Details")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Install Webview2")
        Dim About As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Check for Upgrades")
        Dim About3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("About")
        Dim Audits As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Audit")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim WIP2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WIP")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Check_for_Updates As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Check for Upgrades")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Themes1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Themes")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim PartTraceTree3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Part Trace Tree")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Verify Screen Resolution")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PhysicalCount1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Physical Count")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LabelGenerator1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Label Generator")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Help2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OnlineHelp As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OnlineHelp")
        Dim TraceFix1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Trace Fix")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Labs As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Labs")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TraceFix3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Fix Trace")
        Dim LaborAnalytics2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Labor Analytics")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReportsPermissions2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reports Permissions")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Reports1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reports")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ModulesPermissions3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Modules Permissions")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LogicExtender2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Logic Extender")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OnlineHelp4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OnlineHelp")
        Dim AddOnsExplorer5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Add-Ons Explorer")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SSO As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Single Sign-On")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Home Window")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Webview2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Install Webview2")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close All Windows")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Deployment Details")
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MonthEnd")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPrincipal))
        Me._FPrincipal_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._FPrincipal_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPrincipal_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPrincipal_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.MenuStripDoNotDelete = New System.Windows.Forms.MenuStrip()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_FPrincipal_Toolbars_Dock_Area_Left
        '
        Me._FPrincipal_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPrincipal_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPrincipal_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._FPrincipal_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPrincipal_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 28)
        Me._FPrincipal_Toolbars_Dock_Area_Left.Name = "_FPrincipal_Toolbars_Dock_Area_Left"
        Me._FPrincipal_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 634)
        Me._FPrincipal_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.SystemDefault
        Me.UltraToolbarsManager1.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        ToolBarTORSATRA.DockedColumn = 0
        ToolBarTORSATRA.DockedRow = 0
        ToolBarTORSATRA.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Inventory, Audit, WIP, LaborAnalytics, PhysicalCount, LabelGenerator, PartTraceTree, ButtonTool1, TraceFix, Reports, AddOnsExplorer, Admin, Help})
        ToolBarTORSATRA.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        ToolBarTORSATRA.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        ToolBarTORSATRA.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        ToolBarTORSATRA.Settings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        ToolBarTORSATRA.Text = "TORSATRA"
        Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {ToolBarTORSATRA})
        Appearance8.Image = My.Resources.Resources.ico_fiscalyearsettings
        Inventory1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        Appearance9.Image = My.Resources.Resources.ico_fiscalyearsettings
        Inventory1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        Inventory1.SharedPropsInternal.Caption = "Inventory"
        Inventory1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance1.Image = My.Resources.Resources.ico_syssettings
        Settings.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        Settings.SharedPropsInternal.Caption = "Settings"
        Settings.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance2.Image = My.Resources.Resources.ico_syssettings
        Admin2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        Admin2.SharedPropsInternal.Caption = "Admin"
        Admin2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool7.InstanceProps.IsFirstInGroup = True
        ButtonTool27.InstanceProps.IsFirstInGroup = True
        Themes.InstanceProps.IsFirstInGroup = True
        ButtonTool10.InstanceProps.IsFirstInGroup = True
        About.InstanceProps.IsFirstInGroup = True
        ButtonTool15.InstanceProps.IsFirstInGroup = True
        Admin2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Settings3, ButtonTool7, ButtonTool27, ModulesPermissions, ReportsPermissions, Themes, ButtonTool26, ButtonTool10, DeploymentDetails, ButtonTool12, About, ButtonTool15})
        About3.SharedPropsInternal.Caption = "About"
        About3.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance34.Image = My.Resources.Resources.ico_settings
        Audits.SharedPropsInternal.AppearancesSmall.Appearance = Appearance34
        Audits.SharedPropsInternal.Caption = "Audits"
        Audits.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance35.Image = My.Resources.Resources.Gear_Clock
        WIP2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance35
        WIP2.SharedPropsInternal.Caption = "WIP"
        WIP2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance36.Image = My.Resources.Resources.Refresh_Red24
        Check_for_Updates.SharedPropsInternal.AppearancesSmall.Appearance = Appearance36
        Check_for_Updates.SharedPropsInternal.Caption = "Check for Updates"
        Check_for_Updates.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Themes1.SharedPropsInternal.Caption = "Themes"
        ValueListItem1.DataValue = "Light"
        ValueListItem1.DisplayText = "Light"
        ValueListItem2.DataValue = "Dark"
        ValueListItem2.DisplayText = "Dark"
        ValueListItem3.DataValue = "Office 2007"
        ValueListItem3.DisplayText = "Office 2007"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Themes1.ValueList = ValueList1
        Appearance16.Image = My.Resources.Resources.Tree1
        PartTraceTree3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        PartTraceTree3.SharedPropsInternal.Caption = "Trace Tree"
        PartTraceTree3.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance18.Image = My.Resources.Resources.ico_settings
        ButtonTool14.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool14.SharedPropsInternal.Caption = "Verify Screen Resolution"
        ButtonTool14.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance21.Image = My.Resources.Resources.PhysicalCount
        PhysicalCount1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        Appearance20.Image = My.Resources.Resources.PhysicalCount
        PhysicalCount1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        PhysicalCount1.SharedPropsInternal.Caption = "Physical Count"
        PhysicalCount1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance19.Image = My.Resources.Resources.Barcode
        LabelGenerator1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        LabelGenerator1.SharedPropsInternal.Caption = "Label Generator"
        LabelGenerator1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance5.Image = My.Resources.Resources.User24
        Help2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        Help2.SharedPropsInternal.Caption = "Help"
        Help2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Help2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {OnlineHelp})
        Appearance6.Image = My.Resources.Resources.Tree_Icon2
        TraceFix1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        TraceFix1.SharedPropsInternal.Caption = "Trace Fix"
        TraceFix1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance7.Image = My.Resources.Resources.Lab
        Labs.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        Labs.SharedPropsInternal.Caption = "Labs"
        Labs.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        TraceFix3.SharedPropsInternal.Caption = "Fix Trace"
        Appearance26.Image = My.Resources.Resources.LaborAnaliticsPng
        LaborAnalytics2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        LaborAnalytics2.SharedPropsInternal.Caption = "Labor Analytics"
        LaborAnalytics2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance27.Image = My.Resources.Resources.Help2
        ReportsPermissions2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
        ReportsPermissions2.SharedPropsInternal.Caption = "Reports Permissions"
        ReportsPermissions2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance28.Image = My.Resources.Resources.Reports
        Reports1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance28
        Reports1.SharedPropsInternal.Caption = "Reports"
        Reports1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance29.Image = My.Resources.Resources.Help
        ModulesPermissions3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance29
        ModulesPermissions3.SharedPropsInternal.Caption = "Modules Permissions"
        ModulesPermissions3.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance30.Image = My.Resources.Resources.axButtonAdd
        LogicExtender2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance30
        LogicExtender2.SharedPropsInternal.Caption = "Logic Extender"
        OnlineHelp4.SharedPropsInternal.Caption = "Online Help"
        Appearance31.Image = My.Resources.Resources.search
        AddOnsExplorer5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance31
        AddOnsExplorer5.SharedPropsInternal.Caption = "Add-Ons Explorer"
        AddOnsExplorer5.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance32.Image = My.Resources.Resources.User24
        SSO.SharedPropsInternal.AppearancesSmall.Appearance = Appearance32
        SSO.SharedPropsInternal.Caption = "Single Sign-On"
        Appearance33.Image = My.Resources.Resources.Home
        ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance33
        ButtonTool9.SharedPropsInternal.Caption = "Show Home Window"
        Appearance50.Image = My.Resources.Resources.webview2
        Webview2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance50
        Webview2.SharedPropsInternal.Caption = "Install Webview2"
        Appearance51.Image = My.Resources.Resources.CloseWindow
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance51
        ButtonTool11.SharedPropsInternal.Caption = "Close All Windows"
        Appearance54.Image = My.Resources.Resources.axDeploymentDetails
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance54
        ButtonTool13.SharedPropsInternal.Caption = "Deployment Details"
        Appearance52.Image = My.Resources.Resources.MonthEnd
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance52
        Appearance53.Image = My.Resources.Resources.MonthEnd
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance53
        ButtonTool2.SharedPropsInternal.Caption = "Month-End"
        ButtonTool2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Inventory1, Settings, Admin2, About3, Audits, WIP2, Check_for_Updates, Themes1, PartTraceTree3, ButtonTool14, PhysicalCount1, LabelGenerator1, Help2, TraceFix1, Labs, TraceFix3, LaborAnalytics2, ReportsPermissions2, Reports1, ModulesPermissions3, LogicExtender2, OnlineHelp4, AddOnsExplorer5, SSO, ButtonTool9, Webview2, ButtonTool11, ButtonTool13, ButtonTool2})
        '
        '_FPrincipal_Toolbars_Dock_Area_Right
        '
        Me._FPrincipal_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPrincipal_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPrincipal_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._FPrincipal_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPrincipal_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1100, 28)
        Me._FPrincipal_Toolbars_Dock_Area_Right.Name = "_FPrincipal_Toolbars_Dock_Area_Right"
        Me._FPrincipal_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 634)
        Me._FPrincipal_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_FPrincipal_Toolbars_Dock_Area_Top
        '
        Me._FPrincipal_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPrincipal_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPrincipal_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._FPrincipal_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPrincipal_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._FPrincipal_Toolbars_Dock_Area_Top.Name = "_FPrincipal_Toolbars_Dock_Area_Top"
        Me._FPrincipal_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1100, 28)
        Me._FPrincipal_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_FPrincipal_Toolbars_Dock_Area_Bottom
        '
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 662)
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.Name = "_FPrincipal_Toolbars_Dock_Area_Bottom"
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1100, 0)
        Me._FPrincipal_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'MenuStripDoNotDelete
        '
        Me.MenuStripDoNotDelete.Location = New System.Drawing.Point(0, 28)
        Me.MenuStripDoNotDelete.Name = "MenuStripDoNotDelete"
        Me.MenuStripDoNotDelete.Size = New System.Drawing.Size(1084, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.MenuStripDoNotDelete, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.MenuStripDoNotDelete.TabIndex = 6
        Me.MenuStripDoNotDelete.Text = "This is used to hide ctrol boxes"
        Me.MenuStripDoNotDelete.Visible = False
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 500000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 50
        '
        'FPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1100, 662)
        Me.Controls.Add(Me.MenuStripDoNotDelete)
        Me.Controls.Add(Me._FPrincipal_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._FPrincipal_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._FPrincipal_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._FPrincipal_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStripDoNotDelete
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "FPrincipal"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "TORSATRA  - Backdated Inventory"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraToolbarsManager1 As UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _FPrincipal_Toolbars_Dock_Area_Left As UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPrincipal_Toolbars_Dock_Area_Right As UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPrincipal_Toolbars_Dock_Area_Top As UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPrincipal_Toolbars_Dock_Area_Bottom As UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents MenuStripDoNotDelete As MenuStrip
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
