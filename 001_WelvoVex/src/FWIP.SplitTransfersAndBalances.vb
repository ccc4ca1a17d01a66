' Runs the WIP calculation's background-worker callbacks and the data steps that adjust the
' in-memory WIP_CALC table. ANALYZE_SPLIT_TRANSFERS subtracts split transfers out of each work
' order from its SPLIT_TRANS cost columns and adds transfers into it. LOAD_WIP_BALANCES copies
' posted WIP_BALANCE totals onto matching WIP_CALC rows, loads per-GL-account totals and then
' calls GetAccountBalances to attach a ledger balance to each account. The data methods report
' progress through BGW_CALC_WIP, which the ProgressChanged handler forwards to m_Progress. The
' completion handler turns list notifications back on, commits or clears the result tables, and
' closes m_Progress. Queries branch on oDB_VERSION against 709, and the site parameter is bound
' only when CMBO_SITE is visible.
Imports Infragistics.Win.UltraWinGrid
Imports WelvoVex.Settings_Bdi
Imports WelvoVex.Utilities
Imports WelvoVex.ModulesDynamicCodeGeneration
Imports System.Math
Imports BravoBex

Partial Public Class FWIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Forwards each ReportProgress call to the progress dialog. UserState is converted with
    ''' ToString, so every caller must pass a non-null message; all calls in these methods pass a
    ''' string.
    ''' </summary>
    Private Sub BGW_CALC_WIP_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW_CALC_WIP.ProgressChanged
        m_Progress.SHOW_PROGRESS(e.UserState.ToString, e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Turns list-change notifications back on for both binding sources and commits pending row
    ''' states, so the grids see the tables again. Row edits made by the data methods, including
    ''' GLBalance from GetAccountBalances, are accepted here.
    ''' </summary>
    Private Sub BGW_CALC_WIP_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW_CALC_WIP.RunWorkerCompleted
        WIP_CALCBindingSource.RaiseListChangedEvents = True
        Me.DsWIP.WIP_CALC.AcceptChanges()
        WIP_BALANCE_BY_GLBindingSource.RaiseListChangedEvents = True
        Me.DsWIP.WIP_BALANCE_BY_GL.AcceptChanges()

        ' The special-process check is case-insensitive because the codes are upper-cased first.
        ' It also runs after a cancelled or failed run.
        If oSPECIAL_PROCESSES_CODES.ToUpper.Contains("STD001") Then
            Dim oWip As New Wip
            oWip.FormatGridForEstimatedWipCostColumns(Me.DGV_WIP)
        End If

        ' A cancelled or failed run clears both result tables so partial figures are never shown.
        ' AcceptChanges leaves them with no pending row states.
        If e.Cancelled OrElse e.Error IsNot Nothing Then
            Me.DsWIP.WIP_CALC.Clear()
            Me.DsWIP.WIP_CALC.AcceptChanges()
            Me.DsWIP.WIP_BALANCE_BY_GL.Clear()
            Me.DsWIP.WIP_BALANCE_BY_GL.AcceptChanges()
            ' Only cancellation gets a message here. ANALYZE_SPLIT_TRANSFERS and LOAD_WIP_BALANCES
            ' show their own error box before rethrowing.
            If e.Cancelled Then MsgBox("Process cancelled by user")
        Else
            ' Subtracting oTimerStart from Now gives a TimeSpan, which is logged with the selected
            ' database name.
            oChiv.TE("WIP calculation. DB=" & CMBO_DATABASES.Text & " - Elapsed time: " & (Now - oTimerStart).ToString)
        End If
        m_Progress.SHOW_PROGRESS("Running post-processing. Please wait.", 50)

        ' Post-processing runs only when extended queries are configured. The grid is rebound
        ' first so the formatting step works on the current rows. This still happens after a
        ' cancel, when WIP_CALC is empty.
        If AppSettings.ExtendedQueries.Count > 0 Then
            Me.DGV_WIP.DataBind()
            FormatGridAfterPostProcessing(Settings_Bdi.AppModule.WIP, Me.DsWIP.WIP_CALC, Me.DGV_WIP, oCSTRING_WIP_SYSADM)
        End If

        ' The dialog is closed last, after post-processing, so it stays up while that step runs.
        m_Progress.Close()
    End Sub

    ''' <summary>
    ''' CancelAsync only sets CancellationPending on the worker. Work stops only where the DoWork
    ''' code checks that flag, and e.Cancelled is true only if DoWork sets e.Cancel.
    ''' </summary>
    Private Sub m_Progress_Cancel() Handles m_Progress.Cancel
        BGW_CALC_WIP.CancelAsync()
    End Sub
    ''' <summary>
    ''' Runs two passes over SPLIT_TRANS, each limited to transactions dated on or before oDATE and
    ''' to 'W' work orders. The first pass subtracts summed costs sent from each work order; the
    ''' second adds summed costs received by it. Example: a work order sent material worth 100 and
    ''' received 40, so its SPLIT_TRANS_MATERIAL_COST moves from 0 to -60. The four
    ''' SPLIT_TRANS_*_COST columns are expected to hold numbers, not DBNull.
    ''' </summary>
    Private Sub ANALYZE_SPLIT_TRANSFERS(ByVal oDATE As Date)
        Try
            Dim oWORKORDER_BASE_ID As String
            Dim oWORKORDER_LOT_ID As String
            Dim oWORKORDER_SPLIT_ID As String
            Dim oWIP_CALC_DV As DataView
            Dim oRECORD_COUNT As Integer
            Me.BGW_CALC_WIP.ReportProgress(5, "Analyzing splits-step 1")
            ' Pauses the worker for 1.5 seconds; the three pauses in this method add 4.5 seconds
            ' to every run.
            System.Threading.Thread.Sleep(1500)
            Dim oSQLCommand As New SqlClient.SqlCommand
            ' All three ID parameters are "%", so the HAVING LIKE filters match every work order.
            ' The same command and parameter values are reused for the second query.
            oSQLCommand.Parameters.Add("@oWORKORDER_BASE_ID", SqlDbType.VarChar)
            oSQLCommand.Parameters.Add("@oWORKORDER_LOT_ID", SqlDbType.VarChar)
            oSQLCommand.Parameters.Add("@oWORKORDER_SPLIT_ID", SqlDbType.VarChar)
            oSQLCommand.Parameters.Add("@oDATE", SqlDbType.DateTime)
            oSQLCommand.Parameters("@oWORKORDER_BASE_ID").Value = "%"
            oSQLCommand.Parameters("@oWORKORDER_LOT_ID").Value = "%"
            oSQLCommand.Parameters("@oWORKORDER_SPLIT_ID").Value = "%"
            oSQLCommand.Parameters("@oDATE").Value = oDATE
            Me.DsWIP.SPLIT_TRANS_FROM.Clear()

            ' The XML literal carries the SQL text verbatim in a CDATA section; the element's
            ' Value returns it as a plain string.
            Dim oXelement = <s></s>
            oXelement.Add(<![CDATA[

SELECT        FROM_WO_BASE_ID, FROM_WO_LOT_ID, FROM_WO_SPLIT_ID, SUM(ACT_MATERIAL_COST) AS MATERIAL_COST, SUM(ACT_LABOR_COST) AS LABOR_COST,
                         SUM(ACT_BURDEN_COST) AS BURDEN_COST, SUM(ACT_SERVICE_COST) AS SERVICE_COST
FROM            SPLIT_TRANS
WHERE        (FROM_WO_TYPE = 'W') AND (TRANSACTION_DATE <= @oDATE)
GROUP BY FROM_WO_BASE_ID, FROM_WO_LOT_ID, FROM_WO_SPLIT_ID
HAVING        (FROM_WO_BASE_ID LIKE @oWORKORDER_BASE_ID) AND (FROM_WO_LOT_ID LIKE @oWORKORDER_LOT_ID) AND
                         (FROM_WO_SPLIT_ID LIKE @oWORKORDER_SPLIT_ID)
ORDER BY FROM_WO_BASE_ID

 ]]>.Value)

            Dim oSqlString As String = oXelement.Value

            oSQLCommand.CommandText = oSqlString
            GenericTableFiller(Me.DsWIP.SPLIT_TRANS_FROM, oSQLCommand, oCSTRING_WIP_SYSADM)
            ' One DataView over WIP_CALC serves both passes. Each RowFilter assignment re-filters
            ' it, and writes through the view change the underlying WIP_CALC rows.
            oWIP_CALC_DV = New DataView(Me.DsWIP.WIP_CALC)
            If Me.DsWIP.SPLIT_TRANS_FROM.Count > 0 Then
                oRECORD_COUNT = Me.DsWIP.SPLIT_TRANS_FROM.Count - 1
                For oSPLIT_TRANS_FROM_ROW = 0 To oRECORD_COUNT
                    ' Single quotes in the base ID are doubled so the RowFilter string literal
                    ' stays well formed; for example, AB'1 becomes 'AB''1'.
                    oWORKORDER_BASE_ID = Me.DsWIP.SPLIT_TRANS_FROM(oSPLIT_TRANS_FROM_ROW).FROM_WO_BASE_ID.Replace("'", "''")
                    oWORKORDER_LOT_ID = Me.DsWIP.SPLIT_TRANS_FROM(oSPLIT_TRANS_FROM_ROW).FROM_WO_LOT_ID
                    oWORKORDER_SPLIT_ID = Me.DsWIP.SPLIT_TRANS_FROM(oSPLIT_TRANS_FROM_ROW).FROM_WO_SPLIT_ID
                    oWIP_CALC_DV.RowFilter = "BASE_ID ='" & oWORKORDER_BASE_ID & "' and LOT_ID = '" & oWORKORDER_LOT_ID & _
                                             "' and SPLIT_ID = '" & oWORKORDER_SPLIT_ID & "'"

                    ' Only the first matching WIP_CALC row is updated. Work orders with transfers
                    ' but no WIP_CALC row are skipped.
                    If (oWIP_CALC_DV.Count > 0) Then
                        oWIP_CALC_DV(0).Item("SPLIT_TRANS_MATERIAL_COST") = oWIP_CALC_DV(0).Item("SPLIT_TRANS_MATERIAL_COST") - _
                                                                            Me.DsWIP.SPLIT_TRANS_FROM(oSPLIT_TRANS_FROM_ROW).MATERIAL_COST
                        oWIP_CALC_DV(0).Item("SPLIT_TRANS_LABOR_COST") = oWIP_CALC_DV(0).Item("SPLIT_TRANS_LABOR_COST") - _
                                                                          Me.DsWIP.SPLIT_TRANS_FROM(oSPLIT_TRANS_FROM_ROW).LABOR_COST
                        oWIP_CALC_DV(0).Item("SPLIT_TRANS_BURDEN_COST") = oWIP_CALC_DV(0).Item("SPLIT_TRANS_BURDEN_COST") - _
                                                                          Me.DsWIP.SPLIT_TRANS_FROM(oSPLIT_TRANS_FROM_ROW).BURDEN_COST
                        oWIP_CALC_DV(0).Item("SPLIT_TRANS_SERVICE_COST") = oWIP_CALC_DV(0).Item("SPLIT_TRANS_SERVICE_COST") - _
                                                                          Me.DsWIP.SPLIT_TRANS_FROM(oSPLIT_TRANS_FROM_ROW).SERVICE_COST
                    End If
                    ' The percentage is row / Max(oRECORD_COUNT, 1) * 100. With 5 rows
                    ' (oRECORD_COUNT = 4), row 2 gives 50. With one row, Max turns 0/0 into 0/1,
                    ' giving 0.
                    Me.BGW_CALC_WIP.ReportProgress(CInt(((oSPLIT_TRANS_FROM_ROW / Max(oRECORD_COUNT, 1)) * 100)), "Splits: " & oSPLIT_TRANS_FROM_ROW & " of " & oRECORD_COUNT & " records processed.")
                Next
            End If
            ' Commits the subtractions before the receiving pass, so the second pass starts from
            ' accepted values.
            Me.DsWIP.WIP_CALC.AcceptChanges()
            Me.BGW_CALC_WIP.ReportProgress(5, "Analyzing splits-step 2")
            System.Threading.Thread.Sleep(1500)
            Me.DsWIP.SPLIT_TRANS_TO.Clear()

            oXelement = <s></s>
            ' Same shape as the first query, grouped by the receiving work order, with the same
            ' parameters still bound.
            oXelement.Add(<![CDATA[

                   SELECT        TO_WO_BASE_ID, TO_WO_LOT_ID, TO_WO_SPLIT_ID, SUM(ACT_MATERIAL_COST) AS MATERIAL_COST, SUM(ACT_LABOR_COST) AS LABOR_COST,
                         SUM(ACT_BURDEN_COST) AS BURDEN_COST, SUM(ACT_SERVICE_COST) AS SERVICE_COST
FROM            SPLIT_TRANS
WHERE        (TRANSACTION_DATE <= @oDATE) AND (TO_WO_TYPE = 'W')
GROUP BY TO_WO_BASE_ID, TO_WO_LOT_ID, TO_WO_SPLIT_ID
HAVING        (TO_WO_BASE_ID LIKE @oWORKORDER_BASE_ID) AND (TO_WO_LOT_ID LIKE @oWORKORDER_LOT_ID) AND (TO_WO_SPLIT_ID LIKE @oWORKORDER_SPLIT_ID)
ORDER BY TO_WO_BASE_ID

 ]]>.Value)
            oSqlString = oXelement.Value
            oSQLCommand.CommandText = oSqlString
            GenericTableFiller(Me.DsWIP.SPLIT_TRANS_TO, oSQLCommand, oCSTRING_WIP_SYSADM)
            If Me.DsWIP.SPLIT_TRANS_TO.Count > 0 Then
                oRECORD_COUNT = Me.DsWIP.SPLIT_TRANS_TO.Count - 1
                For oSPLIT_TRANS_TO_ROW = 0 To oRECORD_COUNT
                    oWORKORDER_BASE_ID = Me.DsWIP.SPLIT_TRANS_TO(oSPLIT_TRANS_TO_ROW).TO_WO_BASE_ID.Replace("'", "''")
                    oWORKORDER_LOT_ID = Me.DsWIP.SPLIT_TRANS_TO(oSPLIT_TRANS_TO_ROW).TO_WO_LOT_ID
                    oWORKORDER_SPLIT_ID = Me.DsWIP.SPLIT_TRANS_TO(oSPLIT_TRANS_TO_ROW).TO_WO_SPLIT_ID
                    oWIP_CALC_DV.RowFilter = "BASE_ID='" & oWORKORDER_BASE_ID & "' and LOT_ID= '" & oWORKORDER_LOT_ID & _
                                             "' and SPLIT_ID= '" & oWORKORDER_SPLIT_ID & "'"
                    If (oWIP_CALC_DV.Count > 0) Then
                        ' Receiving transfers are added, the mirror of the subtraction in the
                        ' first pass.
                        oWIP_CALC_DV(0).Item("SPLIT_TRANS_MATERIAL_COST") = oWIP_CALC_DV(0).Item("SPLIT_TRANS_MATERIAL_COST") + _
                                                                            Me.DsWIP.SPLIT_TRANS_TO(oSPLIT_TRANS_TO_ROW).MATERIAL_COST
                        oWIP_CALC_DV(0).Item("SPLIT_TRANS_LABOR_COST") = oWIP_CALC_DV(0).Item("SPLIT_TRANS_LABOR_COST") + _
                                                                         Me.DsWIP.SPLIT_TRANS_TO(oSPLIT_TRANS_TO_ROW).LABOR_COST
                        oWIP_CALC_DV(0).Item("SPLIT_TRANS_BURDEN_COST") = oWIP_CALC_DV(0).Item("SPLIT_TRANS_BURDEN_COST") + _
                                                                          Me.DsWIP.SPLIT_TRANS_TO(oSPLIT_TRANS_TO_ROW).BURDEN_COST
                        oWIP_CALC_DV(0).Item("SPLIT_TRANS_SERVICE_COST") = oWIP_CALC_DV(0).Item("SPLIT_TRANS_SERVICE_COST") + _
                                                                          Me.DsWIP.SPLIT_TRANS_TO(oSPLIT_TRANS_TO_ROW).SERVICE_COST
                    End If
                    Me.BGW_CALC_WIP.ReportProgress(CInt(((oSPLIT_TRANS_TO_ROW / Max(oRECORD_COUNT, 1)) * 100)), "Splits: " & oSPLIT_TRANS_TO_ROW & " of " & oRECORD_COUNT & " records processed.")
                Next
            End If
            Me.DsWIP.WIP_CALC.AcceptChanges()
            ' Reports 50 on completion of both passes, so the bar drops back from the 100 reached
            ' in the last loop.
            Me.BGW_CALC_WIP.ReportProgress(50, "Split analysis complete")
            System.Threading.Thread.Sleep(1500)

        Catch ex As Exception
            MsgBox("Error while analyzing split transfers." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            ' Rethrows the original exception after the message box, so the caller still sees the
            ' failure.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Loads WIP_BALANCE rows for the exact posting date, copies each work order's WIP_BAL_SYS_CUR
    ''' onto WIP_CALC, then refills WIP_BALANCE_BY_GL and calls GetAccountBalances. The matching
    ''' step and the GL refresh run only when both WIP_CALC and WIP_BALANCE have rows.
    ''' </summary>
    Private Sub LOAD_WIP_BALANCES(ByVal oPOST_DATE As Date)
        Try
            Me.BGW_CALC_WIP.ReportProgress(10, "Analyzing Visual WIP balances")
            System.Threading.Thread.Sleep(2000)
            Dim oSqlString As String
            ' Below 709, amounts are summed per work order in the currency matching
            ' APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID. Otherwise rows stay ungrouped, carry SITE_ID,
            ' and are limited to functional currencies of entities owning sites that match
            ' @oSITE_ID.
            If oDB_VERSION < 709 Then
                Dim oXelement = <s></s>
                oXelement.Add(<![CDATA[

SELECT        WIP_BALANCE.WORKORDER_BASE_ID, WIP_BALANCE.WORKORDER_LOT_ID, WIP_BALANCE.WORKORDER_SPLIT_ID,
                         SUM(WIP_BALANCE.MATERIAL_AMOUNT + WIP_BALANCE.LABOR_AMOUNT + WIP_BALANCE.BURDEN_AMOUNT + WIP_BALANCE.SERVICE_AMOUNT)
                         AS WIP_BAL_SYS_CUR
FROM            WIP_BALANCE INNER JOIN
                         APPLICATION_GLOBAL ON WIP_BALANCE.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
WHERE        (WIP_BALANCE.WORKORDER_TYPE = 'W') AND (WIP_BALANCE.POSTING_DATE = @oPOSTING_DATE)
GROUP BY WIP_BALANCE.WORKORDER_BASE_ID, WIP_BALANCE.WORKORDER_LOT_ID, WIP_BALANCE.WORKORDER_SPLIT_ID

 ]]>.Value)

                oSqlString = oXelement.Value
            Else
                Dim oXelement = <s></s>
                oXelement.Add(<![CDATA[
SELECT        WIP_BALANCE.WORKORDER_BASE_ID, WIP_BALANCE.WORKORDER_LOT_ID, WIP_BALANCE.WORKORDER_SPLIT_ID, WIP_BALANCE.SITE_ID,
                         WIP_BALANCE.MATERIAL_AMOUNT + WIP_BALANCE.LABOR_AMOUNT + WIP_BALANCE.BURDEN_AMOUNT + WIP_BALANCE.SERVICE_AMOUNT AS WIP_BAL_SYS_CUR
FROM            WIP_BALANCE INNER JOIN
                             (SELECT        ACCOUNTING_ENTITY.FUNCTIONAL_CURRENCY_ID
                               FROM            ACCOUNTING_ENTITY INNER JOIN
                                                         SITE ON ACCOUNTING_ENTITY.ID = SITE.ENTITY_ID
                               WHERE        (SITE.ID LIKE @oSITE_ID)
                               GROUP BY ACCOUNTING_ENTITY.FUNCTIONAL_CURRENCY_ID) AS FC ON WIP_BALANCE.CURRENCY_ID = FC.FUNCTIONAL_CURRENCY_ID
WHERE        (WIP_BALANCE.WORKORDER_TYPE = 'W') AND (WIP_BALANCE.POSTING_DATE = @oPOSTING_DATE) AND (WIP_BALANCE.SITE_ID LIKE @oSITE_ID)

 ]]>.Value)
                oSqlString = oXelement.Value
            End If

            Dim oSQLCommand As New SqlClient.SqlCommand
            oSQLCommand.CommandText = oSqlString
            oSQLCommand.Parameters.Add("@oPOSTING_DATE", SqlDbType.DateTime)
            oSQLCommand.Parameters("@oPOSTING_DATE").Value = oPOST_DATE
            ' @oSITE_ID is bound only when the site combo is visible. The 709-and-later queries
            ' reference it, so they depend on this branch having run.
            If Me.CMBO_SITE.Visible = True Then
                oSQLCommand.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
                oSQLCommand.Parameters("@oSITE_ID").Value = Me.CMBO_SITE.Value
            End If
            GenericTableFiller(Me.DsWIP.WIP_BALANCE, oSQLCommand, oCSTRING_WIP_SYSADM)
            oSQLCommand = Nothing
            Me.BGW_CALC_WIP.ReportProgress(25, "Calculating differences")
            System.Threading.Thread.Sleep(2000)
            ' If either table is empty, WIP_CALC balances are left unset and WIP_BALANCE_BY_GL
            ' keeps its previous contents, because the Clear below is never reached.
            If Me.DsWIP.WIP_CALC.Count > 0 AndAlso Me.DsWIP.WIP_BALANCE.Count > 0 Then
                Dim oWORKORDER_BASE_ID As String
                Dim oWORKORDER_LOT_ID As String
                Dim oWORKORDER_SPLIT_ID As String
                Dim oSITE As String = ""

                Dim oWIP_BALANCE_DV As DataView
                Dim oRECORD_COUNT As Integer
                Dim oPROGRESS_SENT_PERCENT As Decimal = 0
                oWIP_BALANCE_DV = New DataView(Me.DsWIP.WIP_BALANCE)
                oRECORD_COUNT = Me.DsWIP.WIP_CALC.Count - 1
                For oWIP_CALC_ROW = 0 To oRECORD_COUNT
                    oWORKORDER_BASE_ID = Me.DsWIP.WIP_CALC(oWIP_CALC_ROW).BASE_ID.Replace("'", "''")
                    oWORKORDER_LOT_ID = Me.DsWIP.WIP_CALC(oWIP_CALC_ROW).LOT_ID
                    oWORKORDER_SPLIT_ID = Me.DsWIP.WIP_CALC(oWIP_CALC_ROW).SPLIT_ID
                    ' Rows are matched on the three work order IDs; from 709 on, WIP_CALC.SiteId
                    ' is added as a fourth key. The first matching balance row's value is copied.
                    If oDB_VERSION < 709 Then
                        oWIP_BALANCE_DV.RowFilter = "WORKORDER_BASE_ID='" & oWORKORDER_BASE_ID & "' and WORKORDER_LOT_ID= '" & oWORKORDER_LOT_ID &
                        "' and WORKORDER_SPLIT_ID= '" & oWORKORDER_SPLIT_ID & "'"
                    Else
                        oSITE = Me.DsWIP.WIP_CALC(oWIP_CALC_ROW).SiteId
                        oWIP_BALANCE_DV.RowFilter = "WORKORDER_BASE_ID ='" & oWORKORDER_BASE_ID & "' and WORKORDER_LOT_ID = '" & oWORKORDER_LOT_ID &
                        "' and WORKORDER_SPLIT_ID = '" & oWORKORDER_SPLIT_ID & "'and SITE_ID = '" & oSITE & "'"
                    End If

                    If (oWIP_BALANCE_DV.Count > 0) Then
                        Me.DsWIP.WIP_CALC(oWIP_CALC_ROW).WIP_BAL_SYS_CUR = oWIP_BALANCE_DV(0).Item("WIP_BAL_SYS_CUR")
                    End If
                    ' Throttles progress reports. The threshold rises 0.02 after each report,
                    ' giving roughly one report per 2 percent. With oRECORD_COUNT = 100, row 1
                    ' (0.01) reports, row 2 (0.02) does not, and row 3 (0.03) does. With a single
                    ' row, 0/0 is NaN, so no report is sent.
                    If oWIP_CALC_ROW / oRECORD_COUNT > oPROGRESS_SENT_PERCENT Then
                        oPROGRESS_SENT_PERCENT = oPROGRESS_SENT_PERCENT + 0.02
                        Me.BGW_CALC_WIP.ReportProgress(CInt(((oWIP_CALC_ROW / oRECORD_COUNT) * 100)), oWIP_CALC_ROW & " of " & oRECORD_COUNT & " records processed.")
                    End If
                Next
                Me.BGW_CALC_WIP.ReportProgress(85, "Refreshing WIP Balances by GL Accounts")
                ' The GL table is cleared just before its refill, so it never mixes old and new
                ' account rows.
                Me.DsWIP.WIP_BALANCE_BY_GL.Clear()
                Dim oGL_SQLString As String
                ' The GL query unions four subqueries, one per cost type. Each sums its own amount
                ' by that type's GL account and puts zero in the other three columns. The outer
                ' query sums per account with its ACCOUNT description and type, so an account used
                ' for material and labor gets one row with both columns. From 709 on, rows are
                ' also grouped and filtered by SITE_ID.
                If oDB_VERSION < 709 Then
                    Dim oXelement = <s></s>
                    oXelement.Add(<![CDATA[
                       SELECT D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, SUM(D.TotMat) AS Material, SUM(D.TotLab) AS Labor, SUM(D.TotBur) AS Burden, SUM(D.TotSer)
               AS Service
FROM  (SELECT WIP_BALANCE.MAT_GL_ACCT_ID AS Account, SUM(WIP_BALANCE.MATERIAL_AMOUNT) AS TotMat, 0 AS TotLab, 0 AS TotBur, 0 AS TotSer
               FROM   WIP_BALANCE INNER JOIN
                              APPLICATION_GLOBAL ON WIP_BALANCE.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
               WHERE (WIP_BALANCE.POSTING_DATE = @oPOSTING_DATE)
               GROUP BY WIP_BALANCE.MAT_GL_ACCT_ID
               UNION ALL
               SELECT WIP_BALANCE_3.LAB_GL_ACCT_ID AS Account, 0 AS TotMat, SUM(WIP_BALANCE_3.LABOR_AMOUNT) AS TotLab, 0 AS TotBur, 0 AS TotSer
               FROM  WIP_BALANCE AS WIP_BALANCE_3 INNER JOIN
                              APPLICATION_GLOBAL AS APPLICATION_GLOBAL_3 ON WIP_BALANCE_3.CURRENCY_ID = APPLICATION_GLOBAL_3.SYSTEM_CURRENCY_ID
               WHERE (WIP_BALANCE_3.POSTING_DATE = @oPOSTING_DATE)
               GROUP BY WIP_BALANCE_3.LAB_GL_ACCT_ID
               UNION ALL
               SELECT WIP_BALANCE_2.BUR_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, SUM(WIP_BALANCE_2.BURDEN_AMOUNT) AS TotBur, 0 AS TotSer
               FROM  WIP_BALANCE AS WIP_BALANCE_2 INNER JOIN
                              APPLICATION_GLOBAL AS APPLICATION_GLOBAL_2 ON WIP_BALANCE_2.CURRENCY_ID = APPLICATION_GLOBAL_2.SYSTEM_CURRENCY_ID
               WHERE (WIP_BALANCE_2.POSTING_DATE = @oPOSTING_DATE)
               GROUP BY WIP_BALANCE_2.BUR_GL_ACCT_ID
               UNION ALL
               SELECT WIP_BALANCE_1.SER_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, 0 AS TotBur, SUM(WIP_BALANCE_1.SERVICE_AMOUNT) AS TotSer
               FROM  WIP_BALANCE AS WIP_BALANCE_1 INNER JOIN
                              APPLICATION_GLOBAL AS APPLICATION_GLOBAL_1 ON WIP_BALANCE_1.CURRENCY_ID = APPLICATION_GLOBAL_1.SYSTEM_CURRENCY_ID
               WHERE (WIP_BALANCE_1.POSTING_DATE = @oPOSTING_DATE)
               GROUP BY WIP_BALANCE_1.SER_GL_ACCT_ID) AS D INNER JOIN
               ACCOUNT ON D.Account = ACCOUNT.ID
GROUP BY D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE
ORDER BY D.Account

 ]]>.Value)
                    oGL_SQLString = oXelement.Value
                Else
                    Dim oXelement = <s></s>
                    oXelement.Add(<![CDATA[
--declare @oPOSTING_DATE as date  = '5/31/2020'
--declare @oSITE_ID as varchar (40)  = '%'
SELECT        D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, SUM(D.TotMat) AS Material, SUM(D.TotLab) AS Labor, SUM(D.TotBur) AS Burden, SUM(D.TotSer) AS Service, D.SITE_ID
FROM            (SELECT        WIP_BALANCE.MAT_GL_ACCT_ID AS Account, SUM(WIP_BALANCE.MATERIAL_AMOUNT) AS TotMat, 0 AS TotLab, 0 AS TotBur, 0 AS TotSer, WIP_BALANCE.SITE_ID
                          FROM            ACCOUNTING_ENTITY INNER JOIN
                                                    SITE ON ACCOUNTING_ENTITY.ID = SITE.ENTITY_ID INNER JOIN
                                                    WIP_BALANCE ON ACCOUNTING_ENTITY.FUNCTIONAL_CURRENCY_ID = WIP_BALANCE.CURRENCY_ID
                          WHERE        (WIP_BALANCE.POSTING_DATE = @oPOSTING_DATE) AND (SITE.ID LIKE @oSITE_ID)
                          GROUP BY WIP_BALANCE.MAT_GL_ACCT_ID, WIP_BALANCE.SITE_ID
                          UNION ALL
                          SELECT        WIP_BALANCE_3.LAB_GL_ACCT_ID AS Account, 0 AS TotMat, SUM(WIP_BALANCE_3.LABOR_AMOUNT) AS TotLab, 0 AS TotBur, 0 AS TotSer, WIP_BALANCE_3.SITE_ID
                          FROM            ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_3 INNER JOIN
                                                   SITE AS SITE_3 ON ACCOUNTING_ENTITY_3.ID = SITE_3.ENTITY_ID INNER JOIN
                                                   WIP_BALANCE AS WIP_BALANCE_3 ON ACCOUNTING_ENTITY_3.FUNCTIONAL_CURRENCY_ID = WIP_BALANCE_3.CURRENCY_ID
                          WHERE        (WIP_BALANCE_3.POSTING_DATE = @oPOSTING_DATE) AND (SITE_3.ID LIKE @oSITE_ID)
                          GROUP BY WIP_BALANCE_3.LAB_GL_ACCT_ID, WIP_BALANCE_3.SITE_ID
                          UNION ALL
                          SELECT        WIP_BALANCE_2.BUR_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, SUM(WIP_BALANCE_2.BURDEN_AMOUNT) AS TotBur, 0 AS TotSer, WIP_BALANCE_2.SITE_ID
                          FROM            ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_2 INNER JOIN
                                                   SITE AS SITE_2 ON ACCOUNTING_ENTITY_2.ID = SITE_2.ENTITY_ID INNER JOIN
                                                   WIP_BALANCE AS WIP_BALANCE_2 ON ACCOUNTING_ENTITY_2.FUNCTIONAL_CURRENCY_ID = WIP_BALANCE_2.CURRENCY_ID
                          WHERE        (WIP_BALANCE_2.POSTING_DATE = @oPOSTING_DATE) AND (SITE_2.ID LIKE @oSITE_ID)
                          GROUP BY WIP_BALANCE_2.BUR_GL_ACCT_ID, WIP_BALANCE_2.SITE_ID
                          UNION ALL
                          SELECT        WIP_BALANCE_1.SER_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, 0 AS TotBur, SUM(WIP_BALANCE_1.SERVICE_AMOUNT) AS TotSer, WIP_BALANCE_1.SITE_ID
                          FROM            ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_1 INNER JOIN
                                                   SITE AS SITE_1 ON ACCOUNTING_ENTITY_1.ID = SITE_1.ENTITY_ID INNER JOIN
                                                   WIP_BALANCE AS WIP_BALANCE_1 ON ACCOUNTING_ENTITY_1.FUNCTIONAL_CURRENCY_ID = WIP_BALANCE_1.CURRENCY_ID
                          WHERE        (WIP_BALANCE_1.POSTING_DATE = @oPOSTING_DATE) AND (SITE_1.ID LIKE @oSITE_ID)
                          GROUP BY WIP_BALANCE_1.SER_GL_ACCT_ID, WIP_BALANCE_1.SITE_ID) AS D INNER JOIN
                         ACCOUNT ON D.Account = ACCOUNT.ID
GROUP BY D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, D.SITE_ID
HAVING        (D.SITE_ID LIKE @oSITE_ID)
ORDER BY D.Account

 ]]>.Value)
                    oGL_SQLString = oXelement.Value
                End If

                ' A fresh command is built because this query needs its own parameter set.
                oSQLCommand = New SqlClient.SqlCommand
                oSQLCommand.CommandText = oGL_SQLString
                oSQLCommand.Parameters.Add("@oPOSTING_DATE", SqlDbType.DateTime)
                oSQLCommand.Parameters("@oPOSTING_DATE").Value = oPOST_DATE
                If Me.CMBO_SITE.Visible = True Then
                    oSQLCommand.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
                    oSQLCommand.Parameters("@oSITE_ID").Value = Me.CMBO_SITE.Value
                End If
                GenericTableFiller(Me.DsWIP.WIP_BALANCE_BY_GL, oSQLCommand, oCSTRING_WIP_SYSADM)
                oSQLCommand = Nothing
                ' Runs only after WIP_BALANCE_BY_GL is filled, since it reads the Account of each
                ' row.
                GetAccountBalances()
            End If
        Catch ex As Exception
            MsgBox("Error while calculating the WIP Balances." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Sets GLBalance on every WIP_BALANCE_BY_GL row from GetAccountBalanceValue on the finance
    ''' helper. It passes the account, oMAXDATE (not the posting date used for the WIP queries), a
    ''' site pattern, the system currency and ManufacturingEntityId. Rows are edited in place; they
    ''' are committed by AcceptChanges in the completion handler.
    ''' </summary>
    Private Sub GetAccountBalances()
        Try
            Dim oFinHelp As New TORSATRAFinHelperCommon.FinHelperCommon
            oFinHelp.oVisualInfoAllApps = Me.oBDI_VisualInfoAllApps
            ' Leaves before any lookup when there are no account rows; the helper has already been
            ' created.
            If Me.DsWIP.WIP_BALANCE_BY_GL.Rows.Count = 0 Then Exit Sub
            Dim oSite As String = "%"
            ' From DbVersion 709 on, the selected site is used, matching the version switch in the
            ' queries.
            If oBDI_VisualInfoAllApps.DbVersion >= 709 Then
                oSite = Me.CMBO_SITE.Value
            End If

            Dim oSysCurrency As String = oBDI_VisualInfoAllApps.SystemCurrency
            ' oBasecUrrency holds ManufacturingEntityId and is passed as the last lookup argument.
            Dim oBasecUrrency As String = oBDI_VisualInfoAllApps.ManufacturingEntityId
            Dim oAccount As String
            For oRow As Integer = 0 To Me.DsWIP.WIP_BALANCE_BY_GL.Rows.Count - 1
                oAccount = Me.DsWIP.WIP_BALANCE_BY_GL.Item(oRow).Account
                ' Each row triggers its own balance lookup, so the call count equals the number of
                ' GL account rows.
                Me.DsWIP.WIP_BALANCE_BY_GL.Item(oRow).GLBalance = oFinHelp.GetAccountBalanceValue(oAccount, oMAXDATE, oSite, oSysCurrency,
                                                                                                  oBasecUrrency)
            Next

        Catch ex As Exception
            MsgBox("Error while getting account balances " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Throw
        End Try
    End Sub
End Class
