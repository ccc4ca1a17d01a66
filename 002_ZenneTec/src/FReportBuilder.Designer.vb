Partial Class FReportBuilder
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraTreeColumnSet1 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim UltraTreeNodeColumn1 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn2 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn3 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn4 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Finds Account / Description in the tree", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Clears the highlighted text", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Export the list of Accounts Groups to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Deletes  the selected Account Group", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeColumnSet2 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim UltraTreeNodeColumn5 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn6 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn7 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn8 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn9 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Override2 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeColumnSet3 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn10 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn11 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn12 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn13 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn14 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn15 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn16 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Override3 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Creates a new group of accounts that can be re-used in multiple reports.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adds the selected Account Group to the selected Node on the Tree on the right.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Edits the selected Account Group. Remember to save any outstanding changes you were wo" &
        "rking on before pressing this button.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Flags the selected account is as base for the Vertical Analysis", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Expand", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Collapse", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Clears the whole Tree", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Finds Account / Description in the tree", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Clears the highlighted text", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SUMMARY_ACCOUNT")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Y", True, GetType(String))}, New Infragistics.Win.Appearance() {Appearance39})
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PARENT_ACCT_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REVALUE")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PROJECT_ACCOUNT")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACTIVE_FLAG")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "N", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance41})
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PARENT_TYPE")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GRAND_PARENT")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oColorFondo")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Type_Desc")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USED_IN_ACC_GROUPS_COUNT")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition1 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String))
        Dim ConditionValueAppearance3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(OperatorCondition1)}, New Infragistics.Win.Appearance() {Appearance43})
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USED_IN_REPORTS_COUNT")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition2 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", False, GetType(String))
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.ComplementCondition(OperatorCondition2)}, New Infragistics.Win.Appearance() {Appearance45})
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USED_IN_ACC_GROUPS_DETAILS")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USED_IN_REPORTS_DETAILS")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Exception")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USED_IN_REPORTS_DETAILS_AUX")
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FReportBuilder))
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACC_GROUP", -1)
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DATABASE")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GROUP_ID")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GROUP_LABEL")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCOUNT_ID")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ADD_OR_SUBTRACT")
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("FinBoard")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("RB1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Report Templates")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New IS")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New BS")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Report List")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("COA to Excel")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Audits")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Not Used In Groups")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Not used in Reports")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Audit Filters")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reports Permissions")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("RB2")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContNowDoing")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("RB3")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Report List")
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("COA to Excel")
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New BS")
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Not Used In Groups")
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New IS")
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Not used in Reports")
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Audits")
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Audit Filters")
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContNowDoing")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reports Permissions")
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Report Templates")
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TREE_COA = New ZenneTec.MyTree()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ADD_GROUP = New System.Windows.Forms.ToolStripMenuItem()
        Me.RENAME_NODE = New System.Windows.Forms.ToolStripMenuItem()
        Me.REMOVE_NODE = New System.Windows.Forms.ToolStripMenuItem()
        Me.FLAG_NODE_AS_ADD = New System.Windows.Forms.ToolStripMenuItem()
        Me.FLAG_NODE_AS_SUBTRACT = New System.Windows.Forms.ToolStripMenuItem()
        Me.MOVE_NODE_UP = New System.Windows.Forms.ToolStripMenuItem()
        Me.MOVE_NODE_DOWN = New System.Windows.Forms.ToolStripMenuItem()
        Me.EXPAND_SELECTED = New System.Windows.Forms.ToolStripMenuItem()
        Me.COLLAPSE_SELECTED = New System.Windows.Forms.ToolStripMenuItem()
        Me.ADD_EMPTY_LINE = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.Btn_Copy_Selected_Acc_To_CustomTree = New Infragistics.Win.Misc.UltraButton()
        Me.TB_TREE_COA = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_FindTextTREE_COA = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_UnHighlight_TREE_COA = New Infragistics.Win.Misc.UltraButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PANEL_ACC_GROUPS_2 = New Infragistics.Win.Misc.UltraPanel()
        Me.Btn_Export_AccountGroups = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_ACC_GROUPS = New System.Windows.Forms.Label()
        Me.Btn_Delete_Acc_Group = New Infragistics.Win.Misc.UltraButton()
        Me.DGV_ACC_GROUPS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraCalcManager1 = New Infragistics.Win.UltraWinCalcManager.UltraCalcManager(Me.components)
        Me.TREE_AUX = New ZenneTec.MyTree()
        Me.TREE_CUSTOM = New ZenneTec.MyTree()
        Me.Btn_New_Acc_Group = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Add_Acc_Group = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Edit_Acc_Group = New Infragistics.Win.Misc.UltraButton()
        Me.LBLShowMenuReminder = New System.Windows.Forms.Label()
        Me.UltraStatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraFormattedLinkLabel1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.BtnFlagAccountAsBasedAcc = New Infragistics.Win.Misc.UltraButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_BASE_ACC = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_Expand = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Collapse_to_Root = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_ClearCustomTree = New Infragistics.Win.Misc.UltraButton()
        Me.TB_TREE_CUSTOM = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Btn_FindTextTREE_CUSTOM = New Infragistics.Win.Misc.UltraButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Btn_UnHighlight_TREE_CUSTOM = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_T_ACCOUNT = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ACCOUNTBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsAccounts = New ZenneTec.DsAccounts()
        Me.UltraPanel4 = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_DGV_T_ACCOUNT = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.UltraPanel5 = New Infragistics.Win.Misc.UltraPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TB_ACC_USED_IN_RPT_DETAILS = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_ACC_GROUPS_DETAILS = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_HIDEN_ACC_GROUPS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ACC_GROUPBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DGV_TREE_EXPORT_TO_EXCEL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DGV_REPORTS_HIDDEN = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PanelNowDoing = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_CUSTOM_TREE_TYPE = New Infragistics.Win.Misc.UltraLabel()
        Me.LBL_NOW_DOING = New Infragistics.Win.Misc.UltraLabel()
        Me.PanelDatabase = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_appStylistRuntime = New System.Windows.Forms.Label()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.REPORT_LINEBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsReports = New ZenneTec.DsReports()
        Me.REPORTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FAccountMap_Fill_Panel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraPanel3 = New Infragistics.Win.Misc.UltraPanel()
        Me.SaveTree_As_XML = New System.Windows.Forms.SaveFileDialog()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.DsPermissions = New ZenneTec.DsPermissions()
        Me.REPORTS_PERMISSION_CTROLBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TimerHideMenuReminderLabel = New System.Windows.Forms.Timer(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.TREE_COA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.TB_TREE_COA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_ACC_GROUPS_2.ClientArea.SuspendLayout()
        Me.PANEL_ACC_GROUPS_2.SuspendLayout()
        CType(Me.DGV_ACC_GROUPS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraCalcManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TREE_AUX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TREE_CUSTOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraStatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        CType(Me.TB_BASE_ACC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_TREE_CUSTOM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.DGV_T_ACCOUNT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNTBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel4.ClientArea.SuspendLayout()
        Me.UltraPanel4.SuspendLayout()
        Me.UltraPanel5.ClientArea.SuspendLayout()
        Me.UltraPanel5.SuspendLayout()
        CType(Me.TB_ACC_USED_IN_RPT_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_ACC_GROUPS_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.DGV_HIDEN_ACC_GROUPS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACC_GROUPBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_TREE_EXPORT_TO_EXCEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_REPORTS_HIDDEN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.PanelNowDoing.ClientArea.SuspendLayout()
        Me.PanelNowDoing.SuspendLayout()
        Me.PanelDatabase.ClientArea.SuspendLayout()
        Me.PanelDatabase.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REPORT_LINEBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REPORTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FAccountMap_Fill_Panel1.ClientArea.SuspendLayout()
        Me.FAccountMap_Fill_Panel1.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.UltraPanel3.SuspendLayout()
        CType(Me.DsPermissions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REPORTS_PERMISSION_CTROLBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.SplitContainer1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1198, 486)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TREE_COA)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraSplitter1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraPanel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PANEL_ACC_GROUPS_2)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Panel1MinSize = 300
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LBLShowMenuReminder)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TREE_CUSTOM)
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraStatusBar1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraPanel2)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Panel2MinSize = 300
        Me.SplitContainer1.Size = New System.Drawing.Size(1198, 486)
        Me.SplitContainer1.SplitterDistance = 463
        Me.SplitContainer1.SplitterWidth = 5
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 1
        '
        'TREE_COA
        '
        Me.TREE_COA.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraCalcManager1.SetCalcSettings(Me.TREE_COA, New Infragistics.Win.UltraWinCalcManager.CalcSettings("COA", Nothing, Nothing, "Text", Infragistics.Win.UltraWinCalcManager.CalcErrorIconAlignment.TopRightCorner, Nothing))
        UltraTreeColumnSet1.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeColumnSet1.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        UltraTreeNodeColumn1.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        UltraTreeNodeColumn1.DataType = GetType(String)
        UltraTreeNodeColumn1.Key = "oTEXT"
        UltraTreeNodeColumn1.LayoutInfo.PreferredCellSize = New System.Drawing.Size(334, 16)
        UltraTreeNodeColumn1.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(334, 0)
        UltraTreeNodeColumn1.Text = "Account"
        UltraTreeNodeColumn2.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        UltraTreeNodeColumn2.DataType = GetType(String)
        UltraTreeNodeColumn2.Key = "oTYPE"
        UltraTreeNodeColumn2.Text = "Type"
        UltraTreeNodeColumn2.Visible = False
        UltraTreeNodeColumn3.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance1.TextHAlignAsString = "Center"
        UltraTreeNodeColumn3.CellAppearance = Appearance1
        UltraTreeNodeColumn3.DataType = GetType(String)
        UltraTreeNodeColumn3.Key = "oSUMMARY_ACCOUNT"
        UltraTreeNodeColumn3.Text = "Is Summary"
        UltraTreeNodeColumn4.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance2.TextHAlignAsString = "Center"
        UltraTreeNodeColumn4.CellAppearance = Appearance2
        UltraTreeNodeColumn4.DataType = GetType(String)
        UltraTreeNodeColumn4.Key = "oACTIVE"
        UltraTreeNodeColumn4.Text = "Is Active"
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn1)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn2)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn3)
        UltraTreeColumnSet1.Columns.Add(UltraTreeNodeColumn4)
        UltraTreeColumnSet1.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.TREE_COA.ColumnSettings.RootColumnSet = UltraTreeColumnSet1
        Me.TREE_COA.Company_Name = Nothing
        Me.TREE_COA.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TREE_COA.CurrencyId = Nothing
        Me.TREE_COA.CutOffMonth = 0
        Me.TREE_COA.CutOffMonthCaption = Nothing
        Me.TREE_COA.DecimalPlaces = 0
        Me.TREE_COA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TREE_COA.EnableExcelConsolidation = False
        Me.TREE_COA.EnableVerticalAnalysis = False
        Me.TREE_COA.EnableVisualConsolidation = False
        Me.TREE_COA.EntityId = Nothing
        Me.TREE_COA.ExpansionIndicatorColor = System.Drawing.Color.Red
        Me.TREE_COA.HideSelection = False
        Me.TREE_COA.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TREE_COA.Location = New System.Drawing.Point(0, 35)
        Me.TREE_COA.MappedDatabaseFriendlyName = Nothing
        Me.TREE_COA.Name = "TREE_COA"
        Me.TREE_COA.NodeConnectorColor = System.Drawing.Color.DarkBlue
        Me.TREE_COA.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid
        Me.TREE_COA.oTorsatraFinancialReport = CType(resources.GetObject("TREE_COA.oTorsatraFinancialReport"), BravoBex.FinBoard.TorsatraFinancialReport)
        Override1.SelectionType = Infragistics.Win.UltraWinTree.SelectType.[Single]
        Me.TREE_COA.Override = Override1
        Me.TREE_COA.SaveSettingsFormat = Infragistics.Win.SaveSettingsFormat.[Default]
        Me.TREE_COA.SelectedSitesStringForInClauseSql = Nothing
        Me.TREE_COA.SettingsKey = "F_COA.TREE_COA"
        Me.TREE_COA.ShowBudget = False
        Me.TREE_COA.ShowCharts = False
        Me.TREE_COA.ShowGridLines = False
        Me.TREE_COA.ShownPeriods = Nothing
        Me.TREE_COA.ShowPriorYearBalances = False
        Me.TREE_COA.Size = New System.Drawing.Size(461, 209)
        Me.TREE_COA.TabIndex = 109
        Me.TREE_COA.TreeType = ZenneTec.MyTree.TreeTypeEnum.ChartOfAccountsTree
        Me.TREE_COA.UseAppStyling = False
        Me.TREE_COA.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.Office2007
        Me.TREE_COA.Year = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ADD_GROUP, Me.RENAME_NODE, Me.REMOVE_NODE, Me.FLAG_NODE_AS_ADD, Me.FLAG_NODE_AS_SUBTRACT, Me.MOVE_NODE_UP, Me.MOVE_NODE_DOWN, Me.EXPAND_SELECTED, Me.COLLAPSE_SELECTED, Me.ADD_EMPTY_LINE})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(194, 202)
        Me.InboxControlStyler1.SetStyleSettings(Me.ContextMenuStrip1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'ADD_GROUP
        '
        Me.ADD_GROUP.Image = My.Resources.Resources.eb_add_group
        Me.ADD_GROUP.Name = "ADD_GROUP"
        Me.ADD_GROUP.Size = New System.Drawing.Size(193, 22)
        Me.ADD_GROUP.Text = "Add New Group"
        '
        'RENAME_NODE
        '
        Me.RENAME_NODE.Image = My.Resources.Resources.List
        Me.RENAME_NODE.Name = "RENAME_NODE"
        Me.RENAME_NODE.Size = New System.Drawing.Size(193, 22)
        Me.RENAME_NODE.Text = "Rename"
        '
        'REMOVE_NODE
        '
        Me.REMOVE_NODE.Image = My.Resources.Resources.CloseBrowser
        Me.REMOVE_NODE.Name = "REMOVE_NODE"
        Me.REMOVE_NODE.Size = New System.Drawing.Size(193, 22)
        Me.REMOVE_NODE.Text = "Remove"
        '
        'FLAG_NODE_AS_ADD
        '
        Me.FLAG_NODE_AS_ADD.Image = My.Resources.Resources.Plus
        Me.FLAG_NODE_AS_ADD.Name = "FLAG_NODE_AS_ADD"
        Me.FLAG_NODE_AS_ADD.Size = New System.Drawing.Size(193, 22)
        Me.FLAG_NODE_AS_ADD.Text = "Flag Group as Add"
        '
        'FLAG_NODE_AS_SUBTRACT
        '
        Me.FLAG_NODE_AS_SUBTRACT.Image = My.Resources.Resources.Minus
        Me.FLAG_NODE_AS_SUBTRACT.Name = "FLAG_NODE_AS_SUBTRACT"
        Me.FLAG_NODE_AS_SUBTRACT.Size = New System.Drawing.Size(193, 22)
        Me.FLAG_NODE_AS_SUBTRACT.Text = "Flag Group as Subtract"
        '
        'MOVE_NODE_UP
        '
        Me.MOVE_NODE_UP.Image = My.Resources.Resources.arrow_up_blue
        Me.MOVE_NODE_UP.Name = "MOVE_NODE_UP"
        Me.MOVE_NODE_UP.Size = New System.Drawing.Size(193, 22)
        Me.MOVE_NODE_UP.Text = "Move Up"
        '
        'MOVE_NODE_DOWN
        '
        Me.MOVE_NODE_DOWN.Image = My.Resources.Resources.arrow_down_blue
        Me.MOVE_NODE_DOWN.Name = "MOVE_NODE_DOWN"
        Me.MOVE_NODE_DOWN.Size = New System.Drawing.Size(193, 22)
        Me.MOVE_NODE_DOWN.Text = "Move Down"
        '
        'EXPAND_SELECTED
        '
        Me.EXPAND_SELECTED.Image = My.Resources.Resources.Health
        Me.EXPAND_SELECTED.Name = "EXPAND_SELECTED"
        Me.EXPAND_SELECTED.Size = New System.Drawing.Size(193, 22)
        Me.EXPAND_SELECTED.Text = "Expand All"
        '
        'COLLAPSE_SELECTED
        '
        Me.COLLAPSE_SELECTED.Image = My.Resources.Resources.eb_collapse
        Me.COLLAPSE_SELECTED.Name = "COLLAPSE_SELECTED"
        Me.COLLAPSE_SELECTED.Size = New System.Drawing.Size(193, 22)
        Me.COLLAPSE_SELECTED.Text = "Collapse All"
        '
        'ADD_EMPTY_LINE
        '
        Me.ADD_EMPTY_LINE.Image = My.Resources.Resources.AddLine
        Me.ADD_EMPTY_LINE.Name = "ADD_EMPTY_LINE"
        Me.ADD_EMPTY_LINE.Size = New System.Drawing.Size(193, 22)
        Me.ADD_EMPTY_LINE.Text = "Add Empty Line"
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 244)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 194
        Me.UltraSplitter1.Size = New System.Drawing.Size(461, 6)
        Me.UltraSplitter1.TabIndex = 107
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Copy_Selected_Acc_To_CustomTree)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TB_TREE_COA)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_FindTextTREE_COA)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_UnHighlight_TREE_COA)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label2)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(461, 35)
        Me.UltraPanel1.TabIndex = 106
        '
        'Btn_Copy_Selected_Acc_To_CustomTree
        '
        Appearance3.Image = My.Resources.Resources.eb_Check
        Me.Btn_Copy_Selected_Acc_To_CustomTree.Appearance = Appearance3
        Me.Btn_Copy_Selected_Acc_To_CustomTree.Location = New System.Drawing.Point(284, 6)
        Me.Btn_Copy_Selected_Acc_To_CustomTree.Name = "Btn_Copy_Selected_Acc_To_CustomTree"
        Me.Btn_Copy_Selected_Acc_To_CustomTree.Size = New System.Drawing.Size(165, 23)
        Me.Btn_Copy_Selected_Acc_To_CustomTree.TabIndex = 102
        Me.Btn_Copy_Selected_Acc_To_CustomTree.Text = "Copy Selected Accounts"
        '
        'TB_TREE_COA
        '
        Me.TB_TREE_COA.Location = New System.Drawing.Point(42, 7)
        Me.TB_TREE_COA.Name = "TB_TREE_COA"
        Me.TB_TREE_COA.Size = New System.Drawing.Size(178, 21)
        Me.TB_TREE_COA.TabIndex = 2
        '
        'Btn_FindTextTREE_COA
        '
        Appearance4.Image = My.Resources.Resources.eb_Filter
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Btn_FindTextTREE_COA.Appearance = Appearance4
        Me.Btn_FindTextTREE_COA.Location = New System.Drawing.Point(226, 6)
        Me.Btn_FindTextTREE_COA.Name = "Btn_FindTextTREE_COA"
        Me.Btn_FindTextTREE_COA.Size = New System.Drawing.Size(23, 23)
        Me.Btn_FindTextTREE_COA.TabIndex = 3
        UltraToolTipInfo1.ToolTipText = "Finds Account / Description in the tree"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_FindTextTREE_COA, UltraToolTipInfo1)
        '
        'Btn_UnHighlight_TREE_COA
        '
        Appearance5.Image = My.Resources.Resources.eb_Filter_Remove
        Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance5.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Btn_UnHighlight_TREE_COA.Appearance = Appearance5
        Me.Btn_UnHighlight_TREE_COA.Location = New System.Drawing.Point(255, 6)
        Me.Btn_UnHighlight_TREE_COA.Name = "Btn_UnHighlight_TREE_COA"
        Me.Btn_UnHighlight_TREE_COA.Size = New System.Drawing.Size(23, 23)
        Me.Btn_UnHighlight_TREE_COA.TabIndex = 97
        UltraToolTipInfo2.ToolTipText = "Clears the highlighted text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_UnHighlight_TREE_COA, UltraToolTipInfo2)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 96
        Me.Label2.Text = "Find:"
        '
        'PANEL_ACC_GROUPS_2
        '
        '
        'PANEL_ACC_GROUPS_2.ClientArea
        '
        Me.PANEL_ACC_GROUPS_2.ClientArea.Controls.Add(Me.Btn_Export_AccountGroups)
        Me.PANEL_ACC_GROUPS_2.ClientArea.Controls.Add(Me.LBL_ACC_GROUPS)
        Me.PANEL_ACC_GROUPS_2.ClientArea.Controls.Add(Me.Btn_Delete_Acc_Group)
        Me.PANEL_ACC_GROUPS_2.ClientArea.Controls.Add(Me.DGV_ACC_GROUPS)
        Me.PANEL_ACC_GROUPS_2.ClientArea.Controls.Add(Me.Btn_New_Acc_Group)
        Me.PANEL_ACC_GROUPS_2.ClientArea.Controls.Add(Me.Btn_Add_Acc_Group)
        Me.PANEL_ACC_GROUPS_2.ClientArea.Controls.Add(Me.Btn_Edit_Acc_Group)
        Me.PANEL_ACC_GROUPS_2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PANEL_ACC_GROUPS_2.Location = New System.Drawing.Point(0, 250)
        Me.PANEL_ACC_GROUPS_2.MinimumSize = New System.Drawing.Size(0, 60)
        Me.PANEL_ACC_GROUPS_2.Name = "PANEL_ACC_GROUPS_2"
        Me.PANEL_ACC_GROUPS_2.Size = New System.Drawing.Size(461, 234)
        Me.PANEL_ACC_GROUPS_2.TabIndex = 108
        '
        'Btn_Export_AccountGroups
        '
        Me.Btn_Export_AccountGroups.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Image = My.Resources.Resources.eb_Export
        Me.Btn_Export_AccountGroups.Appearance = Appearance6
        Me.Btn_Export_AccountGroups.ImageSize = New System.Drawing.Size(26, 26)
        Me.Btn_Export_AccountGroups.Location = New System.Drawing.Point(317, 190)
        Me.Btn_Export_AccountGroups.Name = "Btn_Export_AccountGroups"
        Me.Btn_Export_AccountGroups.Size = New System.Drawing.Size(135, 36)
        Me.Btn_Export_AccountGroups.TabIndex = 105
        Me.Btn_Export_AccountGroups.Text = "Export to Excel"
        UltraToolTipInfo3.ToolTipText = "Export the list of Accounts Groups to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Export_AccountGroups, UltraToolTipInfo3)
        '
        'LBL_ACC_GROUPS
        '
        Me.LBL_ACC_GROUPS.AutoSize = True
        Me.LBL_ACC_GROUPS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ACC_GROUPS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ACC_GROUPS.Location = New System.Drawing.Point(186, 10)
        Me.LBL_ACC_GROUPS.Name = "LBL_ACC_GROUPS"
        Me.LBL_ACC_GROUPS.Size = New System.Drawing.Size(124, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_ACC_GROUPS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_ACC_GROUPS.TabIndex = 103
        Me.LBL_ACC_GROUPS.Text = "Account Groups"
        '
        'Btn_Delete_Acc_Group
        '
        Me.Btn_Delete_Acc_Group.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.Image = My.Resources.Resources.eb_Cancel
        Me.Btn_Delete_Acc_Group.Appearance = Appearance7
        Me.Btn_Delete_Acc_Group.ImageSize = New System.Drawing.Size(26, 26)
        Me.Btn_Delete_Acc_Group.Location = New System.Drawing.Point(317, 151)
        Me.Btn_Delete_Acc_Group.Name = "Btn_Delete_Acc_Group"
        Me.Btn_Delete_Acc_Group.Size = New System.Drawing.Size(135, 36)
        Me.Btn_Delete_Acc_Group.TabIndex = 104
        Me.Btn_Delete_Acc_Group.Text = "Delete Group"
        UltraToolTipInfo4.ToolTipText = "Deletes  the selected Account Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Delete_Acc_Group, UltraToolTipInfo4)
        '
        'DGV_ACC_GROUPS
        '
        Me.DGV_ACC_GROUPS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_ACC_GROUPS.CalcManager = Me.UltraCalcManager1
        Me.DGV_ACC_GROUPS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.DGV_ACC_GROUPS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_ACC_GROUPS.DisplayLayout.BorderStyleCaption = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_ACC_GROUPS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_ACC_GROUPS.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_ACC_GROUPS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance9
        Me.DGV_ACC_GROUPS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance10.BackColor2 = System.Drawing.SystemColors.Control
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_ACC_GROUPS.DisplayLayout.GroupByBox.PromptAppearance = Appearance10
        Me.DGV_ACC_GROUPS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_ACC_GROUPS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.AllowMultiCellOperations = CType((Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Copy Or Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.CopyWithHeaders), Infragistics.Win.UltraWinGrid.AllowMultiCellOperation)
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.CellAppearance = Appearance11
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.CellPadding = 0
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.DragDropIndicatorSettings.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.DragDropIndicatorSettings.ImageLeft = My.Resources.Resources.eb_Report_Load
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.DragDropIndicatorSettings.ShouldColorizeImage = False
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.GroupByRowAppearance = Appearance12
        Appearance13.TextHAlignAsString = "Center"
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_ACC_GROUPS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.DGV_ACC_GROUPS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_ACC_GROUPS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_ACC_GROUPS.Location = New System.Drawing.Point(3, 37)
        Me.DGV_ACC_GROUPS.Name = "DGV_ACC_GROUPS"
        Me.DGV_ACC_GROUPS.Size = New System.Drawing.Size(300, 189)
        Me.DGV_ACC_GROUPS.TabIndex = 99
        Me.DGV_ACC_GROUPS.Text = "Custom Account Groups"
        '
        'UltraCalcManager1
        '
        Me.UltraCalcManager1.ContainingControl = Me
        '
        'TREE_AUX
        '
        Me.TREE_AUX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TREE_AUX.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraCalcManager1.SetCalcSettings(Me.TREE_AUX, New Infragistics.Win.UltraWinCalcManager.CalcSettings("Custom COA", Nothing, Nothing, "Text", Infragistics.Win.UltraWinCalcManager.CalcErrorIconAlignment.TopRightCorner, Nothing))
        UltraTreeColumnSet2.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        UltraTreeNodeColumn5.AutoSizeMode = Infragistics.Win.UltraWinTree.ColumnAutoSizeMode.BestFit
        UltraTreeNodeColumn5.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        UltraTreeNodeColumn5.DataType = GetType(String)
        UltraTreeNodeColumn5.Key = "oTEXT"
        UltraTreeNodeColumn5.LayoutInfo.PreferredCellSize = New System.Drawing.Size(159, 22)
        UltraTreeNodeColumn5.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(159, 0)
        UltraTreeNodeColumn5.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn5.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn5.Text = "Account"
        UltraTreeNodeColumn6.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance15.TextHAlignAsString = "Center"
        UltraTreeNodeColumn6.CellAppearance = Appearance15
        UltraTreeNodeColumn6.DataType = GetType(String)
        Appearance16.TextHAlignAsString = "Center"
        UltraTreeNodeColumn6.HeaderAppearance = Appearance16
        UltraTreeNodeColumn6.Key = "oTYPE"
        UltraTreeNodeColumn6.LayoutInfo.PreferredCellSize = New System.Drawing.Size(40, 22)
        UltraTreeNodeColumn6.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(51, 0)
        UltraTreeNodeColumn6.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn6.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn6.Text = "Type"
        UltraTreeNodeColumn7.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance17.TextHAlignAsString = "Center"
        UltraTreeNodeColumn7.CellAppearance = Appearance17
        UltraTreeNodeColumn7.DataType = GetType(String)
        UltraTreeNodeColumn7.Key = "oSUMMARY_ACCOUNT"
        UltraTreeNodeColumn7.Text = "Summary"
        UltraTreeNodeColumn8.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.AllowEdit
        UltraTreeNodeColumn8.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance18.TextHAlignAsString = "Center"
        UltraTreeNodeColumn8.CellAppearance = Appearance18
        UltraTreeNodeColumn8.DataType = GetType(Short)
        UltraTreeNodeColumn8.Key = "oEXPLODE_TO_LEVEL"
        UltraTreeNodeColumn8.Text = "Explode to Level"
        UltraTreeNodeColumn9.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        UltraTreeNodeColumn9.DataType = GetType(String)
        UltraTreeNodeColumn9.Key = "oADD_OR_SUBTRACT"
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn5)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn6)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn7)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn8)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn9)
        UltraTreeColumnSet2.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsVista
        Me.TREE_AUX.ColumnSettings.RootColumnSet = UltraTreeColumnSet2
        Me.TREE_AUX.Company_Name = Nothing
        Me.TREE_AUX.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TREE_AUX.CurrencyId = Nothing
        Me.TREE_AUX.CutOffMonth = 0
        Me.TREE_AUX.CutOffMonthCaption = Nothing
        Me.TREE_AUX.DecimalPlaces = 0
        Me.TREE_AUX.EnableExcelConsolidation = False
        Me.TREE_AUX.EnableVerticalAnalysis = False
        Me.TREE_AUX.EnableVisualConsolidation = False
        Me.TREE_AUX.EntityId = Nothing
        Me.TREE_AUX.ExpansionIndicatorColor = System.Drawing.Color.Red
        Me.TREE_AUX.HideSelection = False
        Me.TREE_AUX.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TREE_AUX.Location = New System.Drawing.Point(447, 22)
        Me.TREE_AUX.MappedDatabaseFriendlyName = Nothing
        Me.TREE_AUX.Name = "TREE_AUX"
        Me.TREE_AUX.NodeConnectorColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TREE_AUX.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid
        Me.TREE_AUX.oTorsatraFinancialReport = CType(resources.GetObject("TREE_AUX.oTorsatraFinancialReport"), BravoBex.FinBoard.TorsatraFinancialReport)
        Appearance19.BackColor = System.Drawing.Color.Orange
        Override2.ActiveNodeAppearance = Appearance19
        Override2.AllowAutoDragExpand = Infragistics.Win.UltraWinTree.AllowAutoDragExpand.OnDragEnter
        Override2.AllowCopy = Infragistics.Win.DefaultableBoolean.[False]
        Override2.AllowCut = Infragistics.Win.DefaultableBoolean.[False]
        Override2.AllowDelete = Infragistics.Win.DefaultableBoolean.[True]
        Override2.AllowPaste = Infragistics.Win.DefaultableBoolean.[True]
        Override2.CellClickAction = Infragistics.Win.UltraWinTree.CellClickAction.RowSelect
        Override2.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        Override2.ReserveCheckBoxSpace = Infragistics.Win.DefaultableBoolean.[True]
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Override2.SelectedNodeAppearance = Appearance20
        Override2.SelectionType = Infragistics.Win.UltraWinTree.SelectType.SingleAutoDrag
        Override2.Sort = Infragistics.Win.UltraWinTree.SortType.Ascending
        Me.TREE_AUX.Override = Override2
        Me.TREE_AUX.SelectedSitesStringForInClauseSql = Nothing
        Me.TREE_AUX.SettingsKey = "F_COA.TREE_CUSTOM"
        Me.TREE_AUX.ShowBudget = False
        Me.TREE_AUX.ShowCharts = False
        Me.TREE_AUX.ShowGridLines = False
        Me.TREE_AUX.ShownPeriods = Nothing
        Me.TREE_AUX.ShowPriorYearBalances = False
        Me.TREE_AUX.Size = New System.Drawing.Size(743, 204)
        Me.TREE_AUX.TabIndex = 3
        Me.TREE_AUX.TreeType = ZenneTec.MyTree.TreeTypeEnum.ChartOfAccountsTree
        Me.TREE_AUX.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.Office2007
        Me.TREE_AUX.Year = 0
        '
        'TREE_CUSTOM
        '
        Me.TREE_CUSTOM.AllowDrop = True
        Me.TREE_CUSTOM.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraCalcManager1.SetCalcSettings(Me.TREE_CUSTOM, New Infragistics.Win.UltraWinCalcManager.CalcSettings("", Nothing, Nothing, "Text", Infragistics.Win.UltraWinCalcManager.CalcErrorIconAlignment.TopRightCorner, Nothing))
        UltraTreeColumnSet3.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance21.BorderColor = System.Drawing.Color.Gray
        UltraTreeColumnSet3.CellAppearance = Appearance21
        UltraTreeNodeColumn10.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        UltraTreeNodeColumn10.DataType = GetType(String)
        UltraTreeNodeColumn10.Key = "oTEXT"
        UltraTreeNodeColumn10.LayoutInfo.PreferredCellSize = New System.Drawing.Size(336, 22)
        UltraTreeNodeColumn10.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(336, 0)
        UltraTreeNodeColumn10.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn10.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn10.Text = "Account"
        UltraTreeNodeColumn11.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance22.TextHAlignAsString = "Center"
        UltraTreeNodeColumn11.CellAppearance = Appearance22
        UltraTreeNodeColumn11.DataType = GetType(String)
        Appearance23.TextHAlignAsString = "Center"
        UltraTreeNodeColumn11.HeaderAppearance = Appearance23
        UltraTreeNodeColumn11.Key = "oTYPE"
        UltraTreeNodeColumn11.LayoutInfo.PreferredCellSize = New System.Drawing.Size(114, 22)
        UltraTreeNodeColumn11.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(114, 0)
        UltraTreeNodeColumn11.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn11.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn11.Text = "Type"
        UltraTreeNodeColumn12.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        UltraTreeNodeColumn12.DataType = GetType(String)
        UltraTreeNodeColumn12.Key = "oADD_OR_SUBTRACT"
        UltraTreeNodeColumn12.LayoutInfo.PreferredCellSize = New System.Drawing.Size(128, 22)
        UltraTreeNodeColumn12.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(128, 0)
        UltraTreeNodeColumn12.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn12.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn12.Text = "Add/Subtract"
        UltraTreeNodeColumn13.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance24.TextHAlignAsString = "Center"
        UltraTreeNodeColumn13.CellAppearance = Appearance24
        UltraTreeNodeColumn13.DataType = GetType(String)
        UltraTreeNodeColumn13.Key = "oSUMMARY_ACCOUNT"
        UltraTreeNodeColumn13.LayoutInfo.PreferredCellSize = New System.Drawing.Size(83, 22)
        UltraTreeNodeColumn13.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(83, 0)
        UltraTreeNodeColumn13.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn13.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn13.Text = "Is Summary"
        UltraTreeNodeColumn14.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance25.TextHAlignAsString = "Center"
        UltraTreeNodeColumn14.CellAppearance = Appearance25
        UltraTreeNodeColumn14.DataType = GetType(String)
        UltraTreeNodeColumn14.Key = "oACTIVE"
        UltraTreeNodeColumn14.LayoutInfo.PreferredCellSize = New System.Drawing.Size(107, 16)
        UltraTreeNodeColumn14.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(107, 0)
        UltraTreeNodeColumn14.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn14.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn14.Text = "Is Active"
        UltraTreeNodeColumn15.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance26.TextHAlignAsString = "Center"
        UltraTreeNodeColumn15.CellAppearance = Appearance26
        UltraTreeNodeColumn15.DataType = GetType(Short)
        UltraTreeNodeColumn15.Key = "oEXPLODE_TO_LEVEL"
        UltraTreeNodeColumn15.LayoutInfo.SpanX = 2
        UltraTreeNodeColumn15.LayoutInfo.SpanY = 2
        UltraTreeNodeColumn15.Text = "Explode to Level"
        UltraTreeNodeColumn15.Visible = False
        UltraTreeNodeColumn16.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Automatic
        Appearance27.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance27.FontData.UnderlineAsString = "True"
        Appearance27.ForeColor = System.Drawing.Color.Blue
        Appearance27.Image = My.Resources.Resources.eb_Clear
        UltraTreeNodeColumn16.CellAppearance = Appearance27
        UltraTreeNodeColumn16.DataType = GetType(String)
        UltraTreeNodeColumn16.Key = "CellFormat"
        UltraTreeNodeColumn16.LayoutInfo.PreferredCellSize = New System.Drawing.Size(82, 16)
        UltraTreeNodeColumn16.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(82, 0)
        UltraTreeNodeColumn16.NullText = "Format"
        UltraTreeNodeColumn16.TipStyleCell = Infragistics.Win.UltraWinTree.TipStyleCell.ToolTip
        UltraTreeColumnSet3.Columns.Add(UltraTreeNodeColumn10)
        UltraTreeColumnSet3.Columns.Add(UltraTreeNodeColumn11)
        UltraTreeColumnSet3.Columns.Add(UltraTreeNodeColumn12)
        UltraTreeColumnSet3.Columns.Add(UltraTreeNodeColumn13)
        UltraTreeColumnSet3.Columns.Add(UltraTreeNodeColumn14)
        UltraTreeColumnSet3.Columns.Add(UltraTreeNodeColumn15)
        UltraTreeColumnSet3.Columns.Add(UltraTreeNodeColumn16)
        Me.TREE_CUSTOM.ColumnSettings.RootColumnSet = UltraTreeColumnSet3
        Me.TREE_CUSTOM.Company_Name = Nothing
        Me.TREE_CUSTOM.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TREE_CUSTOM.CurrencyId = Nothing
        Me.TREE_CUSTOM.CutOffMonth = 0
        Me.TREE_CUSTOM.CutOffMonthCaption = Nothing
        Me.TREE_CUSTOM.DecimalPlaces = 0
        Me.TREE_CUSTOM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TREE_CUSTOM.EnableExcelConsolidation = False
        Me.TREE_CUSTOM.EnableVerticalAnalysis = False
        Me.TREE_CUSTOM.EnableVisualConsolidation = False
        Me.TREE_CUSTOM.EntityId = Nothing
        Me.TREE_CUSTOM.FullRowSelect = True
        Me.TREE_CUSTOM.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TREE_CUSTOM.Location = New System.Drawing.Point(0, 35)
        Me.TREE_CUSTOM.MappedDatabaseFriendlyName = Nothing
        Me.TREE_CUSTOM.Name = "TREE_CUSTOM"
        Me.TREE_CUSTOM.oTorsatraFinancialReport = CType(resources.GetObject("TREE_CUSTOM.oTorsatraFinancialReport"), BravoBex.FinBoard.TorsatraFinancialReport)
        Appearance28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Override3.HotTrackingNodeAppearance = Appearance28
        Override3.ImageSize = New System.Drawing.Size(16, 16)
        Override3.SelectionType = Infragistics.Win.UltraWinTree.SelectType.[Single]
        Me.TREE_CUSTOM.Override = Override3
        Me.TREE_CUSTOM.SaveSettingsFormat = Infragistics.Win.SaveSettingsFormat.[Default]
        Me.TREE_CUSTOM.SelectedSitesStringForInClauseSql = Nothing
        Me.TREE_CUSTOM.SettingsKey = "TreeCustom04"
        Me.TREE_CUSTOM.ShowBudget = False
        Me.TREE_CUSTOM.ShowCharts = False
        Me.TREE_CUSTOM.ShowGridLines = True
        Me.TREE_CUSTOM.ShownPeriods = Nothing
        Me.TREE_CUSTOM.ShowPriorYearBalances = False
        Me.TREE_CUSTOM.Size = New System.Drawing.Size(728, 426)
        Me.TREE_CUSTOM.TabIndex = 0
        Me.TREE_CUSTOM.TreeType = ZenneTec.MyTree.TreeTypeEnum.IncomeStatementTree
        Me.TREE_CUSTOM.UseAppStyling = False
        Me.TREE_CUSTOM.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.Office2007
        Me.TREE_CUSTOM.Year = 0
        '
        'Btn_New_Acc_Group
        '
        Me.Btn_New_Acc_Group.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance29.Image = My.Resources.Resources.eb_Account_Group
        Me.Btn_New_Acc_Group.Appearance = Appearance29
        Me.Btn_New_Acc_Group.ImageSize = New System.Drawing.Size(26, 26)
        Me.Btn_New_Acc_Group.Location = New System.Drawing.Point(317, 113)
        Me.Btn_New_Acc_Group.Name = "Btn_New_Acc_Group"
        Me.Btn_New_Acc_Group.Size = New System.Drawing.Size(135, 36)
        Me.Btn_New_Acc_Group.TabIndex = 98
        Me.Btn_New_Acc_Group.Text = "New Acc Group"
        UltraToolTipInfo5.ToolTipText = "Creates a new group of accounts that can be re-used in multiple reports."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_New_Acc_Group, UltraToolTipInfo5)
        '
        'Btn_Add_Acc_Group
        '
        Me.Btn_Add_Acc_Group.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance30.Image = My.Resources.Resources.eb_Tree
        Me.Btn_Add_Acc_Group.Appearance = Appearance30
        Me.Btn_Add_Acc_Group.ImageSize = New System.Drawing.Size(26, 26)
        Me.Btn_Add_Acc_Group.Location = New System.Drawing.Point(317, 37)
        Me.Btn_Add_Acc_Group.Name = "Btn_Add_Acc_Group"
        Me.Btn_Add_Acc_Group.Size = New System.Drawing.Size(135, 36)
        Me.Btn_Add_Acc_Group.TabIndex = 101
        Me.Btn_Add_Acc_Group.Text = "Add Group to tree"
        UltraToolTipInfo6.ToolTipText = "Adds the selected Account Group to the selected Node on the Tree on the right."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Add_Acc_Group, UltraToolTipInfo6)
        '
        'Btn_Edit_Acc_Group
        '
        Me.Btn_Edit_Acc_Group.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance31.Image = My.Resources.Resources.eb_Edit
        Me.Btn_Edit_Acc_Group.Appearance = Appearance31
        Me.Btn_Edit_Acc_Group.ImageSize = New System.Drawing.Size(26, 26)
        Me.Btn_Edit_Acc_Group.Location = New System.Drawing.Point(317, 75)
        Me.Btn_Edit_Acc_Group.Name = "Btn_Edit_Acc_Group"
        Me.Btn_Edit_Acc_Group.Size = New System.Drawing.Size(135, 36)
        Me.Btn_Edit_Acc_Group.TabIndex = 100
        Me.Btn_Edit_Acc_Group.Text = "Edit Group"
        UltraToolTipInfo7.ToolTipText = "Edits the selected Account Group. Remember to save any outstanding changes you w" &
    "ere working on before pressing this button."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Edit_Acc_Group, UltraToolTipInfo7)
        '
        'LBLShowMenuReminder
        '
        Me.LBLShowMenuReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBLShowMenuReminder.AutoSize = True
        Me.LBLShowMenuReminder.BackColor = System.Drawing.Color.Transparent
        Me.LBLShowMenuReminder.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLShowMenuReminder.Location = New System.Drawing.Point(10, 412)
        Me.LBLShowMenuReminder.Name = "LBLShowMenuReminder"
        Me.LBLShowMenuReminder.Size = New System.Drawing.Size(649, 36)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBLShowMenuReminder, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
        Me.LBLShowMenuReminder.TabIndex = 102
        Me.LBLShowMenuReminder.Text = "Right-click to show Report Editing Menu" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Select accounts from the COA Tree or Accounts groups, drag and drop the" &
    "m onto the new report."
        Me.LBLShowMenuReminder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraStatusBar1
        '
        Me.UltraStatusBar1.Location = New System.Drawing.Point(0, 461)
        Me.UltraStatusBar1.Name = "UltraStatusBar1"
        UltraStatusPanel1.MinWidth = 500
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.[Automatic]
        UltraStatusPanel1.Width = 300
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Width = 300
        Me.UltraStatusBar1.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.UltraStatusBar1.Size = New System.Drawing.Size(728, 23)
        Me.UltraStatusBar1.SizeGripVisible = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraStatusBar1.TabIndex = 105
        Me.UltraStatusBar1.Text = "..."
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.UltraFormattedLinkLabel1)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.BtnFlagAccountAsBasedAcc)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Label6)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.TB_BASE_ACC)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Btn_Expand)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Btn_Collapse_to_Root)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Btn_ClearCustomTree)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.TB_TREE_CUSTOM)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Btn_FindTextTREE_CUSTOM)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Btn_UnHighlight_TREE_CUSTOM)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel2.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(728, 35)
        Me.UltraPanel2.TabIndex = 103
        '
        'UltraFormattedLinkLabel1
        '
        Me.UltraFormattedLinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Appearance32.FontData.BoldAsString = "True"
        Appearance32.FontData.UnderlineAsString = "True"
        Appearance32.ForeColor = System.Drawing.Color.Blue
        Appearance32.TextVAlignAsString = "Middle"
        Me.UltraFormattedLinkLabel1.Appearance = Appearance32
        Me.UltraFormattedLinkLabel1.AutoSize = True
        Appearance33.FontData.BoldAsString = "True"
        Appearance33.ImageHAlign = Infragistics.Win.HAlign.Left
        Me.UltraFormattedLinkLabel1.LinkAppearance = Appearance33
        Me.UltraFormattedLinkLabel1.Location = New System.Drawing.Point(584, 11)
        Me.UltraFormattedLinkLabel1.Name = "UltraFormattedLinkLabel1"
        Me.UltraFormattedLinkLabel1.Size = New System.Drawing.Size(94, 14)
        Me.UltraFormattedLinkLabel1.TabIndex = 107
        Me.UltraFormattedLinkLabel1.TabStop = True
        UltraToolTipInfo8.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo8.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo9.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraFormattedLinkLabel1, UltraToolTipInfo8)
        Me.UltraFormattedLinkLabel1.UseAppStyling = False
        Me.UltraFormattedLinkLabel1.Value = "Drag & Drop help"
        '
        'BtnFlagAccountAsBasedAcc
        '
        Me.BtnFlagAccountAsBasedAcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance34.Image = My.Resources.Resources.eb_flag_base_acc
        Appearance34.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.BtnFlagAccountAsBasedAcc.Appearance = Appearance34
        Me.BtnFlagAccountAsBasedAcc.Location = New System.Drawing.Point(544, 6)
        Me.BtnFlagAccountAsBasedAcc.Name = "BtnFlagAccountAsBasedAcc"
        Me.BtnFlagAccountAsBasedAcc.Size = New System.Drawing.Size(26, 23)
        Me.BtnFlagAccountAsBasedAcc.TabIndex = 103
        UltraToolTipInfo9.ToolTipText = "Flags the selected account is as base for the Vertical Analysis"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnFlagAccountAsBasedAcc, UltraToolTipInfo9)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(374, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label6, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label6.TabIndex = 106
        Me.Label6.Text = "Base Account:"
        '
        'TB_BASE_ACC
        '
        Me.TB_BASE_ACC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_BASE_ACC.Location = New System.Drawing.Point(454, 7)
        Me.TB_BASE_ACC.Name = "TB_BASE_ACC"
        Me.TB_BASE_ACC.ReadOnly = True
        Me.TB_BASE_ACC.ShowOverflowIndicator = True
        Me.TB_BASE_ACC.Size = New System.Drawing.Size(79, 21)
        Me.TB_BASE_ACC.TabIndex = 105
        UltraToolTipInfo10.ToolTipTextFormatted = "Base Account Id to be used in the Vertical Analysis"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TB_BASE_ACC, UltraToolTipInfo10)
        '
        'Btn_Expand
        '
        Me.Btn_Expand.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Expand.Location = New System.Drawing.Point(683, 8)
        Me.Btn_Expand.Name = "Btn_Expand"
        Me.Btn_Expand.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Expand.TabIndex = 104
        Me.Btn_Expand.Text = "+"
        UltraToolTipInfo11.ToolTipText = "Expand"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Expand, UltraToolTipInfo11)
        '
        'Btn_Collapse_to_Root
        '
        Me.Btn_Collapse_to_Root.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Collapse_to_Root.Location = New System.Drawing.Point(704, 8)
        Me.Btn_Collapse_to_Root.Name = "Btn_Collapse_to_Root"
        Me.Btn_Collapse_to_Root.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Collapse_to_Root.TabIndex = 103
        Me.Btn_Collapse_to_Root.Text = "-"
        UltraToolTipInfo12.ToolTipText = "Collapse"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Collapse_to_Root, UltraToolTipInfo12)
        '
        'Btn_ClearCustomTree
        '
        Appearance35.Image = My.Resources.Resources.eb_Clear
        Appearance35.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance35.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Btn_ClearCustomTree.Appearance = Appearance35
        Me.Btn_ClearCustomTree.Location = New System.Drawing.Point(274, 6)
        Me.Btn_ClearCustomTree.Name = "Btn_ClearCustomTree"
        Me.Btn_ClearCustomTree.Size = New System.Drawing.Size(92, 23)
        Me.Btn_ClearCustomTree.TabIndex = 101
        Me.Btn_ClearCustomTree.Text = "Clear Tree"
        UltraToolTipInfo13.ToolTipText = "Clears the whole Tree"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_ClearCustomTree, UltraToolTipInfo13)
        '
        'TB_TREE_CUSTOM
        '
        Me.TB_TREE_CUSTOM.Location = New System.Drawing.Point(47, 7)
        Me.TB_TREE_CUSTOM.Name = "TB_TREE_CUSTOM"
        Me.TB_TREE_CUSTOM.Size = New System.Drawing.Size(162, 21)
        Me.TB_TREE_CUSTOM.TabIndex = 97
        '
        'Btn_FindTextTREE_CUSTOM
        '
        Appearance36.Image = My.Resources.Resources.eb_Filter
        Appearance36.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance36.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Btn_FindTextTREE_CUSTOM.Appearance = Appearance36
        Me.Btn_FindTextTREE_CUSTOM.Location = New System.Drawing.Point(216, 6)
        Me.Btn_FindTextTREE_CUSTOM.Name = "Btn_FindTextTREE_CUSTOM"
        Me.Btn_FindTextTREE_CUSTOM.Size = New System.Drawing.Size(23, 23)
        Me.Btn_FindTextTREE_CUSTOM.TabIndex = 98
        UltraToolTipInfo14.ToolTipText = "Finds Account / Description in the tree"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_FindTextTREE_CUSTOM, UltraToolTipInfo14)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(11, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label3.TabIndex = 99
        Me.Label3.Text = "Find:"
        '
        'Btn_UnHighlight_TREE_CUSTOM
        '
        Appearance37.Image = My.Resources.Resources.eb_Filter_Remove
        Appearance37.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance37.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Btn_UnHighlight_TREE_CUSTOM.Appearance = Appearance37
        Me.Btn_UnHighlight_TREE_CUSTOM.Location = New System.Drawing.Point(245, 6)
        Me.Btn_UnHighlight_TREE_CUSTOM.Name = "Btn_UnHighlight_TREE_CUSTOM"
        Me.Btn_UnHighlight_TREE_CUSTOM.Size = New System.Drawing.Size(23, 23)
        Me.Btn_UnHighlight_TREE_CUSTOM.TabIndex = 100
        UltraToolTipInfo15.ToolTipText = "Clears the highlighted text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_UnHighlight_TREE_CUSTOM, UltraToolTipInfo15)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.DGV_T_ACCOUNT)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPanel4)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraPanel5)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1198, 486)
        '
        'DGV_T_ACCOUNT
        '
        Me.DGV_T_ACCOUNT.CalcManager = Me.UltraCalcManager1
        Me.DGV_T_ACCOUNT.DataSource = Me.ACCOUNTBindingSource1
        Me.DGV_T_ACCOUNT.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.Caption = "Account Id"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 133
        UltraGridColumn2.Header.Caption = "Description"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 216
        UltraGridColumn3.Header.Caption = "Type"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Hidden = True
        UltraGridColumn3.Width = 285
        Appearance38.TextHAlignAsString = "Center"
        UltraGridColumn4.CellAppearance = Appearance38
        UltraGridColumn4.Header.Caption = "Summary Account"
        UltraGridColumn4.Header.VisiblePosition = 4
        Appearance39.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        UltraGridColumn4.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn4.Width = 123
        UltraGridColumn5.Header.Caption = "Parent Account"
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Width = 99
        UltraGridColumn6.Header.Caption = "Currency"
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Width = 68
        UltraGridColumn7.Header.Caption = "Revalue"
        UltraGridColumn7.Header.VisiblePosition = 7
        UltraGridColumn7.Hidden = True
        UltraGridColumn7.Width = 54
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn8.Hidden = True
        UltraGridColumn8.Width = 60
        Appearance40.TextHAlignAsString = "Center"
        UltraGridColumn9.CellAppearance = Appearance40
        UltraGridColumn9.Header.Caption = "Active"
        UltraGridColumn9.Header.VisiblePosition = 9
        Appearance41.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn9.ValueBasedAppearance = ConditionValueAppearance2
        UltraGridColumn9.Width = 70
        UltraGridColumn10.Header.VisiblePosition = 10
        UltraGridColumn10.Hidden = True
        UltraGridColumn10.Width = 85
        UltraGridColumn11.Header.VisiblePosition = 11
        UltraGridColumn11.Hidden = True
        UltraGridColumn11.Width = 80
        UltraGridColumn12.Header.VisiblePosition = 12
        UltraGridColumn12.Hidden = True
        UltraGridColumn12.Width = 60
        UltraGridColumn13.Header.Caption = "Type"
        UltraGridColumn13.Header.VisiblePosition = 3
        UltraGridColumn13.Width = 102
        Appearance42.TextHAlignAsString = "Center"
        UltraGridColumn14.CellAppearance = Appearance42
        UltraGridColumn14.Header.Caption = "Used in Account Groups"
        UltraGridColumn14.Header.VisiblePosition = 13
        Appearance43.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        UltraGridColumn14.ValueBasedAppearance = ConditionValueAppearance3
        UltraGridColumn14.Width = 143
        Appearance44.TextHAlignAsString = "Center"
        UltraGridColumn15.CellAppearance = Appearance44
        UltraGridColumn15.Header.Caption = "Used in Reports"
        UltraGridColumn15.Header.VisiblePosition = 14
        Appearance45.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        UltraGridColumn15.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn15.Width = 118
        UltraGridColumn16.Header.VisiblePosition = 15
        UltraGridColumn16.Hidden = True
        UltraGridColumn16.Width = 88
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn17.Hidden = False
        UltraGridColumn17.Width = 138
        UltraGridColumn18.Header.VisiblePosition = 17
        UltraGridColumn18.Width = 105
        UltraGridColumn19.Header.VisiblePosition = 18
        UltraGridColumn19.Hidden = True
        UltraGridColumn19.Width = 208
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19})
        Me.DGV_T_ACCOUNT.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_T_ACCOUNT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_T_ACCOUNT.DisplayLayout.DefaultSelectedBackColor = System.Drawing.Color.Empty
        Me.DGV_T_ACCOUNT.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.DGV_T_ACCOUNT.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_T_ACCOUNT.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_T_ACCOUNT.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_T_ACCOUNT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_T_ACCOUNT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_T_ACCOUNT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_T_ACCOUNT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_T_ACCOUNT.Location = New System.Drawing.Point(0, 30)
        Me.DGV_T_ACCOUNT.Name = "DGV_T_ACCOUNT"
        Me.DGV_T_ACCOUNT.Size = New System.Drawing.Size(1198, 304)
        Me.DGV_T_ACCOUNT.TabIndex = 0
        Me.DGV_T_ACCOUNT.Text = "Accounts"
        '
        'ACCOUNTBindingSource1
        '
        Me.ACCOUNTBindingSource1.DataMember = "ACCOUNT"
        Me.ACCOUNTBindingSource1.DataSource = Me.DsAccounts
        '
        'DsAccounts
        '
        Me.DsAccounts.DataSetName = "DsAccounts"
        Me.DsAccounts.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'UltraPanel4
        '
        '
        'UltraPanel4.ClientArea
        '
        Me.UltraPanel4.ClientArea.Controls.Add(Me.LBL_DGV_T_ACCOUNT)
        Me.UltraPanel4.ClientArea.Controls.Add(Me.LinkLabel1)
        Me.UltraPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel4.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel4.Name = "UltraPanel4"
        Me.UltraPanel4.Size = New System.Drawing.Size(1198, 30)
        Me.UltraPanel4.TabIndex = 14
        '
        'LBL_DGV_T_ACCOUNT
        '
        Me.LBL_DGV_T_ACCOUNT.AutoSize = True
        Me.LBL_DGV_T_ACCOUNT.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_T_ACCOUNT.Location = New System.Drawing.Point(11, 9)
        Me.LBL_DGV_T_ACCOUNT.Name = "LBL_DGV_T_ACCOUNT"
        Me.LBL_DGV_T_ACCOUNT.Size = New System.Drawing.Size(82, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_T_ACCOUNT, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_T_ACCOUNT.TabIndex = 10
        Me.LBL_DGV_T_ACCOUNT.Text = "Total Accounts:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(1072, 9)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(110, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LinkLabel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LinkLabel1.TabIndex = 9
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Functioning Principles"
        UltraToolTipInfo16.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.LinkLabel1, UltraToolTipInfo16)
        '
        'UltraPanel5
        '
        '
        'UltraPanel5.ClientArea
        '
        Me.UltraPanel5.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel5.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel5.ClientArea.Controls.Add(Me.TB_ACC_USED_IN_RPT_DETAILS)
        Me.UltraPanel5.ClientArea.Controls.Add(Me.TB_ACC_GROUPS_DETAILS)
        Me.UltraPanel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel5.Location = New System.Drawing.Point(0, 334)
        Me.UltraPanel5.Name = "UltraPanel5"
        Me.UltraPanel5.Size = New System.Drawing.Size(1198, 152)
        Me.UltraPanel5.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(228, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Account Groups using the selected Account Id"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(463, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(188, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Reports using the selected Account Id"
        '
        'TB_ACC_USED_IN_RPT_DETAILS
        '
        Me.TB_ACC_USED_IN_RPT_DETAILS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ACC_USED_IN_RPT_DETAILS.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TB_ACC_USED_IN_RPT_DETAILS.Location = New System.Drawing.Point(456, 26)
        Me.TB_ACC_USED_IN_RPT_DETAILS.Multiline = True
        Me.TB_ACC_USED_IN_RPT_DETAILS.Name = "TB_ACC_USED_IN_RPT_DETAILS"
        Me.TB_ACC_USED_IN_RPT_DETAILS.ReadOnly = True
        Me.TB_ACC_USED_IN_RPT_DETAILS.ShowOverflowIndicator = True
        Me.TB_ACC_USED_IN_RPT_DETAILS.Size = New System.Drawing.Size(732, 123)
        Me.TB_ACC_USED_IN_RPT_DETAILS.TabIndex = 3
        '
        'TB_ACC_GROUPS_DETAILS
        '
        Me.TB_ACC_GROUPS_DETAILS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TB_ACC_GROUPS_DETAILS.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TB_ACC_GROUPS_DETAILS.Location = New System.Drawing.Point(3, 26)
        Me.TB_ACC_GROUPS_DETAILS.Multiline = True
        Me.TB_ACC_GROUPS_DETAILS.Name = "TB_ACC_GROUPS_DETAILS"
        Me.TB_ACC_GROUPS_DETAILS.ReadOnly = True
        Me.TB_ACC_GROUPS_DETAILS.ShowOverflowIndicator = True
        Me.TB_ACC_GROUPS_DETAILS.Size = New System.Drawing.Size(447, 123)
        Me.TB_ACC_GROUPS_DETAILS.TabIndex = 2
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1198, 486)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_HIDEN_ACC_GROUPS)
        Me.UltraTabPageControl4.Controls.Add(Me.TREE_AUX)
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_TREE_EXPORT_TO_EXCEL)
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_REPORTS_HIDDEN)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1198, 486)
        '
        'DGV_HIDEN_ACC_GROUPS
        '
        Me.DGV_HIDEN_ACC_GROUPS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_HIDEN_ACC_GROUPS.CalcManager = Me.UltraCalcManager1
        Me.DGV_HIDEN_ACC_GROUPS.DataSource = Me.ACC_GROUPBindingSource
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Appearance46.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Appearance = Appearance46
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn20.Header.VisiblePosition = 0
        UltraGridColumn20.Width = 145
        UltraGridColumn21.Header.VisiblePosition = 1
        UltraGridColumn21.Width = 135
        UltraGridColumn22.Header.VisiblePosition = 2
        UltraGridColumn22.Width = 137
        UltraGridColumn23.Header.VisiblePosition = 3
        UltraGridColumn23.Width = 134
        UltraGridColumn24.Header.VisiblePosition = 4
        UltraGridColumn24.Width = 190
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24})
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance47.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.GroupByBox.Appearance = Appearance47
        Appearance48.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance48
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance49.BackColor2 = System.Drawing.SystemColors.Control
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance49.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.GroupByBox.PromptAppearance = Appearance49
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.MaxRowScrollRegions = 1
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.ActiveCellAppearance = Appearance50
        Appearance51.BackColor = System.Drawing.SystemColors.Highlight
        Appearance51.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.ActiveRowAppearance = Appearance51
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.CardAreaAppearance = Appearance52
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Appearance53.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.CellAppearance = Appearance53
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.CellPadding = 0
        Appearance54.BackColor = System.Drawing.SystemColors.Control
        Appearance54.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance54.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance54.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.GroupByRowAppearance = Appearance54
        Appearance55.TextHAlignAsString = "Left"
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.HeaderAppearance = Appearance55
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.RowAppearance = Appearance56
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance57.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance57
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_HIDEN_ACC_GROUPS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_HIDEN_ACC_GROUPS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_HIDEN_ACC_GROUPS.Location = New System.Drawing.Point(447, 232)
        Me.DGV_HIDEN_ACC_GROUPS.Name = "DGV_HIDEN_ACC_GROUPS"
        Me.DGV_HIDEN_ACC_GROUPS.Size = New System.Drawing.Size(743, 246)
        Me.DGV_HIDEN_ACC_GROUPS.TabIndex = 4
        Me.DGV_HIDEN_ACC_GROUPS.Text = "Account Group"
        '
        'ACC_GROUPBindingSource
        '
        Me.ACC_GROUPBindingSource.DataMember = "ACC_GROUP"
        Me.ACC_GROUPBindingSource.DataSource = Me.DsAccounts
        '
        'DGV_TREE_EXPORT_TO_EXCEL
        '
        Me.DGV_TREE_EXPORT_TO_EXCEL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_TREE_EXPORT_TO_EXCEL.CalcManager = Me.UltraCalcManager1
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Appearance58.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Appearance = Appearance58
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance59.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance59.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance59.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.GroupByBox.Appearance = Appearance59
        Appearance60.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance60
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance61.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance61.BackColor2 = System.Drawing.SystemColors.Control
        Appearance61.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance61.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.GroupByBox.PromptAppearance = Appearance61
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.ActiveCellAppearance = Appearance62
        Appearance63.BackColor = System.Drawing.SystemColors.Highlight
        Appearance63.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.ActiveRowAppearance = Appearance63
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.CardAreaAppearance = Appearance64
        Appearance65.BorderColor = System.Drawing.Color.Silver
        Appearance65.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.CellAppearance = Appearance65
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.CellPadding = 0
        Appearance66.BackColor = System.Drawing.SystemColors.Control
        Appearance66.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance66.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance66.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.GroupByRowAppearance = Appearance66
        Appearance67.TextHAlignAsString = "Left"
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.HeaderAppearance = Appearance67
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Appearance68.BorderColor = System.Drawing.Color.Silver
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.RowAppearance = Appearance68
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance69.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance69
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_TREE_EXPORT_TO_EXCEL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_TREE_EXPORT_TO_EXCEL.Location = New System.Drawing.Point(568, 663)
        Me.DGV_TREE_EXPORT_TO_EXCEL.Name = "DGV_TREE_EXPORT_TO_EXCEL"
        Me.DGV_TREE_EXPORT_TO_EXCEL.Size = New System.Drawing.Size(623, 104)
        Me.DGV_TREE_EXPORT_TO_EXCEL.TabIndex = 9
        Me.DGV_TREE_EXPORT_TO_EXCEL.Text = "Export To Excel"
        '
        'DGV_REPORTS_HIDDEN
        '
        Me.DGV_REPORTS_HIDDEN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_REPORTS_HIDDEN.CalcManager = Me.UltraCalcManager1
        Appearance70.BackColor = System.Drawing.SystemColors.Window
        Appearance70.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Appearance = Appearance70
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance71.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance71.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance71.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance71.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.GroupByBox.Appearance = Appearance71
        Appearance72.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance72
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance73.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance73.BackColor2 = System.Drawing.SystemColors.Control
        Appearance73.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance73.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.GroupByBox.PromptAppearance = Appearance73
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance74.BackColor = System.Drawing.SystemColors.Window
        Appearance74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.ActiveCellAppearance = Appearance74
        Appearance75.BackColor = System.Drawing.SystemColors.Highlight
        Appearance75.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.ActiveRowAppearance = Appearance75
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance76.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.CardAreaAppearance = Appearance76
        Appearance77.BorderColor = System.Drawing.Color.Silver
        Appearance77.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.CellAppearance = Appearance77
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.CellPadding = 0
        Appearance78.BackColor = System.Drawing.SystemColors.Control
        Appearance78.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance78.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance78.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.GroupByRowAppearance = Appearance78
        Appearance79.TextHAlignAsString = "Left"
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.HeaderAppearance = Appearance79
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.BorderColor = System.Drawing.Color.Silver
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.RowAppearance = Appearance80
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance81.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance81
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_REPORTS_HIDDEN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_REPORTS_HIDDEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_REPORTS_HIDDEN.Location = New System.Drawing.Point(12, 22)
        Me.DGV_REPORTS_HIDDEN.Name = "DGV_REPORTS_HIDDEN"
        Me.DGV_REPORTS_HIDDEN.Size = New System.Drawing.Size(429, 162)
        Me.DGV_REPORTS_HIDDEN.TabIndex = 1
        Me.DGV_REPORTS_HIDDEN.Text = "Report"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.PanelNowDoing)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelDatabase)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1198, 486)
        '
        'PanelNowDoing
        '
        Appearance82.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.PanelNowDoing.Appearance = Appearance82
        '
        'PanelNowDoing.ClientArea
        '
        Me.PanelNowDoing.ClientArea.Controls.Add(Me.LBL_CUSTOM_TREE_TYPE)
        Me.PanelNowDoing.ClientArea.Controls.Add(Me.LBL_NOW_DOING)
        Me.PanelNowDoing.Location = New System.Drawing.Point(265, 51)
        Me.PanelNowDoing.Name = "PanelNowDoing"
        Me.PanelNowDoing.Size = New System.Drawing.Size(203, 73)
        Me.PanelNowDoing.TabIndex = 1
        Me.PanelNowDoing.UseAppStyling = False
        '
        'LBL_CUSTOM_TREE_TYPE
        '
        Appearance83.ForeColor = System.Drawing.Color.White
        Appearance83.TextHAlignAsString = "Left"
        Appearance83.TextVAlignAsString = "Middle"
        Me.LBL_CUSTOM_TREE_TYPE.Appearance = Appearance83
        Me.LBL_CUSTOM_TREE_TYPE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_CUSTOM_TREE_TYPE.Location = New System.Drawing.Point(3, 38)
        Me.LBL_CUSTOM_TREE_TYPE.Name = "LBL_CUSTOM_TREE_TYPE"
        Me.LBL_CUSTOM_TREE_TYPE.Size = New System.Drawing.Size(197, 23)
        Me.LBL_CUSTOM_TREE_TYPE.TabIndex = 96
        Me.LBL_CUSTOM_TREE_TYPE.Text = "..."
        Me.LBL_CUSTOM_TREE_TYPE.UseAppStyling = False
        '
        'LBL_NOW_DOING
        '
        Appearance84.ForeColor = System.Drawing.Color.White
        Appearance84.TextHAlignAsString = "Left"
        Appearance84.TextVAlignAsString = "Middle"
        Me.LBL_NOW_DOING.Appearance = Appearance84
        Me.LBL_NOW_DOING.Location = New System.Drawing.Point(3, 9)
        Me.LBL_NOW_DOING.Name = "LBL_NOW_DOING"
        Me.LBL_NOW_DOING.Size = New System.Drawing.Size(100, 23)
        Me.LBL_NOW_DOING.TabIndex = 95
        Me.LBL_NOW_DOING.Text = "..."
        Me.LBL_NOW_DOING.UseAppStyling = False
        '
        'PanelDatabase
        '
        Appearance85.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance85.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDatabase.Appearance = Appearance85
        Me.PanelDatabase.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'PanelDatabase.ClientArea
        '
        Me.PanelDatabase.ClientArea.Controls.Add(Me.LBL_appStylistRuntime)
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelDatabase.Location = New System.Drawing.Point(490, 51)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(134, 73)
        Me.PanelDatabase.TabIndex = 0
        Me.PanelDatabase.UseAppStyling = False
        '
        'LBL_appStylistRuntime
        '
        Me.LBL_appStylistRuntime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_appStylistRuntime.AutoSize = True
        Me.LBL_appStylistRuntime.BackColor = System.Drawing.Color.Transparent
        Me.LBL_appStylistRuntime.Location = New System.Drawing.Point(23, 53)
        Me.LBL_appStylistRuntime.Name = "LBL_appStylistRuntime"
        Me.LBL_appStylistRuntime.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_appStylistRuntime, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_appStylistRuntime.TabIndex = 102
        Me.LBL_appStylistRuntime.Text = "."
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010SplitButtonMenuArea
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(11, 15)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(113, 28)
        Me.CMBO_DATABASES.TabIndex = 2
        '
        'REPORT_LINEBindingSource
        '
        Me.REPORT_LINEBindingSource.DataMember = "REPORT_LINE"
        Me.REPORT_LINEBindingSource.DataSource = Me.DsReports
        '
        'DsReports
        '
        Me.DsReports.DataSetName = "DsReports"
        Me.DsReports.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'REPORTBindingSource
        '
        Me.REPORTBindingSource.DataMember = "REPORT"
        Me.REPORTBindingSource.DataSource = Me.DsReports
        '
        'FAccountMap_Fill_Panel1
        '
        '
        'FAccountMap_Fill_Panel1.ClientArea
        '
        Me.FAccountMap_Fill_Panel1.ClientArea.Controls.Add(Me.UltraTabControl1)
        Me.FAccountMap_Fill_Panel1.ClientArea.Controls.Add(Me.UltraPanel3)
        Me.FAccountMap_Fill_Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.FAccountMap_Fill_Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FAccountMap_Fill_Panel1.Location = New System.Drawing.Point(1, 149)
        Me.FAccountMap_Fill_Panel1.Name = "FAccountMap_Fill_Panel1"
        Me.FAccountMap_Fill_Panel1.Size = New System.Drawing.Size(1202, 512)
        Me.FAccountMap_Fill_Panel1.TabIndex = 1
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1202, 512)
        Me.UltraTabControl1.TabIndex = 10
        UltraTab1.Key = "TAB_REPORT_BUILDER"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Chart of Accounts / Report Builder"
        UltraTab2.Key = "TAB_AUDITS"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Accounts and Audits "
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "COA Diagram"
        UltraTab3.Visible = False
        UltraTab4.Key = "HIDDEN_ASUS_ONLY"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Hidden (Asus Only)"
        UltraTab4.Visible = False
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "Hidden Controls"
        UltraTab5.Visible = False
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1198, 486)
        '
        'UltraPanel3
        '
        Appearance86.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UltraPanel3.Appearance = Appearance86
        Me.UltraPanel3.BorderStyle = Infragistics.Win.UIElementBorderStyle.ThemedNonClient
        Me.UltraPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel3.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel3.Name = "UltraPanel3"
        Me.UltraPanel3.Size = New System.Drawing.Size(1202, 512)
        Me.UltraPanel3.TabIndex = 1
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 25000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BoldText
        Me.UltraToolTipManager1.InitialDelay = 1
        Appearance87.Image = My.Resources.Resources.information_small
        Me.UltraToolTipManager1.ToolTipTitleAppearance = Appearance87
        Me.UltraToolTipManager1.UseAppStyling = False
        '
        'DsPermissions
        '
        Me.DsPermissions.DataSetName = "DsPermissions"
        Me.DsPermissions.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'REPORTS_PERMISSION_CTROLBindingSource
        '
        Me.REPORTS_PERMISSION_CTROLBindingSource.DataMember = "REPORTS_PERMISSION_CTROL"
        Me.REPORTS_PERMISSION_CTROLBindingSource.DataSource = Me.DsPermissions
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Top
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Top"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1204, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.UseAppStyling = False
        '
        'ultraToolbarsManager1
        '
        Me.ultraToolbarsManager1.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.ultraToolbarsManager1.DesignerFlags = 1
        Me.ultraToolbarsManager1.DockWithinContainer = Me
        Me.ultraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.ultraToolbarsManager1.LockToolbars = True
        Me.ultraToolbarsManager1.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.ScrollDown
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManager1.Ribbon.Caption = "Financial Reports"
        Appearance88.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Appearance88.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManager1.Ribbon.CaptionAreaAppearance = Appearance88
        Appearance89.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.FileMenuButtonAppearance = Appearance89
        Appearance90.FontData.SizeInPoints = 7.5!
        Appearance90.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance90
        Appearance91.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance91.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance91.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance91.BorderColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Appearance91.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.HotTrackAppearance = Appearance91
        Appearance92.ForeColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.ToolAppearance = Appearance92
        RibbonTab1.Caption = "FinBoard"
        RibbonGroup1.Caption = "Main Actions"
        RibbonGroup1.MergeOrder = 30
        RibbonGroup1.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.IsFirstInGroup = True
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool12.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12})
        RibbonGroup2.Caption = ""
        RibbonGroup2.MergeOrder = 31
        ControlContainerTool1.ControlName = "PanelNowDoing"
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1})
        RibbonGroup3.Caption = "Database"
        RibbonGroup3.MergeOrder = 92
        ControlContainerTool2.ControlName = "PanelDatabase"
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3})
        RibbonTab1.MergeOrder = 3
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.ultraToolbarsManager1.Ribbon.QuickAccessToolbar.Visible = False
        Appearance93.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabAreaAppearance = Appearance93
        Appearance94.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance94.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance94.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance94.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.TabSettings.Appearance = Appearance94
        Appearance95.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance95.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ultraToolbarsManager1.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance95
        Appearance96.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabSettings.TabItemAppearance = Appearance96
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        Me.ultraToolbarsManager1.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManager1.SettingsKey = "3a"
        Me.ultraToolbarsManager1.ShowFontNamesInFont = False
        Me.ultraToolbarsManager1.ShowFullMenusDelay = 0
        Me.ultraToolbarsManager1.ShowToolTips = False
        Me.ultraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2010
        ControlContainerTool3.ControlName = "PanelDatabase"
        Appearance97.Image = My.Resources.Resources.eb_Reports2
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance97
        ButtonTool13.SharedPropsInternal.Caption = "Report List"
        Appearance98.Image = My.Resources.Resources.eb_Refresh2
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance98
        ButtonTool14.SharedPropsInternal.Caption = "Refresh"
        Appearance99.Image = My.Resources.Resources.eb_Print
        ButtonTool15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance99
        ButtonTool15.SharedPropsInternal.Caption = "Print"
        Appearance100.Image = My.Resources.Resources.eb_Export
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance100
        ButtonTool16.SharedPropsInternal.Caption = "COA to Excel"
        Appearance101.Image = My.Resources.Resources.eb_BS2
        ButtonTool17.SharedPropsInternal.AppearancesLarge.Appearance = Appearance101
        ButtonTool17.SharedPropsInternal.Caption = "New BS"
        Appearance102.Image = My.Resources.Resources.eb_no_used_in_groups
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance102
        ButtonTool18.SharedPropsInternal.Caption = "Not Used In Groups"
        Appearance103.Image = My.Resources.Resources.eb_IS
        ButtonTool19.SharedPropsInternal.AppearancesLarge.Appearance = Appearance103
        ButtonTool19.SharedPropsInternal.Caption = "New IS"
        Appearance104.Image = My.Resources.Resources.eb_no_used_in_rep
        ButtonTool20.SharedPropsInternal.AppearancesLarge.Appearance = Appearance104
        ButtonTool20.SharedPropsInternal.Caption = "Not used in Reports"
        Appearance105.Image = My.Resources.Resources.eb_SaveAs
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance105
        ButtonTool21.SharedPropsInternal.Caption = "Save"
        Appearance106.Image = My.Resources.Resources.ReportsAudits
        ButtonTool22.SharedPropsInternal.AppearancesLarge.Appearance = Appearance106
        ButtonTool22.SharedPropsInternal.Caption = "Reports Audits"
        ButtonTool22.SharedPropsInternal.ToolTipText = "Runs an audit accross all reports to find exceptions"
        Appearance107.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonTool23.SharedPropsInternal.AppearancesLarge.Appearance = Appearance107
        ButtonTool23.SharedPropsInternal.Caption = "Remove Audit Filters"
        ControlContainerTool4.ControlName = "PanelNowDoing"
        Appearance108.Image = My.Resources.Resources.eb_reports_permissions1
        ButtonTool24.SharedPropsInternal.AppearancesLarge.Appearance = Appearance108
        ButtonTool24.SharedPropsInternal.Caption = "Reports Permissions"
        Appearance109.Image = My.Resources.Resources.eb_report_template
        ButtonTool25.SharedPropsInternal.AppearancesLarge.Appearance = Appearance109
        ButtonTool25.SharedPropsInternal.Caption = "Report Templates"
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool3, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ControlContainerTool4, ButtonTool24, ButtonTool25})
        Me.ultraToolbarsManager1.UseAppStyling = False
        Me.ultraToolbarsManager1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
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
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1204, 1)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Left
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Left"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(1, 512)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Right
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1203, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Right"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 512)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.UseAppStyling = False
        '
        'TimerHideMenuReminderLabel
        '
        Me.TimerHideMenuReminderLabel.Interval = 7000
        '
        'FReportBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1204, 662)
        Me.Controls.Add(Me.FAccountMap_Fill_Panel1)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 600)
        Me.Name = "FReportBuilder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Report Builder"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.TREE_COA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.TB_TREE_COA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_ACC_GROUPS_2.ClientArea.ResumeLayout(False)
        Me.PANEL_ACC_GROUPS_2.ClientArea.PerformLayout()
        Me.PANEL_ACC_GROUPS_2.ResumeLayout(False)
        CType(Me.DGV_ACC_GROUPS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCalcManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TREE_AUX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TREE_CUSTOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraStatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.PerformLayout()
        Me.UltraPanel2.ResumeLayout(False)
        CType(Me.TB_BASE_ACC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_TREE_CUSTOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.DGV_T_ACCOUNT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNTBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel4.ClientArea.ResumeLayout(False)
        Me.UltraPanel4.ClientArea.PerformLayout()
        Me.UltraPanel4.ResumeLayout(False)
        Me.UltraPanel5.ClientArea.ResumeLayout(False)
        Me.UltraPanel5.ClientArea.PerformLayout()
        Me.UltraPanel5.ResumeLayout(False)
        CType(Me.TB_ACC_USED_IN_RPT_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_ACC_GROUPS_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.DGV_HIDEN_ACC_GROUPS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACC_GROUPBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_TREE_EXPORT_TO_EXCEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_REPORTS_HIDDEN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.PanelNowDoing.ClientArea.ResumeLayout(False)
        Me.PanelNowDoing.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.PerformLayout()
        Me.PanelDatabase.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REPORT_LINEBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REPORTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FAccountMap_Fill_Panel1.ClientArea.ResumeLayout(False)
        Me.FAccountMap_Fill_Panel1.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.UltraPanel3.ResumeLayout(False)
        CType(Me.DsPermissions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REPORTS_PERMISSION_CTROLBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
