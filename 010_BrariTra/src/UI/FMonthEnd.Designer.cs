namespace BrariTra.UI
{
    partial class FMonthEnd
    {
        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        // The label that starts the wait message and the reload of the master list.
        private Infragistics.Win.Misc.UltraLabel UltraLabel1;

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.UltraWinToolbars.RibbonTab ribbonTab1 = new Infragistics.Win.UltraWinToolbars.RibbonTab("TabMonthEnd");
            Infragistics.Win.UltraWinToolbars.RibbonGroup ribbonGroup1 = new Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupTasks");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool1 = new Infragistics.Win.UltraWinToolbars.ButtonTool("BtnSave");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool2 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Add New Task");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool3 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool4 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool5 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Email Tasks");
            Infragistics.Win.UltraWinToolbars.RibbonGroup ribbonGroup2 = new Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupDashboards");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool6 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Dashboard Current Period");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool7 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Dashboard All Periods");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool8 = new Infragistics.Win.UltraWinToolbars.ButtonTool("MonthEndPackages");
            Infragistics.Win.UltraWinToolbars.RibbonGroup ribbonGroup3 = new Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupAdmin");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool9 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Team");
            Infragistics.Win.UltraWinToolbars.RibbonGroup ribbonGroup4 = new Infragistics.Win.UltraWinToolbars.RibbonGroup("GroupManagement");
            Infragistics.Win.UltraWinToolbars.ControlContainerTool controlContainerTool1 = new Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContCopyTo");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool10 = new Infragistics.Win.UltraWinToolbars.ButtonTool("BtnSave");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool11 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Add New Task");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool12 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool13 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool14 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Email Tasks");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool15 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Dashboard Current Period");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool16 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Dashboard All Periods");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool17 = new Infragistics.Win.UltraWinToolbars.ButtonTool("MonthEndPackages");
            Infragistics.Win.UltraWinToolbars.ButtonTool buttonTool18 = new Infragistics.Win.UltraWinToolbars.ButtonTool("Team");
            Infragistics.Win.UltraWinToolbars.ControlContainerTool controlContainerTool2 = new Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContCopyTo");
            Infragistics.Win.UltraWinGrid.UltraGridBand ultraGridBand1 = new Infragistics.Win.UltraWinGrid.UltraGridBand("MonthEndMasterTask", -1);
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn1 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("AddToPeriod", 0);
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn2 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Id");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn3 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Sequence");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn4 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Area");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn5 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Category");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn6 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Name");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn7 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Summary");
            Infragistics.Win.UltraWinGrid.UltraGridBand ultraGridBand2 = new Infragistics.Win.UltraWinGrid.UltraGridBand("MonthEndTask", -1);
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn8 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Id");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn9 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Database");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn10 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("SiteId");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn11 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Year");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn12 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Month");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn13 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Sequence");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn14 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Area");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn15 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Category");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn16 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Name");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn17 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Summary");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn18 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Query");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn19 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("QueryResult");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn20 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("UserNotes");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn21 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Assignee");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn22 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskProgress");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn23 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Created");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn24 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("LastUpdated");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn25 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("ScheduledStartDate");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn26 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("ScheduledFinishDate");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn27 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("CompletedDate");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn28 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("EstimatedDuration");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn29 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("IsDirty");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn30 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskChangesTracking");
            Infragistics.Win.ValueListItem valueListItem1 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem2 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem3 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem4 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem5 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem6 = new Infragistics.Win.ValueListItem();
            this.monthEndMasterTaskBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.monthEndTasksBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.peopleBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.ultraToolTipManager1 = new Infragistics.Win.UltraWinToolTip.UltraToolTipManager(this.components);
            this.inboxControlStyler1 = new Infragistics.Win.AppStyling.Runtime.InboxControlStyler(this.components);
            this.ultraToolbarsManagerMonthEnd = new Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(this.components);
            this._FPOAccrual2_Toolbars_Dock_Area_Left = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._FPOAccrual2_Toolbars_Dock_Area_Right = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._FPOAccrual2_Toolbars_Dock_Area_Bottom = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this._FPOAccrual2_Toolbars_Dock_Area_Top = new Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea();
            this.PanelTop = new Infragistics.Win.Misc.UltraPanel();
            this.PanelDatabaseSite = new Infragistics.Win.Misc.UltraPanel();
            this.label3 = new System.Windows.Forms.Label();
            this.CMBO_DATABASES = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.labelSite = new System.Windows.Forms.Label();
            this.CMBO_SITE = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.PanelCurrentPeriord = new Infragistics.Win.Misc.UltraPanel();
            this.label1 = new System.Windows.Forms.Label();
            this.CalendarComboCurrentPeriod = new Infragistics.Win.UltraWinSchedule.UltraCalendarCombo();
            this.PanelShowMasterList = new Infragistics.Win.Misc.UltraPanel();
            this.label7 = new System.Windows.Forms.Label();
            this.OS_MasterListOrDashboard = new Infragistics.Win.UltraWinEditors.UltraOptionSet();
            this.PanelOptions = new Infragistics.Win.Misc.UltraPanel();
            this.ChkShowNotesOnGrid = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.ChkShowDatesOnGrid = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.ChkShowChanges = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.ChkShowCurrentUserTasks = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.ChkEnableCopy = new Infragistics.Win.UltraWinEditors.UltraCheckEditor();
            this.PanelVersionLite = new Infragistics.Win.Misc.UltraPanel();
            this.labVersionLiteOrFull = new System.Windows.Forms.Label();
            this.labPermission = new Infragistics.Win.Misc.UltraLabel();
            this.btnClose = new Infragistics.Win.Misc.UltraButton();
            this.ComboPeople = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.ComboTaskStatus = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.ultraFormattedTextEditor1 = new Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor();
            this.PanelCopyTo = new Infragistics.Win.Misc.UltraPanel();
            this.LblCopyTo = new System.Windows.Forms.Label();
            this.CalendarComboCopyToPeriod = new Infragistics.Win.UltraWinSchedule.UltraCalendarCombo();
            this.btnCopyPeriodConfirmation = new Infragistics.Win.Misc.UltraButton();
            this.LabelCopyToSite = new System.Windows.Forms.Label();
            this.ComboCopyToSite = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.btnCopyToSiteConfirmation = new Infragistics.Win.Misc.UltraButton();
            this.PanelMonthEndMasterList = new Infragistics.Win.Misc.UltraPanel();
            this.DGV_MASTER_TASKS = new Infragistics.Win.UltraWinGrid.UltraGrid();
            this.PanelMonthEndMasterListTitle = new Infragistics.Win.Misc.UltraPanel();
            this.UltraLabel1 = new Infragistics.Win.Misc.UltraLabel();
            this.btnRefreshMasterList = new Infragistics.Win.Misc.UltraButton();
            this.btnAddAllMasterTasksToCurrentPeriod = new Infragistics.Win.Misc.UltraButton();
            this.LblMasterListWaitMsg = new System.Windows.Forms.Label();
            this.ultraSplitter4 = new Infragistics.Win.Misc.UltraSplitter();
            this.PanelMasterSummaryTitle = new Infragistics.Win.Misc.UltraPanel();
            this.label4 = new System.Windows.Forms.Label();
            this.TbMasterSummary = new Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor();
            this.SplitterMasterList = new Infragistics.Win.Misc.UltraSplitter();
            this.PanelMonthEndCustomTasks = new Infragistics.Win.Misc.UltraPanel();
            this.DGV_CURRENT_MONTHEND = new Infragistics.Win.UltraWinGrid.UltraGrid();
            this.PanelMonthEndCustomTasksTitle = new Infragistics.Win.Misc.UltraPanel();
            this.LblPeriod = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.ultraSplitter2 = new Infragistics.Win.Misc.UltraSplitter();
            this.PanelUserSummary = new Infragistics.Win.Misc.UltraPanel();
            this.PanelUserNotes = new Infragistics.Win.Misc.UltraPanel();
            this.TbUserNotes = new Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor();
            this.PanelUserNotesTitle = new Infragistics.Win.Misc.UltraPanel();
            this.label6 = new System.Windows.Forms.Label();
            this.ultraSplitter3 = new Infragistics.Win.Misc.UltraSplitter();
            this.TbUserSummary = new Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor();
            this.PanelUserSummaryTitle = new Infragistics.Win.Misc.UltraPanel();
            this.label5 = new System.Windows.Forms.Label();
            this.ultraSplitter1 = new Infragistics.Win.Misc.UltraSplitter();
            this.PanelTaskChangesTracking = new Infragistics.Win.Misc.UltraPanel();
            this.TbTaskChangesTracking = new Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor();
            this.PanelTaskChangesTrackingTitle = new Infragistics.Win.Misc.UltraPanel();
            this.label8 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.monthEndMasterTaskBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.monthEndTasksBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.peopleBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManagerMonthEnd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_MASTER_TASKS)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_CURRENT_MONTHEND)).BeginInit();
            this.PanelTop.ClientArea.SuspendLayout();
            this.PanelTop.SuspendLayout();
            this.PanelMonthEndMasterList.ClientArea.SuspendLayout();
            this.PanelMonthEndMasterList.SuspendLayout();
            this.PanelMonthEndCustomTasks.ClientArea.SuspendLayout();
            this.PanelMonthEndCustomTasks.SuspendLayout();
            this.SuspendLayout();
            // 
            // monthEndMasterTaskBindingSource
            // 
            this.monthEndMasterTaskBindingSource.DataSource = typeof(BMScommon.Models.MonthEnd.MonthEndMasterTask);
            // 
            // monthEndTasksBindingSource
            // 
            this.monthEndTasksBindingSource.DataSource = typeof(BMScommon.Models.MonthEnd.MonthEndTask);
            // 
            // peopleBindingSource
            // 
            this.peopleBindingSource.DataSource = typeof(BMScommon.Models.MonthEnd.TeamMember);
            // 
            // ultraToolTipManager1
            // 
            this.ultraToolTipManager1.ContainingControl = this;
            // 
            // ultraToolbarsManagerMonthEnd
            // 
            this.ultraToolbarsManagerMonthEnd.DesignerFlags = 1;
            this.ultraToolbarsManagerMonthEnd.DockWithinContainer = this;
            this.ultraToolbarsManagerMonthEnd.DockWithinContainerBaseType = typeof(System.Windows.Forms.Form);
            this.ultraToolbarsManagerMonthEnd.LockToolbars = true;
            this.ultraToolbarsManagerMonthEnd.Ribbon.Caption = "Month-End";
            ribbonTab1.Caption = "Month-End";
            ribbonGroup1.Caption = "Tasks";
            ribbonGroup1.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] { buttonTool1, buttonTool2, buttonTool3, buttonTool4, buttonTool5 });
            ribbonGroup2.Caption = "Dashboards";
            ribbonGroup2.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] { buttonTool6, buttonTool7, buttonTool8 });
            ribbonGroup3.Caption = "Admin";
            ribbonGroup3.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] { buttonTool9 });
            ribbonGroup4.Caption = "Copy Tasks";
            ribbonGroup4.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] { controlContainerTool1 });
            ribbonTab1.Groups.AddRange(new Infragistics.Win.UltraWinToolbars.RibbonGroup[] { ribbonGroup1, ribbonGroup2, ribbonGroup3, ribbonGroup4 });
            this.ultraToolbarsManagerMonthEnd.Ribbon.NonInheritedRibbonTabs.AddRange(new Infragistics.Win.UltraWinToolbars.RibbonTab[] { ribbonTab1 });
            this.ultraToolbarsManagerMonthEnd.Ribbon.Visible = true;
            buttonTool10.SharedPropsInternal.Caption = "No Pending Changes";
            buttonTool11.SharedPropsInternal.Caption = "Add New Task";
            buttonTool12.SharedPropsInternal.Caption = "Refresh";
            buttonTool13.SharedPropsInternal.Caption = "Export to Excel";
            buttonTool14.SharedPropsInternal.Caption = "Email Tasks";
            buttonTool15.SharedPropsInternal.Caption = "Dashboard Current Period";
            buttonTool16.SharedPropsInternal.Caption = "Dashboard All Periods";
            buttonTool17.SharedPropsInternal.Caption = "Month-End Summaries";
            buttonTool18.SharedPropsInternal.Caption = "Team";
            controlContainerTool2.ControlName = "PanelCopyTo";
            controlContainerTool2.Control = this.PanelCopyTo;
            this.ultraToolbarsManagerMonthEnd.Tools.AddRange(new Infragistics.Win.UltraWinToolbars.ToolBase[] { buttonTool10, buttonTool11, buttonTool12, buttonTool13, buttonTool14, buttonTool15, buttonTool16, buttonTool17, buttonTool18, controlContainerTool2 });
            this.ultraToolbarsManagerMonthEnd.ToolClick += new Infragistics.Win.UltraWinToolbars.ToolClickEventHandler(this.ultraToolbarsManagerMonthEnd_ToolClick);
            // 
            // _FPOAccrual2_Toolbars_Dock_Area_Left
            // 
            this._FPOAccrual2_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left;
            this._FPOAccrual2_Toolbars_Dock_Area_Left.Name = "_FPOAccrual2_Toolbars_Dock_Area_Left";
            this._FPOAccrual2_Toolbars_Dock_Area_Left.Size = new System.Drawing.Size(0, 700);
            this._FPOAccrual2_Toolbars_Dock_Area_Left.ToolbarsManager = this.ultraToolbarsManagerMonthEnd;
            // 
            // _FPOAccrual2_Toolbars_Dock_Area_Right
            // 
            this._FPOAccrual2_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right;
            this._FPOAccrual2_Toolbars_Dock_Area_Right.Name = "_FPOAccrual2_Toolbars_Dock_Area_Right";
            this._FPOAccrual2_Toolbars_Dock_Area_Right.Size = new System.Drawing.Size(0, 700);
            this._FPOAccrual2_Toolbars_Dock_Area_Right.ToolbarsManager = this.ultraToolbarsManagerMonthEnd;
            // 
            // _FPOAccrual2_Toolbars_Dock_Area_Bottom
            // 
            this._FPOAccrual2_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom;
            this._FPOAccrual2_Toolbars_Dock_Area_Bottom.Name = "_FPOAccrual2_Toolbars_Dock_Area_Bottom";
            this._FPOAccrual2_Toolbars_Dock_Area_Bottom.Size = new System.Drawing.Size(1400, 0);
            this._FPOAccrual2_Toolbars_Dock_Area_Bottom.ToolbarsManager = this.ultraToolbarsManagerMonthEnd;
            // 
            // _FPOAccrual2_Toolbars_Dock_Area_Top
            // 
            this._FPOAccrual2_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top;
            this._FPOAccrual2_Toolbars_Dock_Area_Top.Name = "_FPOAccrual2_Toolbars_Dock_Area_Top";
            this._FPOAccrual2_Toolbars_Dock_Area_Top.Size = new System.Drawing.Size(1400, 24);
            this._FPOAccrual2_Toolbars_Dock_Area_Top.ToolbarsManager = this.ultraToolbarsManagerMonthEnd;
            // 
            // PanelTop
            // 
            this.PanelTop.ClientArea.Controls.Add(this.PanelDatabaseSite);
            this.PanelTop.ClientArea.Controls.Add(this.PanelCurrentPeriord);
            this.PanelTop.ClientArea.Controls.Add(this.PanelShowMasterList);
            this.PanelTop.ClientArea.Controls.Add(this.PanelOptions);
            this.PanelTop.ClientArea.Controls.Add(this.PanelVersionLite);
            this.PanelTop.ClientArea.Controls.Add(this.btnClose);
            this.PanelTop.ClientArea.Controls.Add(this.ComboPeople);
            this.PanelTop.ClientArea.Controls.Add(this.ComboTaskStatus);
            this.PanelTop.ClientArea.Controls.Add(this.ultraFormattedTextEditor1);
            this.PanelTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.PanelTop.Name = "PanelTop";
            this.PanelTop.Size = new System.Drawing.Size(1400, 70);
            this.PanelTop.TabIndex = 0;
            // 
            // PanelDatabaseSite
            // 
            this.PanelDatabaseSite.ClientArea.Controls.Add(this.label3);
            this.PanelDatabaseSite.ClientArea.Controls.Add(this.CMBO_DATABASES);
            this.PanelDatabaseSite.ClientArea.Controls.Add(this.labelSite);
            this.PanelDatabaseSite.ClientArea.Controls.Add(this.CMBO_SITE);
            this.PanelDatabaseSite.Location = new System.Drawing.Point(3, 3);
            this.PanelDatabaseSite.Name = "PanelDatabaseSite";
            this.PanelDatabaseSite.Size = new System.Drawing.Size(290, 62);
            this.PanelDatabaseSite.TabIndex = 0;
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(5, 8);
            this.label3.Name = "label3";
            this.label3.Text = "Database:";
            this.CMBO_DATABASES.Location = new System.Drawing.Point(75, 5);
            this.CMBO_DATABASES.Name = "CMBO_DATABASES";
            this.CMBO_DATABASES.Size = new System.Drawing.Size(205, 21);
            this.CMBO_DATABASES.TabIndex = 0;
            this.CMBO_DATABASES.ValueChanged += new System.EventHandler(this.CMBO_DATABASES_ValueChanged);
            this.labelSite.AutoSize = true;
            this.labelSite.Location = new System.Drawing.Point(5, 36);
            this.labelSite.Name = "labelSite";
            this.labelSite.Text = "Site:";
            this.CMBO_SITE.Location = new System.Drawing.Point(75, 33);
            this.CMBO_SITE.Name = "CMBO_SITE";
            this.CMBO_SITE.Size = new System.Drawing.Size(205, 21);
            this.CMBO_SITE.TabIndex = 1;
            this.CMBO_SITE.ValueChanged += new System.EventHandler(this.CMBO_SITE_ValueChanged);
            // 
            // PanelCurrentPeriord
            // 
            this.PanelCurrentPeriord.ClientArea.Controls.Add(this.label1);
            this.PanelCurrentPeriord.ClientArea.Controls.Add(this.CalendarComboCurrentPeriod);
            this.PanelCurrentPeriord.Location = new System.Drawing.Point(298, 3);
            this.PanelCurrentPeriord.Name = "PanelCurrentPeriord";
            this.PanelCurrentPeriord.Size = new System.Drawing.Size(180, 62);
            this.PanelCurrentPeriord.TabIndex = 1;
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(5, 8);
            this.label1.Name = "label1";
            this.label1.Text = "Period:";
            this.CalendarComboCurrentPeriod.Location = new System.Drawing.Point(55, 5);
            this.CalendarComboCurrentPeriod.Name = "CalendarComboCurrentPeriod";
            this.CalendarComboCurrentPeriod.Size = new System.Drawing.Size(115, 21);
            this.CalendarComboCurrentPeriod.TabIndex = 0;
            this.CalendarComboCurrentPeriod.ValueChanged += new System.EventHandler(this.CalendarComboCurrentPeriod_ValueChanged);
            // 
            // PanelShowMasterList
            // 
            this.PanelShowMasterList.ClientArea.Controls.Add(this.label7);
            this.PanelShowMasterList.ClientArea.Controls.Add(this.OS_MasterListOrDashboard);
            this.PanelShowMasterList.Location = new System.Drawing.Point(483, 3);
            this.PanelShowMasterList.Name = "PanelShowMasterList";
            this.PanelShowMasterList.Size = new System.Drawing.Size(150, 62);
            this.PanelShowMasterList.TabIndex = 2;
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(5, 3);
            this.label7.Name = "label7";
            this.label7.Text = "Left side shows:";
            valueListItem1.DataValue = "Master List";
            valueListItem1.DisplayText = "Master List";
            valueListItem2.DataValue = "Dashboard";
            valueListItem2.DisplayText = "Dashboard";
            this.OS_MasterListOrDashboard.Items.AddRange(new Infragistics.Win.ValueListItem[] { valueListItem1, valueListItem2 });
            this.OS_MasterListOrDashboard.Location = new System.Drawing.Point(5, 20);
            this.OS_MasterListOrDashboard.Name = "OS_MasterListOrDashboard";
            this.OS_MasterListOrDashboard.Size = new System.Drawing.Size(140, 40);
            this.OS_MasterListOrDashboard.TabIndex = 0;
            this.OS_MasterListOrDashboard.CheckedIndex = 0;
            this.OS_MasterListOrDashboard.ValueChanged += new System.EventHandler(this.OS_MasterListOrDashboard_ValueChanged);
            // 
            // PanelOptions
            // 
            this.PanelOptions.ClientArea.Controls.Add(this.ChkShowNotesOnGrid);
            this.PanelOptions.ClientArea.Controls.Add(this.ChkShowDatesOnGrid);
            this.PanelOptions.ClientArea.Controls.Add(this.ChkShowChanges);
            this.PanelOptions.ClientArea.Controls.Add(this.ChkShowCurrentUserTasks);
            this.PanelOptions.ClientArea.Controls.Add(this.ChkEnableCopy);
            this.PanelOptions.Location = new System.Drawing.Point(638, 3);
            this.PanelOptions.Name = "PanelOptions";
            this.PanelOptions.Size = new System.Drawing.Size(480, 62);
            this.PanelOptions.TabIndex = 3;
            this.ChkShowNotesOnGrid.Location = new System.Drawing.Point(5, 1);
            this.ChkShowNotesOnGrid.Name = "ChkShowNotesOnGrid";
            this.ChkShowNotesOnGrid.Size = new System.Drawing.Size(150, 20);
            this.ChkShowNotesOnGrid.Text = "Show notes on grid";
            this.ChkShowNotesOnGrid.CheckedChanged += new System.EventHandler(this.ChkShowNotesOnGrid_CheckedChanged);
            this.ChkShowDatesOnGrid.Location = new System.Drawing.Point(5, 21);
            this.ChkShowDatesOnGrid.Name = "ChkShowDatesOnGrid";
            this.ChkShowDatesOnGrid.Size = new System.Drawing.Size(150, 20);
            this.ChkShowDatesOnGrid.Text = "Show dates on grid";
            this.ChkShowDatesOnGrid.CheckedChanged += new System.EventHandler(this.ChkShowDatesOnGrid_CheckedChanged);
            this.ChkShowChanges.Location = new System.Drawing.Point(5, 41);
            this.ChkShowChanges.Name = "ChkShowChanges";
            this.ChkShowChanges.Size = new System.Drawing.Size(150, 20);
            this.ChkShowChanges.Text = "Show changes";
            this.ChkShowChanges.CheckedChanged += new System.EventHandler(this.ChkShowChanges_CheckedChanged);
            this.ChkShowCurrentUserTasks.Location = new System.Drawing.Point(160, 1);
            this.ChkShowCurrentUserTasks.Name = "ChkShowCurrentUserTasks";
            this.ChkShowCurrentUserTasks.Size = new System.Drawing.Size(315, 20);
            this.ChkShowCurrentUserTasks.Text = "Show Tasks for current user only";
            this.ChkShowCurrentUserTasks.CheckedChanged += new System.EventHandler(this.ChkShowCurrentUserTasks_CheckedChanged);
            this.ChkEnableCopy.Location = new System.Drawing.Point(160, 21);
            this.ChkEnableCopy.Name = "ChkEnableCopy";
            this.ChkEnableCopy.Size = new System.Drawing.Size(315, 20);
            this.ChkEnableCopy.Text = "Enable copy of tasks";
            this.ChkEnableCopy.CheckedChanged += new System.EventHandler(this.ChkEnableCopy_CheckedChanged);
            // 
            // PanelVersionLite
            // 
            this.PanelVersionLite.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.PanelVersionLite.ClientArea.Controls.Add(this.labVersionLiteOrFull);
            this.PanelVersionLite.ClientArea.Controls.Add(this.labPermission);
            this.PanelVersionLite.Location = new System.Drawing.Point(1160, 3);
            this.PanelVersionLite.Name = "PanelVersionLite";
            this.PanelVersionLite.Size = new System.Drawing.Size(150, 62);
            this.PanelVersionLite.TabIndex = 4;
            this.labVersionLiteOrFull.Location = new System.Drawing.Point(3, 1);
            this.labVersionLiteOrFull.Name = "labVersionLiteOrFull";
            this.labVersionLiteOrFull.Size = new System.Drawing.Size(144, 32);
            this.labPermission.Location = new System.Drawing.Point(3, 36);
            this.labPermission.Name = "labPermission";
            this.labPermission.Size = new System.Drawing.Size(144, 22);
            // 
            // btnClose
            // 
            this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnClose.Location = new System.Drawing.Point(1315, 20);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(80, 28);
            this.btnClose.TabIndex = 5;
            this.btnClose.Text = "Close";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // ComboPeople (the editor of the Assignee column)
            // 
            this.ComboPeople.DataSource = this.peopleBindingSource;
            this.ComboPeople.DisplayMember = "Name";
            this.ComboPeople.ValueMember = "Name";
            this.ComboPeople.Name = "ComboPeople";
            this.ComboPeople.Visible = false;
            // 
            // ComboTaskStatus (the editor of the TaskProgress column)
            // 
            valueListItem3.DataValue = "Not Started";
            valueListItem4.DataValue = "In Progress";
            valueListItem5.DataValue = "With Issues";
            valueListItem6.DataValue = "Done";
            this.ComboTaskStatus.Items.AddRange(new Infragistics.Win.ValueListItem[] { valueListItem3, valueListItem4, valueListItem5, valueListItem6 });
            this.ComboTaskStatus.Name = "ComboTaskStatus";
            this.ComboTaskStatus.Visible = false;
            // 
            // ultraFormattedTextEditor1 (the editor of the Summary column)
            // 
            this.ultraFormattedTextEditor1.Name = "ultraFormattedTextEditor1";
            this.ultraFormattedTextEditor1.Visible = false;
            // 
            // PanelCopyTo (shown in the ribbon's GroupManagement)
            // 
            this.PanelCopyTo.ClientArea.Controls.Add(this.LblCopyTo);
            this.PanelCopyTo.ClientArea.Controls.Add(this.CalendarComboCopyToPeriod);
            this.PanelCopyTo.ClientArea.Controls.Add(this.btnCopyPeriodConfirmation);
            this.PanelCopyTo.ClientArea.Controls.Add(this.LabelCopyToSite);
            this.PanelCopyTo.ClientArea.Controls.Add(this.ComboCopyToSite);
            this.PanelCopyTo.ClientArea.Controls.Add(this.btnCopyToSiteConfirmation);
            this.PanelCopyTo.Name = "PanelCopyTo";
            this.PanelCopyTo.Size = new System.Drawing.Size(400, 60);
            this.LblCopyTo.AutoSize = true;
            this.LblCopyTo.Location = new System.Drawing.Point(5, 8);
            this.LblCopyTo.Name = "LblCopyTo";
            this.LblCopyTo.Text = "Copy to period:";
            this.CalendarComboCopyToPeriod.Location = new System.Drawing.Point(100, 5);
            this.CalendarComboCopyToPeriod.Name = "CalendarComboCopyToPeriod";
            this.CalendarComboCopyToPeriod.Size = new System.Drawing.Size(115, 21);
            this.CalendarComboCopyToPeriod.ValueChanged += new System.EventHandler(this.CalendarComboCopyToPeriod_ValueChanged);
            this.btnCopyPeriodConfirmation.Location = new System.Drawing.Point(225, 3);
            this.btnCopyPeriodConfirmation.Name = "btnCopyPeriodConfirmation";
            this.btnCopyPeriodConfirmation.Size = new System.Drawing.Size(170, 25);
            this.btnCopyPeriodConfirmation.Text = "Copy tasks to period";
            this.btnCopyPeriodConfirmation.Click += new System.EventHandler(this.btnCopyPeriodConfirmation_Click);
            this.LabelCopyToSite.AutoSize = true;
            this.LabelCopyToSite.Location = new System.Drawing.Point(5, 36);
            this.LabelCopyToSite.Name = "LabelCopyToSite";
            this.LabelCopyToSite.Text = "Copy to site:";
            this.ComboCopyToSite.Location = new System.Drawing.Point(100, 33);
            this.ComboCopyToSite.Name = "ComboCopyToSite";
            this.ComboCopyToSite.Size = new System.Drawing.Size(115, 21);
            this.btnCopyToSiteConfirmation.Location = new System.Drawing.Point(225, 31);
            this.btnCopyToSiteConfirmation.Name = "btnCopyToSiteConfirmation";
            this.btnCopyToSiteConfirmation.Size = new System.Drawing.Size(170, 25);
            this.btnCopyToSiteConfirmation.Text = "Copy tasks to site";
            this.btnCopyToSiteConfirmation.Click += new System.EventHandler(this.btnCopyToSiteConfirmation_Click);
            // 
            // PanelMonthEndMasterList
            // 
            this.PanelMonthEndMasterList.ClientArea.Controls.Add(this.DGV_MASTER_TASKS);
            this.PanelMonthEndMasterList.ClientArea.Controls.Add(this.PanelMonthEndMasterListTitle);
            this.PanelMonthEndMasterList.ClientArea.Controls.Add(this.ultraSplitter4);
            this.PanelMonthEndMasterList.ClientArea.Controls.Add(this.TbMasterSummary);
            this.PanelMonthEndMasterList.ClientArea.Controls.Add(this.PanelMasterSummaryTitle);
            this.PanelMonthEndMasterList.DataBindings.Add(new System.Windows.Forms.Binding("Size", global::BrariTra.Properties.Settings.Default, "MonthEndMasterListSize", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.PanelMonthEndMasterList.Dock = System.Windows.Forms.DockStyle.Left;
            this.PanelMonthEndMasterList.Name = "PanelMonthEndMasterList";
            this.PanelMonthEndMasterList.Size = global::BrariTra.Properties.Settings.Default.MonthEndMasterListSize;
            this.PanelMonthEndMasterList.TabIndex = 1;
            // 
            // DGV_MASTER_TASKS
            // 
            this.DGV_MASTER_TASKS.DataSource = this.monthEndMasterTaskBindingSource;
            ultraGridColumn1.Header.Caption = "Add";
            ultraGridColumn1.Header.VisiblePosition = 0;
            ultraGridColumn1.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button;
            ultraGridColumn1.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always;
            ultraGridColumn1.Width = 40;
            ultraGridColumn2.Hidden = true;
            ultraGridColumn3.Header.VisiblePosition = 1;
            ultraGridColumn3.Header.Caption = "Seq";
            ultraGridColumn4.Header.VisiblePosition = 2;
            ultraGridColumn5.Header.VisiblePosition = 3;
            ultraGridColumn6.Header.VisiblePosition = 4;
            ultraGridColumn7.Hidden = true;
            ultraGridBand1.Columns.AddRange(new object[] { ultraGridColumn1, ultraGridColumn2, ultraGridColumn3, ultraGridColumn4, ultraGridColumn5, ultraGridColumn6, ultraGridColumn7 });
            this.DGV_MASTER_TASKS.DisplayLayout.BandsSerializer.Add(ultraGridBand1);
            this.DGV_MASTER_TASKS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.TemplateOnBottom;
            this.DGV_MASTER_TASKS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False;
            this.DGV_MASTER_TASKS.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DGV_MASTER_TASKS.Name = "DGV_MASTER_TASKS";
            this.DGV_MASTER_TASKS.TabIndex = 0;
            this.DGV_MASTER_TASKS.Text = "Master List";
            this.DGV_MASTER_TASKS.ClickCellButton += new System.EventHandler<Infragistics.Win.UltraWinGrid.CellEventArgs>(this.DGV_MONTHEND_MASTER_TASKS_ClickCellButton);
            // 
            // PanelMonthEndMasterListTitle
            // 
            this.PanelMonthEndMasterListTitle.ClientArea.Controls.Add(this.UltraLabel1);
            this.PanelMonthEndMasterListTitle.ClientArea.Controls.Add(this.btnRefreshMasterList);
            this.PanelMonthEndMasterListTitle.ClientArea.Controls.Add(this.btnAddAllMasterTasksToCurrentPeriod);
            this.PanelMonthEndMasterListTitle.ClientArea.Controls.Add(this.LblMasterListWaitMsg);
            this.PanelMonthEndMasterListTitle.Dock = System.Windows.Forms.DockStyle.Top;
            this.PanelMonthEndMasterListTitle.Name = "PanelMonthEndMasterListTitle";
            this.PanelMonthEndMasterListTitle.Size = new System.Drawing.Size(380, 58);
            this.UltraLabel1.Location = new System.Drawing.Point(5, 5);
            this.UltraLabel1.Name = "UltraLabel1";
            this.UltraLabel1.Size = new System.Drawing.Size(150, 20);
            this.UltraLabel1.Text = "Master List of Tasks";
            this.UltraLabel1.Enter += async (sender, e) => await this.UltraLabel1_Enter(sender, e);
            this.btnRefreshMasterList.Location = new System.Drawing.Point(160, 2);
            this.btnRefreshMasterList.Name = "btnRefreshMasterList";
            this.btnRefreshMasterList.Size = new System.Drawing.Size(75, 25);
            this.btnRefreshMasterList.Text = "Refresh";
            this.btnRefreshMasterList.Click += new System.EventHandler(this.btnRefreshMasterList_Click);
            this.btnAddAllMasterTasksToCurrentPeriod.Location = new System.Drawing.Point(240, 2);
            this.btnAddAllMasterTasksToCurrentPeriod.Name = "btnAddAllMasterTasksToCurrentPeriod";
            this.btnAddAllMasterTasksToCurrentPeriod.Size = new System.Drawing.Size(135, 25);
            this.btnAddAllMasterTasksToCurrentPeriod.Text = "Add all to period";
            this.btnAddAllMasterTasksToCurrentPeriod.Click += new System.EventHandler(this.btnAddAllMasterTasksToCurrentPeriod_Click);
            this.LblMasterListWaitMsg.Location = new System.Drawing.Point(5, 32);
            this.LblMasterListWaitMsg.Name = "LblMasterListWaitMsg";
            this.LblMasterListWaitMsg.Size = new System.Drawing.Size(370, 20);
            // 
            // ultraSplitter4
            // 
            this.ultraSplitter4.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.ultraSplitter4.Name = "ultraSplitter4";
            this.ultraSplitter4.Size = new System.Drawing.Size(380, 6);
            // 
            // TbMasterSummary
            // 
            this.TbMasterSummary.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.monthEndMasterTaskBindingSource, "Summary", true));
            this.TbMasterSummary.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.TbMasterSummary.Name = "TbMasterSummary";
            this.TbMasterSummary.ReadOnly = true;
            this.TbMasterSummary.Size = new System.Drawing.Size(380, 120);
            // 
            // PanelMasterSummaryTitle
            // 
            this.PanelMasterSummaryTitle.ClientArea.Controls.Add(this.label4);
            this.PanelMasterSummaryTitle.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.PanelMasterSummaryTitle.Name = "PanelMasterSummaryTitle";
            this.PanelMasterSummaryTitle.Size = new System.Drawing.Size(380, 22);
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(5, 4);
            this.label4.Name = "label4";
            this.label4.Text = "Master Task Summary";
            // 
            // SplitterMasterList
            // 
            this.SplitterMasterList.Dock = System.Windows.Forms.DockStyle.Left;
            this.SplitterMasterList.Name = "SplitterMasterList";
            this.SplitterMasterList.Size = new System.Drawing.Size(6, 600);
            // 
            // PanelMonthEndCustomTasks
            // 
            this.PanelMonthEndCustomTasks.ClientArea.Controls.Add(this.DGV_CURRENT_MONTHEND);
            this.PanelMonthEndCustomTasks.ClientArea.Controls.Add(this.PanelMonthEndCustomTasksTitle);
            this.PanelMonthEndCustomTasks.ClientArea.Controls.Add(this.ultraSplitter2);
            this.PanelMonthEndCustomTasks.ClientArea.Controls.Add(this.PanelUserSummary);
            this.PanelMonthEndCustomTasks.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PanelMonthEndCustomTasks.Name = "PanelMonthEndCustomTasks";
            this.PanelMonthEndCustomTasks.TabIndex = 2;
            // 
            // DGV_CURRENT_MONTHEND
            // 
            this.DGV_CURRENT_MONTHEND.DataSource = this.monthEndTasksBindingSource;
            ultraGridColumn8.Hidden = true;
            ultraGridColumn9.Hidden = true;
            ultraGridColumn10.Hidden = true;
            ultraGridColumn11.Hidden = true;
            ultraGridColumn12.Hidden = true;
            ultraGridColumn13.Header.Caption = "Seq";
            ultraGridColumn13.Header.VisiblePosition = 0;
            ultraGridColumn14.Header.VisiblePosition = 1;
            ultraGridColumn15.Header.VisiblePosition = 2;
            ultraGridColumn16.Header.VisiblePosition = 3;
            ultraGridColumn17.CellMultiLine = Infragistics.Win.DefaultableBoolean.True;
            ultraGridColumn17.EditorComponent = this.ultraFormattedTextEditor1;
            ultraGridColumn17.Header.VisiblePosition = 4;
            ultraGridColumn18.Hidden = true;
            ultraGridColumn19.Hidden = true;
            ultraGridColumn20.Header.Caption = "User's Notes";
            ultraGridColumn20.Header.VisiblePosition = 5;
            ultraGridColumn21.EditorComponent = this.ComboPeople;
            ultraGridColumn21.Header.VisiblePosition = 6;
            ultraGridColumn22.EditorComponent = this.ComboTaskStatus;
            ultraGridColumn22.Header.Caption = "Progress";
            ultraGridColumn22.Header.VisiblePosition = 7;
            ultraGridColumn23.Hidden = true;
            ultraGridColumn24.Header.Caption = "Last Updated";
            ultraGridColumn24.Header.VisiblePosition = 11;
            ultraGridColumn25.Header.Caption = "Scheduled Start";
            ultraGridColumn25.Header.VisiblePosition = 8;
            ultraGridColumn26.Header.Caption = "Scheduled Finish";
            ultraGridColumn26.Header.VisiblePosition = 9;
            ultraGridColumn27.Header.Caption = "Completed";
            ultraGridColumn27.Header.VisiblePosition = 10;
            ultraGridColumn28.Hidden = true;
            ultraGridColumn29.Hidden = true;
            ultraGridColumn30.Hidden = true;
            ultraGridBand2.Columns.AddRange(new object[] { ultraGridColumn8, ultraGridColumn9, ultraGridColumn10, ultraGridColumn11, ultraGridColumn12, ultraGridColumn13, ultraGridColumn14, ultraGridColumn15, ultraGridColumn16, ultraGridColumn17, ultraGridColumn18, ultraGridColumn19, ultraGridColumn20, ultraGridColumn21, ultraGridColumn22, ultraGridColumn23, ultraGridColumn24, ultraGridColumn25, ultraGridColumn26, ultraGridColumn27, ultraGridColumn28, ultraGridColumn29, ultraGridColumn30 });
            this.DGV_CURRENT_MONTHEND.DisplayLayout.BandsSerializer.Add(ultraGridBand2);
            this.DGV_CURRENT_MONTHEND.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No;
            this.DGV_CURRENT_MONTHEND.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.True;
            this.DGV_CURRENT_MONTHEND.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True;
            this.DGV_CURRENT_MONTHEND.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DGV_CURRENT_MONTHEND.Name = "DGV_CURRENT_MONTHEND";
            this.DGV_CURRENT_MONTHEND.TabIndex = 0;
            this.DGV_CURRENT_MONTHEND.Text = "MonthEnd";
            this.DGV_CURRENT_MONTHEND.BeforeEnterEditMode += new System.ComponentModel.CancelEventHandler(this.DGV_CURRENT_MONTHEND_BeforeEnterEditMode);
            this.DGV_CURRENT_MONTHEND.AfterRowFilterChanged += new System.EventHandler<Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs>(this.DGV_CURRENT_MONTHEND_AfterRowFilterChanged);
            this.DGV_CURRENT_MONTHEND.AfterCellUpdate += new System.EventHandler<Infragistics.Win.UltraWinGrid.CellEventArgs>(this.DGV_MONTHENDTASKS_AfterCellUpdate);
            this.DGV_CURRENT_MONTHEND.BeforeRowsDeleted += new System.EventHandler<Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs>(this.DGV_CURRENT_MONTHEND_BeforeRowsDeleted);
            this.DGV_CURRENT_MONTHEND.AfterRowsDeleted += new System.EventHandler(this.DGV_CURRENT_MONTHEND_AfterRowsDeleted);
            // 
            // PanelMonthEndCustomTasksTitle
            // 
            this.PanelMonthEndCustomTasksTitle.ClientArea.Controls.Add(this.label2);
            this.PanelMonthEndCustomTasksTitle.ClientArea.Controls.Add(this.LblPeriod);
            this.PanelMonthEndCustomTasksTitle.Dock = System.Windows.Forms.DockStyle.Top;
            this.PanelMonthEndCustomTasksTitle.Name = "PanelMonthEndCustomTasksTitle";
            this.PanelMonthEndCustomTasksTitle.Size = new System.Drawing.Size(1000, 26);
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(5, 6);
            this.label2.Name = "label2";
            this.label2.Text = "Period Tasks";
            this.LblPeriod.Location = new System.Drawing.Point(100, 6);
            this.LblPeriod.Name = "LblPeriod";
            this.LblPeriod.Size = new System.Drawing.Size(600, 18);
            this.LblPeriod.TabStop = true;
            // 
            // ultraSplitter2
            // 
            this.ultraSplitter2.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.ultraSplitter2.Name = "ultraSplitter2";
            this.ultraSplitter2.Size = new System.Drawing.Size(1000, 6);
            // 
            // PanelUserSummary
            // 
            this.PanelUserSummary.ClientArea.Controls.Add(this.PanelUserNotes);
            this.PanelUserSummary.ClientArea.Controls.Add(this.ultraSplitter3);
            this.PanelUserSummary.ClientArea.Controls.Add(this.TbUserSummary);
            this.PanelUserSummary.ClientArea.Controls.Add(this.ultraSplitter1);
            this.PanelUserSummary.ClientArea.Controls.Add(this.PanelTaskChangesTracking);
            this.PanelUserSummary.ClientArea.Controls.Add(this.PanelUserSummaryTitle);
            this.PanelUserSummary.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.PanelUserSummary.Name = "PanelUserSummary";
            this.PanelUserSummary.Size = new System.Drawing.Size(1000, 160);
            // 
            // PanelUserSummaryTitle
            // 
            this.PanelUserSummaryTitle.ClientArea.Controls.Add(this.label5);
            this.PanelUserSummaryTitle.Dock = System.Windows.Forms.DockStyle.Top;
            this.PanelUserSummaryTitle.Name = "PanelUserSummaryTitle";
            this.PanelUserSummaryTitle.Size = new System.Drawing.Size(1000, 22);
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(5, 4);
            this.label5.Name = "label5";
            this.label5.Text = "Task Summary";
            // 
            // TbUserSummary
            // 
            this.TbUserSummary.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.monthEndTasksBindingSource, "Summary", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.TbUserSummary.Dock = System.Windows.Forms.DockStyle.Left;
            this.TbUserSummary.Name = "TbUserSummary";
            this.TbUserSummary.Size = new System.Drawing.Size(400, 138);
            // 
            // ultraSplitter3
            // 
            this.ultraSplitter3.Dock = System.Windows.Forms.DockStyle.Left;
            this.ultraSplitter3.Name = "ultraSplitter3";
            this.ultraSplitter3.Size = new System.Drawing.Size(6, 138);
            // 
            // PanelUserNotes
            // 
            this.PanelUserNotes.ClientArea.Controls.Add(this.TbUserNotes);
            this.PanelUserNotes.ClientArea.Controls.Add(this.PanelUserNotesTitle);
            this.PanelUserNotes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PanelUserNotes.Name = "PanelUserNotes";
            this.TbUserNotes.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.monthEndTasksBindingSource, "UserNotes", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.TbUserNotes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TbUserNotes.Name = "TbUserNotes";
            this.PanelUserNotesTitle.ClientArea.Controls.Add(this.label6);
            this.PanelUserNotesTitle.Dock = System.Windows.Forms.DockStyle.Top;
            this.PanelUserNotesTitle.Name = "PanelUserNotesTitle";
            this.PanelUserNotesTitle.Size = new System.Drawing.Size(300, 22);
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(5, 4);
            this.label6.Name = "label6";
            this.label6.Text = "User's Notes";
            // 
            // ultraSplitter1
            // 
            this.ultraSplitter1.Dock = System.Windows.Forms.DockStyle.Right;
            this.ultraSplitter1.Name = "ultraSplitter1";
            this.ultraSplitter1.Size = new System.Drawing.Size(6, 138);
            // 
            // PanelTaskChangesTracking
            // 
            this.PanelTaskChangesTracking.ClientArea.Controls.Add(this.TbTaskChangesTracking);
            this.PanelTaskChangesTracking.ClientArea.Controls.Add(this.PanelTaskChangesTrackingTitle);
            this.PanelTaskChangesTracking.Dock = System.Windows.Forms.DockStyle.Right;
            this.PanelTaskChangesTracking.Name = "PanelTaskChangesTracking";
            this.PanelTaskChangesTracking.Size = new System.Drawing.Size(300, 138);
            this.TbTaskChangesTracking.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.monthEndTasksBindingSource, "TaskChangesTracking", true));
            this.TbTaskChangesTracking.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TbTaskChangesTracking.Name = "TbTaskChangesTracking";
            this.TbTaskChangesTracking.ReadOnly = true;
            this.PanelTaskChangesTrackingTitle.ClientArea.Controls.Add(this.label8);
            this.PanelTaskChangesTrackingTitle.Dock = System.Windows.Forms.DockStyle.Top;
            this.PanelTaskChangesTrackingTitle.Name = "PanelTaskChangesTrackingTitle";
            this.PanelTaskChangesTrackingTitle.Size = new System.Drawing.Size(300, 22);
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(5, 4);
            this.label8.Name = "label8";
            this.label8.Text = "Changes";
            // 
            // FMonthEnd
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1400, 800);
            this.Controls.Add(this.PanelMonthEndCustomTasks);
            this.Controls.Add(this.SplitterMasterList);
            this.Controls.Add(this.PanelMonthEndMasterList);
            this.Controls.Add(this.PanelTop);
            this.Controls.Add(this._FPOAccrual2_Toolbars_Dock_Area_Left);
            this.Controls.Add(this._FPOAccrual2_Toolbars_Dock_Area_Right);
            this.Controls.Add(this._FPOAccrual2_Toolbars_Dock_Area_Bottom);
            this.Controls.Add(this._FPOAccrual2_Toolbars_Dock_Area_Top);
            this.Name = "FMonthEnd";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Month-End";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FMonthEnd_FormClosing);
            this.Load += new System.EventHandler(this.FMonthEnd_Load);
            this.Shown += new System.EventHandler(this.FMonthEnd_Shown);
            ((System.ComponentModel.ISupportInitialize)(this.monthEndMasterTaskBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.monthEndTasksBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.peopleBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_MASTER_TASKS)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_CURRENT_MONTHEND)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ultraToolbarsManagerMonthEnd)).EndInit();
            this.PanelTop.ClientArea.ResumeLayout(false);
            this.PanelTop.ResumeLayout(false);
            this.PanelMonthEndMasterList.ClientArea.ResumeLayout(false);
            this.PanelMonthEndMasterList.ResumeLayout(false);
            this.PanelMonthEndCustomTasks.ClientArea.ResumeLayout(false);
            this.PanelMonthEndCustomTasks.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion
    }
}
