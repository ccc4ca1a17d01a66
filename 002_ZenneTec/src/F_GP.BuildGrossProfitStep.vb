' Builds the gross profit table from two grouped sources: cost rows in GP_1 and invoice rows in
' GP_2, matched by customer order and line number. Cost groups are added first with zero sales and
' quantity. Each invoice group is then either merged into the first existing row for the same
' order line or added as a sales-only row with zero costs. A final pass derives unit cost and unit
' price from quantity and stamps the version on every row. Progress is sent through Worker, and
' any failure is shown to the user and rethrown.
Imports System.ComponentModel
Imports TORSATRACommon
Imports TORSATRACommon.CommonFrontOffice
Imports System.Threading

Partial Public Class F_GP
    Inherits System.Windows.Forms.Form

#Region "Step 5 - Build Gross Profit"
	''' <summary>
	''' Params supplies the database, reporting currency and period stamped on each new row. The
	''' cost pass must run before the invoice pass, because invoice groups can only merge into rows
	''' that are already in the table.
	''' </summary>
	Private Sub Step_05_BuildGrossProfit(ByVal Params As GPCalculationsParameters)

		Dim CO_ID As String
		Dim OLN As Short
		Dim Cont As Integer

		Try
			Worker.ReportProgress(0, "Building Gross Profit...")
			Cont = 1
			Dim DB As String = CMBO_DATABASES.Value.ToString
			Dim CURRENCY_ID As String = CMBO_CUR.Value.ToString

			' Rows sharing every listed key collapse into one group with summed costs. For
			' example, two rows with DIST_NET_COST 10 and 15 give TotCost 25. Because warehouse,
			' site and currency are also keys, one order line can yield several rows.
			Dim GP_1_Group = From c In DsGP.GP_1
											 Select c.CO_SALESREP_ID, c.CUSTOMER_ID, c.CUST_ORDER_ID, c.CUST_ORDER_LINE_ROWID, c.CUST_ORDER_LINE_NO, _
												c.PART_ID, c.MISC_REFERENCE, c.PRODUCT_CODE, c.COMMODITY_CODE, c.WAREHOUSE_ID, c.SITE_ID, _
												c.DIST_NET_COST, c.DIST_NET_MATERIAL, c.DIST_NET_LABOR, c.DIST_NET_BURDEN, c.DIST_NET_SERVICE, c.NATIVE_CURRENCY_ID _
			Group By CO_SALESREP_ID, CUSTOMER_ID, CUST_ORDER_ID, CUST_ORDER_LINE_ROWID, CUST_ORDER_LINE_NO, PART_ID, MISC_REFERENCE, PRODUCT_CODE, COMMODITY_CODE, WAREHOUSE_ID, SITE_ID, NATIVE_CURRENCY_ID _
			Into TotCost = Sum(DIST_NET_COST), TotMaterial = Sum(DIST_NET_MATERIAL), TotLabor = Sum(DIST_NET_LABOR), TotBurden = Sum(DIST_NET_BURDEN), _
												 TotService = Sum(DIST_NET_SERVICE)

			For Each GP In GP_1_Group
				Dim GPRow As DsGP.DW_GROSS_PROFITRow = Me.DsGP.TORSATRA_GROSS_PROFIT.NewRow()
				GPRow.DB = Params.Database
				GPRow.CURRENCY_ID = Params.ReportingCurrency
				GPRow.PERIOD = Params.PeriodEndForDataMining
				GPRow.CO_SALESREP_ID = GP.CO_SALESREP_ID
				GPRow.CUSTOMER_ID = GP.CUSTOMER_ID
				GPRow.CUST_ORDER_LINE_ROWID = GP.CUST_ORDER_LINE_ROWID
				GPRow.CUST_ORDER_ID = GP.CUST_ORDER_ID
				GPRow.CUST_ORDER_LINE_NO = GP.CUST_ORDER_LINE_NO
				GPRow.PART_ID = GP.PART_ID
				GPRow.DESCRIPTION = GP.MISC_REFERENCE
				GPRow.COMMODITY_CODE = GP.COMMODITY_CODE
				GPRow.PRODUCT_CODE = GP.PRODUCT_CODE
				' Sales and quantity start at zero here and are filled in only when an invoice
				' group matches this order line.
				GPRow.SALES_AMOUNT = 0
				GPRow.COST = GP.TotCost
				GPRow.MATERIAL_COST = GP.TotMaterial
				GPRow.LABOR_COST = GP.TotLabor
				GPRow.BURDEN_COST = GP.TotBurden
				GPRow.SERVICE_COST = GP.TotService
				GPRow.WAREHOUSE_ID = GP.WAREHOUSE_ID
				GPRow.QTY = 0
				GPRow.SITE_ID = GP.SITE_ID
				GPRow.NATIVE_CURRENCY_ID = GP.NATIVE_CURRENCY_ID
				DsGP.TORSATRA_GROSS_PROFIT.Rows.Add(GPRow)

				Worker.ReportProgress(0, "Building Gross Profit... " & vbNewLine & _
									  "Total records: " & Cont)
				Cont = Cont + 1
			Next

      ' The keys are the same as in the cost grouping, using the order line's part, product and
      ' commodity columns. The amounts summed are the invoice amount in the selected currency and
      ' the invoice quantity.
      Dim GP_2_Group = From c In DsGP.GP_2
                       Select c.CO_SALESREP_ID, c.CUSTOMER_ID, c.CUST_ORDER_ID, c.CUST_ORDER_LINE_ROWID, c.CUST_ORDER_LINE_NO, _
                        c.COL_PART_ID, c.INV_REFERENCE, c.COL_PRODUCT_CODE, c.COL_COMMODITY_CODE, c.WAREHOUSE_ID, c.SITE_ID, _
                        c.INV_LN_AMNT_SELECTED_CUR, c.INV_LN_QTY, c.INV_CURR _
      Group By CO_SALESREP_ID, CUSTOMER_ID, CUST_ORDER_ID, WAREHOUSE_ID, CUST_ORDER_LINE_ROWID, CUST_ORDER_LINE_NO, COL_PART_ID, INV_REFERENCE, COL_COMMODITY_CODE, COL_PRODUCT_CODE, SITE_ID, INV_CURR _
      Into TotAmntSelectedCur = Sum(INV_LN_AMNT_SELECTED_CUR), TotQty = Sum(INV_LN_QTY)

      ' The view stays bound to the live table, so rows added inside this loop can be matched by
      ' later invoice groups.
      Dim GPV As New DataView(Me.DsGP.TORSATRA_GROSS_PROFIT)
      For Each GP2 In GP_2_Group
        CO_ID = GP2.CUST_ORDER_ID
        OLN = GP2.CUST_ORDER_LINE_NO

        ' Only order id and line number are matched. Single quotes are doubled to keep the filter
        ' literal valid, so O'1 becomes 'O''1'.
        GPV.RowFilter = "CUST_ORDER_ID = '" & Replace(CO_ID, "'", "''") & "' and CUST_ORDER_LINE_NO = " & OLN
        'Asignar valores a Partes no Facturadas
        If GPV.Count = 0 Then
          ' An invoiced line with no cost row gets a sales-only row, so its revenue still appears.
          Dim GPRow As DsGP.DW_GROSS_PROFITRow = Me.DsGP.TORSATRA_GROSS_PROFIT.NewRow()
          GPRow.DB = Params.Database
          GPRow.CURRENCY_ID = Params.ReportingCurrency
          GPRow.PERIOD = Params.PeriodEndForDataMining
          GPRow.CO_SALESREP_ID = GP2.CO_SALESREP_ID
          GPRow.CUSTOMER_ID = GP2.CUSTOMER_ID
          GPRow.CUST_ORDER_ID = GP2.CUST_ORDER_ID
          GPRow.CUST_ORDER_LINE_ROWID = GP2.CUST_ORDER_LINE_ROWID
          GPRow.CUST_ORDER_LINE_NO = GP2.CUST_ORDER_LINE_NO
          GPRow.PART_ID = GP2.COL_PART_ID
          GPRow.DESCRIPTION = GP2.INV_REFERENCE
          GPRow.PRODUCT_CODE = GP2.COL_PRODUCT_CODE
          GPRow.COMMODITY_CODE = GP2.COL_COMMODITY_CODE
          GPRow.SALES_AMOUNT = GP2.TotAmntSelectedCur
          GPRow.COST = 0
          GPRow.MATERIAL_COST = 0
          GPRow.LABOR_COST = 0
          GPRow.BURDEN_COST = 0
          GPRow.SERVICE_COST = 0
          GPRow.QTY = GP2.TotQty
          GPRow.WAREHOUSE_ID = GP2.WAREHOUSE_ID
          GPRow.SITE_ID = GP2.SITE_ID
          GPRow.NATIVE_CURRENCY_ID = GP2.INV_CURR
          DsGP.TORSATRA_GROSS_PROFIT.Rows.Add(GPRow)
          Cont = Cont + 1
        Else
          'Actualizar los valores de facturacion en partes ya existentes que tienen descuadres en la facturacion, cantidad o costos
          GPV(0)("SALES_AMOUNT") += GP2.TotAmntSelectedCur
          GPV(0)("QTY") += GP2.TotQty
        End If

        Worker.ReportProgress(0, "Building Gross Profit... " & vbNewLine & _
                              "Total detail records: " & Cont)
      Next

      ' Calculates Part Unit Cost and Unit Price Ref.
      Dim limit As Integer = Me.DsGP.TORSATRA_GROSS_PROFIT.Rows.Count
			' Each row's unit values are derived from its totals. For example, COST 250,
			' SALES_AMOUNT 400 and QTY 10 give a unit cost of 25 and a unit price of 40. A zero
			' quantity sets both to 0 instead of dividing.
			For index As Integer = 0 To Me.DsGP.TORSATRA_GROSS_PROFIT.Rows.Count - 1
				If Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).QTY <> 0 Then
					Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).PART_UNIT_COST_REF = _
					   Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).COST / Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).QTY
					Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).PART_UNIT_PRICE_REF = _
						Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).SALES_AMOUNT / Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).QTY
				Else
					Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).PART_UNIT_COST_REF = 0
					Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).PART_UNIT_PRICE_REF = 0
				End If
				Me.DsGP.TORSATRA_GROSS_PROFIT.Item(index).GP_VERSION = GP_Version
        ' The percentage counts completed rows. Finishing index 4 of 10 rows reports 50.
        Worker.ReportProgress(CInt((index + 1) * 100 / limit), "Calculating Part Unit Cost and Unit Price Ref. " & vbNewLine & _
              "Record: " & index + 1 & " of " & limit)
			Next index
			Thread.Sleep(1000)

		Catch ex As Exception
			' The error is shown and passed on, so the calculation stops rather than carrying on
			' with the rows added before the failure.
			MsgBox("Error while calculating the Gross Profit.." & vbNewLine & _
						 ex.Message, MsgBoxStyle.Critical)
			' Throw with no argument rethrows the original exception with its stack trace intact.
			Throw
		End Try
	End Sub
#End Region

End Class
