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
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("FinBoard")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("MainGroup")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Financial Reports")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Report Builder")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("General Ledger")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Consolidator")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("farightAux0")
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("TabAudits")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("POAccrual2Ribbon")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PO Accrual")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AP Audits")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AR Audits")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cash Analysis")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Mfg Audits")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Audits Editor")
        Dim RibbonGroup6 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1_101")
        Dim RibbonGroup7 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim RibbonTab3 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Month-End")
        Dim RibbonGroup8 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MonthEnd")
        Dim RibbonGroup9 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup2")
        Dim RibbonTab4 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Sales")
        Dim RibbonGroup10 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GPM0")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GP Analysis")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GP Mfg")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Sales Analysis")
        Dim RibbonGroup11 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim RibbonTab5 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Dashboards")
        Dim RibbonGroup12 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Templates")
        Dim RibbonGroup13 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Dashboards")
        Dim RibbonGroup14 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim RibbonGroup15 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Admin")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowDashboardTemplates", "")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dashboards Permissions")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RevealDashboardMaintenance")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh Menu Items")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RevealDashboardExtraInfo")
        Dim ComboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("DashboardTheme")
        Dim RibbonTab6 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("RibbonTabWebBoard")
        Dim RibbonGroup16 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WebBoard")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshWebBoard")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Go Back")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Open in Browser")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WebBoardUserPreferences")
        Dim RibbonTab7 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Add-Ons")
        Dim RibbonGroup17 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupAddOns")
        Dim RibbonGroup18 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("RightGroup")
        Dim RibbonTab8 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Add-Ons Explorer")
        Dim RibbonGroup19 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupAddOns")
        Dim RibbonGroup20 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("RightGroup")
        Dim RibbonTab9 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Admin")
        Dim RibbonGroup21 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SET1")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Screen Resolution")
        Dim RibbonGroup22 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SET2")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reports Permissions")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Modules Permissions")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dashboards Permissions")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Single Sign-On")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LogicExtender")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Release Notes")
        Dim RibbonGroup23 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SET2A")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close All Windows")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Home Window")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Install Webview2")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Deployment Details")
        Dim RibbonGroup24 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SET3")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Check for Updates")
        Dim RibbonTab10 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Help")
        Dim RibbonGroup25 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("HelpGroup")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OnlineHelp")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Customer Portal")
        Dim RibbonGroup26 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("HiddenGroup")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cash Analysis")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AP Audits")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GP Analysis")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Settings")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reports Permissions")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Modules Permissions")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Check for Updates")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Screen Resolution")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Consolidator")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dashboard")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WebBoard")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshWebBoard")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("WebBoardUserPreferences")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OnlineHelp")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LogicExtender")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Open in Browser")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close WebBoard")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Go Back")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PO Accrual")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Mfg Audits")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AR Audits")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Audits Editor")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Release Notes")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool68 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Single Sign-On")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Customer Portal")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh Menu Items")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RevealDashboardMaintenance")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("ShowDashboardTemplates", "")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Dashboards Permissions")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComboBoxTool2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("DashboardTheme")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ButtonTool73 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RevealDashboardExtraInfo")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool74 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Sales Analysis")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool75 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close All Windows")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool76 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Show Home Window")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool77 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Install Webview2")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool78 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("GP Mfg")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Financial Reports")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool80 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Report Builder")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool81 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("General Ledger")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool82 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MonthEnd")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool83 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Deployment Details")
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPrincipal))
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Top
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Top"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1334, 153)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ultraToolbarsManager1
        '
        'ultraToolbarsManager1
        '
        Me.ultraToolbarsManager1.DesignerFlags = 1
        Me.ultraToolbarsManager1.DockWithinContainer = Me
        Me.ultraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManager1.ImageSizeLarge = New System.Drawing.Size(36, 36)
        Me.ultraToolbarsManager1.ImageSizeTouchSmall = New System.Drawing.Size(16, 16)
        Me.ultraToolbarsManager1.MiniToolbar.AutoShow = Infragistics.Win.UltraWinToolbars.MiniToolbarAutoShow.None
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManager1.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5})
        Me.ultraToolbarsManager1.Ribbon.Caption = "eBoard"
        Appearance6.FontData.SizeInPoints = 10.0!
        Me.ultraToolbarsManager1.Ribbon.CaptionAreaAppearance = Appearance6
        Me.ultraToolbarsManager1.Ribbon.FileMenuStyle = Infragistics.Win.UltraWinToolbars.FileMenuStyle.Office2007
        Me.ultraToolbarsManager1.Ribbon.GroupBorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.FontData.SizeInPoints = 7.5!
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance7
        RibbonTab1.Caption = "FinBoard"
        RibbonGroup2.Caption = "FinBoard Main Menu"
        RibbonGroup2.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9})
        RibbonGroup4.Caption = ""
        RibbonGroup4.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup2, RibbonGroup4})
        RibbonTab1.GroupSettings.CanCollapse = Infragistics.Win.DefaultableBoolean.[True]
        RibbonTab2.Caption = "Financial && Mfg Audits"
        RibbonGroup5.Caption = ""
        RibbonGroup5.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool12.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15})
        RibbonGroup6.Caption = ""
        RibbonGroup6.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup7.Caption = ""
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup5, RibbonGroup6, RibbonGroup7})
        RibbonTab3.Caption = "Month-End"
        RibbonGroup8.Caption = ""
        RibbonGroup8.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16})
        RibbonGroup9.Caption = ""
        RibbonTab3.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup8, RibbonGroup9})
        RibbonTab4.Caption = "Gross Profit / Sales"
        RibbonGroup10.Caption = ""
        RibbonGroup10.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool18.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool19.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool18, ButtonTool19})
        RibbonGroup11.Caption = ""
        RibbonGroup11.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonTab4.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup10, RibbonGroup11})
        RibbonTab5.Caption = "Dashboards (trial)"
        RibbonGroup12.Caption = "Templates"
        RibbonGroup12.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup13.Caption = "Dashboards"
        RibbonGroup13.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup14.Caption = ""
        RibbonGroup14.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup15.Caption = "Admin"
        RibbonGroup15.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        StateButtonTool1.Checked = True
        StateButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool20.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool21.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool22.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool23.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ComboBoxTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ComboBoxTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        CType(ComboBoxTool1.InstanceProps, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Width = 152
        RibbonGroup15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool1, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ComboBoxTool1})
        RibbonTab5.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup12, RibbonGroup13, RibbonGroup14, RibbonGroup15})
        RibbonTab6.Caption = "WebBoard"
        RibbonGroup16.Caption = ""
        RibbonGroup16.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool24.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool25.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool26.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool27.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool28.InstanceProps.IsFirstInGroup = True
        ButtonTool28.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup16.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28})
        RibbonTab6.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup16})
        RibbonTab6.Visible = False
        RibbonTab7.Caption = "Add-Ons"
        RibbonGroup17.Caption = ""
        RibbonGroup17.LayoutAlignment = Infragistics.Win.UltraWinToolbars.RibbonGroupLayoutAlignment.StartToFill
        RibbonGroup17.LayoutDirection = Infragistics.Win.UltraWinToolbars.RibbonGroupToolLayoutDirection.TopToBottom
        RibbonGroup17.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup18.Caption = ""
        RibbonGroup18.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonTab7.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup17, RibbonGroup18})
        RibbonTab8.Caption = "Add-Ons Explorer"
        RibbonGroup19.Caption = ""
        RibbonGroup19.LayoutAlignment = Infragistics.Win.UltraWinToolbars.RibbonGroupLayoutAlignment.StartToFill
        RibbonGroup19.LayoutDirection = Infragistics.Win.UltraWinToolbars.RibbonGroupToolLayoutDirection.TopToBottom
        RibbonGroup19.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup20.Caption = ""
        RibbonGroup20.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonTab8.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup19, RibbonGroup20})
        RibbonTab9.Caption = "Admin"
        RibbonGroup21.Caption = ""
        RibbonGroup21.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup21.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool29, ButtonTool30})
        RibbonGroup22.Caption = ""
        RibbonGroup22.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool31.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool32.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool33.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool34.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool35.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool36.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup22.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36})
        RibbonGroup23.Caption = ""
        RibbonGroup23.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool37.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool38.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool39.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup23.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40})
        RibbonGroup24.Caption = ""
        RibbonGroup24.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool41.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup24.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool41})
        RibbonTab9.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup21, RibbonGroup22, RibbonGroup23, RibbonGroup24})
        RibbonTab10.Caption = "Help"
        RibbonGroup25.Caption = ""
        RibbonGroup25.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool42.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool43.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup25.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool42, ButtonTool43})
        RibbonGroup26.Caption = ""
        RibbonGroup26.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonTab10.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup25, RibbonGroup26})
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1, RibbonTab2, RibbonTab3, RibbonTab4, RibbonTab5, RibbonTab6, RibbonTab7, RibbonTab8, RibbonTab9, RibbonTab10})
        Me.ultraToolbarsManager1.Ribbon.QuickAccessToolbar.Visible = False
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        Me.ultraToolbarsManager1.SettingsKey = "FPrincipal.ultraToolbarsManager1"
        Me.ultraToolbarsManager1.ShowFontNamesInFont = False
        Me.ultraToolbarsManager1.ShowFullMenusDelay = 500
        Me.ultraToolbarsManager1.ShowQuickCustomizeButton = False
        Me.ultraToolbarsManager1.ShowShortcutsInToolTips = True
        Me.ultraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2013
        Appearance8.Image = My.Resources.Resources.eb_cash_analysis
        CType(ButtonTool44.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance8
        CType(ButtonTool44.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance8
        CType(ButtonTool44.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Cash Analysis"
        ButtonTool44.SharedPropsInternal.ToolTipTextFormatted = resources.GetString("resource.ToolTipTextFormatted")
        Appearance9.Image = My.Resources.Resources.eb_ap_audits
        CType(ButtonTool45.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance9
        CType(ButtonTool45.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance9
        CType(ButtonTool45.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "AP Audits"
        ButtonTool45.SharedPropsInternal.ToolTipText = "Accounts Payable Audits"
        ButtonTool45.SharedPropsInternal.ToolTipTextFormatted = resources.GetString("resource.ToolTipTextFormatted1")
        Appearance10.Image = My.Resources.Resources.eb_gross_profit
        CType(ButtonTool46.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance10
        CType(ButtonTool46.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance10
        CType(ButtonTool46.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Financial Gross Profit"
        ButtonTool46.SharedPropsInternal.ToolTipTextFormatted = resources.GetString("resource.ToolTipTextFormatted2")
        Appearance11.Image = My.Resources.Resources.eb_Settings
        CType(ButtonTool47.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance11
        CType(ButtonTool47.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance11
        CType(ButtonTool47.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Settings"
        Appearance12.Image = My.Resources.Resources.eb_reports_permissions1
        CType(ButtonTool48.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance12
        CType(ButtonTool48.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance12
        CType(ButtonTool48.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Reports Permissions"
        Appearance13.Image = My.Resources.Resources.eb_modules_permissions
        CType(ButtonTool49.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance13
        CType(ButtonTool49.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance13
        CType(ButtonTool49.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Modules Permissions"
        Appearance14.Image = My.Resources.Resources.eb_Cloud_Update
        CType(ButtonTool50.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance14
        CType(ButtonTool50.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance14
        CType(ButtonTool50.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Check for Updates"
        Appearance15.Image = My.Resources.Resources.eb_screen_res1
        CType(ButtonTool51.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance15
        CType(ButtonTool51.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance15
        CType(ButtonTool51.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Screen Resolution"
        CType(ButtonTool52.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Exit"
        Appearance16.Image = My.Resources.Resources.ReportsAudits
        CType(ButtonTool53.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance16
        CType(ButtonTool53.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance16
        CType(ButtonTool53.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Consolidator"
        ButtonTool53.SharedPropsInternal.Visible = False
        CType(ButtonTool54.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Dashboard (beta)"
        Appearance17.Image = My.Resources.Resources.WebBoard
        CType(ButtonTool55.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance17
        CType(ButtonTool55.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance17
        CType(ButtonTool55.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Open WebBoard"
        ButtonTool55.SharedPropsInternal.MergeOrder = 100
        Appearance18.Image = My.Resources.Resources.eb_Report_Load
        CType(ButtonTool56.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance18
        CType(ButtonTool56.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance18
        CType(ButtonTool56.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Refresh WebBoard"
        Appearance19.Image = My.Resources.Resources.List
        CType(ButtonTool57.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance19
        CType(ButtonTool57.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance19
        CType(ButtonTool57.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "User Preferences"
        Appearance20.Image = My.Resources.Resources.eb_help
        CType(ButtonTool58.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance20
        CType(ButtonTool58.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance20
        CType(ButtonTool58.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "OnLine Help"
        Appearance21.Image = My.Resources.Resources.LogicExtender
        CType(ButtonTool59.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance21
        CType(ButtonTool59.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance21
        CType(ButtonTool59.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Logic Extender"
        Appearance22.Image = My.Resources.Resources.OpenInBrowser
        CType(ButtonTool60.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance22
        CType(ButtonTool60.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance22
        CType(ButtonTool60.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Open in Browser"
        Appearance23.Image = My.Resources.Resources.CloseBrowser
        CType(ButtonTool61.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance23
        CType(ButtonTool61.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance23
        CType(ButtonTool61.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Close WebBoard"
        Appearance24.Image = My.Resources.Resources.GoBack
        CType(ButtonTool62.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance24
        CType(ButtonTool62.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance24
        CType(ButtonTool62.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Go Back"
        Appearance25.Image = My.Resources.Resources.PO_Accrual11
        CType(ButtonTool63.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance25
        CType(ButtonTool63.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance25
        CType(ButtonTool63.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "PO Accrual"
        Appearance26.Image = My.Resources.Resources.eb_mfg_audits
        CType(ButtonTool64.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance26
        CType(ButtonTool64.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance26
        CType(ButtonTool64.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Mfg Audits"
        Appearance27.Image = My.Resources.Resources.eb_ar_audits
        CType(ButtonTool65.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance27
        CType(ButtonTool65.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance27
        CType(ButtonTool65.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "AR Audits"
        Appearance28.Image = My.Resources.Resources.Book
        CType(ButtonTool66.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance28
        CType(ButtonTool66.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance28
        CType(ButtonTool66.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Audits Editor"
        Appearance29.Image = My.Resources.Resources.eb_reportBuilder
        CType(ButtonTool67.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance29
        CType(ButtonTool67.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance29
        CType(ButtonTool67.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Release Notes"
        Appearance30.Image = My.Resources.Resources.User
        CType(ButtonTool68.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance30
        CType(ButtonTool68.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance30
        CType(ButtonTool68.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Single Sign-On"
        Appearance31.Image = My.Resources.Resources.CustomerPortal2
        CType(ButtonTool69.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance31
        CType(ButtonTool69.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance31
        CType(ButtonTool69.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Customer Portal"
        Appearance32.Image = My.Resources.Resources.eb_Refresh
        CType(ButtonTool70.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance32
        CType(ButtonTool70.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance32
        CType(ButtonTool70.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Refresh Menu"
        Appearance33.Image = My.Resources.Resources.gear_ok
        CType(ButtonTool71.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance33
        CType(ButtonTool71.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance33
        CType(ButtonTool71.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Dashboards Maintenance"
        StateButtonTool2.Checked = True
        Appearance34.BackColor = System.Drawing.Color.Teal
        Appearance34.BackColor2 = System.Drawing.Color.Teal
        Appearance34.Image = My.Resources.Resources.ShowDashboardTemplate
        CType(StateButtonTool2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance34
        Appearance35.BackColor = System.Drawing.Color.SpringGreen
        Appearance35.BackColor2 = System.Drawing.Color.SpringGreen
        CType(StateButtonTool2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.PressedAppearance = Appearance35
        CType(StateButtonTool2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Show Templates"
        Appearance36.Image = My.Resources.Resources.Permissions
        CType(ButtonTool72.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance36
        CType(ButtonTool72.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance36
        CType(ButtonTool72.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Dashboards Permissions"
        CType(ComboBoxTool2.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Theme"
        ComboBoxTool2.Text = "Ocean-Dark"
        ValueListItem1.DataValue = "Ocean-Dark"
        ValueListItem1.DisplayText = "Ocean-Dark"
        ValueListItem2.DataValue = "Mountain-Dark"
        ValueListItem2.DisplayText = "Mountain-Dark"
        ValueListItem3.DataValue = "Ocean-Light"
        ValueListItem3.DisplayText = "Ocean-Light"
        ValueListItem4.DataValue = "Mountain-Light"
        ValueListItem4.DisplayText = "Mountain-Light"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        ComboBoxTool2.ValueList = ValueList1
        ComboBoxTool2.VerticalDisplayStyle = Infragistics.Win.UltraWinToolbars.VerticalDisplayStyle.Text
        Appearance37.Image = My.Resources.Resources.AccGroupPlus
        CType(ButtonTool73.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance37
        CType(ButtonTool73.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance37
        CType(ButtonTool73.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Extra Info"
        Appearance38.Image = My.Resources.Resources.eb_IS
        CType(ButtonTool74.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance38
        CType(ButtonTool74.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance38
        CType(ButtonTool74.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Sales Analysis"
        Appearance39.Image = My.Resources.Resources.CloseWindow
        CType(ButtonTool75.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance39
        CType(ButtonTool75.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance39
        CType(ButtonTool75.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Close All Windows"
        Appearance40.Image = My.Resources.Resources.Home
        CType(ButtonTool76.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance40
        CType(ButtonTool76.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance40
        CType(ButtonTool76.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Show Home Window"
        Appearance41.Image = My.Resources.Resources.webview2
        CType(ButtonTool77.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance41
        CType(ButtonTool77.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance41
        CType(ButtonTool77.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Install Webview2"
        Appearance42.Image = My.Resources.Resources.GpMfg
        CType(ButtonTool78.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance42
        CType(ButtonTool78.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance42
        CType(ButtonTool78.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Manufacturing Gross Profit"
        ButtonTool78.SharedPropsInternal.ToolTipTextFormatted = resources.GetString("resource.ToolTipTextFormatted3")
        Appearance43.Image = My.Resources.Resources.eb_Reports
        CType(ButtonTool79.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance43
        CType(ButtonTool79.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Financial Reports"
        Appearance44.Image = My.Resources.Resources.eb_Report_Edit
        CType(ButtonTool80.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance44
        CType(ButtonTool80.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance44
        CType(ButtonTool80.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Report Builder"
        Appearance45.Image = My.Resources.Resources.eb_BS2
        CType(ButtonTool81.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance45
        CType(ButtonTool81.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance45
        CType(ButtonTool81.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "General Ledger"
        ButtonTool81.SharedPropsInternal.ToolTipText = resources.GetString("resource.ToolTipText")
        Appearance46.Image = My.Resources.Resources.calendar_ok
        CType(ButtonTool82.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance46
        Appearance47.Image = My.Resources.Resources.MonthEnd
        CType(ButtonTool82.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesSmall.Appearance = Appearance47
        CType(ButtonTool82.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Month End"
        Appearance48.Image = My.Resources.Resources.eb_DeploymentDetails
        CType(ButtonTool83.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).AppearancesLarge.Appearance = Appearance48
        CType(ButtonTool83.SharedPropsInternal, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = "Deployment Details"
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56, ButtonTool57, ButtonTool58, ButtonTool59, ButtonTool60, ButtonTool61, ButtonTool62, ButtonTool63, ButtonTool64, ButtonTool65, ButtonTool66, ButtonTool67, ButtonTool68, ButtonTool69, ButtonTool70, ButtonTool71, StateButtonTool2, ButtonTool72, ComboBoxTool2, ButtonTool73, ButtonTool74, ButtonTool75, ButtonTool76, ButtonTool77, ButtonTool78, ButtonTool79, ButtonTool80, ButtonTool81, ButtonTool82, ButtonTool83})
        Me.ultraToolbarsManager1.UseLargeImagesOnToolbar = True
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Bottom
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 661)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Bottom"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1334, 1)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManager1
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Left
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 153)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Left"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(1, 508)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ultraToolbarsManager1
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Right
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1333, 153)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Right"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 508)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManager1
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 50000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.WithImage
        Me.UltraToolTipManager1.InitialDelay = 1
        Me.UltraToolTipManager1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Me.UltraToolTipManager1.ToolTipTitle = "TORSATRA"
        Appearance49.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance49.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance49.BorderColor = System.Drawing.Color.Black
        Appearance49.Image = My.Resources.Resources.information
        Me.UltraToolTipManager1.ToolTipTitleAppearance = Appearance49
        Me.UltraToolTipManager1.UseAppStyling = False
        '
        'FPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(1334, 662)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MinimumSize = New System.Drawing.Size(1240, 600)
        Me.Name = "FPrincipal"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "eBoard"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Private WithEvents ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
