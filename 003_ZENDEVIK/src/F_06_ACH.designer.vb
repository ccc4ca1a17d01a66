Partial Class F_06_ACH
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CASH_DISBURSEMENT", -1)
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BANK_ACCOUNT_ID")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CONTROL_NO")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VENDOR_ID")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYEE_NAME")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ADDR_1")
        Dim Appearance3s As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_06_ACH))
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ADDR_2")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ADDR_3")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CITY")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATE")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ZIPCODE")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COUNTRY")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_ACCT_ID")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_NO")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMOUNT")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_DATE")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_BATCH_NO")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CHECK_CURRENCY_ID")
        Dim UltraGridColumn80 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("STATUS")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn81 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_NAME")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNull, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance12})
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_IBAN")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNull, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance14})
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_SWIFT")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNull, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance16})
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_ACC_NO")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance4 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNull, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance17})
        Dim UltraGridColumn85 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_BANK_COUNTRY_ID")
        Dim Appearance18s As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance5 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNull, Nothing, True, GetType(Object))}, New Infragistics.Win.Appearance() {Appearance19})
        Dim UltraGridColumn86 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYEE_REF_CODE")
        Dim UltraGridColumn87 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_FILENAME")
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VEND_PRIORITY")
        Dim UltraGridColumn89 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PAYMENT_METHOD")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VendorStandardEntryClassCode")
        Dim Appearance20s As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21s As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22s As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance6 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.IsNull, Nothing, True, GetType(Object)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "CCD", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "PPD", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance20s, Appearance21s, Appearance22s})
        Dim UltraGridColumn91 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MissingBankInfo")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance7 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, True, False, GetType(Boolean))}, New Infragistics.Win.Appearance() {Appearance23})
        Dim UltraGridColumn92 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WasAlreadyInACHFile")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance8 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Y", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance25})
        Dim UltraGridColumn93 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IncludedInACHFile")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn94 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Flag")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance9 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, True, False, GetType(Boolean))}, New Infragistics.Win.Appearance() {Appearance27})
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("TotAmount", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "AMOUNT", 14, True, "CASH_DISBURSEMENT", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TORSATRA_ACH", -1)
        Dim UltraGridColumn95 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_ROWID")
        Dim UltraGridColumn96 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_BANK_ACCOUNT_ID")
        Dim UltraGridColumn97 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_CONTROL_NO")
        Dim UltraGridColumn98 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_CREATED_DATE")
        Dim UltraGridColumn99 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_CREATED_BY")
        Dim UltraGridColumn100 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_TOTAL_LINE_CHARS")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance10 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "94", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.NotEquals, "94", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance30, Appearance31})
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TORSATRA_RECORD_TYPE")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance11 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "File Header Record", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Batch Header Record", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Entry Detail Record", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Batch Control Record", False, GetType(String)), New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "File Control Record", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance32, Appearance33, Appearance34, Appearance35, Appearance36})
        Dim UltraGridColumn102 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("All_RecordTypeCode")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_PriorityCode")
        Dim UltraGridColumn104 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_ImmediateDestination")
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_ImmediateOrigin")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_FileCreationDate")
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_FileCreationTime")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_FileIDModifier")
        Dim UltraGridColumn109 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_RecordSize")
        Dim UltraGridColumn110 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_BlockingFactor")
        Dim UltraGridColumn111 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_FormatCode")
        Dim UltraGridColumn112 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_ImmediateDestinationName")
        Dim UltraGridColumn113 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_ImmediateOriginName")
        Dim UltraGridColumn114 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fhr_ReferenceCode")
        Dim UltraGridColumn115 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_ServiceClassCode")
        Dim UltraGridColumn116 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_CompanyName")
        Dim UltraGridColumn117 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_CompanyDiscretionaryData")
        Dim UltraGridColumn118 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_CompanyIdentification")
        Dim UltraGridColumn119 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_StandardEntryClassCode")
        Dim UltraGridColumn120 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_CompanyEntryDescription")
        Dim UltraGridColumn121 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_CompanyDescriptiveDate")
        Dim UltraGridColumn122 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_EffectiveEntryDate")
        Dim UltraGridColumn123 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_SettlementDate")
        Dim UltraGridColumn124 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_OriginatorStatusCode")
        Dim UltraGridColumn125 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_OriginatingDFIIdentification")
        Dim UltraGridColumn126 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bhr_BatchNumber")
        Dim UltraGridColumn127 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_TransactionCode")
        Dim UltraGridColumn128 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_ReceivingDFIIdentification")
        Dim UltraGridColumn129 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_CheckDigit")
        Dim UltraGridColumn130 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_DFIAccountNumber")
        Dim UltraGridColumn131 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_Amount")
        Dim UltraGridColumn132 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_IdentificationNumber")
        Dim UltraGridColumn133 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_ReceivingCompanyName")
        Dim UltraGridColumn134 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_DiscretionaryData")
        Dim UltraGridColumn135 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_AddendaRecordIndicator")
        Dim UltraGridColumn136 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Edr_TraceNumber")
        Dim UltraGridColumn137 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_ServiceClassCode")
        Dim UltraGridColumn138 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_EntryAddendaCount")
        Dim UltraGridColumn139 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_EntryHash")
        Dim UltraGridColumn140 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_TotalDebitEntryDollarAmount")
        Dim UltraGridColumn141 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_TotalDCreditEntryDollarAmount")
        Dim UltraGridColumn142 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_CompanyIdentification")
        Dim UltraGridColumn143 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_MessageAuthenticationCode")
        Dim UltraGridColumn144 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_Reserved")
        Dim UltraGridColumn145 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_OriginatingDFIIdentification")
        Dim UltraGridColumn146 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Bcr_BatchNumber")
        Dim UltraGridColumn147 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fcr_BatchCount")
        Dim UltraGridColumn148 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fcr_BlockCount")
        Dim UltraGridColumn149 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fcr_EntryAddendaCount")
        Dim UltraGridColumn150 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fcr_EntryHash")
        Dim UltraGridColumn151 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fcr_TotalDebitEntryDollarAmountinFile")
        Dim UltraGridColumn152 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fcr_TotalCreditEntryDollarAmountinFile")
        Dim UltraGridColumn153 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Fcr_Reserved")
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.CmboAchIatEftAccount = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.OP_ACHClassCode = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DT_SettlementDate = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.Btn_Exp_Excel_ACH = New Infragistics.Win.Misc.UltraButton()
        Me.LBL_SHOWACH_GRID = New System.Windows.Forms.Label()
        Me.CHK_SELECT_ALL_FILTERED = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DT_ChequeDate = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.BtnCreateACHFile = New Infragistics.Win.Misc.UltraButton()
        Me.BtnRefreshChecks = New Infragistics.Win.Misc.UltraButton()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Btn_Exp_Excel = New Infragistics.Win.Misc.UltraButton()
        Me.DGV_CASH_DISBURSEMENT = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CASH_DISBURSEMENTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsACH = New ZENDEVIK.DsACH()
        Me.DGV_ACH = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TORSATRA_ACHBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TBAchFileLink = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LabelHyperlink = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.LBL_TOT_ROWS_DGV = New System.Windows.Forms.Label()
        Me.CHKB_RESET_GRID_LAYOUT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TORSATRA_IATBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TORSATRA_EFT80BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TORSATRA_EFT1464BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.CmboAchIatEftAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OP_ACHClassCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DT_SettlementDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DT_ChequeDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_CASH_DISBURSEMENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CASH_DISBURSEMENTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_ACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TORSATRA_ACHBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TBAchFileLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TORSATRA_IATBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TORSATRA_EFT80BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TORSATRA_EFT1464BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CmboAchIatEftAccount)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.OP_ACHClassCode)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label5)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.DT_SettlementDate)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_Exp_Excel_ACH)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LBL_SHOWACH_GRID)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_SELECT_ALL_FILTERED)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label2)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.DT_ChequeDate)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LblTitle)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnCreateACHFile)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnRefreshChecks)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.ShapeContainer2)
        '
        'UltraPanel1
        '
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1120, 136)
        Me.UltraPanel1.TabIndex = 0
        '
        'CmboAchIatEftAccount
        '
        Me.CmboAchIatEftAccount.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.ZENDEVIK.My.MySettings.Default, "AchIatEftAccount", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CmboAchIatEftAccount.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CmboAchIatEftAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmboAchIatEftAccount.LimitToList = True
        Me.CmboAchIatEftAccount.Location = New System.Drawing.Point(109, 47)
        Me.CmboAchIatEftAccount.Name = "CmboAchIatEftAccount"
        Me.CmboAchIatEftAccount.Size = New System.Drawing.Size(158, 23)
        Me.CmboAchIatEftAccount.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.CmboAchIatEftAccount.TabIndex = 128
        Me.CmboAchIatEftAccount.Text = Global.ZENDEVIK.My.MySettings.Default.AchIatEftAccount
        '
        'OP_ACHClassCode
        '
        Me.OP_ACHClassCode.BorderStyle = Infragistics.Win.UIElementBorderStyle.WindowsVista
        Me.OP_ACHClassCode.CheckedIndex = 2
        Me.OP_ACHClassCode.ItemOrigin = New System.Drawing.Point(7, 4)
        ValueListItem1.DataValue = "CCD"
        ValueListItem1.DisplayText = "Vendors (CCD)"
        ValueListItem2.DataValue = "PPD"
        ValueListItem2.DisplayText = "Individuals (PPD)"
        ValueListItem3.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem3.DataValue = "%"
        ValueListItem3.DisplayText = "Review Records"
        Me.OP_ACHClassCode.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.OP_ACHClassCode.ItemSpacingVertical = 6
        Me.OP_ACHClassCode.Location = New System.Drawing.Point(273, 49)
        Me.OP_ACHClassCode.Name = "OP_ACHClassCode"
        Me.OP_ACHClassCode.Size = New System.Drawing.Size(125, 75)
        Me.OP_ACHClassCode.TabIndex = 126
        Me.OP_ACHClassCode.Text = "Review Records"
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.OP_ACHClassCode, UltraToolTipInfo1)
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
        Appearance1.TextHAlignAsString = "Center"
        Me.DT_SettlementDate.Appearance = Appearance1
        Me.DT_SettlementDate.DateButtons.Add(DateButton1)
        Me.DT_SettlementDate.Location = New System.Drawing.Point(109, 103)
        Me.DT_SettlementDate.Name = "DT_SettlementDate"
        Me.DT_SettlementDate.NonAutoSizeHeight = 21
        Me.DT_SettlementDate.Size = New System.Drawing.Size(158, 21)
        Me.DT_SettlementDate.TabIndex = 124
        '
        'Btn_Exp_Excel_ACH
        '
        Me.Btn_Exp_Excel_ACH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = Global.ZENDEVIK.My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel_ACH.Appearance = Appearance2
        Me.Btn_Exp_Excel_ACH.Location = New System.Drawing.Point(880, 13)
        Me.Btn_Exp_Excel_ACH.Name = "Btn_Exp_Excel_ACH"
        Me.Btn_Exp_Excel_ACH.Size = New System.Drawing.Size(10, 10)
        Me.Btn_Exp_Excel_ACH.TabIndex = 119
        Me.Btn_Exp_Excel_ACH.Visible = False
        '
        'LBL_SHOWACH_GRID
        '
        Me.LBL_SHOWACH_GRID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_SHOWACH_GRID.AutoSize = True
        Me.LBL_SHOWACH_GRID.Location = New System.Drawing.Point(864, 9)
        Me.LBL_SHOWACH_GRID.Name = "LBL_SHOWACH_GRID"
        Me.LBL_SHOWACH_GRID.Size = New System.Drawing.Size(10, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_SHOWACH_GRID, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_SHOWACH_GRID.TabIndex = 123
        Me.LBL_SHOWACH_GRID.Text = "."
        '
        'CHK_SELECT_ALL_FILTERED
        '
        Me.CHK_SELECT_ALL_FILTERED.AutoSize = True
        Me.CHK_SELECT_ALL_FILTERED.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SELECT_ALL_FILTERED.Location = New System.Drawing.Point(404, 104)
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
        Appearance3.TextHAlignAsString = "Center"
        Me.DT_ChequeDate.Appearance = Appearance3
        Me.DT_ChequeDate.DateButtons.Add(DateButton2)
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
        Me.LblTitle.Size = New System.Drawing.Size(53, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.LblTitle, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LblTitle.TabIndex = 115
        Me.LblTitle.Text = "ACH"
        '
        'BtnCreateACHFile
        '
        Me.BtnCreateACHFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.Image = Global.ZENDEVIK.My.Resources.Resources.Process
        Me.BtnCreateACHFile.Appearance = Appearance20
        Me.BtnCreateACHFile.ImageSize = New System.Drawing.Size(24, 24)
        Me.BtnCreateACHFile.Location = New System.Drawing.Point(952, 54)
        Me.BtnCreateACHFile.Name = "BtnCreateACHFile"
        Me.BtnCreateACHFile.Size = New System.Drawing.Size(157, 44)
        Me.BtnCreateACHFile.TabIndex = 114
        Me.BtnCreateACHFile.Text = "Create ACH file with Flagged checks"
        '
        'BtnRefreshChecks
        '
        Appearance21.Image = Global.ZENDEVIK.My.Resources.Resources.Refresh
        Me.BtnRefreshChecks.Appearance = Appearance21
        Me.BtnRefreshChecks.ImageSize = New System.Drawing.Size(30, 30)
        Me.BtnRefreshChecks.Location = New System.Drawing.Point(404, 49)
        Me.BtnRefreshChecks.Name = "BtnRefreshChecks"
        Me.BtnRefreshChecks.Size = New System.Drawing.Size(107, 49)
        Me.BtnRefreshChecks.TabIndex = 113
        Me.BtnRefreshChecks.Text = "Refresh Checks"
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
        Appearance22.Image = Global.ZENDEVIK.My.Resources.Resources.ExcelExport
        Me.Btn_Exp_Excel.Appearance = Appearance22
        Me.Btn_Exp_Excel.Location = New System.Drawing.Point(1084, 148)
        Me.Btn_Exp_Excel.Name = "Btn_Exp_Excel"
        Me.Btn_Exp_Excel.Size = New System.Drawing.Size(25, 25)
        Me.Btn_Exp_Excel.TabIndex = 116
        '
        'DGV_CASH_DISBURSEMENT
        '
        Me.DGV_CASH_DISBURSEMENT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_CASH_DISBURSEMENT.DataSource = Me.CASH_DISBURSEMENTBindingSource
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn62.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn62.Header.Caption = "Bank Acc Id"
        UltraGridColumn62.Header.VisiblePosition = 0
        UltraGridColumn62.Hidden = True
        UltraGridColumn63.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn63.Header.Caption = "Bank Acc Curr"
        UltraGridColumn63.Header.VisiblePosition = 1
        UltraGridColumn63.Hidden = True
        UltraGridColumn64.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance53.TextHAlignAsString = "Right"
        UltraGridColumn64.CellAppearance = Appearance53
        UltraGridColumn64.Header.Caption = "Control #"
        UltraGridColumn64.Header.VisiblePosition = 19
        UltraGridColumn64.Width = 41
        UltraGridColumn65.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn65.Header.Caption = "Vendor Id"
        UltraGridColumn65.Header.VisiblePosition = 2
        UltraGridColumn65.Width = 80
        UltraGridColumn66.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn66.Header.Caption = "Vendor Name"
        UltraGridColumn66.Header.VisiblePosition = 3
        UltraGridColumn66.Width = 104
        UltraGridColumn67.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance3s.Image = resources.GetObject("Appearance3.Image")
        UltraGridColumn67.Header.Appearance = Appearance3s
        UltraGridColumn67.Header.Caption = "Addr 1"
        UltraGridColumn67.Header.ToolTipText = "This is a required field for IAT"
        UltraGridColumn67.Header.VisiblePosition = 4
        UltraGridColumn67.Hidden = True
        UltraGridColumn67.Width = 60
        UltraGridColumn68.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn68.Header.Caption = "Addr 2"
        UltraGridColumn68.Header.VisiblePosition = 5
        UltraGridColumn68.Hidden = True
        UltraGridColumn68.Width = 63
        UltraGridColumn69.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn69.Header.Caption = "Addr 3"
        UltraGridColumn69.Header.VisiblePosition = 6
        UltraGridColumn69.Hidden = True
        UltraGridColumn69.Width = 73
        UltraGridColumn70.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        UltraGridColumn70.Header.Appearance = Appearance4
        UltraGridColumn70.Header.Caption = "City"
        UltraGridColumn70.Header.ToolTipText = "This is a required field for IAT"
        UltraGridColumn70.Header.VisiblePosition = 7
        UltraGridColumn70.Hidden = True
        UltraGridColumn70.Width = 80
        UltraGridColumn71.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        UltraGridColumn71.Header.Appearance = Appearance5
        UltraGridColumn71.Header.Caption = "State"
        UltraGridColumn71.Header.ToolTipText = "This is a required field for IAT"
        UltraGridColumn71.Header.VisiblePosition = 8
        UltraGridColumn71.Hidden = True
        UltraGridColumn71.Width = 87
        UltraGridColumn72.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        UltraGridColumn72.Header.Appearance = Appearance6
        UltraGridColumn72.Header.Caption = "ZipCode"
        UltraGridColumn72.Header.ToolTipText = "This is a required field for IAT"
        UltraGridColumn72.Header.VisiblePosition = 9
        UltraGridColumn72.Hidden = True
        UltraGridColumn72.Width = 91
        UltraGridColumn73.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance7.Image = resources.GetObject("Appearance7.Image")
        UltraGridColumn73.Header.Appearance = Appearance7
        UltraGridColumn73.Header.Caption = "Country"
        UltraGridColumn73.Header.ToolTipText = "This is a required field for IAT"
        UltraGridColumn73.Header.VisiblePosition = 10
        UltraGridColumn73.Hidden = True
        UltraGridColumn73.Width = 96
        UltraGridColumn74.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn74.Header.Caption = "Vendor Bank Acc Id"
        UltraGridColumn74.Header.VisiblePosition = 16
        UltraGridColumn74.Hidden = True
        UltraGridColumn74.Width = 113
        UltraGridColumn75.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance8.TextHAlignAsString = "Right"
        UltraGridColumn75.CellAppearance = Appearance8
        UltraGridColumn75.Header.Caption = "Check #"
        UltraGridColumn75.Header.VisiblePosition = 20
        UltraGridColumn75.Width = 57
        UltraGridColumn76.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance9.TextHAlignAsString = "Right"
        UltraGridColumn76.CellAppearance = Appearance9
        UltraGridColumn76.Format = "C2"
        UltraGridColumn76.Header.Caption = "Amount"
        UltraGridColumn76.Header.VisiblePosition = 22
        UltraGridColumn76.Width = 59
        UltraGridColumn77.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn77.Header.Caption = "Check Date"
        UltraGridColumn77.Header.VisiblePosition = 24
        UltraGridColumn77.Width = 43
        UltraGridColumn78.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance10.TextHAlignAsString = "Right"
        UltraGridColumn78.CellAppearance = Appearance10
        UltraGridColumn78.Header.Caption = "Batch #"
        UltraGridColumn78.Header.VisiblePosition = 18
        UltraGridColumn78.Hidden = True
        UltraGridColumn78.Width = 60
        UltraGridColumn79.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn79.Header.Caption = "Check Curr"
        UltraGridColumn79.Header.VisiblePosition = 21
        UltraGridColumn79.Hidden = True
        UltraGridColumn79.Width = 62
        UltraGridColumn80.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance11.TextHAlignAsString = "Center"
        UltraGridColumn80.CellAppearance = Appearance11
        UltraGridColumn80.Header.Caption = "Check Status"
        UltraGridColumn80.Header.VisiblePosition = 23
        UltraGridColumn80.Hidden = True
        UltraGridColumn81.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn81.Header.Caption = "Vendor Bank Name"
        UltraGridColumn81.Header.VisiblePosition = 11
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn81.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn81.Width = 80
        UltraGridColumn82.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance13.Image = Global.ZENDEVIK.My.Resources.Resources.information
        UltraGridColumn82.Header.Appearance = Appearance13
        UltraGridColumn82.Header.Caption = "Routing# "
        UltraGridColumn82.Header.ToolTipText = "This information is stored in the IBAN field within the Vendor's Bank"
        UltraGridColumn82.Header.VisiblePosition = 13
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn82.ValueBasedAppearance = ConditionValueAppearance2
        UltraGridColumn82.Width = 63
        Appearance15.Image = Global.ZENDEVIK.My.Resources.Resources.information
        UltraGridColumn83.Header.Appearance = Appearance15
        UltraGridColumn83.Header.Caption = "Transit#"
        UltraGridColumn83.Header.ToolTipText = "This information is stored in the SWIFT field within the Vendor's Bank"
        UltraGridColumn83.Header.VisiblePosition = 14
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn83.ValueBasedAppearance = ConditionValueAppearance3
        UltraGridColumn83.Width = 81
        UltraGridColumn84.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn84.Header.Caption = "Vendor Bank Acc No."
        UltraGridColumn84.Header.VisiblePosition = 15
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn84.ValueBasedAppearance = ConditionValueAppearance4
        UltraGridColumn84.Width = 63
        UltraGridColumn85.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance18s.Image = resources.GetObject("Appearance18.Image")
        UltraGridColumn85.Header.Appearance = Appearance18s
        UltraGridColumn85.Header.Caption = "Vendor Bank Country Id"
        UltraGridColumn85.Header.ToolTipText = "This is a required field for IAT"
        UltraGridColumn85.Header.VisiblePosition = 12
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn85.ValueBasedAppearance = ConditionValueAppearance5
        UltraGridColumn85.Width = 95
        UltraGridColumn86.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn86.Header.Caption = "Payee Ref Code"
        UltraGridColumn86.Header.VisiblePosition = 25
        UltraGridColumn86.Hidden = True
        UltraGridColumn86.Width = 120
        UltraGridColumn87.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn87.Header.Caption = "File Name"
        UltraGridColumn87.Header.VisiblePosition = 30
        UltraGridColumn87.Width = 81
        UltraGridColumn88.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn88.Header.Caption = "Vendor Priority"
        UltraGridColumn88.Header.VisiblePosition = 17
        UltraGridColumn88.Hidden = True
        UltraGridColumn88.Width = 108
        UltraGridColumn89.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn89.Header.Caption = "Payment Method"
        UltraGridColumn89.Header.VisiblePosition = 27
        UltraGridColumn89.Hidden = True
        UltraGridColumn89.Width = 123
        UltraGridColumn90.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn90.Header.Caption = "Std Class Code/Vendor Filter"
        UltraGridColumn90.Header.VisiblePosition = 28
        Appearance20s.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance20s.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance21s.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(54, Byte), Integer))
        Appearance21s.ForeColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance22s.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance22s.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        UltraGridColumn90.ValueBasedAppearance = ConditionValueAppearance6
        UltraGridColumn90.Width = 76
        UltraGridColumn91.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn91.Header.Caption = "Missing Bank Info"
        UltraGridColumn91.Header.VisiblePosition = 26
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn91.ValueBasedAppearance = ConditionValueAppearance7
        UltraGridColumn91.Width = 67
        UltraGridColumn92.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance24.TextHAlignAsString = "Center"
        UltraGridColumn92.CellAppearance = Appearance24
        UltraGridColumn92.Header.Caption = "Already in ACH/IAT/EFT"
        UltraGridColumn92.Header.VisiblePosition = 29
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn92.ValueBasedAppearance = ConditionValueAppearance8
        UltraGridColumn92.Width = 59
        UltraGridColumn93.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance26.TextHAlignAsString = "Center"
        UltraGridColumn93.CellAppearance = Appearance26
        UltraGridColumn93.Header.Caption = "Included In current file"
        UltraGridColumn93.Header.VisiblePosition = 31
        UltraGridColumn93.Hidden = True
        UltraGridColumn93.Width = 111
        UltraGridColumn94.Header.VisiblePosition = 32
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        UltraGridColumn94.ValueBasedAppearance = ConditionValueAppearance9
        UltraGridColumn94.Width = 26
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78, UltraGridColumn79, UltraGridColumn80, UltraGridColumn81, UltraGridColumn82, UltraGridColumn83, UltraGridColumn84, UltraGridColumn85, UltraGridColumn86, UltraGridColumn87, UltraGridColumn88, UltraGridColumn89, UltraGridColumn90, UltraGridColumn91, UltraGridColumn92, UltraGridColumn93, UltraGridColumn94})
        Appearance28.FontData.BoldAsString = "True"
        Appearance28.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance28
        SummarySettings1.DisplayFormat = "{0:###,###,###.00}"
        SummarySettings1.ShowCalculatingText = Infragistics.Win.DefaultableBoolean.[False]
        SummarySettings1.SummaryDisplayArea = CType(16, Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        UltraGridBand4.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1})
        UltraGridBand4.SummaryFooterCaption = ""
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_CASH_DISBURSEMENT.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.DGV_CASH_DISBURSEMENT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_CASH_DISBURSEMENT.Location = New System.Drawing.Point(13, 179)
        Me.DGV_CASH_DISBURSEMENT.Name = "DGV_CASH_DISBURSEMENT"
        Me.DGV_CASH_DISBURSEMENT.Size = New System.Drawing.Size(1096, 529)
        Me.DGV_CASH_DISBURSEMENT.TabIndex = 117
        Me.DGV_CASH_DISBURSEMENT.Text = "Checks for ACH"
        '
        'CASH_DISBURSEMENTBindingSource
        '
        Me.CASH_DISBURSEMENTBindingSource.DataMember = "CASH_DISBURSEMENT"
        Me.CASH_DISBURSEMENTBindingSource.DataSource = Me.DsACH
        '
        'DsACH
        '
        Me.DsACH.DataSetName = "DsACH"
        Me.DsACH.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DGV_ACH
        '
        Me.DGV_ACH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_ACH.DataSource = Me.TORSATRA_ACHBindingSource
        UltraGridColumn95.Header.VisiblePosition = 0
        UltraGridColumn95.Hidden = True
        UltraGridColumn95.MinWidth = 50
        UltraGridColumn96.Header.Caption = "Bank Acc Id"
        UltraGridColumn96.Header.VisiblePosition = 1
        UltraGridColumn96.Hidden = True
        UltraGridColumn96.MinWidth = 50
        UltraGridColumn97.Header.Caption = "Ctrol No"
        UltraGridColumn97.Header.VisiblePosition = 4
        UltraGridColumn97.MinWidth = 50
        UltraGridColumn97.Width = 99
        UltraGridColumn98.Header.Caption = "Created"
        UltraGridColumn98.Header.VisiblePosition = 5
        UltraGridColumn98.Hidden = True
        UltraGridColumn98.MinWidth = 50
        UltraGridColumn99.Header.Caption = "Created By"
        UltraGridColumn99.Header.VisiblePosition = 6
        UltraGridColumn99.Hidden = True
        UltraGridColumn99.MinWidth = 50
        Appearance29.TextHAlignAsString = "Right"
        UltraGridColumn100.CellAppearance = Appearance29
        UltraGridColumn100.Header.Caption = "Line Len (char)"
        UltraGridColumn100.Header.VisiblePosition = 3
        UltraGridColumn100.MinWidth = 50
        Appearance30.BackColor = System.Drawing.Color.Lime
        Appearance30.ForeColor = System.Drawing.Color.Black
        Appearance31.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(75, Byte), Integer))
        Appearance31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(243, Byte), Integer))
        UltraGridColumn100.ValueBasedAppearance = ConditionValueAppearance10
        UltraGridColumn100.Width = 100
        UltraGridColumn101.Header.Caption = "Rec Type"
        UltraGridColumn101.Header.VisiblePosition = 2
        UltraGridColumn101.MinWidth = 50
        Appearance32.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance32.ForeColor = System.Drawing.Color.Black
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance34.BackColor = System.Drawing.Color.Yellow
        Appearance34.ForeColor = System.Drawing.Color.Black
        Appearance35.BackColor = System.Drawing.SystemColors.Highlight
        Appearance35.ForeColor = System.Drawing.Color.Black
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        UltraGridColumn101.ValueBasedAppearance = ConditionValueAppearance11
        UltraGridColumn101.Width = 117
        UltraGridColumn102.Header.VisiblePosition = 7
        UltraGridColumn102.MinWidth = 50
        UltraGridColumn102.Width = 116
        UltraGridColumn103.Header.VisiblePosition = 8
        UltraGridColumn103.MinWidth = 50
        UltraGridColumn103.Width = 123
        UltraGridColumn104.Header.VisiblePosition = 9
        UltraGridColumn104.MinWidth = 50
        UltraGridColumn104.Width = 89
        UltraGridColumn105.Header.VisiblePosition = 10
        UltraGridColumn105.MinWidth = 50
        UltraGridColumn105.Width = 50
        UltraGridColumn106.Header.VisiblePosition = 11
        UltraGridColumn106.MinWidth = 50
        UltraGridColumn106.Width = 50
        UltraGridColumn107.Header.VisiblePosition = 12
        UltraGridColumn107.MinWidth = 50
        UltraGridColumn107.Width = 50
        UltraGridColumn108.Header.VisiblePosition = 13
        UltraGridColumn108.MinWidth = 50
        UltraGridColumn108.Width = 50
        UltraGridColumn109.Header.VisiblePosition = 14
        UltraGridColumn109.MinWidth = 50
        UltraGridColumn109.Width = 50
        UltraGridColumn110.Header.VisiblePosition = 15
        UltraGridColumn110.MinWidth = 50
        UltraGridColumn110.Width = 50
        UltraGridColumn111.Header.VisiblePosition = 16
        UltraGridColumn111.MinWidth = 50
        UltraGridColumn111.Width = 50
        UltraGridColumn112.Header.VisiblePosition = 17
        UltraGridColumn112.MinWidth = 50
        UltraGridColumn112.Width = 50
        UltraGridColumn113.Header.VisiblePosition = 18
        UltraGridColumn113.MinWidth = 50
        UltraGridColumn113.Width = 50
        UltraGridColumn114.Header.VisiblePosition = 19
        UltraGridColumn114.MinWidth = 50
        UltraGridColumn114.Width = 50
        UltraGridColumn115.Header.VisiblePosition = 20
        UltraGridColumn115.MinWidth = 50
        UltraGridColumn115.Width = 50
        UltraGridColumn116.Header.VisiblePosition = 21
        UltraGridColumn116.MinWidth = 50
        UltraGridColumn116.Width = 50
        UltraGridColumn117.Header.VisiblePosition = 22
        UltraGridColumn117.MinWidth = 50
        UltraGridColumn117.Width = 50
        UltraGridColumn118.Header.VisiblePosition = 23
        UltraGridColumn118.MinWidth = 50
        UltraGridColumn118.Width = 50
        UltraGridColumn119.Header.VisiblePosition = 24
        UltraGridColumn119.MinWidth = 50
        UltraGridColumn119.Width = 50
        UltraGridColumn120.Header.VisiblePosition = 25
        UltraGridColumn120.MinWidth = 50
        UltraGridColumn120.Width = 50
        UltraGridColumn121.Header.VisiblePosition = 26
        UltraGridColumn121.MinWidth = 50
        UltraGridColumn121.Width = 50
        UltraGridColumn122.Header.VisiblePosition = 27
        UltraGridColumn122.MinWidth = 50
        UltraGridColumn122.Width = 50
        UltraGridColumn123.Header.VisiblePosition = 28
        UltraGridColumn123.MinWidth = 50
        UltraGridColumn123.Width = 50
        UltraGridColumn124.Header.VisiblePosition = 29
        UltraGridColumn124.MinWidth = 50
        UltraGridColumn124.Width = 50
        UltraGridColumn125.Header.VisiblePosition = 30
        UltraGridColumn125.MinWidth = 50
        UltraGridColumn125.Width = 50
        UltraGridColumn126.Header.VisiblePosition = 31
        UltraGridColumn126.MinWidth = 50
        UltraGridColumn126.Width = 50
        UltraGridColumn127.Header.VisiblePosition = 32
        UltraGridColumn127.MinWidth = 50
        UltraGridColumn127.Width = 50
        UltraGridColumn128.Header.VisiblePosition = 33
        UltraGridColumn128.MinWidth = 50
        UltraGridColumn128.Width = 50
        UltraGridColumn129.Header.VisiblePosition = 34
        UltraGridColumn129.MinWidth = 50
        UltraGridColumn129.Width = 50
        UltraGridColumn130.Header.VisiblePosition = 35
        UltraGridColumn130.MinWidth = 50
        UltraGridColumn130.Width = 50
        UltraGridColumn131.Header.VisiblePosition = 36
        UltraGridColumn131.MinWidth = 50
        UltraGridColumn131.Width = 50
        UltraGridColumn132.Header.VisiblePosition = 37
        UltraGridColumn133.Header.VisiblePosition = 38
        UltraGridColumn134.Header.VisiblePosition = 39
        UltraGridColumn134.MinWidth = 50
        UltraGridColumn134.Width = 50
        UltraGridColumn135.Header.VisiblePosition = 40
        UltraGridColumn135.MinWidth = 50
        UltraGridColumn135.Width = 50
        UltraGridColumn136.Header.VisiblePosition = 41
        UltraGridColumn136.MinWidth = 50
        UltraGridColumn136.Width = 50
        UltraGridColumn137.Header.VisiblePosition = 42
        UltraGridColumn137.MinWidth = 50
        UltraGridColumn137.Width = 50
        UltraGridColumn138.Header.VisiblePosition = 43
        UltraGridColumn138.MinWidth = 50
        UltraGridColumn138.Width = 50
        UltraGridColumn139.Header.VisiblePosition = 44
        UltraGridColumn139.MinWidth = 50
        UltraGridColumn139.Width = 50
        UltraGridColumn140.Header.VisiblePosition = 45
        UltraGridColumn140.MinWidth = 50
        UltraGridColumn140.Width = 50
        UltraGridColumn141.Header.VisiblePosition = 46
        UltraGridColumn141.MinWidth = 50
        UltraGridColumn141.Width = 50
        UltraGridColumn142.Header.VisiblePosition = 47
        UltraGridColumn142.MinWidth = 50
        UltraGridColumn142.Width = 50
        UltraGridColumn143.Header.VisiblePosition = 48
        UltraGridColumn143.MinWidth = 50
        UltraGridColumn143.Width = 50
        UltraGridColumn144.Header.VisiblePosition = 49
        UltraGridColumn144.MinWidth = 50
        UltraGridColumn144.Width = 50
        UltraGridColumn145.Header.VisiblePosition = 50
        UltraGridColumn145.MinWidth = 50
        UltraGridColumn145.Width = 50
        UltraGridColumn146.Header.VisiblePosition = 51
        UltraGridColumn146.MinWidth = 50
        UltraGridColumn146.Width = 50
        UltraGridColumn147.Header.VisiblePosition = 52
        UltraGridColumn147.MinWidth = 50
        UltraGridColumn147.Width = 50
        UltraGridColumn148.Header.VisiblePosition = 53
        UltraGridColumn148.MinWidth = 50
        UltraGridColumn148.Width = 50
        UltraGridColumn149.Header.VisiblePosition = 54
        UltraGridColumn149.MinWidth = 50
        UltraGridColumn149.Width = 50
        UltraGridColumn150.Header.VisiblePosition = 55
        UltraGridColumn150.MinWidth = 50
        UltraGridColumn150.Width = 50
        UltraGridColumn151.Header.VisiblePosition = 56
        UltraGridColumn151.MinWidth = 50
        UltraGridColumn151.Width = 50
        UltraGridColumn152.Header.VisiblePosition = 57
        UltraGridColumn152.MinWidth = 50
        UltraGridColumn152.Width = 50
        UltraGridColumn153.Header.VisiblePosition = 58
        UltraGridColumn153.MinWidth = 50
        UltraGridColumn153.Width = 50
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn95, UltraGridColumn96, UltraGridColumn97, UltraGridColumn98, UltraGridColumn99, UltraGridColumn100, UltraGridColumn101, UltraGridColumn102, UltraGridColumn103, UltraGridColumn104, UltraGridColumn105, UltraGridColumn106, UltraGridColumn107, UltraGridColumn108, UltraGridColumn109, UltraGridColumn110, UltraGridColumn111, UltraGridColumn112, UltraGridColumn113, UltraGridColumn114, UltraGridColumn115, UltraGridColumn116, UltraGridColumn117, UltraGridColumn118, UltraGridColumn119, UltraGridColumn120, UltraGridColumn121, UltraGridColumn122, UltraGridColumn123, UltraGridColumn124, UltraGridColumn125, UltraGridColumn126, UltraGridColumn127, UltraGridColumn128, UltraGridColumn129, UltraGridColumn130, UltraGridColumn131, UltraGridColumn132, UltraGridColumn133, UltraGridColumn134, UltraGridColumn135, UltraGridColumn136, UltraGridColumn137, UltraGridColumn138, UltraGridColumn139, UltraGridColumn140, UltraGridColumn141, UltraGridColumn142, UltraGridColumn143, UltraGridColumn144, UltraGridColumn145, UltraGridColumn146, UltraGridColumn147, UltraGridColumn148, UltraGridColumn149, UltraGridColumn150, UltraGridColumn151, UltraGridColumn152, UltraGridColumn153})
        Me.DGV_ACH.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.DGV_ACH.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_ACH.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_ACH.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_ACH.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_ACH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_ACH.Location = New System.Drawing.Point(13, 406)
        Me.DGV_ACH.Name = "DGV_ACH"
        Me.DGV_ACH.Size = New System.Drawing.Size(1095, 302)
        Me.DGV_ACH.TabIndex = 118
        Me.DGV_ACH.Text = "ACH Records"
        Me.DGV_ACH.Visible = False
        '
        'TORSATRA_ACHBindingSource
        '
        Me.TORSATRA_ACHBindingSource.DataMember = "TORSATRA_ACH"
        Me.TORSATRA_ACHBindingSource.DataSource = Me.DsACH
        '
        'TBAchFileLink
        '
        Me.TBAchFileLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance75.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance75.FontData.UnderlineAsString = "True"
        Appearance75.ForeColor = System.Drawing.Color.Blue
        Me.TBAchFileLink.Appearance = Appearance75
        Me.TBAchFileLink.Location = New System.Drawing.Point(573, 152)
        Me.TBAchFileLink.Name = "TBAchFileLink"
        Me.TBAchFileLink.Size = New System.Drawing.Size(505, 21)
        Me.TBAchFileLink.TabIndex = 120
        '
        'LabelHyperlink
        '
        Me.LabelHyperlink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHyperlink.AutoSize = True
        Me.LabelHyperlink.Location = New System.Drawing.Point(516, 156)
        Me.LabelHyperlink.Name = "LabelHyperlink"
        Me.LabelHyperlink.Size = New System.Drawing.Size(51, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LabelHyperlink, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LabelHyperlink.TabIndex = 121
        Me.LabelHyperlink.Text = "ACH File:"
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
        Appearance76.FontData.SizeInPoints = 7.0!
        Appearance76.TextHAlignAsString = "Right"
        Me.CHKB_RESET_GRID_LAYOUT.Appearance = Appearance76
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
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.MicrosoftOffice
        Me.UltraToolTipManager1.InitialDelay = 50
        Me.UltraToolTipManager1.UseAppStyling = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.ZENDEVIK.My.Resources.Resources.TORSATRA365_Logo_Apps
        Me.PictureBox1.Location = New System.Drawing.Point(495, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 125
        Me.PictureBox1.TabStop = False
        '
        'TORSATRA_IATBindingSource
        '
        Me.TORSATRA_IATBindingSource.DataMember = "TORSATRA_IAT"
        Me.TORSATRA_IATBindingSource.DataSource = Me.DsACH
        '
        'TORSATRA_EFT80BindingSource
        '
        Me.TORSATRA_EFT80BindingSource.DataMember = "TORSATRA_EFT80"
        Me.TORSATRA_EFT80BindingSource.DataSource = Me.DsACH
        '
        'TORSATRA_EFT1464BindingSource
        '
        Me.TORSATRA_EFT1464BindingSource.DataMember = "TORSATRA_EFT1464"
        Me.TORSATRA_EFT1464BindingSource.DataSource = Me.DsACH
        '
        'F_06_ACH
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1120, 738)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CHKB_RESET_GRID_LAYOUT)
        Me.Controls.Add(Me.DGV_CASH_DISBURSEMENT)
        Me.Controls.Add(Me.LBL_TOT_ROWS_DGV)
        Me.Controls.Add(Me.TBAchFileLink)
        Me.Controls.Add(Me.LabelHyperlink)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.Btn_Exp_Excel)
        Me.Controls.Add(Me.DGV_ACH)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "F_06_ACH"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "ACH/EFT"
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.CmboAchIatEftAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OP_ACHClassCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_SettlementDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SELECT_ALL_FILTERED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_ChequeDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_CASH_DISBURSEMENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CASH_DISBURSEMENTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_ACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TORSATRA_ACHBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TBAchFileLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHKB_RESET_GRID_LAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TORSATRA_IATBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TORSATRA_EFT80BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TORSATRA_EFT1464BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
