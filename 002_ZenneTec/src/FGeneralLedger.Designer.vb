Partial Class FGeneralLedger
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_SUMMARY", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GL_ACCOUNT_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACC_DESCRIPTION")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TYPE")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition1 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "A", False, GetType(String))
        Dim OperatorCondition2 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "L", False, GetType(String))
        Dim OperatorCondition3 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "E", False, GetType(String))
        Dim OperatorCondition4 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "R", False, GetType(String))
        Dim OperatorCondition5 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "Q", False, GetType(String))
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition1, OperatorCondition2, OperatorCondition3, OperatorCondition4, OperatorCondition5}, New Infragistics.Win.Appearance() {Appearance3, Appearance4, Appearance5, Appearance6, Appearance7})
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DEBIT")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREDIT")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INITIAL_BALANCE")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ENDING_BALANCE")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCOUNT_SUMMARY_DETAILS")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_SUMMARY_DETAILS", 0)
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TypeNo")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BATCH_TYPE")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REFERENCE_OR_DOC")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMOUNT")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMOUNT_TYPE")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSIGN")
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FINAL_AMNT")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DOC_ID")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GL_ACCOUNT_ID")
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACTIVE_FLAG")
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACC_TYPE")
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACC_DESCRIPTION")
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BATCH_ID")
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("POSTING_STATUS")
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("POSTING_DATE")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DEBIT")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREDIT")
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ENTITY_ID")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "DEBIT", 19, True, "ACCOUNT_SUMMARY_DETAILS", 1, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim SummarySettings2 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "CREDIT", 20, True, "ACCOUNT_SUMMARY_DETAILS", 1, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("BATCHES", -1)
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ENTITY_ID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BATCH_DATE")
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCOUNT_ID")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BATCH_ID")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("USER_ID")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DEBIT_AMOUNT")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREDIT_AMOUNT")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DETAILS_DEBIT_TOTAL")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DETAILS_CREDIT_TOTAL")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIFF_DEBIT")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition6 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))
        Dim OperatorCondition7 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", False, GetType(String))
        Dim ConditionValueAppearance2 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition6, OperatorCondition7}, New Infragistics.Win.Appearance() {Appearance18, Appearance19})
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIFF_CREDIT")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OperatorCondition8 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.LessThan, "0", False, GetType(String))
        Dim OperatorCondition9 As Infragistics.Win.OperatorCondition = New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", False, GetType(String))
        Dim ConditionValueAppearance3 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {OperatorCondition8, OperatorCondition9}, New Infragistics.Win.Appearance() {Appearance21, Appearance22})
        Dim SummarySettings3 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "CREDIT_AMOUNT", 11, True, "BATCHES", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, "CREDIT_AMOUNT", 11, True)
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings4 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "DEBIT_AMOUNT", 10, True, "BATCHES", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings5 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "DETAILS_DEBIT_TOTAL", 12, True, "BATCHES", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings6 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "DETAILS_CREDIT_TOTAL", 13, True, "BATCHES", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings7 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "DIFF_DEBIT", 14, True, "BATCHES", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SummarySettings8 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "DIFF_CREDIT", 15, True, "BATCHES", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("DETAILS", -1)
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TypeNo")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BATCH_TYPE")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REFERENCE_OR_DOC")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMOUNT")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AMOUNT_TYPE")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSIGN")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FINAL_AMNT")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DOC_ID")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GL_ACCOUNT_ID")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACTIVE_FLAG")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACC_TYPE")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACC_DESCRIPTION")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BATCH_ID")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("POSTING_STATUS")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("POSTING_DATE")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DEBIT")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREDIT")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ENTITY_ID")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_PERIOD", -1)
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSTATUS")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BEGIN_DATE")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("END_DATE")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_PERIOD", -1)
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSTATUS")
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BEGIN_DATE")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("END_DATE")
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
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Reset Grid Layout (display default/common columns)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Use this option where there is a very large number of details", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("FinBoard")
        Dim Group1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("AU1")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim Group2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("AU2")
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool1")
        Dim Group3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("AU3")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim Group4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("AU4")
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool5 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContNowDoing")
        Dim ControlContainerTool7 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim ControlContainerTool8 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContFilters")
        Dim ControlContainerTool9 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ControlContainerTool1")
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FGeneralLedger))
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_ACCOUNT_SUMMARY = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ACCOUNT_SUMMARYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsGL = New ZenneTec.DsGL()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_BATCHES = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BATCHESBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_DETAILS_GL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DETAILSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PanelDates = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_END_DATE = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.CMBO_START_DATE = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.ACCOUNT_PERIODBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsCombos = New ZenneTec.DsCombos()
        Me.CMBO_END_DATE = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.PanelYearCurrEnity = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.TbAccountFilter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LblEntityOrSites = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.DropDownEntitiesSites = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.ControlContainerTreeEntitySites = New Infragistics.Win.Misc.UltraPopupControlContainer(Me.components)
        Me.TreeEntitySites = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.CMBO_CURRENCY = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.T_COMBO_CURRENCYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CMBO_ENTITY = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.T_COMBO_ENTITYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PanelDatabase = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BtnResetGridLayout = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.CHK_SPLIT_REF_INTO_COLUMNS = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_MATCH_BATCH_WITH_DET_TOT = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.CHK_MULTI_LINE_REF = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.T_COMBO_YEARBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.BGW_SplitColumns = New System.ComponentModel.BackgroundWorker()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.DGV_ACCOUNT_SUMMARY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNT_SUMMARYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsGL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.DGV_BATCHES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BATCHESBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DGV_DETAILS_GL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DETAILSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.PanelDates.ClientArea.SuspendLayout()
        Me.PanelDates.SuspendLayout()
        CType(Me.CMBO_START_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNT_PERIODBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsCombos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_END_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelYearCurrEnity.ClientArea.SuspendLayout()
        Me.PanelYearCurrEnity.SuspendLayout()
        CType(Me.TbAccountFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeEntitySites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_CURRENCY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_COMBO_CURRENCYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_ENTITY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T_COMBO_ENTITYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDatabase.ClientArea.SuspendLayout()
        Me.PanelDatabase.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.CHK_SPLIT_REF_INTO_COLUMNS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MATCH_BATCH_WITH_DET_TOT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_MULTI_LINE_REF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.T_COMBO_YEARBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.DGV_ACCOUNT_SUMMARY)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1198, 456)
        '
        'DGV_ACCOUNT_SUMMARY
        '
        Me.DGV_ACCOUNT_SUMMARY.DataSource = Me.ACCOUNT_SUMMARYBindingSource
        Appearance1.TextVAlignAsString = "Middle"
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Appearance = Appearance1
        UltraGridColumn1.Header.Caption = "SiteId"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 141
        UltraGridColumn2.Header.Caption = "GL Account Id"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 158
        UltraGridColumn3.Header.Caption = "Description"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 175
        Appearance2.TextHAlignAsString = "Center"
        UltraGridColumn4.CellAppearance = Appearance2
        UltraGridColumn4.Header.Caption = "Acc Type"
        UltraGridColumn4.Header.VisiblePosition = 3
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(172, Byte), Integer))
        Appearance4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(54, Byte), Integer))
        Appearance5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(41, Byte), Integer))
        Appearance6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(238, Byte), Integer))
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(73, Byte), Integer))
        Appearance7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        UltraGridColumn4.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn4.Width = 175
        UltraGridColumn5.Header.Caption = "Debit"
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Width = 209
        UltraGridColumn6.Header.Caption = "Credit"
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Width = 153
        UltraGridColumn8.Header.Caption = "Initial Balance"
        UltraGridColumn8.Header.VisiblePosition = 4
        UltraGridColumn8.Width = 209
        UltraGridColumn7.Header.Caption = "Ending Balance"
        UltraGridColumn7.Header.VisiblePosition = 7
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn8, UltraGridColumn7, UltraGridColumn9})
        UltraGridColumn16.Header.VisiblePosition = 0
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.Caption = "Batch Type"
        UltraGridColumn17.Header.VisiblePosition = 1
        UltraGridColumn17.Width = 122
        UltraGridColumn18.Header.Caption = "Ref"
        UltraGridColumn18.Header.VisiblePosition = 7
        UltraGridColumn18.Width = 175
        UltraGridColumn19.Header.Caption = "Amount"
        UltraGridColumn19.Header.VisiblePosition = 2
        UltraGridColumn19.Hidden = True
        UltraGridColumn20.Header.Caption = "Type"
        UltraGridColumn20.Header.VisiblePosition = 3
        UltraGridColumn20.Hidden = True
        UltraGridColumn21.Header.VisiblePosition = 4
        UltraGridColumn21.Hidden = True
        UltraGridColumn22.Header.VisiblePosition = 5
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.Caption = "Doc Id"
        UltraGridColumn23.Header.VisiblePosition = 8
        UltraGridColumn23.Width = 175
        UltraGridColumn24.Header.VisiblePosition = 9
        UltraGridColumn24.Hidden = True
        UltraGridColumn25.Header.VisiblePosition = 10
        UltraGridColumn25.Hidden = True
        UltraGridColumn26.Header.VisiblePosition = 11
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.Header.VisiblePosition = 12
        UltraGridColumn27.Hidden = True
        UltraGridColumn28.Header.VisiblePosition = 13
        UltraGridColumn28.Hidden = True
        UltraGridColumn29.Header.VisiblePosition = 14
        UltraGridColumn29.Hidden = True
        UltraGridColumn30.Header.Caption = "Batch Id"
        UltraGridColumn30.Header.VisiblePosition = 6
        UltraGridColumn30.Width = 158
        UltraGridColumn31.Header.VisiblePosition = 16
        UltraGridColumn31.Hidden = True
        UltraGridColumn32.Header.VisiblePosition = 17
        UltraGridColumn32.Hidden = True
        UltraGridColumn33.Header.VisiblePosition = 18
        UltraGridColumn33.Hidden = True
        UltraGridColumn34.Header.VisiblePosition = 19
        UltraGridColumn34.Hidden = True
        UltraGridColumn10.Header.Caption = "Debit"
        UltraGridColumn10.Header.VisiblePosition = 20
        UltraGridColumn10.Width = 209
        UltraGridColumn11.Header.Caption = "Credit"
        UltraGridColumn11.Header.VisiblePosition = 21
        UltraGridColumn11.Width = 153
        UltraGridColumn35.Header.Caption = "Entity Id"
        UltraGridColumn35.Header.VisiblePosition = 15
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn10, UltraGridColumn11, UltraGridColumn35})
        Appearance8.FontData.SizeInPoints = 8.0!
        UltraGridBand2.Override.ActiveRowAppearance = Appearance8
        UltraGridBand2.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1, SummarySettings2})
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.CellAppearance = Appearance9
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.CellPadding = 0
        Appearance10.TextHAlignAsString = "Center"
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance11.BackColor = System.Drawing.Color.Orange
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.HotTrackRowAppearance = Appearance11
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.Bottom Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_ACCOUNT_SUMMARY.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_ACCOUNT_SUMMARY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_ACCOUNT_SUMMARY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_ACCOUNT_SUMMARY.Location = New System.Drawing.Point(0, 0)
        Me.DGV_ACCOUNT_SUMMARY.Name = "DGV_ACCOUNT_SUMMARY"
        Me.DGV_ACCOUNT_SUMMARY.Size = New System.Drawing.Size(1198, 456)
        Me.DGV_ACCOUNT_SUMMARY.TabIndex = 1
        Me.DGV_ACCOUNT_SUMMARY.Text = "General Ledger Details"
        '
        'ACCOUNT_SUMMARYBindingSource
        '
        Me.ACCOUNT_SUMMARYBindingSource.DataMember = "ACCOUNT_SUMMARY"
        Me.ACCOUNT_SUMMARYBindingSource.DataSource = Me.DsGL
        '
        'DsGL
        '
        Me.DsGL.DataSetName = "DsGL"
        Me.DsGL.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.DGV_BATCHES)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1198, 456)
        '
        'DGV_BATCHES
        '
        Me.DGV_BATCHES.DataSource = Me.BATCHESBindingSource
        Appearance12.TextVAlignAsString = "Middle"
        Me.DGV_BATCHES.DisplayLayout.Appearance = Appearance12
        UltraGridColumn12.Header.Caption = "Entity"
        UltraGridColumn12.Header.VisiblePosition = 0
        UltraGridColumn13.Header.Caption = "Currency"
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridColumn13.Width = 149
        UltraGridColumn14.Header.Caption = "Year"
        UltraGridColumn14.Header.VisiblePosition = 3
        UltraGridColumn15.Header.Caption = "Period"
        UltraGridColumn15.Header.VisiblePosition = 4
        UltraGridColumn36.Header.Caption = "Batch Date"
        UltraGridColumn36.Header.VisiblePosition = 5
        UltraGridColumn36.Width = 139
        UltraGridColumn37.Header.VisiblePosition = 6
        UltraGridColumn37.Hidden = True
        UltraGridColumn38.Header.Caption = "Batch"
        UltraGridColumn38.Header.VisiblePosition = 7
        UltraGridColumn38.Width = 77
        UltraGridColumn39.Header.Caption = "Description"
        UltraGridColumn39.Header.VisiblePosition = 8
        UltraGridColumn39.Width = 189
        UltraGridColumn40.Header.Caption = "User Id"
        UltraGridColumn40.Header.VisiblePosition = 9
        UltraGridColumn40.Width = 67
        UltraGridColumn41.Header.Caption = "Site Id"
        UltraGridColumn41.Header.VisiblePosition = 1
        Appearance13.TextHAlignAsString = "Right"
        UltraGridColumn42.CellAppearance = Appearance13
        UltraGridColumn42.Format = "C2"
        UltraGridColumn42.Header.Caption = "Debit"
        UltraGridColumn42.Header.VisiblePosition = 10
        UltraGridColumn42.Width = 110
        Appearance14.TextHAlignAsString = "Right"
        UltraGridColumn43.CellAppearance = Appearance14
        UltraGridColumn43.Format = "C2"
        UltraGridColumn43.Header.Caption = "Credit"
        UltraGridColumn43.Header.VisiblePosition = 11
        UltraGridColumn43.Width = 110
        Appearance15.TextHAlignAsString = "Right"
        UltraGridColumn44.CellAppearance = Appearance15
        UltraGridColumn44.Format = "C2"
        UltraGridColumn44.Header.Caption = "Total Details Debit"
        UltraGridColumn44.Header.VisiblePosition = 12
        UltraGridColumn44.Hidden = True
        Appearance16.TextHAlignAsString = "Right"
        UltraGridColumn45.CellAppearance = Appearance16
        UltraGridColumn45.Format = "C2"
        UltraGridColumn45.Header.Caption = "Total Details Credit"
        UltraGridColumn45.Header.VisiblePosition = 13
        UltraGridColumn45.Hidden = True
        Appearance17.TextHAlignAsString = "Right"
        UltraGridColumn46.CellAppearance = Appearance17
        UltraGridColumn46.Format = "C2"
        UltraGridColumn46.Header.Caption = "Diff Debit"
        UltraGridColumn46.Header.VisiblePosition = 14
        UltraGridColumn46.Hidden = True
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(54, Byte), Integer))
        Appearance18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        UltraGridColumn46.ValueBasedAppearance = ConditionValueAppearance2
        Appearance20.TextHAlignAsString = "Right"
        UltraGridColumn47.CellAppearance = Appearance20
        UltraGridColumn47.Format = "C2"
        UltraGridColumn47.Header.Caption = "Diff Credit"
        UltraGridColumn47.Header.VisiblePosition = 15
        UltraGridColumn47.Hidden = True
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(54, Byte), Integer))
        Appearance21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(243, Byte), Integer))
        Appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(250, Byte), Integer))
        UltraGridColumn47.ValueBasedAppearance = ConditionValueAppearance3
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46, UltraGridColumn47})
        Appearance23.TextHAlignAsString = "Center"
        SummarySettings3.Appearance = Appearance23
        Appearance24.TextHAlignAsString = "Center"
        SummarySettings4.Appearance = Appearance24
        Appearance25.TextHAlignAsString = "Center"
        SummarySettings5.Appearance = Appearance25
        Appearance26.TextHAlignAsString = "Center"
        SummarySettings6.Appearance = Appearance26
        Appearance27.TextHAlignAsString = "Center"
        SummarySettings7.Appearance = Appearance27
        Appearance28.TextHAlignAsString = "Center"
        SummarySettings8.Appearance = Appearance28
        UltraGridBand3.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings3, SummarySettings4, SummarySettings5, SummarySettings6, SummarySettings7, SummarySettings8})
        UltraGridBand3.SummaryFooterCaption = ""
        Me.DGV_BATCHES.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.DGV_BATCHES.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_BATCHES.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_BATCHES.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_BATCHES.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_BATCHES.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_BATCHES.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_BATCHES.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        Me.DGV_BATCHES.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_BATCHES.DisplayLayout.Override.CellAppearance = Appearance29
        Me.DGV_BATCHES.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_BATCHES.DisplayLayout.Override.CellPadding = 0
        Appearance30.TextHAlignAsString = "Center"
        Me.DGV_BATCHES.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.DGV_BATCHES.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_BATCHES.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance31.BackColor = System.Drawing.Color.Orange
        Me.DGV_BATCHES.DisplayLayout.Override.HotTrackRowAppearance = Appearance31
        Me.DGV_BATCHES.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_BATCHES.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_BATCHES.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_BATCHES.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_BATCHES.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_BATCHES.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_BATCHES.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_BATCHES.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_BATCHES.Location = New System.Drawing.Point(0, 0)
        Me.DGV_BATCHES.Name = "DGV_BATCHES"
        Me.DGV_BATCHES.Size = New System.Drawing.Size(1198, 456)
        Me.DGV_BATCHES.TabIndex = 1
        Me.DGV_BATCHES.Text = "PO Accrual"
        '
        'BATCHESBindingSource
        '
        Me.BATCHESBindingSource.DataMember = "BATCHES"
        Me.BATCHESBindingSource.DataSource = Me.DsGL
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DGV_DETAILS_GL)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1198, 456)
        '
        'DGV_DETAILS_GL
        '
        Me.DGV_DETAILS_GL.DataSource = Me.DETAILSBindingSource
        Appearance32.TextVAlignAsString = "Middle"
        Me.DGV_DETAILS_GL.DisplayLayout.Appearance = Appearance32
        UltraGridColumn48.Header.VisiblePosition = 0
        UltraGridColumn48.Hidden = True
        UltraGridColumn49.Header.VisiblePosition = 1
        UltraGridColumn50.Header.VisiblePosition = 2
        UltraGridColumn51.Header.VisiblePosition = 3
        UltraGridColumn52.Header.VisiblePosition = 4
        UltraGridColumn53.Header.VisiblePosition = 5
        UltraGridColumn54.Header.VisiblePosition = 6
        UltraGridColumn55.Header.VisiblePosition = 7
        UltraGridColumn56.Header.VisiblePosition = 8
        UltraGridColumn57.Header.VisiblePosition = 9
        UltraGridColumn58.Header.VisiblePosition = 10
        UltraGridColumn59.Header.VisiblePosition = 12
        UltraGridColumn60.Header.VisiblePosition = 13
        UltraGridColumn61.Header.VisiblePosition = 11
        UltraGridColumn62.Header.VisiblePosition = 14
        UltraGridColumn63.Header.VisiblePosition = 15
        UltraGridColumn64.Header.VisiblePosition = 16
        UltraGridColumn65.Header.VisiblePosition = 17
        UltraGridColumn66.Header.VisiblePosition = 18
        UltraGridColumn67.Header.VisiblePosition = 19
        UltraGridColumn68.Header.VisiblePosition = 20
        UltraGridColumn69.Header.VisiblePosition = 21
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69})
        Me.DGV_DETAILS_GL.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.DGV_DETAILS_GL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_DETAILS_GL.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_DETAILS_GL.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_DETAILS_GL.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_DETAILS_GL.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_DETAILS_GL.DisplayLayout.Override.AllowMultiCellOperations = Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.All
        Me.DGV_DETAILS_GL.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_DETAILS_GL.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.BasedOnDataType
        Me.DGV_DETAILS_GL.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_DETAILS_GL.DisplayLayout.Override.CellPadding = 0
        Appearance33.FontData.BoldAsString = "True"
        Me.DGV_DETAILS_GL.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Me.DGV_DETAILS_GL.DisplayLayout.Override.GroupBySummaryDisplayStyle = Infragistics.Win.UltraWinGrid.GroupBySummaryDisplayStyle.SummaryCells
        Appearance34.TextHAlignAsString = "Center"
        Me.DGV_DETAILS_GL.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.DGV_DETAILS_GL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_DETAILS_GL.DisplayLayout.Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.FixedOnTop
        Me.DGV_DETAILS_GL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance35.BackColor = System.Drawing.Color.Orange
        Me.DGV_DETAILS_GL.DisplayLayout.Override.HotTrackRowAppearance = Appearance35
        Me.DGV_DETAILS_GL.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_DETAILS_GL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_DETAILS_GL.DisplayLayout.Override.SelectedAppearancesEnabled = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_DETAILS_GL.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.SingleAutoDrag
        Me.DGV_DETAILS_GL.DisplayLayout.Override.SummaryDisplayArea = CType(((Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows) _
            Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.RootRowsFootersOnly), Infragistics.Win.UltraWinGrid.SummaryDisplayAreas)
        Me.DGV_DETAILS_GL.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.FontData.BoldAsString = "True"
        Me.DGV_DETAILS_GL.DisplayLayout.Override.SummaryValueAppearance = Appearance36
        Me.DGV_DETAILS_GL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_DETAILS_GL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_DETAILS_GL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_DETAILS_GL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_DETAILS_GL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_DETAILS_GL.Location = New System.Drawing.Point(0, 0)
        Me.DGV_DETAILS_GL.Name = "DGV_DETAILS_GL"
        Me.DGV_DETAILS_GL.Size = New System.Drawing.Size(1198, 456)
        Me.DGV_DETAILS_GL.TabIndex = 0
        Me.DGV_DETAILS_GL.Text = "General Ledger Details"
        '
        'DETAILSBindingSource
        '
        Me.DETAILSBindingSource.DataMember = "DETAILS"
        Me.DETAILSBindingSource.DataSource = Me.DsGL
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.PanelDates)
        Me.UltraTabPageControl4.Controls.Add(Me.PanelYearCurrEnity)
        Me.UltraTabPageControl4.Controls.Add(Me.TreeEntitySites)
        Me.UltraTabPageControl4.Controls.Add(Me.PanelDatabase)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1198, 456)
        '
        'PanelDates
        '
        Appearance37.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance37.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDates.Appearance = Appearance37
        Me.PanelDates.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'PanelDates.ClientArea
        '
        Me.PanelDates.ClientArea.Controls.Add(Me.LBL_END_DATE)
        Me.PanelDates.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.PanelDates.ClientArea.Controls.Add(Me.CMBO_START_DATE)
        Me.PanelDates.ClientArea.Controls.Add(Me.CMBO_END_DATE)
        Me.PanelDates.Location = New System.Drawing.Point(729, 40)
        Me.PanelDates.Name = "PanelDates"
        Me.PanelDates.Size = New System.Drawing.Size(211, 73)
        Me.PanelDates.TabIndex = 148
        Me.PanelDates.UseAppStyling = False
        '
        'LBL_END_DATE
        '
        Appearance38.ForeColor = System.Drawing.Color.White
        Appearance38.TextHAlignAsString = "Right"
        Appearance38.TextVAlignAsString = "Middle"
        Me.LBL_END_DATE.Appearance = Appearance38
        Me.LBL_END_DATE.AutoSize = True
        Me.LBL_END_DATE.Location = New System.Drawing.Point(14, 44)
        Me.LBL_END_DATE.Name = "LBL_END_DATE"
        Me.LBL_END_DATE.Size = New System.Drawing.Size(53, 14)
        Me.LBL_END_DATE.TabIndex = 99
        Me.LBL_END_DATE.Text = "End date:"
        Me.LBL_END_DATE.UseAppStyling = False
        '
        'UltraLabel1
        '
        Appearance39.ForeColor = System.Drawing.Color.White
        Appearance39.TextHAlignAsString = "Right"
        Appearance39.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance39
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(11, 15)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(56, 14)
        Me.UltraLabel1.TabIndex = 98
        Me.UltraLabel1.Text = "Start date:"
        Me.UltraLabel1.UseAppStyling = False
        '
        'CMBO_START_DATE
        '
        Me.CMBO_START_DATE.DataSource = Me.ACCOUNT_PERIODBindingSource
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CMBO_START_DATE.DisplayLayout.Appearance = Appearance40
        UltraGridBand5.ColHeadersVisible = False
        UltraGridColumn70.Header.VisiblePosition = 0
        UltraGridColumn70.Hidden = True
        UltraGridColumn71.Header.VisiblePosition = 1
        UltraGridColumn71.Hidden = True
        UltraGridColumn72.Header.VisiblePosition = 2
        UltraGridColumn72.Hidden = True
        UltraGridColumn73.Header.VisiblePosition = 3
        UltraGridColumn74.Header.VisiblePosition = 4
        UltraGridColumn74.Hidden = True
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74})
        UltraGridBand5.GroupHeadersVisible = False
        UltraGridBand5.Header.Caption = ""
        Me.CMBO_START_DATE.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.CMBO_START_DATE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CMBO_START_DATE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.Appearance = Appearance41
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance42
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance43.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance43.BackColor2 = System.Drawing.SystemColors.Control
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.PromptAppearance = Appearance43
        Me.CMBO_START_DATE.DisplayLayout.MaxColScrollRegions = 1
        Me.CMBO_START_DATE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMBO_START_DATE.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance45.BackColor = System.Drawing.SystemColors.Highlight
        Appearance45.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CMBO_START_DATE.DisplayLayout.Override.ActiveRowAppearance = Appearance45
        Me.CMBO_START_DATE.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CMBO_START_DATE.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.Override.CardAreaAppearance = Appearance46
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Appearance47.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CMBO_START_DATE.DisplayLayout.Override.CellAppearance = Appearance47
        Me.CMBO_START_DATE.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.CMBO_START_DATE.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackColor = System.Drawing.SystemColors.Control
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance49.TextHAlignAsString = "Left"
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderAppearance = Appearance49
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.CMBO_START_DATE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMBO_START_DATE.DisplayLayout.Override.TemplateAddRowAppearance = Appearance50
        Me.CMBO_START_DATE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CMBO_START_DATE.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CMBO_START_DATE.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CMBO_START_DATE.DisplayMember = "BEGIN_DATE"
        Me.CMBO_START_DATE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2013
        Me.CMBO_START_DATE.Location = New System.Drawing.Point(74, 11)
        Me.CMBO_START_DATE.Name = "CMBO_START_DATE"
        Me.CMBO_START_DATE.Size = New System.Drawing.Size(117, 22)
        Me.CMBO_START_DATE.TabIndex = 102
        Me.CMBO_START_DATE.ValueMember = "BEGIN_DATE"
        '
        'ACCOUNT_PERIODBindingSource
        '
        Me.ACCOUNT_PERIODBindingSource.DataMember = "ACCOUNT_PERIOD"
        Me.ACCOUNT_PERIODBindingSource.DataSource = Me.DsCombos
        '
        'DsCombos
        '
        Me.DsCombos.DataSetName = "DsCombos"
        Me.DsCombos.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'CMBO_END_DATE
        '
        Me.CMBO_END_DATE.DataSource = Me.ACCOUNT_PERIODBindingSource
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CMBO_END_DATE.DisplayLayout.Appearance = Appearance51
        UltraGridBand6.ColHeadersVisible = False
        UltraGridColumn75.Header.VisiblePosition = 0
        UltraGridColumn75.Hidden = True
        UltraGridColumn76.Header.VisiblePosition = 1
        UltraGridColumn76.Hidden = True
        UltraGridColumn77.Header.VisiblePosition = 2
        UltraGridColumn77.Hidden = True
        UltraGridColumn78.Header.VisiblePosition = 3
        UltraGridColumn78.Hidden = True
        UltraGridColumn79.Header.VisiblePosition = 4
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn75, UltraGridColumn76, UltraGridColumn77, UltraGridColumn78, UltraGridColumn79})
        UltraGridBand6.Header.Caption = ""
        Me.CMBO_END_DATE.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.CMBO_END_DATE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CMBO_END_DATE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance52.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance52.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.Appearance = Appearance52
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance53
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance54.BackColor2 = System.Drawing.SystemColors.Control
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.PromptAppearance = Appearance54
        Me.CMBO_END_DATE.DisplayLayout.MaxColScrollRegions = 1
        Me.CMBO_END_DATE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMBO_END_DATE.DisplayLayout.Override.ActiveCellAppearance = Appearance55
        Appearance56.BackColor = System.Drawing.SystemColors.Highlight
        Appearance56.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CMBO_END_DATE.DisplayLayout.Override.ActiveRowAppearance = Appearance56
        Me.CMBO_END_DATE.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CMBO_END_DATE.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.Override.CardAreaAppearance = Appearance57
        Appearance58.BorderColor = System.Drawing.Color.Silver
        Appearance58.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CMBO_END_DATE.DisplayLayout.Override.CellAppearance = Appearance58
        Me.CMBO_END_DATE.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.CMBO_END_DATE.DisplayLayout.Override.CellPadding = 0
        Appearance59.BackColor = System.Drawing.SystemColors.Control
        Appearance59.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance59.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance59.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.Override.GroupByRowAppearance = Appearance59
        Appearance60.TextHAlignAsString = "Left"
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderAppearance = Appearance60
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.Color.Silver
        Me.CMBO_END_DATE.DisplayLayout.Override.RowAppearance = Appearance61
        Me.CMBO_END_DATE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMBO_END_DATE.DisplayLayout.Override.TemplateAddRowAppearance = Appearance62
        Me.CMBO_END_DATE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CMBO_END_DATE.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CMBO_END_DATE.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CMBO_END_DATE.DisplayMember = "END_DATE"
        Me.CMBO_END_DATE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2013
        Me.CMBO_END_DATE.Location = New System.Drawing.Point(74, 39)
        Me.CMBO_END_DATE.Name = "CMBO_END_DATE"
        Me.CMBO_END_DATE.Size = New System.Drawing.Size(117, 22)
        Me.CMBO_END_DATE.TabIndex = 103
        Me.CMBO_END_DATE.ValueMember = "END_DATE"
        '
        'PanelYearCurrEnity
        '
        Appearance63.AlphaLevel = CType(255, Short)
        Appearance63.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance63.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance63.ForeColor = System.Drawing.Color.White
        Me.PanelYearCurrEnity.Appearance = Appearance63
        Me.PanelYearCurrEnity.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'PanelYearCurrEnity.ClientArea
        '
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.TbAccountFilter)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.LblEntityOrSites)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.UltraLabel3)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.DropDownEntitiesSites)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.CMBO_CURRENCY)
        Me.PanelYearCurrEnity.ClientArea.Controls.Add(Me.CMBO_ENTITY)
        Me.PanelYearCurrEnity.Location = New System.Drawing.Point(528, 192)
        Me.PanelYearCurrEnity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelYearCurrEnity.Name = "PanelYearCurrEnity"
        Me.PanelYearCurrEnity.Size = New System.Drawing.Size(441, 73)
        Me.PanelYearCurrEnity.TabIndex = 146
        Me.PanelYearCurrEnity.UseAppStyling = False
        '
        'UltraLabel2
        '
        Appearance64.ForeColor = System.Drawing.Color.White
        Appearance64.TextHAlignAsString = "Right"
        Appearance64.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance64
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(207, 16)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(61, 14)
        Me.UltraLabel2.TabIndex = 142
        Me.UltraLabel2.Text = "Account Id:"
        Me.UltraLabel2.UseAppStyling = False
        '
        'TbAccountFilter
        '
        Me.TbAccountFilter.Location = New System.Drawing.Point(275, 12)
        Me.TbAccountFilter.Name = "TbAccountFilter"
        Me.TbAccountFilter.Size = New System.Drawing.Size(154, 21)
        Me.TbAccountFilter.TabIndex = 141
        '
        'LblEntityOrSites
        '
        Appearance65.ForeColor = System.Drawing.Color.White
        Appearance65.TextHAlignAsString = "Right"
        Appearance65.TextVAlignAsString = "Middle"
        Me.LblEntityOrSites.Appearance = Appearance65
        Me.LblEntityOrSites.AutoSize = True
        Me.LblEntityOrSites.Location = New System.Drawing.Point(27, 43)
        Me.LblEntityOrSites.Name = "LblEntityOrSites"
        Me.LblEntityOrSites.Size = New System.Drawing.Size(36, 14)
        Me.LblEntityOrSites.TabIndex = 138
        Me.LblEntityOrSites.Text = "Entity:"
        Me.LblEntityOrSites.UseAppStyling = False
        '
        'UltraLabel3
        '
        Appearance66.ForeColor = System.Drawing.Color.White
        Appearance66.TextHAlignAsString = "Right"
        Appearance66.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance66
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(10, 16)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(53, 14)
        Me.UltraLabel3.TabIndex = 137
        Me.UltraLabel3.Text = "Currency:"
        Me.UltraLabel3.UseAppStyling = False
        '
        'DropDownEntitiesSites
        '
        Me.DropDownEntitiesSites.Location = New System.Drawing.Point(70, 39)
        Me.DropDownEntitiesSites.Name = "DropDownEntitiesSites"
        Me.DropDownEntitiesSites.PopupItemKey = "TreeEntitySites"
        Me.DropDownEntitiesSites.PopupItemProvider = Me.ControlContainerTreeEntitySites
        Me.DropDownEntitiesSites.Size = New System.Drawing.Size(105, 21)
        Me.DropDownEntitiesSites.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.DropDownEntitiesSites.TabIndex = 140
        Me.DropDownEntitiesSites.Text = "Sites"
        Me.DropDownEntitiesSites.Visible = False
        Me.DropDownEntitiesSites.WrapText = False
        '
        'ControlContainerTreeEntitySites
        '
        Me.ControlContainerTreeEntitySites.PopupControl = Me.TreeEntitySites
        '
        'TreeEntitySites
        '
        Me.TreeEntitySites.Location = New System.Drawing.Point(227, 151)
        Me.TreeEntitySites.Name = "TreeEntitySites"
        Me.TreeEntitySites.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.None
        Override1.AllowCopy = Infragistics.Win.DefaultableBoolean.[False]
        Override1.AllowCut = Infragistics.Win.DefaultableBoolean.[False]
        Override1.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Override1.AllowPaste = Infragistics.Win.DefaultableBoolean.[False]
        Override1.HotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Override1.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.Synchronized
        Override1.ShowExpansionIndicator = Infragistics.Win.UltraWinTree.ShowExpansionIndicator.Always
        Me.TreeEntitySites.Override = Override1
        Me.TreeEntitySites.ShowRootLines = False
        Me.TreeEntitySites.Size = New System.Drawing.Size(172, 279)
        Me.TreeEntitySites.TabIndex = 145
        Me.TreeEntitySites.Visible = False
        '
        'CMBO_CURRENCY
        '
        Appearance67.FontData.SizeInPoints = 8.0!
        Me.CMBO_CURRENCY.Appearance = Appearance67
        Me.CMBO_CURRENCY.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.T_COMBO_CURRENCYBindingSource, "CURRENCY_ID", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.CMBO_CURRENCY.DataSource = Me.T_COMBO_CURRENCYBindingSource
        Me.CMBO_CURRENCY.DisplayMember = "CURRENCY_ID"
        Me.CMBO_CURRENCY.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2013
        Me.CMBO_CURRENCY.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_CURRENCY.Location = New System.Drawing.Point(70, 12)
        Me.CMBO_CURRENCY.Name = "CMBO_CURRENCY"
        Me.CMBO_CURRENCY.Size = New System.Drawing.Size(105, 21)
        Me.CMBO_CURRENCY.TabIndex = 4
        Me.CMBO_CURRENCY.ValueMember = "CURRENCY_ID"
        '
        'T_COMBO_CURRENCYBindingSource
        '
        Me.T_COMBO_CURRENCYBindingSource.DataMember = "T_COMBO_CURRENCY"
        Me.T_COMBO_CURRENCYBindingSource.DataSource = Me.DsCombos
        '
        'CMBO_ENTITY
        '
        Appearance68.FontData.SizeInPoints = 8.0!
        Me.CMBO_ENTITY.Appearance = Appearance68
        Me.CMBO_ENTITY.DataSource = Me.T_COMBO_ENTITYBindingSource
        Me.CMBO_ENTITY.DisplayMember = "ENTITY_ID"
        Me.CMBO_ENTITY.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2013
        Me.CMBO_ENTITY.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_ENTITY.Location = New System.Drawing.Point(70, 39)
        Me.CMBO_ENTITY.Name = "CMBO_ENTITY"
        Me.CMBO_ENTITY.Size = New System.Drawing.Size(105, 21)
        Me.CMBO_ENTITY.TabIndex = 5
        Me.CMBO_ENTITY.ValueMember = "ENTITY_ID"
        '
        'T_COMBO_ENTITYBindingSource
        '
        Me.T_COMBO_ENTITYBindingSource.DataMember = "T_COMBO_ENTITY"
        Me.T_COMBO_ENTITYBindingSource.DataSource = Me.DsCombos
        '
        'PanelDatabase
        '
        Appearance69.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance69.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDatabase.Appearance = Appearance69
        Me.PanelDatabase.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        '
        'PanelDatabase.ClientArea
        '
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelDatabase.Location = New System.Drawing.Point(265, 55)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(134, 73)
        Me.PanelDatabase.TabIndex = 143
        Me.PanelDatabase.UseAppStyling = False
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.AutoSize = False
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(11, 22)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(113, 28)
        Me.CMBO_DATABASES.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(751, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(134, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "General Ledger"
        '
        'BtnResetGridLayout
        '
        Me.BtnResetGridLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance70.Image = My.Resources.Resources.eb_Layouts
        Me.BtnResetGridLayout.Appearance = Appearance70
        Me.BtnResetGridLayout.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnResetGridLayout.Location = New System.Drawing.Point(1166, 3)
        Me.BtnResetGridLayout.Name = "BtnResetGridLayout"
        Me.BtnResetGridLayout.Size = New System.Drawing.Size(24, 24)
        Me.BtnResetGridLayout.TabIndex = 132
        UltraToolTipInfo1.ToolTipText = "Reset Grid Layout (display default/common columns)"
        UltraToolTipInfo1.ToolTipTextFormatted = "Reset Grid Layout (display default/common columns)"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetGridLayout, UltraToolTipInfo1)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 100000000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 50
        '
        'CHK_DISABLE_DRILLDOWN_IN_SUMMARY
        '
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.AutoSize = True
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.BackColor = System.Drawing.Color.Transparent
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.Checked = My.MySettings.Default.GeneralLedgerChkDisableDrilldownInLedger
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GeneralLedgerChkDisableDrilldownInLedger", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.Location = New System.Drawing.Point(11, 7)
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.Name = "CHK_DISABLE_DRILLDOWN_IN_SUMMARY"
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.Size = New System.Drawing.Size(204, 17)
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.TabIndex = 138
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.Text = "Disable drill-down in General Ledger"
        UltraToolTipInfo2.ToolTipText = "Use this option where there is a very large number of details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY, UltraToolTipInfo2)
        Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY.UseAppStyling = False
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_SPLIT_REF_INTO_COLUMNS)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_MATCH_BATCH_WITH_DET_TOT)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.CHK_MULTI_LINE_REF)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label4)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnResetGridLayout)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(1, 149)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1202, 30)
        Me.UltraPanel1.TabIndex = 133
        '
        'CHK_SPLIT_REF_INTO_COLUMNS
        '
        Me.CHK_SPLIT_REF_INTO_COLUMNS.BackColor = System.Drawing.Color.Transparent
        Me.CHK_SPLIT_REF_INTO_COLUMNS.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Checked = My.MySettings.Default.FinBoardDrilldownSplitRefIntoColumns
        Me.CHK_SPLIT_REF_INTO_COLUMNS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FinBoardDrilldownSplitRefIntoColumns", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Location = New System.Drawing.Point(476, 7)
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Name = "CHK_SPLIT_REF_INTO_COLUMNS"
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Size = New System.Drawing.Size(226, 17)
        Me.CHK_SPLIT_REF_INTO_COLUMNS.TabIndex = 139
        Me.CHK_SPLIT_REF_INTO_COLUMNS.Text = "Split Reference into columns (details)"
        Me.CHK_SPLIT_REF_INTO_COLUMNS.UseAppStyling = False
        '
        'CHK_MATCH_BATCH_WITH_DET_TOT
        '
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.AutoSize = True
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.Checked = My.MySettings.Default.GeneralLedgerChkCompareTotals
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GeneralLedgerChkCompareTotals", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.Location = New System.Drawing.Point(956, 7)
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.Name = "CHK_MATCH_BATCH_WITH_DET_TOT"
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.Size = New System.Drawing.Size(172, 17)
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.TabIndex = 137
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.Text = "Verify Batch and Details totals"
        Me.CHK_MATCH_BATCH_WITH_DET_TOT.UseAppStyling = False
        '
        'CHK_MULTI_LINE_REF
        '
        Me.CHK_MULTI_LINE_REF.AutoSize = True
        Me.CHK_MULTI_LINE_REF.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MULTI_LINE_REF.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_MULTI_LINE_REF.Checked = My.MySettings.Default.FinBoardDrilldownShowMultiLineRef
        Me.CHK_MULTI_LINE_REF.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "FinBoardDrilldownShowMultiLineRef", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHK_MULTI_LINE_REF.Location = New System.Drawing.Point(246, 7)
        Me.CHK_MULTI_LINE_REF.Name = "CHK_MULTI_LINE_REF"
        Me.CHK_MULTI_LINE_REF.Size = New System.Drawing.Size(221, 17)
        Me.CHK_MULTI_LINE_REF.TabIndex = 136
        Me.CHK_MULTI_LINE_REF.Text = "Show Multi-line References (details tab)"
        Me.CHK_MULTI_LINE_REF.UseAppStyling = False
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
        Me.ultraToolbarsManager1.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.Fade
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManager1.Ribbon.Caption = "General Ledger Details"
        Appearance71.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Appearance71.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManager1.Ribbon.CaptionAreaAppearance = Appearance71
        Appearance72.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.FileMenuButtonAppearance = Appearance72
        Appearance73.FontData.SizeInPoints = 7.5!
        Appearance73.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance73
        Appearance74.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(123, Byte), Integer))
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance74.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance74.BorderColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Appearance74.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.HotTrackAppearance = Appearance74
        Appearance75.ForeColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.ToolAppearance = Appearance75
        RibbonTab1.Caption = "FinBoard"
        Group1.Caption = "Date Filters"
        Group1.MergeOrder = 10
        ControlContainerTool2.ControlName = "PanelDates"
        ControlContainerTool2.InstanceProps.Width = 211
        Group1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool2})
        Group2.Caption = "Filters"
        Group2.MergeOrder = 11
        ControlContainerTool3.ControlName = "PanelYearCurrEnity"
        ControlContainerTool3.InstanceProps.Width = 441
        Group2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool3})
        Group3.Caption = "Main Actions"
        Group3.MergeOrder = 12
        Group3.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        Group3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4})
        Group4.Caption = "Database"
        Group4.MergeOrder = 94
        ControlContainerTool4.ControlName = "PanelDatabase"
        ControlContainerTool4.InstanceProps.Width = 134
        Group4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {Group1, Group2, Group3, Group4})
        RibbonTab1.MergeOrder = 3
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.ultraToolbarsManager1.Ribbon.QuickAccessToolbar.Visible = False
        Appearance76.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabAreaAppearance = Appearance76
        Appearance77.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance77.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance77.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.TabSettings.Appearance = Appearance77
        Appearance78.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(94, Byte), Integer))
        Appearance78.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ultraToolbarsManager1.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance78
        Appearance79.BackColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ultraToolbarsManager1.Ribbon.TabSettings.TabItemAppearance = Appearance79
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        Me.ultraToolbarsManager1.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManager1.SettingsKey = "4"
        Me.ultraToolbarsManager1.ShowFontNamesInFont = False
        Me.ultraToolbarsManager1.ShowFullMenusDelay = 0
        Me.ultraToolbarsManager1.ShowToolTips = False
        Me.ultraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2013
        ControlContainerTool6.ControlName = "PanelDatabase"
        ControlContainerTool6.SharedPropsInternal.Width = 134
        Appearance80.BackColor = System.Drawing.Color.OrangeRed
        Appearance80.Image = My.Resources.Resources.eb_Refresh2
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance80
        ButtonTool5.SharedPropsInternal.Caption = "Refresh"
        Appearance81.Image = My.Resources.Resources.eb_Print
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance81
        ButtonTool6.SharedPropsInternal.Caption = "Print"
        Appearance82.Image = My.Resources.Resources.eb_Export
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance82
        ButtonTool7.SharedPropsInternal.Caption = "Export to Excel"
        Appearance83.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance83
        ButtonTool8.SharedPropsInternal.Caption = "Remove Filters"
        ControlContainerTool5.ControlName = "PanelNowDoing"
        ControlContainerTool7.ControlName = "PanelDates"
        ControlContainerTool7.SharedPropsInternal.Width = 211
        ControlContainerTool8.CanSetWidth = True
        ControlContainerTool9.ControlName = "PanelYearCurrEnity"
        ControlContainerTool9.SharedPropsInternal.Width = 441
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool6, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ControlContainerTool5, ControlContainerTool7, ControlContainerTool8, ControlContainerTool9})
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
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(1, 179)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1202, 482)
        Me.UltraTabControl1.TabIndex = 150
        UltraTab1.Key = "General Ledger"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "General Ledger"
        UltraTab2.Key = "Batches"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Batches"
        UltraTab3.Key = "Details"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Details"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Hidden Controls"
        UltraTab4.Visible = False
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1198, 456)
        '
        'T_COMBO_YEARBindingSource
        '
        Me.T_COMBO_YEARBindingSource.DataMember = "T_COMBO_YEAR"
        Me.T_COMBO_YEARBindingSource.DataSource = Me.DsCombos
        '
        'Worker
        '
        Me.Worker.WorkerReportsProgress = True
        Me.Worker.WorkerSupportsCancellation = True
        '
        'BGW_SplitColumns
        '
        Me.BGW_SplitColumns.WorkerReportsProgress = True
        '
        'FGeneralLedger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1204, 662)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 500)
        Me.Name = "FGeneralLedger"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "General Ledger"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.DGV_ACCOUNT_SUMMARY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNT_SUMMARYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsGL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.DGV_BATCHES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BATCHESBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DGV_DETAILS_GL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DETAILSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.PanelDates.ClientArea.ResumeLayout(False)
        Me.PanelDates.ClientArea.PerformLayout()
        Me.PanelDates.ResumeLayout(False)
        CType(Me.CMBO_START_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNT_PERIODBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsCombos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_END_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelYearCurrEnity.ClientArea.ResumeLayout(False)
        Me.PanelYearCurrEnity.ClientArea.PerformLayout()
        Me.PanelYearCurrEnity.ResumeLayout(False)
        CType(Me.TbAccountFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeEntitySites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_CURRENCY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_COMBO_CURRENCYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_ENTITY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T_COMBO_ENTITYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDatabase.ClientArea.ResumeLayout(False)
        Me.PanelDatabase.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_DISABLE_DRILLDOWN_IN_SUMMARY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.CHK_SPLIT_REF_INTO_COLUMNS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MATCH_BATCH_WITH_DET_TOT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MULTI_LINE_REF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.T_COMBO_YEARBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
