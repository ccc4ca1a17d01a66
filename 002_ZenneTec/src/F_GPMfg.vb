Imports TorroRo

''' <summary>
''' Gross profit of the shipped lines (ribbon "GP Mfg"): for each shipper line shipped between two
''' dates, its price, the actual costs of its inventory transaction and the resulting gross profit
''' (DsGP.GP_MFG computes TOTAL_COST and GrossProfitAmount).
''' </summary>
Public Class F_GPMfg
    Inherits System.Windows.Forms.Form

    Friend WithEvents CMBO_DATABASES As New Infragistics.Win.UltraWinEditors.UltraComboEditor With {.Left = 80, .Top = 8, .Width = 150}
    Friend WithEvents CMBO_START_DATE As New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor With {.Left = 300, .Top = 8, .Width = 110, .Value = New Date(Today.Year, Today.Month, 1)}
    Friend WithEvents CMBO_END_DATE As New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor With {.Left = 450, .Top = 8, .Width = 110, .Value = Today}
    Friend WithEvents BtnRefresh As New Button With {.Text = "Refresh", .Left = 580, .Top = 7}
    Friend WithEvents BtnExcel As New Button With {.Text = "Export", .Left = 665, .Top = 7}
    Friend WithEvents DGV_GP_MFG As New Infragistics.Win.UltraWinGrid.UltraGrid With {.Dock = DockStyle.Fill}
    Friend DsGP As New DsGP

    Public Sub New()
        Me.Name = "F_GPMfg"
        Me.Text = "Gross Profit (Manufacturing)"
        Me.Size = New Size(1000, 600)
        Dim PanelTop As New Panel With {.Dock = DockStyle.Top, .Height = 38}
        PanelTop.Controls.AddRange({New Label With {.Text = "Database:", .Left = 10, .Top = 11, .Width = 70}, CMBO_DATABASES,
                                    New Label With {.Text = "From:", .Left = 250, .Top = 11, .Width = 50}, CMBO_START_DATE,
                                    New Label With {.Text = "To:", .Left = 420, .Top = 11, .Width = 30}, CMBO_END_DATE, BtnRefresh, BtnExcel})
        Me.Controls.Add(DGV_GP_MFG)
        Me.Controls.Add(PanelTop)
        DGV_GP_MFG.Text = Me.Text
        DGV_GP_MFG.DataSource = DsGP.GP_MFG
    End Sub

    Private Sub F_GPMfg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        oChiv.TE("Open GP Mfg")
        InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_GP_MFG, True)
    End Sub

    Private Sub BtnRefresh_Click(sender As Object, e As EventArgs) Handles BtnRefresh.Click
        Try
            DsGP.GP_MFG.Clear()
            Dim CstringSysadm_GPMfg As String = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"
            Dim oSqlCommand As New SqlClient.SqlCommand
            oSqlCommand.CommandText = <s><![CDATA[
SELECT        S.SHIPPED_DATE, CO.CUSTOMER_ID, C.NAME, S.PACKLIST_ID, SL.LINE_NO, SL.CUST_ORDER_ID, SL.CUST_ORDER_LINE_NO, CL.PART_ID, P.DESCRIPTION AS PART_DESC,
                         SL.TRANSACTION_ID, SL.SHIPPED_QTY, S.ACT_FREIGHT, SL.UNIT_PRICE, SL.TRADE_DISC_PERCENT, SL.GL_REVENUE_ACCT_ID, SL.SERVICE_CHARGE_ID, SL.MISC_REFERENCE,
                         S.INVOICE_ID, R.INVOICE_DATE AS INVOICED_DATE, S.SITE_ID, CO.CURRENCY_ID, CO.SALESREP_ID, CO.SELL_RATE AS CO_SELL_RATE, S.SELL_RATE AS INV_SELL_RATE,
                         CASE WHEN S.SELL_RATE IS NULL THEN 'CO' ELSE 'INV' END AS SellRateSource,
                         ISNULL(IT.ACT_MATERIAL_COST, 0) AS ACT_MATERIAL_COST, ISNULL(IT.ACT_LABOR_COST, 0) AS ACT_LABOR_COST, ISNULL(IT.ACT_BURDEN_COST, 0) AS ACT_BURDEN_COST,
                         ISNULL(IT.ACT_SERVICE_COST, 0) AS ACT_SERVICE_COST, SL.SHIPPED_QTY * SL.UNIT_PRICE * (100 - ISNULL(SL.TRADE_DISC_PERCENT, 0)) / 100 AS SalesAmount
FROM            SHIPPER AS S INNER JOIN
                         SHIPPER_LINE AS SL ON S.PACKLIST_ID = SL.PACKLIST_ID INNER JOIN
                         CUSTOMER_ORDER AS CO ON SL.CUST_ORDER_ID = CO.ID INNER JOIN
                         CUSTOMER AS C ON CO.CUSTOMER_ID = C.ID LEFT OUTER JOIN
                         CUST_ORDER_LINE AS CL ON SL.CUST_ORDER_ID = CL.CUST_ORDER_ID AND SL.CUST_ORDER_LINE_NO = CL.LINE_NO LEFT OUTER JOIN
                         PART AS P ON CL.PART_ID = P.ID LEFT OUTER JOIN
                         INVENTORY_TRANS AS IT ON SL.TRANSACTION_ID = IT.TRANSACTION_ID LEFT OUTER JOIN
                         RECEIVABLE AS R ON S.INVOICE_ID = R.INVOICE_ID
WHERE        (S.SHIPPED_DATE BETWEEN @StartDate AND @EndDate)
ORDER BY S.SHIPPED_DATE, S.PACKLIST_ID, SL.LINE_NO
]]></s>.Value
            oSqlCommand.Parameters.AddWithValue("@StartDate", CDate(CMBO_START_DATE.Value))
            oSqlCommand.Parameters.AddWithValue("@EndDate", CDate(CMBO_END_DATE.Value))
            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(DsGP.GP_MFG, oSqlCommand, CstringSysadm_GPMfg, True)
            DGV_GP_MFG.DataBind()
        Catch ex As Exception
            MsgBox("Error while gathering gross profit data." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnExcel_Click(sender As Object, e As EventArgs) Handles BtnExcel.Click
        InfraWinHelper.ExcelExporterCommon(DGV_GP_MFG, "", False)
    End Sub

End Class
