Partial Class F_GP
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("DW_GROSS_PROFIT_SUMMARY", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DB")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PERIOD")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITES")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NumberOfRecords")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Sales")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalCost")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GP")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GP_Percent")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition(-1) {}, New Infragistics.Win.Appearance(-1) {})
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("btnLoad", 0)
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_GP))
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("btnDelete", 1)
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TORSATRA_GROSS_PROFIT", -1)
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ROW_ID")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DB")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PERIOD")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_SALESREP_ID")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_ID")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_LINE_NO")
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DESCRIPTION")
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COMMODITY_CODE")
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRODUCT_CODE")
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SALES_AMOUNT")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COST")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GP")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("GP_Percent")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn29 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_UNIT_COST_REF")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn30 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_UNIT_PRICE_REF")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn31 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn32 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn33 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MATERIAL_COST")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn34 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LABOR_COST")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn35 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BURDEN_COST")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn36 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SERVICE_COST")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn37 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIPTO_ADDR_NO")
        Dim UltraGridColumn38 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIPTO_NAME")
        Dim UltraGridColumn39 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIPTO_CITY")
        Dim UltraGridColumn40 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIPTO_STATE")
        Dim UltraGridColumn41 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIPTO_ZIPCODE")
        Dim UltraGridColumn42 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SHIPTO_COUNTRY")
        Dim UltraGridColumn43 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TERRITORY")
        Dim UltraGridColumn44 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim UltraGridColumn45 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_LINE_ROWID")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn46 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NATIVE_CURRENCY_ID")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("GP_1", -1)
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_ID")
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_LINE_NO")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRODUCT_CODE")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MISC_REFERENCE")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COMMODITY_CODE")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NAME")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("REFERENCE")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CURRENCY_ID")
        Dim UltraGridColumn58 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_NO")
        Dim UltraGridColumn59 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_COST")
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRIOR_DIST_COST")
        Dim UltraGridColumn61 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_NET_COST")
        Dim UltraGridColumn62 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_SALESREP_ID")
        Dim UltraGridColumn63 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_MATERIAL_COST")
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_LABOR_COST")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_BURDEN_COST")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_SERVICE_COST")
        Dim UltraGridColumn67 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRIOR_DIST_MATERIAL")
        Dim UltraGridColumn68 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRIOR_DIST_LABOR")
        Dim UltraGridColumn69 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRIOR_DIST_BURDEN")
        Dim UltraGridColumn70 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PRIOR_DIST_SERVICE")
        Dim UltraGridColumn71 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_NET_MATERIAL")
        Dim UltraGridColumn72 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_NET_LABOR")
        Dim UltraGridColumn73 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_NET_BURDEN")
        Dim UltraGridColumn74 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DIST_NET_SERVICE")
        Dim UltraGridColumn75 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim UltraGridColumn76 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_LINE_ROWID")
        Dim UltraGridColumn77 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("NATIVE_CURRENCY_ID")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("GP_2", -1)
        Dim UltraGridColumn78 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SITE_ID")
        Dim UltraGridColumn79 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INV_POSTING_DATE")
        Dim UltraGridColumn80 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INV_LN_QTY")
        Dim UltraGridColumn81 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COL_PART_ID")
        Dim UltraGridColumn82 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COL_MISC_REFERENCE")
        Dim UltraGridColumn83 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COL_PRODUCT_CODE")
        Dim UltraGridColumn84 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COL_COMMODITY_CODE")
        Dim UltraGridColumn85 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_ID")
        Dim UltraGridColumn86 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_LINE_NO")
        Dim UltraGridColumn87 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUSTOMER_ID")
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_NAME")
        Dim UltraGridColumn89 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CO_SALESREP_ID")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INV_REFERENCE")
        Dim UltraGridColumn91 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INV_LN_AMNT")
        Dim UltraGridColumn92 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BUY_RATE")
        Dim UltraGridColumn93 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FX_FOR_REPORTING_CURR")
        Dim UltraGridColumn94 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INV_LN_AMNT_SELECTED_CUR")
        Dim UltraGridColumn95 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INV_CURR")
        Dim UltraGridColumn96 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WAREHOUSE_ID")
        Dim UltraGridColumn97 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CUST_ORDER_LINE_ROWID")
        Dim UltraGridColumn98 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("INVOICE_ID")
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
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_PERIOD", -1)
        Dim UltraGridColumn99 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn100 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSTATUS")
        Dim UltraGridColumn102 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BEGIN_DATE")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("END_DATE")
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
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ACCOUNT_PERIOD", -1)
        Dim UltraGridColumn104 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_YEAR")
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ACCT_PERIOD")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("oSTATUS")
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BEGIN_DATE")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("END_DATE")
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Sales")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GP1")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GP2")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContCurrency")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GP3")
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDataSource")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GP4")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Load All DW")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnLoadView")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnSaveView")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnResetGPDetailsGridLayout")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("GP6")
        Dim ControlContainerTool4 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance("Gross Profit")
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool5 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContCtrolDatabase")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Export to Excel")
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove Filters")
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContNowDoing")
        Dim ControlContainerTool7 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDates")
        Dim ControlContainerTool8 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContFilters")
        Dim ControlContainerTool9 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContDataSource")
        Dim ControlContainerTool10 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("CtrolContCurrency")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Load All DW")
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnLoadView")
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnSaveView")
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BtnResetGPDetailsGridLayout")
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ProgressBarGPSummary = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_DW_GP_SUMMARY = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DW_GROSS_PROFIT_SUMMARYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsGP = New ZenneTec.DsGP()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelDashboard = New Infragistics.Win.Misc.UltraPanel()
        Me.UcRevealViewerFromGrid1 = New QuaveTra.UI.UcRevealViewerFromGrid()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UC_Pivot2 = New UC_Pivot()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_GROSS_PROFIT_DETAILS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DW_GROSS_PROFITBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DGV_GP1 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.GP_1BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.LBL_DGV_GP1_ROWS = New System.Windows.Forms.Label()
        Me.LBL_DGV_GP2_ROWS = New System.Windows.Forms.Label()
        Me.DGV_GP2 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.GP_2BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Btn_Export_REVENUE = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Export_COST = New Infragistics.Win.Misc.UltraButton()
        Me.CHK_FILTER_SELECTED_CO = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TreeEntitySites = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.ProgressBarGPDetails = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.PanelDates = New Infragistics.Win.Misc.UltraPanel()
        Me.LBL_END_DATE = New Infragistics.Win.Misc.UltraLabel()
        Me.LBL_DATE_START = New Infragistics.Win.Misc.UltraLabel()
        Me.CMBO_START_DATE = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.ACCOUNT_PERIODBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CMBO_END_DATE = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.PanelCurrency = New Infragistics.Win.Misc.UltraPanel()
        Me.ChkConsolidateSites = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.LblSites = New Infragistics.Win.Misc.UltraLabel()
        Me.DropDownEntitiesSites = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.ControlContainerTreeEntitySites = New Infragistics.Win.Misc.UltraPopupControlContainer(Me.components)
        Me.CMBO_CUR = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CURRENCYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PanelDataSources = New Infragistics.Win.Misc.UltraPanel()
        Me.ChkLoadDataInDescOrder = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ChkSkipShipToAddressDuringDataMining = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.OP_ACTION = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.PanelDatabase = New Infragistics.Win.Misc.UltraPanel()
        Me.CMBO_DATABASES = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.F_GP_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ultraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.BGW_SAVE = New System.ComponentModel.BackgroundWorker()
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.BGW_LoadDetailsFromDW = New System.ComponentModel.BackgroundWorker()
        Me.UltraFlowLayoutManager1 = New Infragistics.Win.Misc.UltraFlowLayoutManager(Me.components)
        Me.BgwSummary = New System.ComponentModel.BackgroundWorker()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.DGV_DW_GP_SUMMARY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DW_GROSS_PROFIT_SUMMARYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsGP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDashboard.ClientArea.SuspendLayout()
        Me.PanelDashboard.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DGV_GROSS_PROFIT_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DW_GROSS_PROFITBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.DGV_GP1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GP_1BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_GP2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GP_2BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CHK_FILTER_SELECTED_CO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.TreeEntitySites, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDates.ClientArea.SuspendLayout()
        Me.PanelDates.SuspendLayout()
        CType(Me.CMBO_START_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ACCOUNT_PERIODBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_END_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCurrency.ClientArea.SuspendLayout()
        Me.PanelCurrency.SuspendLayout()
        CType(Me.ChkConsolidateSites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMBO_CUR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CURRENCYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataSources.ClientArea.SuspendLayout()
        Me.PanelDataSources.SuspendLayout()
        CType(Me.ChkLoadDataInDescOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkSkipShipToAddressDuringDataMining, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OP_ACTION, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDatabase.ClientArea.SuspendLayout()
        Me.PanelDatabase.SuspendLayout()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.F_GP_Fill_Panel.ClientArea.SuspendLayout()
        Me.F_GP_Fill_Panel.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraFlowLayoutManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBarGPSummary
        '
        Appearance1.BackColor = System.Drawing.Color.Red
        Me.ProgressBarGPSummary.FillAppearance = Appearance1
        Me.ProgressBarGPSummary.Location = New System.Drawing.Point(559, 217)
        Me.ProgressBarGPSummary.Name = "ProgressBarGPSummary"
        Me.ProgressBarGPSummary.PercentFormat = ""
        Me.ProgressBarGPSummary.Size = New System.Drawing.Size(167, 23)
        Me.ProgressBarGPSummary.Step = 1
        Me.ProgressBarGPSummary.TabIndex = 148
        Me.ProgressBarGPSummary.Text = "[Value]"
        Me.ProgressBarGPSummary.UseAppStyling = False
        Me.ProgressBarGPSummary.Value = 80
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.DGV_DW_GP_SUMMARY)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraSplitter1)
        Me.UltraTabPageControl3.Controls.Add(Me.PanelDashboard)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1196, 369)
        '
        'DGV_DW_GP_SUMMARY
        '
        Me.DGV_DW_GP_SUMMARY.DataSource = Me.DW_GROSS_PROFIT_SUMMARYBindingSource
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Appearance = Appearance2
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn1.Header.Caption = "Database"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 84
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn2.Header.Caption = "Currency"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 68
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn3.Header.Caption = "Period"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 87
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 106
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 106
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn6.CellAppearance = Appearance3
        UltraGridColumn6.Header.Caption = "Total Detail rows"
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Width = 120
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn7.CellAppearance = Appearance4
        UltraGridColumn7.Format = "C0"
        UltraGridColumn7.Header.Caption = "Sales $"
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Width = 99
        Appearance5.TextHAlignAsString = "Right"
        UltraGridColumn8.CellAppearance = Appearance5
        UltraGridColumn8.Format = "C0"
        UltraGridColumn8.Header.Caption = "Total Cost $"
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Width = 111
        Appearance6.TextHAlignAsString = "Right"
        UltraGridColumn9.CellAppearance = Appearance6
        UltraGridColumn9.Format = "C0"
        UltraGridColumn9.Header.Caption = "Gross Profit $"
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Width = 128
        Appearance7.TextHAlignAsString = "Right"
        Appearance7.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        UltraGridColumn10.CellAppearance = Appearance7
        UltraGridColumn10.EditorComponent = Me.ProgressBarGPSummary
        UltraGridColumn10.Format = ""
        UltraGridColumn10.Header.Caption = "Gross Profit %"
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn10.Width = 116
        UltraGridColumn11.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance8.Image = resources.GetObject("Appearance8.Image")
        Appearance8.ImageHAlign = Infragistics.Win.HAlign.Center
        UltraGridColumn11.CellButtonAppearance = Appearance8
        UltraGridColumn11.Header.Caption = "Load"
        UltraGridColumn11.Header.VisiblePosition = 11
        UltraGridColumn11.NullText = " "
        UltraGridColumn11.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn11.Width = 74
        UltraGridColumn12.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance9.Image = resources.GetObject("Appearance9.Image")
        Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
        UltraGridColumn12.CellButtonAppearance = Appearance9
        UltraGridColumn12.Header.Caption = "Delete"
        UltraGridColumn12.Header.VisiblePosition = 10
        UltraGridColumn12.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        UltraGridColumn12.Width = 76
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12})
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance12.BackColor2 = System.Drawing.SystemColors.Control
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Appearance13.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.CellAppearance = Appearance13
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.CellPadding = 0
        Appearance14.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.GroupByRowAppearance = Appearance14
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_DW_GP_SUMMARY.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_DW_GP_SUMMARY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_DW_GP_SUMMARY.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_DW_GP_SUMMARY.Location = New System.Drawing.Point(0, 0)
        Me.DGV_DW_GP_SUMMARY.Name = "DGV_DW_GP_SUMMARY"
        Me.DGV_DW_GP_SUMMARY.Size = New System.Drawing.Size(1196, 217)
        Me.DGV_DW_GP_SUMMARY.TabIndex = 0
        Me.DGV_DW_GP_SUMMARY.Text = "Gross Profit Summary"
        '
        'DW_GROSS_PROFIT_SUMMARYBindingSource
        '
        Me.DW_GROSS_PROFIT_SUMMARYBindingSource.DataMember = "DW_GROSS_PROFIT_SUMMARY"
        Me.DW_GROSS_PROFIT_SUMMARYBindingSource.DataSource = Me.DsGP
        '
        'DsGP
        '
        Me.DsGP.DataSetName = "DsGP"
        Me.DsGP.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.Color.FromArgb(216, 232, 255)
        Appearance15.BackColor = System.Drawing.Color.Red
        Me.UltraSplitter1.ButtonAppearance = Appearance15
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 217)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 184
        Me.UltraSplitter1.Size = New System.Drawing.Size(1196, 6)
        Me.UltraSplitter1.TabIndex = 1
        '
        'PanelDashboard
        '
        Me.PanelDashboard.ClientArea.Controls.Add(Me.UcRevealViewerFromGrid1)
        Me.PanelDashboard.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "PanelDashboardSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PanelDashboard.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDashboard.Location = New System.Drawing.Point(0, 223)
        Me.PanelDashboard.Name = "PanelDashboard"
        Me.PanelDashboard.Size = My.MySettings.Default.PanelDashboardSize
        Me.PanelDashboard.TabIndex = 2
        '
        'UcRevealViewerFromGrid1
        '
        Me.UcRevealViewerFromGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcRevealViewerFromGrid1.Location = New System.Drawing.Point(0, 0)
        Me.UcRevealViewerFromGrid1.Name = "UcRevealViewerFromGrid1"
        Me.UcRevealViewerFromGrid1.Size = New System.Drawing.Size(1196, 146)
        Me.UcRevealViewerFromGrid1.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.ElementHost1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1196, 369)
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(1196, 369)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost1.TabIndex = 0
        Me.ElementHost1.Child = Me.UC_Pivot2
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DGV_GROSS_PROFIT_DETAILS)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1196, 369)
        '
        'DGV_GROSS_PROFIT_DETAILS
        '
        Me.DGV_GROSS_PROFIT_DETAILS.DataSource = Me.DW_GROSS_PROFITBindingSource
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.Color.Black
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Appearance = Appearance16
        UltraGridColumn13.Header.Caption = "RowId"
        UltraGridColumn13.Header.VisiblePosition = 0
        UltraGridColumn13.Hidden = True
        UltraGridColumn13.Width = 36
        UltraGridColumn14.Header.VisiblePosition = 1
        UltraGridColumn14.Hidden = True
        UltraGridColumn14.MinWidth = 60
        UltraGridColumn14.Width = 100
        UltraGridColumn15.Format = "d"
        UltraGridColumn15.Header.Caption = "Period"
        UltraGridColumn15.Header.VisiblePosition = 2
        UltraGridColumn15.MinWidth = 60
        UltraGridColumn15.Width = 100
        UltraGridColumn16.Header.VisiblePosition = 3
        UltraGridColumn17.Header.Caption = "Currency"
        UltraGridColumn17.Header.VisiblePosition = 4
        UltraGridColumn17.Hidden = True
        UltraGridColumn17.MinWidth = 60
        UltraGridColumn17.Width = 100
        UltraGridColumn18.Header.Caption = "Sales Rep Id"
        UltraGridColumn18.Header.VisiblePosition = 6
        UltraGridColumn18.Hidden = True
        UltraGridColumn18.MinWidth = 60
        UltraGridColumn18.Width = 100
        Appearance17.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance17.FontData.UnderlineAsString = "True"
        Appearance17.ForeColor = System.Drawing.Color.Blue
        UltraGridColumn19.CellAppearance = Appearance17
        UltraGridColumn19.Header.Caption = "Cust Order"
        UltraGridColumn19.Header.VisiblePosition = 8
        UltraGridColumn19.MinWidth = 60
        UltraGridColumn19.Width = 130
        UltraGridColumn20.Format = "N0"
        UltraGridColumn20.Header.Caption = "Ln"
        UltraGridColumn20.Header.VisiblePosition = 9
        UltraGridColumn20.MinWidth = 60
        UltraGridColumn20.Width = 67
        Appearance18.Cursor = System.Windows.Forms.Cursors.Hand
        Appearance18.FontData.UnderlineAsString = "True"
        Appearance18.ForeColor = System.Drawing.Color.Blue
        UltraGridColumn21.CellAppearance = Appearance18
        UltraGridColumn21.Header.Caption = "Part"
        UltraGridColumn21.Header.VisiblePosition = 11
        UltraGridColumn21.MinWidth = 60
        UltraGridColumn21.Width = 100
        UltraGridColumn22.Header.Caption = "Part Desc"
        UltraGridColumn22.Header.VisiblePosition = 12
        UltraGridColumn22.MinWidth = 60
        UltraGridColumn22.Width = 100
        UltraGridColumn23.Header.Caption = "Cmdity"
        UltraGridColumn23.Header.VisiblePosition = 13
        UltraGridColumn23.MinWidth = 60
        UltraGridColumn23.Width = 100
        UltraGridColumn24.Header.Caption = "Prod Code"
        UltraGridColumn24.Header.VisiblePosition = 14
        UltraGridColumn24.MinWidth = 60
        UltraGridColumn24.Width = 100
        Appearance19.TextHAlignAsString = "Right"
        UltraGridColumn25.CellAppearance = Appearance19
        UltraGridColumn25.Format = "C2"
        UltraGridColumn25.Header.Caption = "Sales"
        UltraGridColumn25.Header.VisiblePosition = 15
        UltraGridColumn25.MinWidth = 100
        UltraGridColumn25.Width = 100
        Appearance20.TextHAlignAsString = "Right"
        UltraGridColumn26.CellAppearance = Appearance20
        UltraGridColumn26.Format = "C2"
        UltraGridColumn26.Header.Caption = "Total Cost"
        UltraGridColumn26.Header.VisiblePosition = 20
        UltraGridColumn26.MinWidth = 100
        UltraGridColumn26.Width = 100
        Appearance21.TextHAlignAsString = "Right"
        UltraGridColumn27.CellAppearance = Appearance21
        UltraGridColumn27.Format = "C2"
        UltraGridColumn27.Header.VisiblePosition = 23
        UltraGridColumn27.MinWidth = 100
        UltraGridColumn27.Width = 100
        Appearance22.TextHAlignAsString = "Right"
        UltraGridColumn28.CellAppearance = Appearance22
        UltraGridColumn28.Format = "P0"
        UltraGridColumn28.Header.VisiblePosition = 24
        UltraGridColumn28.MinWidth = 100
        Appearance23.TextHAlignAsString = "Right"
        UltraGridColumn29.CellAppearance = Appearance23
        UltraGridColumn29.Format = "C2"
        UltraGridColumn29.Header.Caption = "Part U.Cost"
        UltraGridColumn29.Header.VisiblePosition = 21
        UltraGridColumn29.Hidden = True
        UltraGridColumn29.MinWidth = 100
        UltraGridColumn29.Width = 100
        Appearance24.TextHAlignAsString = "Right"
        UltraGridColumn30.CellAppearance = Appearance24
        UltraGridColumn30.Format = "C2"
        UltraGridColumn30.Header.Caption = "Part U. Price"
        UltraGridColumn30.Header.VisiblePosition = 22
        UltraGridColumn30.Hidden = True
        UltraGridColumn30.MinWidth = 100
        UltraGridColumn30.Width = 100
        Appearance25.TextHAlignAsString = "Right"
        UltraGridColumn31.CellAppearance = Appearance25
        UltraGridColumn31.Format = "N1"
        UltraGridColumn31.Header.Caption = "Qty"
        UltraGridColumn31.Header.VisiblePosition = 25
        UltraGridColumn31.MinWidth = 100
        UltraGridColumn31.Width = 100
        UltraGridColumn32.Header.Caption = "Cust Id"
        UltraGridColumn32.Header.VisiblePosition = 7
        UltraGridColumn32.MinWidth = 60
        UltraGridColumn32.Width = 100
        Appearance26.TextHAlignAsString = "Right"
        UltraGridColumn33.CellAppearance = Appearance26
        UltraGridColumn33.Format = "C2"
        UltraGridColumn33.Header.Caption = "Material Cost"
        UltraGridColumn33.Header.VisiblePosition = 16
        UltraGridColumn33.MinWidth = 100
        UltraGridColumn33.Width = 100
        Appearance27.TextHAlignAsString = "Right"
        UltraGridColumn34.CellAppearance = Appearance27
        UltraGridColumn34.Format = "C2"
        UltraGridColumn34.Header.Caption = "Labor Cost"
        UltraGridColumn34.Header.VisiblePosition = 17
        UltraGridColumn34.MinWidth = 100
        UltraGridColumn34.Width = 100
        Appearance28.TextHAlignAsString = "Right"
        UltraGridColumn35.CellAppearance = Appearance28
        UltraGridColumn35.Format = "C2"
        UltraGridColumn35.Header.Caption = "Burden Cost"
        UltraGridColumn35.Header.VisiblePosition = 18
        UltraGridColumn35.MinWidth = 100
        UltraGridColumn35.Width = 100
        Appearance29.TextHAlignAsString = "Right"
        UltraGridColumn36.CellAppearance = Appearance29
        UltraGridColumn36.Format = "C2"
        UltraGridColumn36.Header.Caption = "Service Cost"
        UltraGridColumn36.Header.VisiblePosition = 19
        UltraGridColumn36.MinWidth = 100
        UltraGridColumn36.Width = 100
        UltraGridColumn37.Header.Caption = "ShipTo Add No"
        UltraGridColumn37.Header.VisiblePosition = 27
        UltraGridColumn37.Hidden = True
        UltraGridColumn37.MinWidth = 60
        UltraGridColumn37.Width = 100
        UltraGridColumn38.Header.Caption = "ShipTo Name"
        UltraGridColumn38.Header.VisiblePosition = 28
        UltraGridColumn38.MinWidth = 60
        UltraGridColumn38.Width = 100
        UltraGridColumn39.Header.Caption = "ShipTo City"
        UltraGridColumn39.Header.VisiblePosition = 29
        UltraGridColumn39.MinWidth = 60
        UltraGridColumn39.Width = 100
        UltraGridColumn40.Header.Caption = "ShipTo State"
        UltraGridColumn40.Header.VisiblePosition = 30
        UltraGridColumn40.MinWidth = 60
        UltraGridColumn40.Width = 100
        UltraGridColumn41.Header.Caption = "ShipTo Zip"
        UltraGridColumn41.Header.VisiblePosition = 31
        UltraGridColumn41.MinWidth = 60
        UltraGridColumn41.Width = 100
        UltraGridColumn42.Header.Caption = "ShipTo Country"
        UltraGridColumn42.Header.VisiblePosition = 32
        UltraGridColumn42.MinWidth = 60
        UltraGridColumn42.Width = 100
        UltraGridColumn43.Header.Caption = "Territory"
        UltraGridColumn43.Header.VisiblePosition = 33
        UltraGridColumn44.Header.Caption = "Warehouse"
        UltraGridColumn44.Header.VisiblePosition = 26
        Appearance30.TextHAlignAsString = "Right"
        UltraGridColumn45.CellAppearance = Appearance30
        UltraGridColumn45.Header.Caption = "Cust Ord Ln RowId"
        UltraGridColumn45.Header.VisiblePosition = 10
        UltraGridColumn45.Hidden = True
        UltraGridColumn46.Header.VisiblePosition = 5
        UltraGridColumn46.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20, UltraGridColumn21, UltraGridColumn22, UltraGridColumn23, UltraGridColumn24, UltraGridColumn25, UltraGridColumn26, UltraGridColumn27, UltraGridColumn28, UltraGridColumn29, UltraGridColumn30, UltraGridColumn31, UltraGridColumn32, UltraGridColumn33, UltraGridColumn34, UltraGridColumn35, UltraGridColumn36, UltraGridColumn37, UltraGridColumn38, UltraGridColumn39, UltraGridColumn40, UltraGridColumn41, UltraGridColumn42, UltraGridColumn43, UltraGridColumn44, UltraGridColumn45, UltraGridColumn46})
        Appearance31.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Appearance31.FontData.BoldAsString = "True"
        UltraGridBand2.Override.SummaryValueAppearance = Appearance31
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.GroupByBox.Appearance = Appearance32
        Appearance33.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance33
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance34.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance34.BackColor2 = System.Drawing.SystemColors.Control
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.GroupByBox.PromptAppearance = Appearance34
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.MaxRowScrollRegions = 1
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.[True]
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.CellAppearance = Appearance35
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.FontData.SizeInPoints = 9.0!
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance38.TextVAlignAsString = "Middle"
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.RowAppearance = Appearance38
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.HideDataRowFooters
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_GROSS_PROFIT_DETAILS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DGV_GROSS_PROFIT_DETAILS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_GROSS_PROFIT_DETAILS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_GROSS_PROFIT_DETAILS.Location = New System.Drawing.Point(0, 0)
        Me.DGV_GROSS_PROFIT_DETAILS.Name = "DGV_GROSS_PROFIT_DETAILS"
        Me.DGV_GROSS_PROFIT_DETAILS.Size = New System.Drawing.Size(1196, 369)
        Me.DGV_GROSS_PROFIT_DETAILS.TabIndex = 10
        Me.DGV_GROSS_PROFIT_DETAILS.Text = "Gross Profit Details"
        '
        'DW_GROSS_PROFITBindingSource
        '
        Me.DW_GROSS_PROFITBindingSource.DataMember = "TORSATRA_GROSS_PROFIT"
        Me.DW_GROSS_PROFITBindingSource.DataSource = Me.DsGP
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_GP1)
        Me.UltraTabPageControl4.Controls.Add(Me.LBL_DGV_GP1_ROWS)
        Me.UltraTabPageControl4.Controls.Add(Me.LBL_DGV_GP2_ROWS)
        Me.UltraTabPageControl4.Controls.Add(Me.DGV_GP2)
        Me.UltraTabPageControl4.Controls.Add(Me.Btn_Export_REVENUE)
        Me.UltraTabPageControl4.Controls.Add(Me.Btn_Export_COST)
        Me.UltraTabPageControl4.Controls.Add(Me.CHK_FILTER_SELECTED_CO)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1196, 369)
        '
        'DGV_GP1
        '
        Me.DGV_GP1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.DGV_GP1.DataSource = Me.GP_1BindingSource
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.Color.Black
        Me.DGV_GP1.DisplayLayout.Appearance = Appearance39
        UltraGridColumn47.Header.VisiblePosition = 0
        UltraGridColumn48.Header.VisiblePosition = 1
        UltraGridColumn49.Header.VisiblePosition = 2
        UltraGridColumn50.Header.VisiblePosition = 3
        UltraGridColumn51.Header.VisiblePosition = 4
        UltraGridColumn52.Header.VisiblePosition = 5
        UltraGridColumn53.Header.VisiblePosition = 6
        UltraGridColumn54.Header.VisiblePosition = 7
        UltraGridColumn55.Header.VisiblePosition = 8
        UltraGridColumn56.Header.VisiblePosition = 9
        UltraGridColumn57.Header.VisiblePosition = 10
        UltraGridColumn58.Header.VisiblePosition = 11
        UltraGridColumn59.Header.VisiblePosition = 12
        UltraGridColumn60.Header.VisiblePosition = 13
        UltraGridColumn61.Header.VisiblePosition = 14
        UltraGridColumn62.Header.VisiblePosition = 15
        UltraGridColumn63.Header.VisiblePosition = 16
        UltraGridColumn64.Header.VisiblePosition = 17
        UltraGridColumn65.Header.VisiblePosition = 18
        UltraGridColumn66.Header.VisiblePosition = 19
        UltraGridColumn67.Header.VisiblePosition = 20
        UltraGridColumn68.Header.VisiblePosition = 21
        UltraGridColumn69.Header.VisiblePosition = 22
        UltraGridColumn70.Header.VisiblePosition = 23
        UltraGridColumn71.Header.VisiblePosition = 24
        UltraGridColumn72.Header.VisiblePosition = 25
        UltraGridColumn73.Header.VisiblePosition = 26
        UltraGridColumn74.Header.VisiblePosition = 27
        UltraGridColumn75.Header.VisiblePosition = 28
        UltraGridColumn76.Header.VisiblePosition = 29
        UltraGridColumn77.Header.VisiblePosition = 30
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57, UltraGridColumn58, UltraGridColumn59, UltraGridColumn60, UltraGridColumn61, UltraGridColumn62, UltraGridColumn63, UltraGridColumn64, UltraGridColumn65, UltraGridColumn66, UltraGridColumn67, UltraGridColumn68, UltraGridColumn69, UltraGridColumn70, UltraGridColumn71, UltraGridColumn72, UltraGridColumn73, UltraGridColumn74, UltraGridColumn75, UltraGridColumn76, UltraGridColumn77})
        Me.DGV_GP1.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.DGV_GP1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_GP1.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_GP1.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_GP1.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.DGV_GP1.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_GP1.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.DGV_GP1.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_GP1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DGV_GP1.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGV_GP1.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.DGV_GP1.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_GP1.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_GP1.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_GP1.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.[True]
        Me.DGV_GP1.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_GP1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DGV_GP1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_GP1.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Appearance46.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_GP1.DisplayLayout.Override.CellAppearance = Appearance46
        Me.DGV_GP1.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_GP1.DisplayLayout.Override.CellPadding = 0
        Appearance47.BackColor = System.Drawing.SystemColors.Control
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_GP1.DisplayLayout.Override.GroupByRowAppearance = Appearance47
        Appearance48.TextHAlignAsString = "Left"
        Me.DGV_GP1.DisplayLayout.Override.HeaderAppearance = Appearance48
        Me.DGV_GP1.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Me.DGV_GP1.DisplayLayout.Override.RowAppearance = Appearance49
        Me.DGV_GP1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_GP1.DisplayLayout.Override.TemplateAddRowAppearance = Appearance50
        Me.DGV_GP1.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_GP1.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_GP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_GP1.Location = New System.Drawing.Point(9, 39)
        Me.DGV_GP1.Name = "DGV_GP1"
        Me.DGV_GP1.Size = New System.Drawing.Size(1174, 192)
        Me.DGV_GP1.TabIndex = 0
        '
        'GP_1BindingSource
        '
        Me.GP_1BindingSource.DataMember = "GP_1"
        Me.GP_1BindingSource.DataSource = Me.DsGP
        '
        'LBL_DGV_GP1_ROWS
        '
        Me.LBL_DGV_GP1_ROWS.AutoSize = True
        Me.LBL_DGV_GP1_ROWS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_GP1_ROWS.Location = New System.Drawing.Point(9, 21)
        Me.LBL_DGV_GP1_ROWS.Name = "LBL_DGV_GP1_ROWS"
        Me.LBL_DGV_GP1_ROWS.Size = New System.Drawing.Size(37, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_GP1_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_GP1_ROWS.TabIndex = 8
        Me.LBL_DGV_GP1_ROWS.Text = "Rows:"
        '
        'LBL_DGV_GP2_ROWS
        '
        Me.LBL_DGV_GP2_ROWS.AutoSize = True
        Me.LBL_DGV_GP2_ROWS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DGV_GP2_ROWS.Location = New System.Drawing.Point(9, 250)
        Me.LBL_DGV_GP2_ROWS.Name = "LBL_DGV_GP2_ROWS"
        Me.LBL_DGV_GP2_ROWS.Size = New System.Drawing.Size(37, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.LBL_DGV_GP2_ROWS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LBL_DGV_GP2_ROWS.TabIndex = 9
        Me.LBL_DGV_GP2_ROWS.Text = "Rows:"
        '
        'DGV_GP2
        '
        Me.DGV_GP2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.DGV_GP2.DataSource = Me.GP_2BindingSource
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.Color.Black
        Me.DGV_GP2.DisplayLayout.Appearance = Appearance51
        UltraGridColumn78.Header.VisiblePosition = 0
        UltraGridColumn79.Header.VisiblePosition = 1
        UltraGridColumn80.Header.VisiblePosition = 2
        UltraGridColumn81.Header.VisiblePosition = 3
        UltraGridColumn82.Header.VisiblePosition = 4
        UltraGridColumn83.Header.VisiblePosition = 5
        UltraGridColumn84.Header.VisiblePosition = 6
        UltraGridColumn85.Header.VisiblePosition = 7
        UltraGridColumn86.Header.VisiblePosition = 8
        UltraGridColumn87.Header.VisiblePosition = 9
        UltraGridColumn88.Header.VisiblePosition = 10
        UltraGridColumn89.Header.VisiblePosition = 11
        UltraGridColumn90.Header.VisiblePosition = 12
        UltraGridColumn91.Header.VisiblePosition = 13
        UltraGridColumn92.Header.VisiblePosition = 14
        UltraGridColumn93.Header.VisiblePosition = 15
        UltraGridColumn94.Header.VisiblePosition = 16
        UltraGridColumn95.Header.VisiblePosition = 17
        UltraGridColumn96.Header.VisiblePosition = 18
        UltraGridColumn97.Header.VisiblePosition = 19
        UltraGridColumn98.Header.VisiblePosition = 20
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn78, UltraGridColumn79, UltraGridColumn80, UltraGridColumn81, UltraGridColumn82, UltraGridColumn83, UltraGridColumn84, UltraGridColumn85, UltraGridColumn86, UltraGridColumn87, UltraGridColumn88, UltraGridColumn89, UltraGridColumn90, UltraGridColumn91, UltraGridColumn92, UltraGridColumn93, UltraGridColumn94, UltraGridColumn95, UltraGridColumn96, UltraGridColumn97, UltraGridColumn98})
        Me.DGV_GP2.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.DGV_GP2.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DGV_GP2.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance52.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance52.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_GP2.DisplayLayout.GroupByBox.Appearance = Appearance52
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_GP2.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance53
        Me.DGV_GP2.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance54.BackColor2 = System.Drawing.SystemColors.Control
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DGV_GP2.DisplayLayout.GroupByBox.PromptAppearance = Appearance54
        Me.DGV_GP2.DisplayLayout.MaxColScrollRegions = 1
        Me.DGV_GP2.DisplayLayout.MaxRowScrollRegions = 1
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DGV_GP2.DisplayLayout.Override.ActiveCellAppearance = Appearance55
        Appearance56.BackColor = System.Drawing.SystemColors.Highlight
        Appearance56.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGV_GP2.DisplayLayout.Override.ActiveRowAppearance = Appearance56
        Me.DGV_GP2.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_GP2.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.[True]
        Me.DGV_GP2.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DGV_GP2.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Me.DGV_GP2.DisplayLayout.Override.CardAreaAppearance = Appearance57
        Appearance58.BorderColor = System.Drawing.Color.Silver
        Appearance58.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DGV_GP2.DisplayLayout.Override.CellAppearance = Appearance58
        Me.DGV_GP2.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DGV_GP2.DisplayLayout.Override.CellPadding = 0
        Appearance59.BackColor = System.Drawing.SystemColors.Control
        Appearance59.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance59.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance59.BorderColor = System.Drawing.SystemColors.Window
        Me.DGV_GP2.DisplayLayout.Override.GroupByRowAppearance = Appearance59
        Appearance60.TextHAlignAsString = "Left"
        Me.DGV_GP2.DisplayLayout.Override.HeaderAppearance = Appearance60
        Me.DGV_GP2.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DGV_GP2.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.Color.Silver
        Me.DGV_GP2.DisplayLayout.Override.RowAppearance = Appearance61
        Me.DGV_GP2.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DGV_GP2.DisplayLayout.Override.TemplateAddRowAppearance = Appearance62
        Me.DGV_GP2.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DGV_GP2.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DGV_GP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_GP2.Location = New System.Drawing.Point(9, 266)
        Me.DGV_GP2.Name = "DGV_GP2"
        Me.DGV_GP2.Size = New System.Drawing.Size(1174, 99)
        Me.DGV_GP2.TabIndex = 1
        Me.DGV_GP2.Text = "UltraGrid2"
        '
        'GP_2BindingSource
        '
        Me.GP_2BindingSource.DataMember = "GP_2"
        Me.GP_2BindingSource.DataSource = Me.DsGP
        '
        'Btn_Export_REVENUE
        '
        Me.Btn_Export_REVENUE.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance63.Image = My.Resources.Resources.eb_Export
        Me.Btn_Export_REVENUE.Appearance = Appearance63
        Me.Btn_Export_REVENUE.Location = New System.Drawing.Point(1155, 237)
        Me.Btn_Export_REVENUE.Name = "Btn_Export_REVENUE"
        Me.Btn_Export_REVENUE.Size = New System.Drawing.Size(28, 23)
        Me.Btn_Export_REVENUE.TabIndex = 91
        '
        'Btn_Export_COST
        '
        Me.Btn_Export_COST.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Appearance64.Image = My.Resources.Resources.eb_Export
        Me.Btn_Export_COST.Appearance = Appearance64
        Me.Btn_Export_COST.Location = New System.Drawing.Point(1155, 11)
        Me.Btn_Export_COST.Name = "Btn_Export_COST"
        Me.Btn_Export_COST.Size = New System.Drawing.Size(28, 23)
        Me.Btn_Export_COST.TabIndex = 92
        '
        'CHK_FILTER_SELECTED_CO
        '
        Me.CHK_FILTER_SELECTED_CO.AutoSize = True
        Me.CHK_FILTER_SELECTED_CO.BackColor = System.Drawing.Color.Transparent
        Me.CHK_FILTER_SELECTED_CO.BackColorInternal = System.Drawing.Color.Transparent
        Me.CHK_FILTER_SELECTED_CO.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_FILTER_SELECTED_CO.Location = New System.Drawing.Point(264, 16)
        Me.CHK_FILTER_SELECTED_CO.Name = "CHK_FILTER_SELECTED_CO"
        Me.CHK_FILTER_SELECTED_CO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_FILTER_SELECTED_CO.Size = New System.Drawing.Size(146, 17)
        Me.CHK_FILTER_SELECTED_CO.TabIndex = 22
        Me.CHK_FILTER_SELECTED_CO.Text = "Filter selected above CO"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TreeEntitySites)
        Me.UltraTabPageControl5.Controls.Add(Me.ProgressBarGPDetails)
        Me.UltraTabPageControl5.Controls.Add(Me.ProgressBarGPSummary)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelDates)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelCurrency)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelDataSources)
        Me.UltraTabPageControl5.Controls.Add(Me.PanelDatabase)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(1, 30)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1196, 369)
        '
        'TreeEntitySites
        '
        Me.TreeEntitySites.Location = New System.Drawing.Point(258, 43)
        Me.TreeEntitySites.Name = "TreeEntitySites"
        Me.TreeEntitySites.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid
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
        Me.TreeEntitySites.TabIndex = 150
        Me.TreeEntitySites.Visible = False
        '
        'ProgressBarGPDetails
        '
        Appearance65.BackColor = System.Drawing.Color.Red
        Me.ProgressBarGPDetails.FillAppearance = Appearance65
        Me.ProgressBarGPDetails.Location = New System.Drawing.Point(756, 217)
        Me.ProgressBarGPDetails.Name = "ProgressBarGPDetails"
        Me.ProgressBarGPDetails.PercentFormat = ""
        Me.ProgressBarGPDetails.Size = New System.Drawing.Size(167, 23)
        Me.ProgressBarGPDetails.Step = 1
        Me.ProgressBarGPDetails.TabIndex = 149
        Me.ProgressBarGPDetails.Text = "[Value]"
        Me.ProgressBarGPDetails.UseAppStyling = False
        Me.ProgressBarGPDetails.Value = 80
        '
        'PanelDates
        '
        Appearance66.BackColor = System.Drawing.Color.FromArgb(66, 84, 94)
        Appearance66.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDates.Appearance = Appearance66
        Me.PanelDates.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.PanelDates.ClientArea.Controls.Add(Me.LBL_END_DATE)
        Me.PanelDates.ClientArea.Controls.Add(Me.LBL_DATE_START)
        Me.PanelDates.ClientArea.Controls.Add(Me.CMBO_START_DATE)
        Me.PanelDates.ClientArea.Controls.Add(Me.CMBO_END_DATE)
        Me.PanelDates.Location = New System.Drawing.Point(-714, 56)
        Me.PanelDates.Name = "PanelDates"
        Me.PanelDates.Size = New System.Drawing.Size(206, 73)
        Me.PanelDates.TabIndex = 147
        Me.PanelDates.UseAppStyling = False
        '
        'LBL_END_DATE
        '
        Appearance67.ForeColor = System.Drawing.Color.White
        Appearance67.TextHAlignAsString = "Right"
        Appearance67.TextVAlignAsString = "Middle"
        Me.LBL_END_DATE.Appearance = Appearance67
        Me.LBL_END_DATE.AutoSize = True
        Me.LBL_END_DATE.Location = New System.Drawing.Point(14, 44)
        Me.LBL_END_DATE.Name = "LBL_END_DATE"
        Me.LBL_END_DATE.Size = New System.Drawing.Size(53, 14)
        Me.LBL_END_DATE.TabIndex = 99
        Me.LBL_END_DATE.Text = "End date:"
        Me.LBL_END_DATE.UseAppStyling = False
        '
        'LBL_DATE_START
        '
        Appearance68.ForeColor = System.Drawing.Color.White
        Appearance68.TextHAlignAsString = "Right"
        Appearance68.TextVAlignAsString = "Middle"
        Me.LBL_DATE_START.Appearance = Appearance68
        Me.LBL_DATE_START.AutoSize = True
        Me.LBL_DATE_START.Location = New System.Drawing.Point(11, 15)
        Me.LBL_DATE_START.Name = "LBL_DATE_START"
        Me.LBL_DATE_START.Size = New System.Drawing.Size(56, 14)
        Me.LBL_DATE_START.TabIndex = 98
        Me.LBL_DATE_START.Text = "Start date:"
        Me.LBL_DATE_START.UseAppStyling = False
        '
        'CMBO_START_DATE
        '
        Me.CMBO_START_DATE.DataSource = Me.ACCOUNT_PERIODBindingSource
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Appearance69.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CMBO_START_DATE.DisplayLayout.Appearance = Appearance69
        UltraGridColumn99.Header.VisiblePosition = 0
        UltraGridColumn99.Hidden = True
        UltraGridColumn100.Header.VisiblePosition = 1
        UltraGridColumn100.Hidden = True
        UltraGridColumn101.Header.VisiblePosition = 2
        UltraGridColumn101.Hidden = True
        UltraGridColumn102.Header.Caption = "Start Date"
        UltraGridColumn102.Header.VisiblePosition = 3
        UltraGridColumn103.Header.VisiblePosition = 4
        UltraGridColumn103.Hidden = True
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn99, UltraGridColumn100, UltraGridColumn101, UltraGridColumn102, UltraGridColumn103})
        Me.CMBO_START_DATE.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.CMBO_START_DATE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CMBO_START_DATE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance70.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.Appearance = Appearance70
        Appearance71.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance71
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance72.BackColor2 = System.Drawing.SystemColors.Control
        Appearance72.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance72.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_START_DATE.DisplayLayout.GroupByBox.PromptAppearance = Appearance72
        Me.CMBO_START_DATE.DisplayLayout.MaxColScrollRegions = 1
        Me.CMBO_START_DATE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMBO_START_DATE.DisplayLayout.Override.ActiveCellAppearance = Appearance73
        Appearance74.BackColor = System.Drawing.SystemColors.Highlight
        Appearance74.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CMBO_START_DATE.DisplayLayout.Override.ActiveRowAppearance = Appearance74
        Me.CMBO_START_DATE.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CMBO_START_DATE.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.Override.CardAreaAppearance = Appearance75
        Appearance76.BorderColor = System.Drawing.Color.Silver
        Appearance76.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CMBO_START_DATE.DisplayLayout.Override.CellAppearance = Appearance76
        Me.CMBO_START_DATE.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.CMBO_START_DATE.DisplayLayout.Override.CellPadding = 0
        Appearance77.BackColor = System.Drawing.SystemColors.Control
        Appearance77.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance77.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance77.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_START_DATE.DisplayLayout.Override.GroupByRowAppearance = Appearance77
        Appearance78.TextHAlignAsString = "Left"
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderAppearance = Appearance78
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.CMBO_START_DATE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.BorderColor = System.Drawing.Color.Silver
        Me.CMBO_START_DATE.DisplayLayout.Override.RowAppearance = Appearance79
        Me.CMBO_START_DATE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMBO_START_DATE.DisplayLayout.Override.TemplateAddRowAppearance = Appearance80
        Me.CMBO_START_DATE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CMBO_START_DATE.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CMBO_START_DATE.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CMBO_START_DATE.DisplayMember = "BEGIN_DATE"
        Me.CMBO_START_DATE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2010
        Me.CMBO_START_DATE.Location = New System.Drawing.Point(74, 11)
        Me.CMBO_START_DATE.Name = "CMBO_START_DATE"
        Me.CMBO_START_DATE.Size = New System.Drawing.Size(117, 22)
        Me.CMBO_START_DATE.TabIndex = 102
        Me.CMBO_START_DATE.ValueMember = "BEGIN_DATE"
        '
        'ACCOUNT_PERIODBindingSource
        '
        Me.ACCOUNT_PERIODBindingSource.DataMember = "ACCOUNT_PERIOD"
        Me.ACCOUNT_PERIODBindingSource.DataSource = Me.DsGP
        '
        'CMBO_END_DATE
        '
        Me.CMBO_END_DATE.DataSource = Me.ACCOUNT_PERIODBindingSource
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Appearance81.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CMBO_END_DATE.DisplayLayout.Appearance = Appearance81
        UltraGridColumn104.Header.VisiblePosition = 0
        UltraGridColumn104.Hidden = True
        UltraGridColumn105.Header.VisiblePosition = 1
        UltraGridColumn105.Hidden = True
        UltraGridColumn106.Header.VisiblePosition = 2
        UltraGridColumn106.Hidden = True
        UltraGridColumn107.Header.VisiblePosition = 3
        UltraGridColumn107.Hidden = True
        UltraGridColumn108.Header.Caption = "End Date"
        UltraGridColumn108.Header.VisiblePosition = 4
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn104, UltraGridColumn105, UltraGridColumn106, UltraGridColumn107, UltraGridColumn108})
        Me.CMBO_END_DATE.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.CMBO_END_DATE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CMBO_END_DATE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance82.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance82.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance82.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.Appearance = Appearance82
        Appearance83.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance83
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance84.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance84.BackColor2 = System.Drawing.SystemColors.Control
        Appearance84.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance84.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CMBO_END_DATE.DisplayLayout.GroupByBox.PromptAppearance = Appearance84
        Me.CMBO_END_DATE.DisplayLayout.MaxColScrollRegions = 1
        Me.CMBO_END_DATE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Appearance85.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMBO_END_DATE.DisplayLayout.Override.ActiveCellAppearance = Appearance85
        Appearance86.BackColor = System.Drawing.SystemColors.Highlight
        Appearance86.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CMBO_END_DATE.DisplayLayout.Override.ActiveRowAppearance = Appearance86
        Me.CMBO_END_DATE.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CMBO_END_DATE.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.Override.CardAreaAppearance = Appearance87
        Appearance88.BorderColor = System.Drawing.Color.Silver
        Appearance88.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CMBO_END_DATE.DisplayLayout.Override.CellAppearance = Appearance88
        Me.CMBO_END_DATE.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.CMBO_END_DATE.DisplayLayout.Override.CellPadding = 0
        Appearance89.BackColor = System.Drawing.SystemColors.Control
        Appearance89.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance89.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance89.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance89.BorderColor = System.Drawing.SystemColors.Window
        Me.CMBO_END_DATE.DisplayLayout.Override.GroupByRowAppearance = Appearance89
        Appearance90.TextHAlignAsString = "Left"
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderAppearance = Appearance90
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.CMBO_END_DATE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance91.BackColor = System.Drawing.SystemColors.Window
        Appearance91.BorderColor = System.Drawing.Color.Silver
        Me.CMBO_END_DATE.DisplayLayout.Override.RowAppearance = Appearance91
        Me.CMBO_END_DATE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance92.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CMBO_END_DATE.DisplayLayout.Override.TemplateAddRowAppearance = Appearance92
        Me.CMBO_END_DATE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CMBO_END_DATE.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CMBO_END_DATE.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CMBO_END_DATE.DisplayMember = "END_DATE"
        Me.CMBO_END_DATE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2010
        Me.CMBO_END_DATE.Location = New System.Drawing.Point(74, 39)
        Me.CMBO_END_DATE.Name = "CMBO_END_DATE"
        Me.CMBO_END_DATE.Size = New System.Drawing.Size(117, 22)
        Me.CMBO_END_DATE.TabIndex = 103
        Me.CMBO_END_DATE.ValueMember = "END_DATE"
        '
        'PanelCurrency
        '
        Appearance93.BackColor = System.Drawing.Color.FromArgb(66, 84, 94)
        Appearance93.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelCurrency.Appearance = Appearance93
        Me.PanelCurrency.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.PanelCurrency.ClientArea.Controls.Add(Me.ChkConsolidateSites)
        Me.PanelCurrency.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.PanelCurrency.ClientArea.Controls.Add(Me.LblSites)
        Me.PanelCurrency.ClientArea.Controls.Add(Me.DropDownEntitiesSites)
        Me.PanelCurrency.ClientArea.Controls.Add(Me.CMBO_CUR)
        Me.PanelCurrency.Location = New System.Drawing.Point(455, 31)
        Me.PanelCurrency.Name = "PanelCurrency"
        Me.PanelCurrency.Size = New System.Drawing.Size(344, 73)
        Me.PanelCurrency.TabIndex = 146
        Me.PanelCurrency.UseAppStyling = False
        '
        'ChkConsolidateSites
        '
        Me.ChkConsolidateSites.AutoSize = True
        Me.ChkConsolidateSites.Checked = My.MySettings.Default.GpChkConsolidateSites
        Me.ChkConsolidateSites.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GpChkConsolidateSites", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkConsolidateSites.Location = New System.Drawing.Point(227, 12)
        Me.ChkConsolidateSites.Name = "ChkConsolidateSites"
        Me.ChkConsolidateSites.Size = New System.Drawing.Size(109, 17)
        Me.ChkConsolidateSites.TabIndex = 144
        Me.ChkConsolidateSites.Text = "Consolidate Sites"
        UltraToolTipInfo1.ToolTipTextFormatted = "If there is more than one site, all the sites get aggregated into a single line in the Summary tab"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkConsolidateSites, UltraToolTipInfo1)
        '
        'UltraLabel1
        '
        Appearance94.ForeColor = System.Drawing.Color.White
        Appearance94.TextHAlignAsString = "Right"
        Appearance94.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance94
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(11, 15)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(53, 14)
        Me.UltraLabel1.TabIndex = 143
        Me.UltraLabel1.Text = "Currency: "
        Me.UltraLabel1.UseAppStyling = False
        '
        'LblSites
        '
        Appearance95.ForeColor = System.Drawing.Color.White
        Appearance95.TextHAlignAsString = "Right"
        Appearance95.TextVAlignAsString = "Middle"
        Me.LblSites.Appearance = Appearance95
        Me.LblSites.AutoSize = True
        Me.LblSites.Location = New System.Drawing.Point(31, 47)
        Me.LblSites.Name = "LblSites"
        Me.LblSites.Size = New System.Drawing.Size(33, 14)
        Me.LblSites.TabIndex = 142
        Me.LblSites.Text = "Sites: "
        Me.LblSites.UseAppStyling = False
        '
        'DropDownEntitiesSites
        '
        Me.DropDownEntitiesSites.Location = New System.Drawing.Point(70, 43)
        Me.DropDownEntitiesSites.Name = "DropDownEntitiesSites"
        Me.DropDownEntitiesSites.PopupItemKey = "TreeEntitySites"
        Me.DropDownEntitiesSites.PopupItemProvider = Me.ControlContainerTreeEntitySites
        Me.DropDownEntitiesSites.Size = New System.Drawing.Size(129, 21)
        Me.DropDownEntitiesSites.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.DropDownEntitiesSites.TabIndex = 141
        Me.DropDownEntitiesSites.Text = "Sites"
        Me.DropDownEntitiesSites.WrapText = False
        '
        'ControlContainerTreeEntitySites
        '
        Me.ControlContainerTreeEntitySites.PopupControl = Me.TreeEntitySites
        '
        'CMBO_CUR
        '
        Me.CMBO_CUR.DataSource = Me.CURRENCYBindingSource
        Me.CMBO_CUR.DisplayMember = "NAME"
        Me.CMBO_CUR.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2010
        Me.CMBO_CUR.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_CUR.Location = New System.Drawing.Point(70, 11)
        Me.CMBO_CUR.Name = "CMBO_CUR"
        Me.CMBO_CUR.ShowOverflowIndicator = True
        Me.CMBO_CUR.Size = New System.Drawing.Size(129, 21)
        Me.CMBO_CUR.TabIndex = 7
        Me.CMBO_CUR.ValueMember = "ID"
        '
        'CURRENCYBindingSource
        '
        Me.CURRENCYBindingSource.DataMember = "CURRENCY"
        Me.CURRENCYBindingSource.DataSource = Me.DsGP
        '
        'PanelDataSources
        '
        Appearance96.BackColor = System.Drawing.Color.FromArgb(66, 84, 94)
        Appearance96.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDataSources.Appearance = Appearance96
        Me.PanelDataSources.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.PanelDataSources.ClientArea.Controls.Add(Me.ChkLoadDataInDescOrder)
        Me.PanelDataSources.ClientArea.Controls.Add(Me.ChkSkipShipToAddressDuringDataMining)
        Me.PanelDataSources.ClientArea.Controls.Add(Me.OP_ACTION)
        Me.PanelDataSources.Location = New System.Drawing.Point(685, 107)
        Me.PanelDataSources.Name = "PanelDataSources"
        Me.PanelDataSources.Size = New System.Drawing.Size(207, 73)
        Me.PanelDataSources.TabIndex = 145
        Me.PanelDataSources.UseAppStyling = False
        '
        'ChkLoadDataInDescOrder
        '
        Appearance97.ForeColor = System.Drawing.Color.White
        Me.ChkLoadDataInDescOrder.Appearance = Appearance97
        Me.ChkLoadDataInDescOrder.AutoSize = True
        Me.ChkLoadDataInDescOrder.Checked = My.MySettings.Default.GpChkLoadDataInDescOrder
        Me.ChkLoadDataInDescOrder.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GpChkLoadDataInDescOrder", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkLoadDataInDescOrder.Location = New System.Drawing.Point(18, 52)
        Me.ChkLoadDataInDescOrder.Name = "ChkLoadDataInDescOrder"
        Me.ChkLoadDataInDescOrder.Size = New System.Drawing.Size(161, 17)
        Me.ChkLoadDataInDescOrder.TabIndex = 146
        Me.ChkLoadDataInDescOrder.Text = "Load By Period Descending"
        UltraToolTipInfo2.ToolTipTextFormatted = "This allows loading all the periods in descending order, positioning the newest at the top"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkLoadDataInDescOrder, UltraToolTipInfo2)
        '
        'ChkSkipShipToAddressDuringDataMining
        '
        Me.ChkSkipShipToAddressDuringDataMining.AutoSize = True
        Me.ChkSkipShipToAddressDuringDataMining.Checked = My.MySettings.Default.GpChkSkipShipToAddressDuringDataMining
        Me.ChkSkipShipToAddressDuringDataMining.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "GpChkSkipShipToAddressDuringDataMining", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ChkSkipShipToAddressDuringDataMining.Location = New System.Drawing.Point(18, 52)
        Me.ChkSkipShipToAddressDuringDataMining.Name = "ChkSkipShipToAddressDuringDataMining"
        Me.ChkSkipShipToAddressDuringDataMining.Size = New System.Drawing.Size(135, 17)
        Me.ChkSkipShipToAddressDuringDataMining.TabIndex = 145
        Me.ChkSkipShipToAddressDuringDataMining.Text = "Skip Shipping Address"
        UltraToolTipInfo3.ToolTipTextFormatted = "Skip Shipping Address during data mining. The process runs faster, hower shipping address details are not gathered"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChkSkipShipToAddressDuringDataMining, UltraToolTipInfo3)
        '
        'OP_ACTION
        '
        Appearance98.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Appearance98.ForeColor = System.Drawing.Color.White
        Me.OP_ACTION.Appearance = Appearance98
        Me.OP_ACTION.BackColor = System.Drawing.Color.Transparent
        Me.OP_ACTION.BackColorInternal = System.Drawing.Color.Transparent
        Me.OP_ACTION.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.OP_ACTION.CheckedIndex = 0
        Me.OP_ACTION.ItemOrigin = New System.Drawing.Point(5, 2)
        ValueListItem1.DataValue = "REPORT_FROM_DATAWAREHOUSE"
        ValueListItem1.DisplayText = "Report From Data-warehouse"
        ValueListItem2.DataValue = "DATA_MINING_FROM_VISUAL"
        ValueListItem2.DisplayText = "Data Mining from Visual"
        Me.OP_ACTION.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.OP_ACTION.ItemSpacingVertical = 3
        Me.OP_ACTION.Location = New System.Drawing.Point(10, 4)
        Me.OP_ACTION.Name = "OP_ACTION"
        Me.OP_ACTION.Size = New System.Drawing.Size(185, 52)
        Me.OP_ACTION.TabIndex = 1
        Me.OP_ACTION.Text = "Report From Data-warehouse"
        Me.OP_ACTION.UseAppStyling = False
        '
        'PanelDatabase
        '
        Appearance99.BackColor = System.Drawing.Color.FromArgb(66, 84, 94)
        Appearance99.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.PanelDatabase.Appearance = Appearance99
        Me.PanelDatabase.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.PanelDatabase.ClientArea.Controls.Add(Me.CMBO_DATABASES)
        Me.PanelDatabase.Location = New System.Drawing.Point(1452, 56)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(164, 73)
        Me.PanelDatabase.TabIndex = 144
        Me.PanelDatabase.UseAppStyling = False
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(11, 20)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(143, 28)
        Me.CMBO_DATABASES.TabIndex = 97
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.AllowTabClosing = False
        Appearance100.BorderColor = System.Drawing.Color.DarkRed
        Me.UltraTabControl1.Appearance = Appearance100
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance101.BorderColor = System.Drawing.Color.Red
        Me.UltraTabControl1.HotTrackAppearance = Appearance101
        Me.UltraTabControl1.InterTabSpacing = New Infragistics.Win.DefaultableInteger(10)
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 30)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1198, 400)
        Me.UltraTabControl1.SpaceAfterTabs = New Infragistics.Win.DefaultableInteger(10)
        Me.UltraTabControl1.SpaceBeforeTabs = New Infragistics.Win.DefaultableInteger(10)
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2013Ribbon
        Appearance102.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance102.BorderColor = System.Drawing.Color.Blue
        Me.UltraTabControl1.TabHeaderAreaAppearance = Appearance102
        Me.UltraTabControl1.TabIndex = 95
        Me.UltraTabControl1.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowSizeToFit
        Me.UltraTabControl1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        Me.UltraTabControl1.TabPadding = New System.Drawing.Size(30, 5)
        Appearance103.FontData.BoldAsString = "True"
        Appearance103.FontData.SizeInPoints = 9.0!
        UltraTab1.Appearance = Appearance103
        UltraTab1.Key = "DW_SUMMARY"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "Summary"
        UltraTab1.ToolTipText = "Shows a summary of all Gross Profit periods already calculated"
        Appearance104.FontData.BoldAsString = "True"
        Appearance104.FontData.SizeInPoints = 9.0!
        UltraTab2.Appearance = Appearance104
        UltraTab2.Key = "PIVOT_VIEW"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Pivot View"
        Appearance105.FontData.BoldAsString = "True"
        Appearance105.FontData.SizeInPoints = 9.0!
        UltraTab3.Appearance = Appearance105
        UltraTab3.Key = "DETAILS"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Details"
        UltraTab3.ToolTipText = "Shows the details of Gross Profit records"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Hidden Grids"
        UltraTab4.Visible = False
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "Hidden Controls"
        UltraTab5.Visible = False
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.UltraTabControl1.TabsPerRow = 5
        Me.UltraTabControl1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1196, 369)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(492, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "Gross Profit"
        '
        'F_GP_Fill_Panel
        '
        Me.F_GP_Fill_Panel.ClientArea.Controls.Add(Me.UltraTabControl1)
        Me.F_GP_Fill_Panel.ClientArea.Controls.Add(Me.UltraPanel1)
        Me.F_GP_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.F_GP_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.F_GP_Fill_Panel.Location = New System.Drawing.Point(1, 149)
        Me.F_GP_Fill_Panel.Name = "F_GP_Fill_Panel"
        Me.F_GP_Fill_Panel.Size = New System.Drawing.Size(1198, 430)
        Me.F_GP_Fill_Panel.TabIndex = 0
        '
        'UltraPanel1
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label4)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1198, 30)
        Me.UltraPanel1.TabIndex = 134
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Top
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Top"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1200, 149)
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
        Me.ultraToolbarsManager1.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.Slide
        Me.ultraToolbarsManager1.Office2007UICompatibility = False
        Me.ultraToolbarsManager1.Ribbon.AllowAutoHide = Infragistics.Win.DefaultableBoolean.[False]
        Me.ultraToolbarsManager1.Ribbon.Caption = "Gross Profit"
        Appearance106.BackColor = System.Drawing.Color.FromArgb(210, 210, 210)
        Appearance106.FontData.SizeInPoints = 9.0!
        Me.ultraToolbarsManager1.Ribbon.CaptionAreaAppearance = Appearance106
        Appearance107.FontData.SizeInPoints = 7.5!
        Appearance107.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.CaptionAppearance = Appearance107
        Appearance108.BackColor = System.Drawing.Color.FromArgb(66, 126, 123)
        Appearance108.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance108.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Appearance108.BorderColor = System.Drawing.Color.FromArgb(67, 168, 152)
        Appearance108.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.HotTrackAppearance = Appearance108
        Appearance109.ForeColor = System.Drawing.Color.FromArgb(179, 187, 191)
        Me.ultraToolbarsManager1.Ribbon.GroupSettings.ToolAppearance = Appearance109
        RibbonTab1.Caption = "Gross Profit"
        RibbonGroup1.Caption = "Date Filters"
        RibbonGroup1.MergeOrder = 50
        ControlContainerTool1.ControlName = "PanelDates"
        ControlContainerTool1.InstanceProps.IsFirstInGroup = True
        ControlContainerTool1.InstanceProps.Width = 206
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool1})
        RibbonGroup2.Caption = "Options"
        RibbonGroup2.MergeOrder = 51
        ControlContainerTool2.ControlName = "PanelCurrency"
        ControlContainerTool2.InstanceProps.IsFirstInGroup = True
        ControlContainerTool2.InstanceProps.Width = 344
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool2})
        RibbonGroup3.Caption = "Data Source"
        RibbonGroup3.MergeOrder = 52
        ControlContainerTool3.ControlName = "PanelDataSources"
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool3})
        RibbonGroup4.Caption = "Main Actions"
        RibbonGroup4.MergeOrder = 53
        RibbonGroup4.PreferredToolSize = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.ImageOnly
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6})
        RibbonGroup5.Caption = "Database"
        RibbonGroup5.MergeOrder = 95
        ControlContainerTool4.ControlName = "PanelDatabase"
        ControlContainerTool4.InstanceProps.Width = 164
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3, RibbonGroup4, RibbonGroup5})
        RibbonTab1.MergeOrder = 10
        Me.ultraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.ultraToolbarsManager1.Ribbon.QuickAccessToolbar.Visible = False
        Appearance110.BackColor = System.Drawing.Color.FromArgb(67, 168, 152)
        Me.ultraToolbarsManager1.Ribbon.TabAreaAppearance = Appearance110
        Appearance111.BackColor = System.Drawing.Color.FromArgb(66, 84, 94)
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance111.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Appearance111.ForeColor = System.Drawing.Color.White
        Me.ultraToolbarsManager1.Ribbon.TabSettings.Appearance = Appearance111
        Appearance112.BackColor = System.Drawing.Color.FromArgb(66, 84, 94)
        Appearance112.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ultraToolbarsManager1.Ribbon.TabSettings.SelectedTabItemAppearance = Appearance112
        Appearance113.BackColor = System.Drawing.Color.FromArgb(67, 168, 152)
        Me.ultraToolbarsManager1.Ribbon.TabSettings.TabItemAppearance = Appearance113
        Me.ultraToolbarsManager1.Ribbon.Visible = True
        Me.ultraToolbarsManager1.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.ultraToolbarsManager1.SaveSettingsFormat = Infragistics.Win.SaveSettingsFormat.Xml
        Me.ultraToolbarsManager1.SettingsKey = "5"
        Me.ultraToolbarsManager1.ShowFontNamesInFont = False
        Me.ultraToolbarsManager1.ShowFullMenusDelay = 0
        Me.ultraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2013
        ControlContainerTool5.ControlName = "PanelDatabase"
        ControlContainerTool5.SharedPropsInternal.Width = 164
        Appearance114.BackColor = System.Drawing.Color.OrangeRed
        Appearance114.Image = My.Resources.Resources.eb_Refresh2
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance114
        ButtonTool7.SharedPropsInternal.Caption = "Refresh"
        Appearance115.Image = My.Resources.Resources.eb_Export
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance115
        ButtonTool8.SharedPropsInternal.Caption = "Export to Excel"
        Appearance116.Image = My.Resources.Resources.eb_Filter_Remove
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance116
        ButtonTool9.SharedPropsInternal.Caption = "Remove Filters"
        ControlContainerTool6.SharedPropsInternal.Width = 266
        ControlContainerTool7.ControlName = "PanelDates"
        ControlContainerTool7.SharedPropsInternal.Width = 206
        ControlContainerTool8.CanSetWidth = True
        ControlContainerTool8.ControlName = "PanelFilters"
        ControlContainerTool9.ControlName = "PanelDataSources"
        ControlContainerTool10.ControlName = "PanelCurrency"
        ControlContainerTool10.SharedPropsInternal.Width = 344
        Appearance117.Image = My.Resources.Resources.eb_load
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance117
        ButtonTool10.SharedPropsInternal.Caption = "Load All DW"
        ButtonTool10.SharedPropsInternal.ToolTipTextFormatted = resources.GetString("resource.ToolTipTextFormatted")
        Appearance118.Image = My.Resources.Resources.eb_load_smartview
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance118
        ButtonTool11.SharedPropsInternal.Caption = "Load View"
        Appearance119.Image = My.Resources.Resources.eb_save_smartview
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance119
        ButtonTool12.SharedPropsInternal.Caption = "Save View"
        Appearance120.Image = My.Resources.Resources.eb_Layouts
        ButtonTool13.SharedPropsInternal.AppearancesSmall.Appearance = Appearance120
        ButtonTool13.SharedPropsInternal.Caption = "Reset Grid Layout"
        Me.ultraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool5, ButtonTool7, ButtonTool8, ButtonTool9, ControlContainerTool6, ControlContainerTool7, ControlContainerTool8, ControlContainerTool9, ControlContainerTool10, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13})
        Me.ultraToolbarsManager1.UseAppStyling = False
        Me.ultraToolbarsManager1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Bottom
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 579)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Bottom"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1200, 1)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Left
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Left"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(1, 430)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Left.UseAppStyling = False
        '
        '_frmOutlookCRM1_Toolbars_Dock_Area_Right
        '
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1199, 149)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Name = "_frmOutlookCRM1_Toolbars_Dock_Area_Right"
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(1, 430)
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.ultraToolbarsManager1
        Me._frmOutlookCRM1_Toolbars_Dock_Area_Right.UseAppStyling = False
        '
        'BGW_SAVE
        '
        Me.BGW_SAVE.WorkerReportsProgress = True
        Me.BGW_SAVE.WorkerSupportsCancellation = True
        '
        'Worker
        '
        Me.Worker.WorkerReportsProgress = True
        Me.Worker.WorkerSupportsCancellation = True
        '
        'BGW_LoadDetailsFromDW
        '
        Me.BGW_LoadDetailsFromDW.WorkerReportsProgress = True
        '
        'UltraFlowLayoutManager1
        '
        Me.UltraFlowLayoutManager1.HorizontalAlignment = Infragistics.Win.Layout.DefaultableFlowLayoutAlignment.Center
        Me.UltraFlowLayoutManager1.VerticalAlignment = Infragistics.Win.Layout.DefaultableFlowLayoutAlignment.Center
        '
        'BgwSummary
        '
        Me.BgwSummary.WorkerReportsProgress = True
        '
        'F_GP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(216, 232, 255)
        Me.ClientSize = New System.Drawing.Size(1200, 580)
        Me.Controls.Add(Me.F_GP_Fill_Panel)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmOutlookCRM1_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1200, 580)
        Me.Name = "F_GP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Gross Profit"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.DGV_DW_GP_SUMMARY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DW_GROSS_PROFIT_SUMMARYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsGP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDashboard.ClientArea.ResumeLayout(False)
        Me.PanelDashboard.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DGV_GROSS_PROFIT_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DW_GROSS_PROFITBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        CType(Me.DGV_GP1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GP_1BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_GP2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GP_2BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FILTER_SELECTED_CO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.TreeEntitySites, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDates.ClientArea.ResumeLayout(False)
        Me.PanelDates.ClientArea.PerformLayout()
        Me.PanelDates.ResumeLayout(False)
        CType(Me.CMBO_START_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ACCOUNT_PERIODBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_END_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCurrency.ClientArea.ResumeLayout(False)
        Me.PanelCurrency.ClientArea.PerformLayout()
        Me.PanelCurrency.ResumeLayout(False)
        CType(Me.ChkConsolidateSites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_CUR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CURRENCYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataSources.ClientArea.ResumeLayout(False)
        Me.PanelDataSources.ClientArea.PerformLayout()
        Me.PanelDataSources.ResumeLayout(False)
        CType(Me.ChkLoadDataInDescOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkSkipShipToAddressDuringDataMining, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OP_ACTION, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDatabase.ClientArea.ResumeLayout(False)
        Me.PanelDatabase.ClientArea.PerformLayout()
        Me.PanelDatabase.ResumeLayout(False)
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.F_GP_Fill_Panel.ClientArea.ResumeLayout(False)
        Me.F_GP_Fill_Panel.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.ultraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraFlowLayoutManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents BGW_SAVE As System.ComponentModel.BackgroundWorker
    Friend WithEvents UltraFlowLayoutManager1 As Infragistics.Win.Misc.UltraFlowLayoutManager
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGW_LoadDetailsFromDW As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwSummary As System.ComponentModel.BackgroundWorker
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents F_GP_Fill_Panel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents ProgressBarGPSummary As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DGV_DW_GP_SUMMARY As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents PanelDashboard As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UcRevealViewerFromGrid1 As QuaveTra.UI.UcRevealViewerFromGrid
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents UC_Pivot2 As UC_Pivot
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DGV_GROSS_PROFIT_DETAILS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents DGV_GP1 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents LBL_DGV_GP1_ROWS As System.Windows.Forms.Label
    Friend WithEvents LBL_DGV_GP2_ROWS As System.Windows.Forms.Label
    Friend WithEvents DGV_GP2 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Btn_Export_REVENUE As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_Export_COST As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CHK_FILTER_SELECTED_CO As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TreeEntitySites As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents ProgressBarGPDetails As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents PanelDates As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents LBL_END_DATE As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LBL_DATE_START As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CMBO_START_DATE As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents CMBO_END_DATE As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents PanelCurrency As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents ChkConsolidateSites As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LblSites As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DropDownEntitiesSites As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents ControlContainerTreeEntitySites As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents CMBO_CUR As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents PanelDataSources As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents ChkLoadDataInDescOrder As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ChkSkipShipToAddressDuringDataMining As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OP_ACTION As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents PanelDatabase As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents CMBO_DATABASES As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As Label

End Class
