<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_11_WireTransfers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand9 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CASH_DISBURSEMENT", -1)
        Dim UltraGridColumn164 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BANK_ACCOUNT_ID")
        Dim UltraGridColumn165 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn166 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CONTROL_NO")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn167 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_ID")
        Dim UltraGridColumn168 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYEE_NAME")
        Dim UltraGridColumn169 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ADDR_1")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_11_WireTransfers))
        Dim UltraGridColumn170 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ADDR_2")
        Dim UltraGridColumn171 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ADDR_3")
        Dim UltraGridColumn172 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CITY")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn173 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATE")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn174 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ZIPCODE")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn175 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COUNTRY")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn176 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_ACCT_ID")
        Dim UltraGridColumn177 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_NO")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn178 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMOUNT")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn179 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_DATE")
        Dim UltraGridColumn180 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_BATCH_NO")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn181 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_CURRENCY_ID")
        Dim UltraGridColumn182 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn183 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_BANK_ID")
        Dim UltraGridColumn184 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_NAME")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance35 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance12})
        Dim UltraGridColumn185 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_IBAN")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance36 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance19})
        Dim UltraGridColumn186 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_SWIFT")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance37 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance22})
        Dim UltraGridColumn187 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_ACC_NO")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance38 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance23})
        Dim UltraGridColumn188 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_DESCRIPTION")
        Dim UltraGridColumn189 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_COUNTRY_ID")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance39 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNullOrEmpty, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance25})
        Dim UltraGridColumn190 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYEE_REF_CODE")
        Dim UltraGridColumn191 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_FILENAME")
        Dim UltraGridColumn192 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_PRIORITY")
        Dim UltraGridColumn193 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_METHOD")
        Dim UltraGridColumn194 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MissingBankInfo")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance40 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, True, False, GetType(Boolean))}, New Infragistics.Win.Appearance() {Appearance26})
        Dim UltraGridColumn195 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WasAlreadyInACHFile")
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance41 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Y", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance27})
        Dim UltraGridColumn196 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IncludedInACHFile")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn197 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance42 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, True, False, GetType(Boolean))}, New Infragistics.Win.Appearance() {Appearance29})
        Dim UltraGridColumn198 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VendorStandardEntryClassCode")
        Dim UltraGridColumn199 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_ADDR_1")
        Dim UltraGridColumn200 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_ADDR_2")
        Dim UltraGridColumn201 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_ADDR_3")
        Dim UltraGridColumn202 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_CITY")
        Dim UltraGridColumn203 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_STATE")
        Dim UltraGridColumn204 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_ZIPCODE")
        Dim UltraGridColumn205 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_COUNTRY")
        Dim SummarySettings9 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("TotAmount", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "AMOUNT", 14, True, "CASH_DISBURSEMENT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand11 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TORSATRA_WIRE_TRANSFER_MT103", -1)
        Dim UltraGridColumn206 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_ROWID")
        Dim UltraGridColumn207 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_BANK_ACCOUNT_ID")
        Dim UltraGridColumn208 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_CONTROL_NO")
        Dim UltraGridColumn209 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_CREATED_DATE")
        Dim UltraGridColumn210 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_CREATED_BY")
        Dim UltraGridColumn211 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_TOTAL_LINE_CHARS")
        Dim UltraGridColumn212 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_RECORD_TYPE")
        Dim UltraGridColumn213 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_1_SendingFinancialInstitutionInformation")
        Dim UltraGridColumn214 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_2_MessageType_Or_ReceivingFinancialInstitutionInformation")
        Dim UltraGridColumn215 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_3_AdditionalTagInformation")
        Dim UltraGridColumn216 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Beginning")
        Dim UltraGridColumn217 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_20")
        Dim UltraGridColumn218 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_21F")
        Dim UltraGridColumn219 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_23E")
        Dim UltraGridColumn220 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_32A")
        Dim UltraGridColumn221 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_36")
        Dim UltraGridColumn222 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_50")
        Dim UltraGridColumn223 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_52")
        Dim UltraGridColumn224 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_53")
        Dim UltraGridColumn225 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_56")
        Dim UltraGridColumn226 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_57")
        Dim UltraGridColumn227 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_59")
        Dim UltraGridColumn228 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_70")
        Dim UltraGridColumn229 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_Tag_71A")
        Dim UltraGridColumn230 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Block_4_End")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.CmboWireTransfersAccounts = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DT_SettlementDate = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.Btn_Exp_Excel_WT_DETAILS = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_SHOW_WT_GRID = New System.Windows.Forms.Label()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DT_ChequeDate = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.BtnCreateWTFile = New Infragistics.Win.Misc.UltraButton()
        Me.BtnRefreshChecks = New Infragistics.Win.Misc.UltraButton()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.DGV_CASH_DISBURSEMENT_WIRE = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CASH_DISBURSEMENTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsWire = New ZENDEVIK.DsWire()
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TORSATRA_MT103BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TBFileLink = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelHyperlink = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.LBL_TOT_ROWS_DGV = New System.Windows.Forms.Label()
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.CmboWireTransfersAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DT_SettlementDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DT_ChequeDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_CASH_DISBURSEMENT_WIRE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CASH_DISBURSEMENTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsWire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TORSATRA_MT103BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TBFileLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CmboWireTransfersAccounts)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.DT_SettlementDate)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Exp_Excel_WT_DETAILS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_SHOW_WT_GRID)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label2)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.DT_ChequeDate)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LblTitle)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnCreateWTFile)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnRefreshChecks)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ShapeContainer2)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1120, 136)
        Me.UltraPanel1.TabIndex = 0
        '
        'CmboWireTransfersAccounts
        '
        Me.CmboWireTransfersAccounts.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "CmboWireTransfersAccountsVal", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CmboWireTransfersAccounts.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CmboWireTransfersAccounts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmboWireTransfersAccounts.LimitToList = True
        Me.CmboWireTransfersAccounts.Location = New System.Drawing.Point(109, 47)
        Me.CmboWireTransfersAccounts.Name = "CmboWireTransfersAccounts"
        Me.CmboWireTransfersAccounts.Size = New System.Drawing.Size(158, 23)
        Me.CmboWireTransfersAccounts.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.CmboWireTransfersAccounts.TabIndex = 128
        Me.CmboWireTransfersAccounts.Text = My.MySettings.Default.CmboWireTransfersAccountsVal
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label5, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "Settlement Date:"
        '
        'DT_SettlementDate
        '
        Appearance13.TextHAlignAsString = "Center"
        Me.DT_SettlementDate.Appearance = Appearance13
        Me.DT_SettlementDate.DateButtons.Add(DateButton2)
        Me.DT_SettlementDate.Location = New System.Drawing.Point(109, 103)
        Me.DT_SettlementDate.Name = "DT_SettlementDate"
        Me.DT_SettlementDate.NonAutoSizeHeight = 21
        Me.DT_SettlementDate.Size = New System.Drawing.Size(158, 21)
        Me.DT_SettlementDate.TabIndex = 124
        '
        'Btn_Exp_Excel_WT_DETAILS
        '
        Me.Btn_Exp_Excel_WT_DETAILS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel_WT_DETAILS.Appearance = Appearance1
        Me.Btn_Exp_Excel_WT_DETAILS.Location = New System.Drawing.Point(797, 13)
        Me.Btn_Exp_Excel_WT_DETAILS.Name = "Btn_Exp_Excel_WT_DETAILS"
        Me.Btn_Exp_Excel_WT_DETAILS.Size = New System.Drawing.Size(10, 10)
        Me.Btn_Exp_Excel_WT_DETAILS.TabIndex = 119
        Me.Btn_Exp_Excel_WT_DETAILS.Visible = False
        '
        'LBL_SHOW_WT_GRID
        '
        Me.LBL_SHOW_WT_GRID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_SHOW_WT_GRID.AutoSize = True
        Me.LBL_SHOW_WT_GRID.Location = New System.Drawing.Point(864, 9)
        Me.LBL_SHOW_WT_GRID.Name = "LBL_SHOW_WT_GRID"
        Me.LBL_SHOW_WT_GRID.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_SHOW_WT_GRID, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_SHOW_WT_GRID.TabIndex = 123
        Me.LBL_SHOW_WT_GRID.Text = "."
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(283, 104)
        Me.CHK_SELECT_ALL_FILTERED.Name = "CHK_SELECT_ALL_FILTERED"
        Me.CHK_SELECT_ALL_FILTERED.Size = New System.Drawing.Size(131, 17)
        Me.CHK_SELECT_ALL_FILTERED.TabIndex = 123
        Me.CHK_SELECT_ALL_FILTERED.Text = "Select all filtered rows"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label2.TabIndex = 121
        Me.Label2.Text = "Check Date >= :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Account:"
        '
        'DT_ChequeDate
        '
        Appearance11.TextHAlignAsString = "Center"
        Me.DT_ChequeDate.Appearance = Appearance11
        Me.DT_ChequeDate.DateButtons.Add(DateButton1)
        Me.DT_ChequeDate.Location = New System.Drawing.Point(109, 76)
        Me.DT_ChequeDate.Name = "DT_ChequeDate"
        Me.DT_ChequeDate.NonAutoSizeHeight = 21
        Me.DT_ChequeDate.Size = New System.Drawing.Size(158, 21)
        Me.DT_ChequeDate.TabIndex = 118
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitle.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblTitle.Location = New System.Drawing.Point(12, 7)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(146, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTitle, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblTitle.TabIndex = 115
        Me.LblTitle.Text = "Wire Transfers"
        '
        'BtnCreateWTFile
        '
        Me.BtnCreateWTFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.Image = My.Resources.Resources.Process
        Me.BtnCreateWTFile.Appearance = Appearance7
        Me.BtnCreateWTFile.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnCreateWTFile.Location = New System.Drawing.Point(944, 54)
        Me.BtnCreateWTFile.Name = "BtnCreateWTFile"
        Me.BtnCreateWTFile.Size = New System.Drawing.Size(165, 44)
        Me.BtnCreateWTFile.TabIndex = 114
        Me.BtnCreateWTFile.Text = "Create Wire Transfer file with Flagged checks"
        '
        'BtnRefreshChecks
        '
        Appearance20.Image = My.Resources.Resources.Refresh
        Me.BtnRefreshChecks.Appearance = Appearance20
        Me.BtnRefreshChecks.ImageSize = New System.Drawing.Size(30, 30)
        Me.BtnRefreshChecks.Location = New System.Drawing.Point(283, 49)
        Me.BtnRefreshChecks.Name = "BtnRefreshChecks"
        Me.BtnRefreshChecks.Size = New System.Drawing.Size(107, 49)
        Me.BtnRefreshChecks.TabIndex = 113
        Me.BtnRefreshChecks.Text = "Refresh Records"
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(1120, 136)
        Me.ShapeContainer2.TabIndex = 0
        Me.ShapeContainer2.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(189, Byte), Integer))
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 14
        Me.LineShape1.X2 = 1108
        Me.LineShape1.Y1 = 35
        Me.LineShape1.Y2 = 35
        '
        'Btn_Exp_Excel
        '
        Me.Btn_Exp_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.Image = My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance16
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1084, 148)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 116
        '
        'DGV_CASH_DISBURSEMENT_WIRE
        '
        Me.DGV_CASH_DISBURSEMENT_WIRE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_CASH_DISBURSEMENT_WIRE.DataSource = Me.CASH_DISBURSEMENTBindingSource
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn164.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn164.Header.Caption = "Bank Acc Id"
        UltraGridColumn164.Header.VisiblePosition = 0
        UltraGridColumn164.Hidden = True
        UltraGridColumn165.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn165.Header.Caption = "Bank Acc Curr"
        UltraGridColumn165.Header.VisiblePosition = 1
        UltraGridColumn165.Hidden = True
        UltraGridColumn166.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance10.TextHAlignAsString = "Right"
        UltraGridColumn166.CellAppearance = Appearance10
        UltraGridColumn166.Header.Caption = "Control #"
        UltraGridColumn166.Header.VisiblePosition = 28
        UltraGridColumn166.Width = 38
        UltraGridColumn167.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn167.Header.Caption = "Vendor Id"
        UltraGridColumn167.Header.VisiblePosition = 2
        UltraGridColumn167.Width = 44
        UltraGridColumn168.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn168.Header.Caption = "Vendor Name"
        UltraGridColumn168.Header.VisiblePosition = 3
        UltraGridColumn168.Width = 106
        UltraGridColumn169.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        UltraGridColumn169.Header.Appearance = Appearance8
        UltraGridColumn169.Header.Caption = "Vendor Addr 1"
        UltraGridColumn169.Header.ToolTipText = "Vendor Address"
        UltraGridColumn169.Header.VisiblePosition = 4
        UltraGridColumn169.Hidden = True
        UltraGridColumn169.Width = 60
        UltraGridColumn170.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn170.Header.Caption = "Vendor Addr 2"
        UltraGridColumn170.Header.VisiblePosition = 5
        UltraGridColumn170.Hidden = True
        UltraGridColumn170.Width = 63
        UltraGridColumn171.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn171.Header.Caption = "Vendor Addr 3"
        UltraGridColumn171.Header.VisiblePosition = 6
        UltraGridColumn171.Hidden = True
        UltraGridColumn171.Width = 73
        UltraGridColumn172.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        UltraGridColumn172.Header.Appearance = Appearance9
        UltraGridColumn172.Header.Caption = "Vendor City"
        UltraGridColumn172.Header.ToolTipText = "Vendor Address"
        UltraGridColumn172.Header.VisiblePosition = 7
        UltraGridColumn172.Hidden = True
        UltraGridColumn172.Width = 80
        UltraGridColumn173.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance14.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        UltraGridColumn173.Header.Appearance = Appearance14
        UltraGridColumn173.Header.Caption = "Vendor State"
        UltraGridColumn173.Header.ToolTipText = "Vendor Address"
        UltraGridColumn173.Header.VisiblePosition = 8
        UltraGridColumn173.Hidden = True
        UltraGridColumn173.Width = 87
        UltraGridColumn174.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance15.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        UltraGridColumn174.Header.Appearance = Appearance15
        UltraGridColumn174.Header.Caption = "Vendor ZipCode"
        UltraGridColumn174.Header.ToolTipText = "Vendor Address"
        UltraGridColumn174.Header.VisiblePosition = 9
        UltraGridColumn174.Hidden = True
        UltraGridColumn174.Width = 91
        UltraGridColumn175.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance17.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        UltraGridColumn175.Header.Appearance = Appearance17
        UltraGridColumn175.Header.Caption = "Vendor Country"
        UltraGridColumn175.Header.ToolTipText = "Vendor Address"
        UltraGridColumn175.Header.VisiblePosition = 10
        UltraGridColumn175.Hidden = True
        UltraGridColumn175.Width = 96
        UltraGridColumn176.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn176.Header.Caption = "Vendor Bank Acc Id"
        UltraGridColumn176.Header.VisiblePosition = 17
        UltraGridColumn176.Width = 90
        UltraGridColumn177.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn177.CellAppearance = Appearance3
        UltraGridColumn177.Header.Caption = "Check #"
        UltraGridColumn177.Header.VisiblePosition = 29
        UltraGridColumn177.Width = 40
        UltraGridColumn178.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance6.TextHAlignAsString = "Right"
        UltraGridColumn178.CellAppearance = Appearance6
        UltraGridColumn178.Format = "C2"
        UltraGridColumn178.Header.Caption = "Amount"
        UltraGridColumn178.Header.VisiblePosition = 31
        UltraGridColumn178.Width = 42
        UltraGridColumn179.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn179.Header.Caption = "Check Date"
        UltraGridColumn179.Header.VisiblePosition = 33
        UltraGridColumn179.Width = 29
        UltraGridColumn180.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn180.CellAppearance = Appearance4
        UltraGridColumn180.Header.Caption = "Batch #"
        UltraGridColumn180.Header.VisiblePosition = 27
        UltraGridColumn180.Hidden = True
        UltraGridColumn180.Width = 60
        UltraGridColumn181.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn181.Header.Caption = "Check Curr"
        UltraGridColumn181.Header.VisiblePosition = 30
        UltraGridColumn181.Hidden = True
        UltraGridColumn181.Width = 62
        UltraGridColumn182.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance2.TextHAlignAsString = "Center"
        UltraGridColumn182.CellAppearance = Appearance2
        UltraGridColumn182.Header.Caption = "Check Status"
        UltraGridColumn182.Header.VisiblePosition = 32
        UltraGridColumn182.Hidden = True
        UltraGridColumn183.Header.Caption = "Vendor Bank Id"
        UltraGridColumn183.Header.VisiblePosition = 11
        UltraGridColumn183.Width = 155
        UltraGridColumn184.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn184.Header.Caption = "Vendor Bank Name"
        UltraGridColumn184.Header.VisiblePosition = 12
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn184.ValueBasedAppearance = ConditionValueAppearance35
        UltraGridColumn184.Width = 68
        UltraGridColumn185.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        UltraGridColumn185.Header.Appearance = Appearance18
        UltraGridColumn185.Header.Caption = "Routing# "
        UltraGridColumn185.Header.ToolTipText = "This information is stored in the IBAN field within the Vendor's Bank"
        UltraGridColumn185.Header.VisiblePosition = 14
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn185.ValueBasedAppearance = ConditionValueAppearance36
        UltraGridColumn185.Width = 61
        Appearance21.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        UltraGridColumn186.Header.Appearance = Appearance21
        UltraGridColumn186.Header.Caption = "Transit#"
        UltraGridColumn186.Header.ToolTipText = "This information is stored in the SWIFT field within the Vendor's Bank"
        UltraGridColumn186.Header.VisiblePosition = 15
        Appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn186.ValueBasedAppearance = ConditionValueAppearance37
        UltraGridColumn186.Width = 76
        UltraGridColumn187.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn187.Header.Caption = "Vendor Bank Acc No."
        UltraGridColumn187.Header.VisiblePosition = 16
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn187.ValueBasedAppearance = ConditionValueAppearance38
        UltraGridColumn187.Width = 55
        UltraGridColumn188.Header.Caption = "Vendor Bank Desc"
        UltraGridColumn188.Header.VisiblePosition = 13
        UltraGridColumn188.Hidden = True
        UltraGridColumn188.Width = 82
        UltraGridColumn189.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance24.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        UltraGridColumn189.Header.Appearance = Appearance24
        UltraGridColumn189.Header.Caption = "Vendor Bank Country Id"
        UltraGridColumn189.Header.ToolTipText = "This is part of Tag 57"
        UltraGridColumn189.Header.VisiblePosition = 25
        UltraGridColumn189.Hidden = True
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn189.ValueBasedAppearance = ConditionValueAppearance39
        UltraGridColumn189.Width = 60
        UltraGridColumn190.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn190.Header.Caption = "Payee Ref Code"
        UltraGridColumn190.Header.ToolTipText = "Doucle click to add notes"
        UltraGridColumn190.Header.VisiblePosition = 34
        UltraGridColumn190.Width = 91
        UltraGridColumn191.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn191.Header.Caption = "File Name"
        UltraGridColumn191.Header.VisiblePosition = 39
        UltraGridColumn191.Width = 58
        UltraGridColumn192.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn192.Header.Caption = "Vendor Priority"
        UltraGridColumn192.Header.VisiblePosition = 26
        UltraGridColumn192.Hidden = True
        UltraGridColumn192.Width = 108
        UltraGridColumn193.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn193.Header.Caption = "Payment Method"
        UltraGridColumn193.Header.VisiblePosition = 36
        UltraGridColumn193.Hidden = True
        UltraGridColumn193.Width = 123
        UltraGridColumn194.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn194.Header.Caption = "Missing Bank Info"
        UltraGridColumn194.Header.VisiblePosition = 35
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn194.ValueBasedAppearance = ConditionValueAppearance40
        UltraGridColumn194.Width = 51
        UltraGridColumn195.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance48.TextHAlignAsString = "Center"
        UltraGridColumn195.CellAppearance = Appearance48
        UltraGridColumn195.Header.Caption = "Already in Wire Transfer"
        UltraGridColumn195.Header.VisiblePosition = 37
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn195.ValueBasedAppearance = ConditionValueAppearance41
        UltraGridColumn195.Width = 42
        UltraGridColumn196.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance28.TextHAlignAsString = "Center"
        UltraGridColumn196.CellAppearance = Appearance28
        UltraGridColumn196.Header.Caption = "Included In current file"
        UltraGridColumn196.Header.VisiblePosition = 40
        UltraGridColumn196.Hidden = True
        UltraGridColumn196.Width = 111
        UltraGridColumn197.Header.VisiblePosition = 41
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn197.ValueBasedAppearance = ConditionValueAppearance42
        UltraGridColumn197.Width = 29
        UltraGridColumn198.Header.VisiblePosition = 38
        UltraGridColumn198.Hidden = True
        UltraGridColumn198.Width = 123
        UltraGridColumn199.Header.Caption = "Vendor Bank Add 1"
        UltraGridColumn199.Header.VisiblePosition = 18
        UltraGridColumn199.Hidden = True
        UltraGridColumn199.Width = 124
        UltraGridColumn200.Header.Caption = "Vendor Bank Add 2"
        UltraGridColumn200.Header.VisiblePosition = 19
        UltraGridColumn200.Hidden = True
        UltraGridColumn200.Width = 84
        UltraGridColumn201.Header.Caption = "Vendor Bank Add 3"
        UltraGridColumn201.Header.VisiblePosition = 20
        UltraGridColumn201.Hidden = True
        UltraGridColumn201.Width = 91
        UltraGridColumn202.Header.Caption = "Vendor Bank City"
        UltraGridColumn202.Header.VisiblePosition = 21
        UltraGridColumn202.Hidden = True
        UltraGridColumn202.Width = 87
        UltraGridColumn203.Header.Caption = "Vendor Bank State"
        UltraGridColumn203.Header.VisiblePosition = 22
        UltraGridColumn203.Hidden = True
        UltraGridColumn203.Width = 103
        UltraGridColumn204.Header.Caption = "Vendor Bank Zip Code"
        UltraGridColumn204.Header.VisiblePosition = 23
        UltraGridColumn204.Hidden = True
        UltraGridColumn204.Width = 80
        UltraGridColumn205.Header.Caption = "Vendor Bank Country"
        UltraGridColumn205.Header.VisiblePosition = 24
        UltraGridColumn205.Hidden = True
        UltraGridColumn205.Width = 79
        UltraGridBand9.Columns.AddRange(New Object() {UltraGridColumn164, UltraGridColumn165, UltraGridColumn166, UltraGridColumn167, UltraGridColumn168, UltraGridColumn169, UltraGridColumn170, UltraGridColumn171, UltraGridColumn172, UltraGridColumn173, UltraGridColumn174, UltraGridColumn175, UltraGridColumn176, UltraGridColumn177, UltraGridColumn178, UltraGridColumn179, UltraGridColumn180, UltraGridColumn181, UltraGridColumn182, UltraGridColumn183, UltraGridColumn184, UltraGridColumn185, UltraGridColumn186, UltraGridColumn187, UltraGridColumn188, UltraGridColumn189, UltraGridColumn190, UltraGridColumn191, UltraGridColumn192, UltraGridColumn193, UltraGridColumn194, UltraGridColumn195, UltraGridColumn196, UltraGridColumn197, UltraGridColumn198, UltraGridColumn199, UltraGridColumn200, UltraGridColumn201, UltraGridColumn202, UltraGridColumn203, UltraGridColumn204, UltraGridColumn205})
        Appearance30.FontData.BoldAsString = "True"
        Appearance30.TextHAlignAsString = "Right"
        SummarySettings9.Appearance = Appearance30
        SummarySettings9.DisplayFormat = "{0:###,###,###.00}"
        SummarySettings9.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings9.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows
        UltraGridBand9.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings9})
        UltraGridBand9.SummaryFooterCaption = ""
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.BandsSerializer.Add(UltraGridBand9)
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_DISBURSEMENT_WIRE.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_CASH_DISBURSEMENT_WIRE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_CASH_DISBURSEMENT_WIRE.Location = New System.Drawing.Point(13, 179)
        Me.DGV_CASH_DISBURSEMENT_WIRE.Name = "DGV_CASH_DISBURSEMENT_WIRE"
        Me.DGV_CASH_DISBURSEMENT_WIRE.Size = New System.Drawing.Size(1096, 529)
        Me.DGV_CASH_DISBURSEMENT_WIRE.TabIndex = 117
        Me.DGV_CASH_DISBURSEMENT_WIRE.Text = "Wire Transfer Records"
        '
        'CASH_DISBURSEMENTBindingSource
        '
        Me.CASH_DISBURSEMENTBindingSource.DataMember = "CASH_DISBURSEMENT"
        Me.CASH_DISBURSEMENTBindingSource.DataSource = Me.DsWire
        '
        'DsWire
        '
        Me.DsWire.DataSetName = "DsWire"
        Me.DsWire.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DGV_WIRE_TRANSFER_RECORDS_HIDDEN
        '
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.DataSource = Me.TORSATRA_MT103BindingSource
        UltraGridColumn206.Header.VisiblePosition = 0
        UltraGridColumn207.Header.VisiblePosition = 1
        UltraGridColumn208.Header.VisiblePosition = 2
        UltraGridColumn209.Header.VisiblePosition = 3
        UltraGridColumn210.Header.VisiblePosition = 4
        UltraGridColumn211.Header.VisiblePosition = 5
        UltraGridColumn212.Header.VisiblePosition = 6
        UltraGridColumn213.Header.VisiblePosition = 7
        UltraGridColumn214.Header.VisiblePosition = 8
        UltraGridColumn215.Header.VisiblePosition = 9
        UltraGridColumn216.Header.VisiblePosition = 10
        UltraGridColumn217.Header.VisiblePosition = 11
        UltraGridColumn218.Header.VisiblePosition = 12
        UltraGridColumn219.Header.VisiblePosition = 13
        UltraGridColumn220.Header.VisiblePosition = 14
        UltraGridColumn221.Header.VisiblePosition = 15
        UltraGridColumn222.Header.VisiblePosition = 16
        UltraGridColumn223.Header.VisiblePosition = 17
        UltraGridColumn224.Header.VisiblePosition = 18
        UltraGridColumn225.Header.VisiblePosition = 19
        UltraGridColumn226.Header.VisiblePosition = 20
        UltraGridColumn227.Header.VisiblePosition = 21
        UltraGridColumn228.Header.VisiblePosition = 22
        UltraGridColumn229.Header.VisiblePosition = 23
        UltraGridColumn230.Header.VisiblePosition = 24
        UltraGridBand11.Columns.AddRange(New Object() {UltraGridColumn206, UltraGridColumn207, UltraGridColumn208, UltraGridColumn209, UltraGridColumn210, UltraGridColumn211, UltraGridColumn212, UltraGridColumn213, UltraGridColumn214, UltraGridColumn215, UltraGridColumn216, UltraGridColumn217, UltraGridColumn218, UltraGridColumn219, UltraGridColumn220, UltraGridColumn221, UltraGridColumn222, UltraGridColumn223, UltraGridColumn224, UltraGridColumn225, UltraGridColumn226, UltraGridColumn227, UltraGridColumn228, UltraGridColumn229, UltraGridColumn230})
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.DisplayLayout.BandsSerializer.Add(UltraGridBand11)
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Location = New System.Drawing.Point(13, 406)
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Name = "DGV_WIRE_TRANSFER_RECORDS_HIDDEN"
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Size = New System.Drawing.Size(1095, 302)
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.TabIndex = 118
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Text = "Wire Transfer Records (Hidden)"
        Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN.Visible = False
        '
        'TORSATRA_MT103BindingSource
        '
        Me.TORSATRA_MT103BindingSource.DataMember = "TORSATRA_WIRE_TRANSFER_MT103"
        Me.TORSATRA_MT103BindingSource.DataSource = Me.DsWire
        '
        'TBFileLink
        '
        Me.TBFileLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance31.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance31.FontData.UnderlineAsString = "True"
        Appearance31.ForeColor = System.Drawing.Color.Blue
        Me.TBFileLink.Appearance = Appearance31
        Me.TBFileLink.Location = New System.Drawing.Point(609, 152)
        Me.TBFileLink.Name = "TBFileLink"
        Me.TBFileLink.Size = New System.Drawing.Size(469, 21)
        Me.TBFileLink.TabIndex = 120
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.Location = New System.Drawing.Point(510, 156)
        Me.LabelHyperlink.Name = "LabelHyperlink"
        Me.LabelHyperlink.Size = New System.Drawing.Size(93, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelHyperlink, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelHyperlink.TabIndex = 121
        Me.LabelHyperlink.Text = "Wire Transfer File:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'LBL_TOT_ROWS_DGV
        '
        Me.LBL_TOT_ROWS_DGV.AutoSize = True
        Me.LBL_TOT_ROWS_DGV.Location = New System.Drawing.Point(13, 156)
        Me.LBL_TOT_ROWS_DGV.Name = "LBL_TOT_ROWS_DGV"
        Me.LBL_TOT_ROWS_DGV.Size = New System.Drawing.Size(70, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_TOT_ROWS_DGV, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_TOT_ROWS_DGV.TabIndex = 122
        Me.LBL_TOT_ROWS_DGV.Text = "Total Checks"
        '
        'CHKB_RESET_GRID_LAYOUT
        '
        Me.CHKB_RESET_GRID_LAYOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance47.FontData.SizeInPoints = 7.0!
        Appearance47.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance47
        Me.CHKB_RESET_GRID_LAYOUT.BackColor = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHKB_RESET_GRID_LAYOUT.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKB_RESET_GRID_LAYOUT.Location = New System.Drawing.Point(972, 714)
        Me.CHKB_RESET_GRID_LAYOUT.Name = "CHKB_RESET_GRID_LAYOUT"
        Me.CHKB_RESET_GRID_LAYOUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHKB_RESET_GRID_LAYOUT.Size = New System.Drawing.Size(133, 18)
        Me.CHKB_RESET_GRID_LAYOUT.TabIndex = 124
        Me.CHKB_RESET_GRID_LAYOUT.Text = "Reset columns \ position"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 50000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2013
        Me.UltraToolTipManager1.InitialDelay = 50
        Me.UltraToolTipManager1.UseAppStyling = False
        '
        'AppStylistRuntime1
        '
        '
        'InboxControlStyler1
        '
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.TORSATRA365_Logo_Apps
        Me.PictureBox1.Location = New System.Drawing.Point(495, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 125
        Me.PictureBox1.TabStop = False
        '
        'F_11_WireTransfers
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1120, 738)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.Controls.Add(Me.DGV_CASH_DISBURSEMENT_WIRE)
        Me.Controls.Add(Me.LBL_TOT_ROWS_DGV)
        Me.Controls.Add(Me.TBFileLink)
        Me.Controls.Add(Me.LabelHyperlink)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.Btn_Exp_Excel)
        Me.Controls.Add(Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "F_11_WireTransfers"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Wire Transfers"
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.CmboWireTransfersAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_SettlementDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_ChequeDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_CASH_DISBURSEMENT_WIRE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CASH_DISBURSEMENTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsWire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_WIRE_TRANSFER_RECORDS_HIDDEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TORSATRA_MT103BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TBFileLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Btn_Exp_Excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents BtnCreateWTFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnRefreshChecks As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DGV_CASH_DISBURSEMENT_WIRE As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CASH_DISBURSEMENTBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DT_ChequeDate As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DGV_WIRE_TRANSFER_RECORDS_HIDDEN As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Btn_Exp_Excel_WT_DETAILS As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TBFileLink As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LabelHyperlink As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CHK_SELECT_ALL_FILTERED As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents LBL_TOT_ROWS_DGV As System.Windows.Forms.Label
    Friend WithEvents LBL_SHOW_WT_GRID As System.Windows.Forms.Label
    Friend WithEvents CHKB_RESET_GRID_LAYOUT As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DT_SettlementDate As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents CmboWireTransfersAccounts As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents TORSATRA_MT103BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DsWire As ZENDEVIK.DsWire
End Class
