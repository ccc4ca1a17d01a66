<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FAuditsEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CustomAudit", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AuditPackageId")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Area")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastModified")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sequence")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Query")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Explanation")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("InternalNotes")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordsAffected")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Amount")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SpecialInstructions")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DevStatus")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsCustomAudit")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FAuditsEditor))
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim POARibbonTabPOA As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("TabAudits")
        Dim POARibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("POA1")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Audit")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save Changes")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Audit")
        Dim РibbonGroupRadiusReports As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("POA3")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export Details")
        Dim ButtonToolRemoveFilters As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim POARibbonGroupCommon As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("POA4")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonToolPrint As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export Details")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonToolRemoveFilters2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add Audit")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save Changes")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Delete Audit")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ElementHostInernalNotes = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_TextEditorInternalNotes = New ElmeLia.UC_TextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ElementHostExplanation = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_TextEditorExplanation = New ElmeLia.UC_TextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraSplitter2 = New Infragistics.Win.Misc.UltraSplitter()
        Me.ElementHostQuery = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_SqlEditor1 = New BravoBex.XamControls.UC_SqlEditor()
        Me.UltraSplitterRulesDefinitionVertical = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelStepsGridsAndPackageComments = New Infragistics.Win.Misc.UltraPanel()
        Me.DGV_RULES_DEFINITIONS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.AuditsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PanelRulesDefinitionsTopLabels = New Infragistics.Win.Misc.UltraPanel()
        Me.TbHelpReminder = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TbPswForRunningCustomAudits = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TbUserIdForRunningCustomAudits = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.MainTabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.AuditsEditor_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me._FPOAccrual2_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManagerPoAccrual = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._FPOAccrual2_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPOAccrual2_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.PanelStepsGridsAndPackageComments.ClientArea.SuspendLayout()
        Me.PanelStepsGridsAndPackageComments.SuspendLayout()
        CType(Me.DGV_RULES_DEFINITIONS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AuditsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRulesDefinitionsTopLabels.ClientArea.SuspendLayout()
        Me.PanelRulesDefinitionsTopLabels.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.TbPswForRunningCustomAudits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbUserIdForRunningCustomAudits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabControl.SuspendLayout()
        Me.AuditsEditor_Fill_Panel.ClientArea.SuspendLayout()
        Me.AuditsEditor_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManagerPoAccrual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.ElementHostInernalNotes)
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Controls.Add(Me.ElementHostExplanation)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraSplitter2)
        Me.UltraTabPageControl1.Controls.Add(Me.ElementHostQuery)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraSplitterRulesDefinitionVertical)
        Me.UltraTabPageControl1.Controls.Add(Me.PanelStepsGridsAndPackageComments)
        Me.UltraTabPageControl1.Controls.Add(Me.PanelRulesDefinitionsTopLabels)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1117, 575)
        '
        'ElementHostInernalNotes
        '
        Me.ElementHostInernalNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHostInernalNotes.Location = New System.Drawing.Point(359, 411)
        Me.ElementHostInernalNotes.Name = "ElementHostInernalNotes"
        Me.ElementHostInernalNotes.Size = New System.Drawing.Size(758, 164)
        InboxControlStyler1.SetStyleSettings(Me.ElementHostInernalNotes, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHostInernalNotes.TabIndex = 11
        Me.ElementHostInernalNotes.Text = "ElementHost1"
        Me.ElementHostInernalNotes.Child = Me.UC_TextEditorInternalNotes
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(359, 398)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Internal Notes:"
        '
        'ElementHostExplanation
        '
        Me.ElementHostExplanation.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHostExplanation.Location = New System.Drawing.Point(359, 227)
        Me.ElementHostExplanation.Name = "ElementHostExplanation"
        Me.ElementHostExplanation.Size = New System.Drawing.Size(758, 171)
        InboxControlStyler1.SetStyleSettings(Me.ElementHostExplanation, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHostExplanation.TabIndex = 9
        Me.ElementHostExplanation.Child = Me.UC_TextEditorExplanation
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(359, 214)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Explanation"
        '
        'UltraSplitter2
        '
        Me.UltraSplitter2.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraSplitter2.Location = New System.Drawing.Point(359, 208)
        Me.UltraSplitter2.Name = "UltraSplitter2"
        Me.UltraSplitter2.RestoreExtent = 160
        Me.UltraSplitter2.Size = New System.Drawing.Size(758, 6)
        Me.UltraSplitter2.TabIndex = 6
        '
        'ElementHostQuery
        '
        Me.ElementHostQuery.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "UC_SqlEditor1Size", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ElementHostQuery.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHostQuery.Location = New System.Drawing.Point(359, 62)
        Me.ElementHostQuery.Name = "ElementHostQuery"
        Me.ElementHostQuery.Size = My.MySettings.Default.UC_SqlEditor1Size
        InboxControlStyler1.SetStyleSettings(Me.ElementHostQuery, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHostQuery.TabIndex = 8
        Me.ElementHostQuery.Text = "ElementHost1"
        Me.ElementHostQuery.Child = Me.UC_SqlEditor1
        '
        'UltraSplitterRulesDefinitionVertical
        '
        Me.UltraSplitterRulesDefinitionVertical.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitterRulesDefinitionVertical.Location = New System.Drawing.Point(349, 62)
        Me.UltraSplitterRulesDefinitionVertical.Name = "UltraSplitterRulesDefinitionVertical"
        Me.UltraSplitterRulesDefinitionVertical.RestoreExtent = 0
        Me.UltraSplitterRulesDefinitionVertical.Size = New System.Drawing.Size(10, 513)
        Me.UltraSplitterRulesDefinitionVertical.TabIndex = 3
        '
        'PanelStepsGridsAndPackageComments
        '
        '
        'PanelStepsGridsAndPackageComments.ClientArea
        '
        Me.PanelStepsGridsAndPackageComments.ClientArea.Controls.Add(Me.DGV_RULES_DEFINITIONS)
        Me.PanelStepsGridsAndPackageComments.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "PanelStepsGridsAndPackageCommentsSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PanelStepsGridsAndPackageComments.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelStepsGridsAndPackageComments.Location = New System.Drawing.Point(0, 62)
        Me.PanelStepsGridsAndPackageComments.Name = "PanelStepsGridsAndPackageComments"
        Me.PanelStepsGridsAndPackageComments.Size = My.MySettings.Default.PanelStepsGridsAndPackageCommentsSize
        Me.PanelStepsGridsAndPackageComments.TabIndex = 10
        '
        'DGV_RULES_DEFINITIONS
        '
        Me.DGV_RULES_DEFINITIONS.DataSource = Me.AuditsBindingSource
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 26
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn2.Width = 116
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 61
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 117
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 46
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Width = 142
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn7.Width = 49
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Hidden = True
        UltraGridColumn8.Width = 53
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 58
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Width = 73
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 56
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn12.Hidden = True
        UltraGridColumn12.Width = 99
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn13.Hidden = True
        UltraGridColumn13.Width = 135
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn14.Width = 53
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14})
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.Override.HotTrackCellAppearance = Appearance17
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.Override.SelectedCellAppearance = Appearance25
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DGV_RULES_DEFINITIONS.DisplayLayout.Override.SelectedRowAppearance = Appearance7
        Me.DGV_RULES_DEFINITIONS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_RULES_DEFINITIONS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_RULES_DEFINITIONS.Location = New System.Drawing.Point(0, 0)
        Me.DGV_RULES_DEFINITIONS.Name = "DGV_RULES_DEFINITIONS"
        Me.DGV_RULES_DEFINITIONS.Size = New System.Drawing.Size(349, 513)
        Me.DGV_RULES_DEFINITIONS.TabIndex = 1
        '
        'AuditsBindingSource
        '
        Me.AuditsBindingSource.DataSource = GetType(BMScommon.Models.Audits.CustomAudit)
        '
        'PanelRulesDefinitionsTopLabels
        '
        '
        'PanelRulesDefinitionsTopLabels.ClientArea
        '
        Me.PanelRulesDefinitionsTopLabels.ClientArea.Controls.Add(Me.TbHelpReminder)
        Me.PanelRulesDefinitionsTopLabels.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRulesDefinitionsTopLabels.Location = New System.Drawing.Point(0, 0)
        Me.PanelRulesDefinitionsTopLabels.Name = "PanelRulesDefinitionsTopLabels"
        Me.PanelRulesDefinitionsTopLabels.Size = New System.Drawing.Size(1117, 62)
        Me.PanelRulesDefinitionsTopLabels.TabIndex = 0
        '
        'TbHelpReminder
        '
        Me.TbHelpReminder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TbHelpReminder.Location = New System.Drawing.Point(0, 0)
        Me.TbHelpReminder.Name = "TbHelpReminder"
        Me.TbHelpReminder.Size = New System.Drawing.Size(1117, 62)
        Me.TbHelpReminder.TabIndex = 0
        Me.TbHelpReminder.Value = resources.GetString("TbHelpReminder.Value")
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.Label4)
        Me.UltraTabPageControl3.Controls.Add(Me.Label3)
        Me.UltraTabPageControl3.Controls.Add(Me.TbPswForRunningCustomAudits)
        Me.UltraTabPageControl3.Controls.Add(Me.TbUserIdForRunningCustomAudits)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1117, 575)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(626, 281)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Password:"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(344, 281)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(167, 13)
        InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "User Id for running Custom Audits:"
        Me.Label3.Visible = False
        '
        'TbPswForRunningCustomAudits
        '
        Me.TbPswForRunningCustomAudits.Location = New System.Drawing.Point(688, 277)
        Me.TbPswForRunningCustomAudits.Name = "TbPswForRunningCustomAudits"
        Me.TbPswForRunningCustomAudits.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TbPswForRunningCustomAudits.Size = New System.Drawing.Size(84, 21)
        Me.TbPswForRunningCustomAudits.TabIndex = 16
        Me.TbPswForRunningCustomAudits.Visible = False
        '
        'TbUserIdForRunningCustomAudits
        '
        Me.TbUserIdForRunningCustomAudits.Location = New System.Drawing.Point(529, 277)
        Me.TbUserIdForRunningCustomAudits.Name = "TbUserIdForRunningCustomAudits"
        Me.TbUserIdForRunningCustomAudits.Size = New System.Drawing.Size(88, 21)
        Me.TbUserIdForRunningCustomAudits.TabIndex = 15
        Me.TbUserIdForRunningCustomAudits.Visible = False
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl1)
        Me.MainTabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.MainTabControl.Controls.Add(Me.UltraTabPageControl3)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Location = New System.Drawing.Point(0, 0)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.MainTabControl.Size = New System.Drawing.Size(1121, 601)
        Me.MainTabControl.TabIndex = 6
        UltraTab4.Key = "StepDefinitions_TORSATRA_ONLY"
        UltraTab4.TabPage = Me.UltraTabPageControl1
        UltraTab4.Text = "Custom Audits"
        UltraTab5.TabPage = Me.UltraTabPageControl3
        UltraTab5.Text = "Hidden Controls"
        UltraTab5.Visible = False
        Me.MainTabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1117, 575)
        '
        'AuditsEditor_Fill_Panel
        '
        '
        'AuditsEditor_Fill_Panel.ClientArea
        '
        Me.AuditsEditor_Fill_Panel.ClientArea.Controls.Add(Me.MainTabControl)
        Me.AuditsEditor_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.AuditsEditor_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AuditsEditor_Fill_Panel.Location = New System.Drawing.Point(1, 147)
        Me.AuditsEditor_Fill_Panel.Name = "AuditsEditor_Fill_Panel"
        Me.AuditsEditor_Fill_Panel.Size = New System.Drawing.Size(1121, 601)
        Me.AuditsEditor_Fill_Panel.TabIndex = 18
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 100000000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 50
        '
        '_FPOAccrual2_Toolbars_Dock_Area_Left
        '
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 1
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 147)
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.Name = "_FPOAccrual2_Toolbars_Dock_Area_Left"
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(1, 601)
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ultraToolbarsManagerPoAccrual
        Me._FPOAccrual2_Toolbars_Dock_Area_Left.UseAppStyling = False
        '
        'ultraToolbarsManagerPoAccrual
        '
        Me.ultraToolbarsManagerPoAccrual.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.ultraToolbarsManagerPoAccrual.DesignerFlags = 1
        Me.ultraToolbarsManagerPoAccrual.DockWithinContainer = Me
        Me.ultraToolbarsManagerPoAccrual.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManagerPoAccrual.LockToolbars = True
        Me.ultraToolbarsManagerPoAccrual.MenuAnimationStyle = CType(3, Infragistics.Win.UltraWinToolbars.MenuAnimationStyle)
        Me.ultraToolbarsManagerPoAccrual.Office2007UICompatibility = False
        Me.ultraToolbarsManagerPoAccrual.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManagerPoAccrual.Ribbon.Caption = "Audits Editor"
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Appearance20.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManagerPoAccrual.Ribbon.CaptionAreaAppearance = Appearance20
        Me.ultraToolbarsManagerPoAccrual.Ribbon.FileMenuStyle = CType(0, Infragistics.Win.UltraWinToolbars.FileMenuStyle)
        Appearance21.FontData.SizeInPoints = 7.5!
        Appearance21.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManagerPoAccrual.Ribbon.GroupSettings.CaptionAppearance = Appearance21
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance15.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance15.BorderColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Appearance15.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManagerPoAccrual.Ribbon.GroupSettings.HotTrackAppearance = Appearance15
        Appearance5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ultraToolbarsManagerPoAccrual.Ribbon.GroupSettings.ToolAppearance = Appearance5
        POARibbonTabPOA.Caption = "Audits Editor"
        POARibbonGroup.Caption = ""
        POARibbonGroup.MergeOrder = 10
        POARibbonGroup.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool16.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        POARibbonGroup.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16, ButtonTool17, ButtonTool18})
        РibbonGroupRadiusReports.Caption = ""
        РibbonGroupRadiusReports.MergeOrder = 12
        РibbonGroupRadiusReports.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonToolRemoveFilters.InstanceProps.IsFirstInGroup = True
        РibbonGroupRadiusReports.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonToolRemoveFilters})
        POARibbonGroupCommon.Caption = ""
        POARibbonGroupCommon.MergeOrder = 100
        POARibbonGroupCommon.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        POARibbonTabPOA.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {POARibbonGroup, РibbonGroupRadiusReports, POARibbonGroupCommon})
        POARibbonTabPOA.MergeOrder = 3
        Me.ultraToolbarsManagerPoAccrual.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {POARibbonTabPOA})
        Me.ultraToolbarsManagerPoAccrual.Ribbon.QuickAccessToolbar.Visible = False
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManagerPoAccrual.Ribbon.TabAreaAppearance = Appearance3
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance4.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance4.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManagerPoAccrual.Ribbon.TabSettings.Appearance = Appearance4
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance6.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Me.ultraToolbarsManagerPoAccrual.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance6
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManagerPoAccrual.Ribbon.TabSettings.TabItemAppearance = Appearance2
        Me.ultraToolbarsManagerPoAccrual.Ribbon.Visible = True
        Me.ultraToolbarsManagerPoAccrual.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManagerPoAccrual.SettingsKey = "404"
        Me.ultraToolbarsManagerPoAccrual.ShowFontNamesInFont = False
        Me.ultraToolbarsManagerPoAccrual.ShowFullMenusDelay = 0
        Me.ultraToolbarsManagerPoAccrual.ShowToolTips = False
        Me.ultraToolbarsManagerPoAccrual.Style = CType(9, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        ButtonToolPrint.SharedPropsInternal.Caption = "Print"
        Appearance8.Image = My.Resources.Resources.eb_Export
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        Appearance1.Image = My.Resources.Resources.eb_Export
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance1
        ButtonTool2.SharedPropsInternal.Caption = "Export List"
        Appearance9.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonToolRemoveFilters2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonToolRemoveFilters2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonToolRemoveFilters2.SharedPropsInternal.Caption = "Remove Filters"
        Appearance11.Image = My.Resources.Resources.Heart
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        ButtonTool4.SharedPropsInternal.Caption = "Add Audit"
        Appearance12.Image = My.Resources.Resources.eb_Save
        ButtonTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        ButtonTool5.SharedPropsInternal.Caption = "Save Changes"
        Appearance13.Image = My.Resources.Resources.ExitPng
        ButtonTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        ButtonTool6.SharedPropsInternal.Caption = "Delete Audit"
        Me.ultraToolbarsManagerPoAccrual.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonToolPrint, ButtonTool2, ButtonToolRemoveFilters2, ButtonTool4, ButtonTool5, ButtonTool6})
        Me.ultraToolbarsManagerPoAccrual.UseAppStyling = False
        Me.ultraToolbarsManagerPoAccrual.UseLargeImagesOnMenu = True
        Me.ultraToolbarsManagerPoAccrual.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        '
        '_FPOAccrual2_Toolbars_Dock_Area_Right
        '
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 1
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1122, 147)
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.Name = "_FPOAccrual2_Toolbars_Dock_Area_Right"
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 601)
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManagerPoAccrual
        Me._FPOAccrual2_Toolbars_Dock_Area_Right.UseAppStyling = False
        '
        '_FPOAccrual2_Toolbars_Dock_Area_Top
        '
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.Name = "_FPOAccrual2_Toolbars_Dock_Area_Top"
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1123, 147)
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ultraToolbarsManagerPoAccrual
        Me._FPOAccrual2_Toolbars_Dock_Area_Top.UseAppStyling = False
        '
        '_FPOAccrual2_Toolbars_Dock_Area_Bottom
        '
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 1
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 748)
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.Name = "_FPOAccrual2_Toolbars_Dock_Area_Bottom"
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1123, 1)
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManagerPoAccrual
        Me._FPOAccrual2_Toolbars_Dock_Area_Bottom.UseAppStyling = False
        '
        'FAuditsEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1123, 749)
        Me.Controls.Add(Me.AuditsEditor_Fill_Panel)
        Me.Controls.Add(Me._FPOAccrual2_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._FPOAccrual2_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._FPOAccrual2_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._FPOAccrual2_Toolbars_Dock_Area_Top)
        Me.Name = "FAuditsEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Audits Editor"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.PanelStepsGridsAndPackageComments.ClientArea.ResumeLayout(False)
        Me.PanelStepsGridsAndPackageComments.ResumeLayout(False)
        CType(Me.DGV_RULES_DEFINITIONS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AuditsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRulesDefinitionsTopLabels.ClientArea.ResumeLayout(False)
        Me.PanelRulesDefinitionsTopLabels.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.TbPswForRunningCustomAudits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbUserIdForRunningCustomAudits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabControl.ResumeLayout(False)
        Me.AuditsEditor_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.AuditsEditor_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManagerPoAccrual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DGV_RULES_DEFINITIONS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents PanelRulesDefinitionsTopLabels As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraSplitterRulesDefinitionVertical As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraSplitter2 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents AuditsEditor_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Private WithEvents ultraToolbarsManagerPoAccrual As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _FPOAccrual2_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPOAccrual2_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPOAccrual2_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _FPOAccrual2_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Public WithEvents MainTabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents ElementHostQuery As System.Windows.Forms.Integration.ElementHost
    Friend UC_SqlEditor1 As BravoBex.XamControls.UC_SqlEditor
    Friend WithEvents ElementHostExplanation As System.Windows.Forms.Integration.ElementHost
    Friend UC_TextEditorExplanation As ElmeLia.UC_TextEditor
    Friend WithEvents PanelStepsGridsAndPackageComments As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents ElementHostInernalNotes As System.Windows.Forms.Integration.ElementHost
    Friend UC_TextEditorInternalNotes As ElmeLia.UC_TextEditor
    Friend WithEvents AuditsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TbPswForRunningCustomAudits As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TbUserIdForRunningCustomAudits As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TbHelpReminder As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
End Class
