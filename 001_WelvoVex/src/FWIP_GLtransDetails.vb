' Shows, per work order, the WIP material, labor, burden and service amounts posted to one GL
' account on one posting date, with sum totals under the grid. The caller sets the public account,
' posting date, site and connection-string fields before the form loads. Load restores the saved
' grid layout unless a shared reset flag is set, builds the summaries, then calls GetWipGlDetails.
' GetWipGlDetails reads the database version to pick one of two queries and fills the DsWIP table.
' Closing saves the layout, and the reset button sets the flag so the next opening skips the
' restore.
Imports System.Data.SqlClient
Imports TorroRo.InfraWinHelper
Imports WelvoVex.Module1

Public Class FWIP_GLtransDetails

    Public oWIP_GL_ACCOUNT As String
    ''' <summary>
    ''' Sent as a DateTime and compared with equality to WIP_BALANCE.POSTING_DATE, so the time part
    ''' must match the stored value exactly.
    ''' </summary>
    Public oWIP_POSTING_DATE As Date
    ''' <summary>
    ''' Used in the query only when the database version is 709 or above, and there through LIKE, so
    ''' wildcards in it widen the match (for example "%" keeps every site); below 709 it only
    ''' appears in the titles.
    ''' </summary>
    Public oSITE_ID As String

    ''' <summary>
    ''' Serves both the version lookup and the table fill, so both run against the same database.
    ''' </summary>
    Public oCSTRING_SYSADM_WIP_GL_TRANS_DETAILS As String

    Private oDB_VERSION As Integer = 0

    ''' <summary>
    ''' Summaries are set up before the data is filled, and the shared formatting helper runs only
    ''' after the fill.
    ''' </summary>
    Private Sub FWIP_GLtransDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The saved layout is skipped only for the one opening that follows a reset, because
            ' the flag is cleared straight after this check.
            If oRESET_GRID_FWIP_GLtransDetails = False Then
                Call LoadGridLayoutCommon(Me.DGV_WIP_GL_TRANS_DETAILS)
            End If
            oRESET_GRID_FWIP_GLtransDetails = False

            ' The posting date is concatenated as a Date, so it shows in the current culture's
            ' default date-and-time form.
            Me.LBL_TITLE.Text = "WIP details for GL account: " & Me.oWIP_GL_ACCOUNT & "  Posting date: " & Me.oWIP_POSTING_DATE & "  Site Id: " & Me.oSITE_ID
            Me.DGV_WIP_GL_TRANS_DETAILS.Text = "WIP details for GL account: " & Me.oWIP_GL_ACCOUNT & "  Posting date: " & Me.oWIP_POSTING_DATE & "  Site Id: " & Me.oSITE_ID
            Me.LBL_TITLE.Refresh()

            ' Clearing first leaves band 0 with only the five keyed sums below, whatever summaries
            ' a restored layout carried.
            Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Bands(0).Summaries.Clear()
            With Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Bands(0)
                ' Each named column must exist in band 0; a missing one throws, the Catch below
                ' shows the error, and the data is never loaded.
                .Summaries.Add("MATERIAL_COST_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns("Material"))
                .Summaries.Add("LABOR_COST_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns("Labor"))
                .Summaries.Add("BURDEN_COST_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns("Burden"))
                .Summaries.Add("SERVICE_COST_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns("Service"))
                .Summaries.Add("TOT_COST_SUMMARY", Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns("Total"))
            End With
            ' LABEL SUMMARY APPEARANCE
            For Each summary As Object In Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Bands(0).Summaries
                ' The loop variable is Object, so these property sets are late-bound and are
                ' resolved at run time.
                summary.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                ' The "$" sits outside the placeholder, so 1234567.5 shows as "$1,234,567.50",
                ' -1234.5 as "$-1,234.50" and 0.5 as "$.50", since "#" prints no leading zero.
                summary.DisplayFormat = "${0:###,###,###.00}"
                summary.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            Next
            ' SUMMARY DISPLAY AREAS
            Me.DGV_WIP_GL_TRANS_DETAILS.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows Or Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.GroupByRowsFooter

            Call GetWipGlDetails()
            Call Format_DGV_and_Summaries_Common(DGV_WIP_GL_TRANS_DETAILS, True)
        Catch ex As Exception
            ' Errors from GetWipGlDetails are caught inside it, so this message covers layout,
            ' summary and formatting failures.
            MsgBox("Error while opening WIP GL Trx details." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, including the close done by the reset button, so the current layout is
    ''' saved even then.
    ''' </summary>
    Private Sub FGLtransDetails_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call SaveGridLayoutCommon(DGV_WIP_GL_TRANS_DETAILS)
        ' The form is disposed while closing, so opening it again needs a new instance.
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Handles the grid's filter change, not the label's; the title then drops date and site and
    ''' shows the visible data-row count, e.g. "... (12 trx)".
    ''' </summary>
    Private Sub LBL_TITLE_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_WIP_GL_TRANS_DETAILS.AfterRowFilterChanged
        Me.LBL_TITLE.Text = "WIP details for GL Account: " & Me.oWIP_GL_ACCOUNT & " (" & Me.DGV_WIP_GL_TRANS_DETAILS.Rows.FilteredInNonGroupByRowCount & " trx)"
        Me.LBL_TITLE.Refresh()
    End Sub

    Private Sub GetWipGlDetails()
        Try
            Dim oSQLstring As String
            Dim oSQLcmd As SqlCommand

            '012224-getting the db version to improve script performance
            'like condition for the site only affects vista table and does not force SQL to create a scan and resolve the view to its underlying table
            oDB_VERSION = GetVisualVersion(oCSTRING_SYSADM_WIP_GL_TRANS_DETAILS)

            ' Both queries union four WIP_BALANCE branches, one per cost bucket with its own GL
            ' account column and zeros in the other buckets, then sum by account and work order;
            ' if a work order's material and labor both post to account X it gives one row with
            ' both amounts, but if labor posts to Y the X row shows Labor 0. Below 709 the
            ' currency must equal APPLICATION_GLOBAL's system currency and no site filter applies;
            ' from 709 the currency must equal the functional currency of one ACCOUNTING_ENTITY
            ' row with STATUS 'A', and SITE_ID is filtered and grouped.
            If Me.oDB_VERSION < 709 Then
                oSQLstring = <s><![CDATA[  
    
                      SELECT        D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, SUM(D.TotMat) AS Material, SUM(D.TotLab) AS Labor, SUM(D.TotBur) AS Burden, SUM(D.TotSer) AS Service, 
                         D.WORKORDER_BASE_ID, D.WORKORDER_LOT_ID, D.WORKORDER_SPLIT_ID, D.WORKORDER_SUB_ID
FROM            (SELECT        WIP_BALANCE.MAT_GL_ACCT_ID AS Account, WIP_BALANCE.MATERIAL_AMOUNT AS TotMat, 0 AS TotLab, 0 AS TotBur, 0 AS TotSer, 
                                                    WIP_BALANCE.WORKORDER_BASE_ID, WIP_BALANCE.WORKORDER_LOT_ID, WIP_BALANCE.WORKORDER_SPLIT_ID, 
                                                    WIP_BALANCE.WORKORDER_SUB_ID
                          FROM            WIP_BALANCE INNER JOIN
                                                    APPLICATION_GLOBAL ON WIP_BALANCE.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
                          WHERE        (WIP_BALANCE.POSTING_DATE = @oPOSTING_DATE)
                          UNION ALL
                          SELECT        WIP_BALANCE_3.LAB_GL_ACCT_ID AS Account, 0 AS TotMat, WIP_BALANCE_3.LABOR_AMOUNT AS TotLab, 0 AS TotBur, 0 AS TotSer, 
                                                   WIP_BALANCE_3.WORKORDER_BASE_ID, WIP_BALANCE_3.WORKORDER_LOT_ID, WIP_BALANCE_3.WORKORDER_SPLIT_ID, 
                                                   WIP_BALANCE_3.WORKORDER_SUB_ID
                          FROM            WIP_BALANCE AS WIP_BALANCE_3 INNER JOIN
                                                   APPLICATION_GLOBAL AS APPLICATION_GLOBAL_3 ON WIP_BALANCE_3.CURRENCY_ID = APPLICATION_GLOBAL_3.SYSTEM_CURRENCY_ID
                          WHERE        (WIP_BALANCE_3.POSTING_DATE = @oPOSTING_DATE)
                          UNION ALL
                          SELECT        WIP_BALANCE_2.BUR_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, WIP_BALANCE_2.BURDEN_AMOUNT AS TotBur, 0 AS TotSer, 
                                                   WIP_BALANCE_2.WORKORDER_BASE_ID, WIP_BALANCE_2.WORKORDER_LOT_ID, WIP_BALANCE_2.WORKORDER_SPLIT_ID, 
                                                   WIP_BALANCE_2.WORKORDER_SUB_ID
                          FROM            WIP_BALANCE AS WIP_BALANCE_2 INNER JOIN
                                                   APPLICATION_GLOBAL AS APPLICATION_GLOBAL_2 ON WIP_BALANCE_2.CURRENCY_ID = APPLICATION_GLOBAL_2.SYSTEM_CURRENCY_ID
                          WHERE        (WIP_BALANCE_2.POSTING_DATE = @oPOSTING_DATE)
                          UNION ALL
                          SELECT        WIP_BALANCE_1.SER_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, 0 AS TotBur, WIP_BALANCE_1.SERVICE_AMOUNT AS TotSer, 
                                                   WIP_BALANCE_1.WORKORDER_BASE_ID, WIP_BALANCE_1.WORKORDER_LOT_ID, WIP_BALANCE_1.WORKORDER_SPLIT_ID, 
                                                   WIP_BALANCE_1.WORKORDER_SUB_ID
                          FROM            WIP_BALANCE AS WIP_BALANCE_1 INNER JOIN
                                                   APPLICATION_GLOBAL AS APPLICATION_GLOBAL_1 ON WIP_BALANCE_1.CURRENCY_ID = APPLICATION_GLOBAL_1.SYSTEM_CURRENCY_ID
                          WHERE        (WIP_BALANCE_1.POSTING_DATE = @oPOSTING_DATE)) AS D INNER JOIN
                         ACCOUNT ON D.Account = ACCOUNT.ID
GROUP BY D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, D.WORKORDER_BASE_ID, D.WORKORDER_LOT_ID, D.WORKORDER_SPLIT_ID, 
                         D.WORKORDER_SUB_ID
HAVING        (D.Account = @oAccount)
ORDER BY D.Account
 
 ]]></s>.Value

            Else
                'replace join with inner joins 
                'SQL optimized the scan since access path will each acount id like vista/BASE TORSATRA2 account
                oSQLstring = <s><![CDATA[  
SELECT        D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, SUM(D.TotMat) AS Material, SUM(D.TotLab) AS Labor, SUM(D.TotBur) AS Burden, SUM(D.TotSer) AS Service, D.WORKORDER_BASE_ID, D.WORKORDER_LOT_ID, 
                         D.WORKORDER_SPLIT_ID, D.WORKORDER_SUB_ID, D.SITE_ID
FROM            (SELECT        WIP_BALANCE.MAT_GL_ACCT_ID AS Account, WIP_BALANCE.MATERIAL_AMOUNT AS TotMat, 0 AS TotLab, 0 AS TotBur, 0 AS TotSer, WIP_BALANCE.WORKORDER_BASE_ID, WIP_BALANCE.WORKORDER_LOT_ID, 
                                                    WIP_BALANCE.WORKORDER_SPLIT_ID, WIP_BALANCE.WORKORDER_SUB_ID, WIP_BALANCE.SITE_ID
                          FROM            WIP_BALANCE INNER JOIN
                                                        (SELECT        TOP (1) FUNCTIONAL_CURRENCY_ID
                                                          FROM            ACCOUNTING_ENTITY AS a1
                                                          WHERE        (STATUS = 'A')) AS ae1 ON WIP_BALANCE.CURRENCY_ID = ae1.FUNCTIONAL_CURRENCY_ID
                          WHERE        (WIP_BALANCE.POSTING_DATE = @oPOSTING_DATE) AND (WIP_BALANCE.SITE_ID LIKE @SITE_ID)
                          UNION ALL
                          SELECT        WIP_BALANCE_3.LAB_GL_ACCT_ID AS Account, 0 AS TotMat, WIP_BALANCE_3.LABOR_AMOUNT AS TotLab, 0 AS TotBur, 0 AS TotSer, WIP_BALANCE_3.WORKORDER_BASE_ID, 
                                                   WIP_BALANCE_3.WORKORDER_LOT_ID, WIP_BALANCE_3.WORKORDER_SPLIT_ID, WIP_BALANCE_3.WORKORDER_SUB_ID, WIP_BALANCE_3.SITE_ID
                          FROM            WIP_BALANCE AS WIP_BALANCE_3 INNER JOIN
                                                       (SELECT        TOP (1) FUNCTIONAL_CURRENCY_ID
                                                         FROM            ACCOUNTING_ENTITY AS a2
                                                         WHERE        (STATUS = 'A')) AS ae2 ON WIP_BALANCE_3.CURRENCY_ID = ae2.FUNCTIONAL_CURRENCY_ID
                          WHERE        (WIP_BALANCE_3.POSTING_DATE = @oPOSTING_DATE) AND (WIP_BALANCE_3.SITE_ID LIKE @SITE_ID)
                          UNION ALL
                          SELECT        WIP_BALANCE_2.BUR_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, WIP_BALANCE_2.BURDEN_AMOUNT AS TotBur, 0 AS TotSer, WIP_BALANCE_2.WORKORDER_BASE_ID, 
                                                   WIP_BALANCE_2.WORKORDER_LOT_ID, WIP_BALANCE_2.WORKORDER_SPLIT_ID, WIP_BALANCE_2.WORKORDER_SUB_ID, WIP_BALANCE_2.SITE_ID
                          FROM            WIP_BALANCE AS WIP_BALANCE_2 INNER JOIN
                                                       (SELECT        TOP (1) FUNCTIONAL_CURRENCY_ID
                                                         FROM            ACCOUNTING_ENTITY AS a3
                                                         WHERE        (STATUS = 'A')) AS ae3 ON WIP_BALANCE_2.CURRENCY_ID = ae3.FUNCTIONAL_CURRENCY_ID
                          WHERE        (WIP_BALANCE_2.POSTING_DATE = @oPOSTING_DATE) AND (WIP_BALANCE_2.SITE_ID LIKE @SITE_ID)
                          UNION ALL
                          SELECT        WIP_BALANCE_1.SER_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, 0 AS TotBur, WIP_BALANCE_1.SERVICE_AMOUNT AS TotSer, WIP_BALANCE_1.WORKORDER_BASE_ID, 
                                                   WIP_BALANCE_1.WORKORDER_LOT_ID, WIP_BALANCE_1.WORKORDER_SPLIT_ID, WIP_BALANCE_1.WORKORDER_SUB_ID, WIP_BALANCE_1.SITE_ID
                          FROM            WIP_BALANCE AS WIP_BALANCE_1 INNER JOIN
                                                       (SELECT        TOP (1) FUNCTIONAL_CURRENCY_ID
                                                         FROM            ACCOUNTING_ENTITY AS a4
                                                         WHERE        (STATUS = 'A')) AS ae4 ON WIP_BALANCE_1.CURRENCY_ID = ae4.FUNCTIONAL_CURRENCY_ID
                          WHERE        (WIP_BALANCE_1.POSTING_DATE = @oPOSTING_DATE) AND (WIP_BALANCE_1.SITE_ID LIKE @SITE_ID)) AS D INNER JOIN
                         ACCOUNT ON D.Account = ACCOUNT.ID
GROUP BY D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, D.WORKORDER_BASE_ID, D.WORKORDER_LOT_ID, D.WORKORDER_SPLIT_ID, D.WORKORDER_SUB_ID, D.SITE_ID
HAVING        (D.Account = @oAccount) AND (D.SITE_ID LIKE @SITE_ID)
ORDER BY D.Account

         
 ]]></s>.Value
            End If

            ' The command gets no connection here; the connection string is passed separately to
            ' GenericTableFiller.
            oSQLcmd = New SqlCommand
            oSQLcmd.CommandText = oSQLstring
            With oSQLcmd
                ' Both queries use @oAccount and @oPOSTING_DATE, so these two are always added.
                .Parameters.Add("@oAccount", SqlDbType.VarChar)
                .Parameters.Add("@oPOSTING_DATE", SqlDbType.DateTime)
                .Parameters("@oAccount").Value = oWIP_GL_ACCOUNT
                .Parameters("@oPOSTING_DATE").Value = oWIP_POSTING_DATE


                ' Uses the same version test that chose the query text, so @SITE_ID is added
                ' exactly when that text refers to it.
                If Me.oDB_VERSION >= 709 Then
                    .Parameters.Add("@SITE_ID", SqlDbType.VarChar)
                    .Parameters("@SITE_ID").Value = oSITE_ID
                End If
            End With

            ' Fills DsWIP.GL_TRANS_DETAILS through the shared helper, using the command above and
            ' this form's connection string.
            GenericTableFiller(Me.DsWIP.GL_TRANS_DETAILS, oSQLcmd, oCSTRING_SYSADM_WIP_GL_TRANS_DETAILS)

            oSQLcmd = Nothing 'reset

        Catch ex As Exception
            ' Covers failures in the version lookup, the query and the fill; Load still goes on to
            ' format the grid afterwards.
            MsgBox("Error while gathering WIP GL Trx details." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click
        ' Hands this form's grid to the shared Excel export helper; nothing is exported from this
        ' form itself.
        Call ExcelExporterCommon(DGV_WIP_GL_TRANS_DETAILS, "", False, False)
    End Sub

    Private Sub BtnQuickPrint_Click(sender As Object, e As EventArgs) Handles BtnQuickPrint.Click
        Try
            ' Points the shared PUBLIC_GENERIC_DGV reference at this grid before previewing, so
            ' code that reads it later sees this form's grid.
            PUBLIC_GENERIC_DGV = DGV_WIP_GL_TRANS_DETAILS
            Call PUBLIC_GENERIC_DGV.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        ' The flag is set before Close, so FormClosing still saves the current layout, but the
        ' next Load skips restoring it and then clears the flag.
        oRESET_GRID_FWIP_GLtransDetails = True
        Me.Close()
        MsgBox("Please re-open the window to see the grid restored to the default layout.", MsgBoxStyle.Information, "TORSATRA365")
    End Sub

End Class
