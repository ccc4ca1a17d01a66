' Finishes a backdated inventory valuation run on a BackgroundWorker and fills in the derived
' columns of its rows. Progress reports from the worker go to the m_Progress dialog. That dialog's
' Cancel event asks both workers to stop, and the long loops here poll CancellationPending to
' honour it. When the worker completes, the handler re-enables binding notifications, accepts the
' table changes, rebinds the grid and clears everything if the run was cancelled. It then
' post-processes, refreshes the chart, fits the columns and closes the dialog. The other helpers
' spread each part's average cost over its warehouse rows, refresh the totals and gauge, and copy
' consumption figures from a SQL query into each inventory row.
Imports BMScommon.Reports

Partial Public Class FInventoryBackdated
    Inherits System.Windows.Forms.Form

    Private Sub BGW_INV_VALUATION_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW_INV_VALUATION.ProgressChanged
        ' UserState is the message passed as the second argument of ReportProgress, and every call
        ' in this file passes a string.
        m_Progress.SHOW_PROGRESS(e.UserState.ToString, e.ProgressPercentage)
    End Sub
    Private Sub BGW_INV_VALUATION_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW_INV_VALUATION.RunWorkerCompleted

        ' Binding notifications are turned back on before AcceptChanges and DataBind, so the grid
        ' sees the finished data in one refresh.
        T_INV_BACKDATEDBindingSource.RaiseListChangedEvents = True
        ' AcceptChanges marks the worker's edits as unchanged, so they no longer count as pending
        ' row modifications.
        DsInventory.T_INV_BACKDATED.AcceptChanges()
        DGV_INVENTORY.DataBind()
        INV_BALANCE_BY_GLBindingSource.RaiseListChangedEvents = True
        DsInventory.INV_BALANCE_BY_GL.AcceptChanges()

        ' A cancelled run leaves half-calculated rows, so both tables are emptied rather than
        ' shown.
        If e.Cancelled = True Then
            T_INV_BACKDATEDBindingSource.RaiseListChangedEvents = True
            DsInventory.T_INV_BACKDATED.Clear()
            DsInventory.T_INV_BACKDATED.AcceptChanges()

            INV_BALANCE_BY_GLBindingSource.RaiseListChangedEvents = True
            DsInventory.INV_BALANCE_BY_GL.Clear()
            DsInventory.INV_BALANCE_BY_GL.AcceptChanges()

            MsgBox("Process cancelled by user", MsgBoxStyle.Information, "TORSATRA365")
        Else
            ' Only a run that was not cancelled is logged, with elapsed time measured from
            ' oTimerStart.
            oChiv.TE("Backdated Inventory. DB= " & CMBO_DATABASES.Text & " - Elapsed time: " & (Now - oTimerStart).ToString)
        End If

        ' The progress dialog stays open through post-processing and closes only at the end of
        ' this handler.
        m_Progress.SHOW_PROGRESS("Running post-processing. Please wait.", 50)

        If AppSettings.ExtendedQueries.Count > 0 Then
            FormatGridAfterPostProcessing(0, DsInventory.T_INV_BACKDATED, DGV_INVENTORY, oPRIVATE_CSTRING_SYSADM)
        End If
        RefreshInvStatsChart()
        AdjustMainGridColumnsAutoFit()
        m_Progress.Close()
    End Sub
    ''' <summary>
    ''' One cancel button serves both workers; CancelAsync only raises the CancellationPending flag,
    ''' which the loops must check themselves.
    ''' </summary>
    Private Sub m_Progress_Cancel() Handles m_Progress.Cancel
        BGW_INV_VALUATION.CancelAsync()
        BGW_VALUE_BY_WHS.CancelAsync()
    End Sub
    ''' <summary>
    ''' Computes each part's average unit cost over all its rows, then writes quantity times that
    ''' average into every row of the part through a filtered DataView. Example: rows of 10 units at
    ''' 100 and 30 units at 300 give 400/40 = 10, so the 10-unit row gets 100.00.
    ''' </summary>
    Private Sub PRORATE_BY_WHSE_WHSE_FIFO_BY_PART()
        Try

            BGW_INV_VALUATION.ReportProgress(1, "Calculating value by warehouse...")
            System.Threading.Thread.Sleep(500)
            Dim oPartCount, o As Integer
            Dim oAVG_COST As Decimal
            Dim oPrgo As Integer = 0
            ' The view is over the live table, so values written through it land directly in
            ' T_INV_BACKDATED rows.
            Dim oDV As DataView = New DataView(DsInventory.T_INV_BACKDATED)
            Dim olpn = From R In DsInventory.T_INV_BACKDATED Group R By oPART = R.Part
                   Into TQ = Sum(R.TotQty),
                        TAMT = Sum(R.TotCost)
                       Select oPART, TQ, TAMT


            ' Parts whose total quantity is zero are dropped, which keeps the division below from
            ' dividing by zero; their rows keep their previous value.
            Dim i = From e In olpn
                    Select e.oPART, e.TQ, e.TAMT
                    Where Not TQ = 0
                    Order By oPART

            oPartCount = i.Count

            If i.Count > 0 Then

                For o = 0 To i.Count - 1
                    oAVG_COST = i(o).TAMT / i(o).TQ

                    ' Apostrophes are doubled so a part such as O'RING becomes the valid filter
                    ' literal 'O''RING'.
                    oDV.RowFilter = "Part ='" & i(o).oPART.Replace("'", "''") & "'"

                    For p = 0 To oDV.Count - 1

                        ' Math.Round on a Decimal uses banker's rounding by default, so 2.345
                        ' becomes 2.34.
                        oDV(p)("CalcValByWhsWhenFIFObyPart") = Math.Round(oDV(p)("TotQty") * oAVG_COST, 2)

                    Next

                    oPrgo = oPrgo + 1

                    ' Percent is parts done over total parts, e.g. 3 of 12 reports 25.
                    BGW_INV_VALUATION.ReportProgress((oPrgo / oPartCount) * 100, "Estimating costs - FIFO by Part." & vbCrLf & "Record " & oPrgo & " of " & oPartCount)
                    ' On cancel, earlier parts already hold new values and later ones do not,
                    ' hence the accuracy warning.
                    If BGW_INV_VALUATION.CancellationPending Then
                        MsgBox("Process cancelled by user. " & vbCrLf & "Figures will not be accurate", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                Next

            End If

        Catch ex As Exception
            MsgBox("Error while calculating Inventory valuation by warehouse in FIFO by Part." & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Same result as the method above, but it builds a part-to-average-cost dictionary once and
    ''' then makes a single pass over the rows, avoiding one RowFilter per part.
    ''' </summary>
    Private Sub PRORATE_BY_WHSE_WHSE_FIFO_BY_PART_TURBO()
        Try

            BGW_INV_VALUATION.ReportProgress(1, "Calculating value by warehouse...")
            System.Threading.Thread.Sleep(500)

            Dim LocalDT As DsInventory.T_INV_BACKDATEDDataTable = DsInventory.T_INV_BACKDATED


            ' Filtering after grouping excludes zero-quantity parts, so Value never divides by
            ' zero.
            Dim localT = From Row In LocalDT Group Row By oPart = Row.Part
                    Into oTotalQty = Sum(Row.TotQty),
                         oTotalAmount = Sum(Row.TotCost)
                        Where oTotalQty <> 0
                        Select [Key] = oPart, Value = oTotalAmount / oTotalQty

            ' Keys are unique because the query grouped by part, so ToDictionary cannot hit a
            ' duplicate key.
            Dim oLookupSingleAUTO_FIFO As Dictionary(Of String, Decimal) = localT.ToDictionary(Function(item) item.Key, Function(item) item.Value)

            Dim i As Integer


            ' If no part has a nonzero total, the column is left untouched.
            If oLookupSingleAUTO_FIFO.Count = 0 Then Exit Sub
            ' This counts rows, not parts, so progress advances per row; row index 49 of 200
            ' reports 24.5, converted to 24.
            Dim oPartCount As Integer = DsInventory.T_INV_BACKDATED.Count
            Dim oAVG_COST As Decimal
            Dim oPRTN As String
            For i = 0 To DsInventory.T_INV_BACKDATED.Count - 1

                oPRTN = DsInventory.T_INV_BACKDATED(i)("Part")

                ' Unlike the slower variant, rows of zero-quantity parts are written as 0 instead
                ' of being left alone.
                If oLookupSingleAUTO_FIFO.ContainsKey(oPRTN) Then
                    oAVG_COST = oLookupSingleAUTO_FIFO(oPRTN)
                Else
                    oAVG_COST = 0
                End If

                DsInventory.T_INV_BACKDATED(i)("CalcValByWhsWhenFIFObyPart") = Math.Round(DsInventory.T_INV_BACKDATED(i)("TotQty") * oAVG_COST, 2)
                BGW_INV_VALUATION.ReportProgress(i / oPartCount * 100, "Estimating costs - FIFO by Part." & vbCrLf & "Part " & i + 1 & " of " & oPartCount)
                If BGW_INV_VALUATION.CancellationPending Then
                    MsgBox("Process cancelled by user. " & vbCrLf & "Figures will not be accurate", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            MsgBox("Error while calculating Inventory valuation by warehouse in FIFO by Part." & vbCrLf & ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Shows the estimated-cost total only when warehouse detail is on and FIFO by location is off;
    ''' otherwise it shows the plain cost total. Any exception is silently ignored, leaving labels
    ''' as they were.
    ''' </summary>
    Private Sub UPDATE_DISPLAY()
        Try


            If CHK_SHOW_WHS_DETAIL.Checked And oFIFO_BY_LOCATION = False Then
                Lbl_Tot_Inventory.Text = String.Format("{0:C}", DGV_INVENTORY.Rows.SummaryValues("ESTIMATED_COST_SUMMARY").Value)
            Else
                Lbl_Tot_Inventory.Text = String.Format("{0:C}", DGV_INVENTORY.Rows.SummaryValues("COST_SUMMARY").Value)
            End If

            Lbl_Tot_Inventory_balance.Text = String.Format("{0:C}", DGV_INVENTORY.Rows.SummaryValues("INV_BAL_SUMMARY").Value)
            Lbl_Difference.Text = String.Format("{0:C}", DGV_INVENTORY.Rows.SummaryValues("DIFF_SUMMARY").Value)

            UpdateGridRowCountLabelAction()

            UC_Gauge2.oGREEN_MAX = oDATABASE_INV_GREEN_MAX
            UC_Gauge2.oYELLOW_MAX = oDATABASE_INV_YELLOW_MAX
            UC_Gauge2.oRED_MAX = oDATABASE_INV_RED_MAX
            UC_Gauge2.oDIVISOR = oDIVISOR_FOR_GAUGE_VALUE
            ' The gauge always receives COST_SUMMARY, even when the label above shows the
            ' estimated total.
            UC_Gauge2.oINVENTORY_ACTUAL = DGV_INVENTORY.Rows.SummaryValues("COST_SUMMARY").Value
            UC_Gauge2.Gauge_INVENTORY.LabelInterval = 0
            UC_Gauge2.REFRESH_GAUGE()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Loads consumption per part (and per site on newer databases) for the chosen date range, then
    ''' copies it into each matching backdated row. Issues of type 'I' add quantity and actual cost,
    ''' while type 'O' subtracts quantity and the costs summed from INV_TRANS_DIST for that out
    ''' transaction.
    ''' </summary>
    Private Sub CALCULATE_MATERIAL_CONSUMPTION()

        Try
            Dim Cmd As SqlClient.SqlCommand
            Dim oSQL As String


            DsInventory.CONSUMPTION.Clear()

            Lbl_now_doing.Text = "Gathering consumption data... "
            Lbl_now_doing.Refresh()

            ' Below version 709 the query groups by part only and ignores site; from 709 it groups
            ' by part and site and filters on site.
            If oDB_VERSION < 709 Then
                oSQL = <s><![CDATA[

                     SELECT        ISNULL(INVENTORY_TRANS.PART_ID, '') AS Part, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                         SUM(CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- ISNULL(oMAT, 0)) END) AS MaterialCost,
                         SUM(CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- ISNULL(oLAB, 0)) END) AS LaborCost,
                         SUM(CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- ISNULL(oBUR, 0)) END) AS BurdenCost,
                         SUM(CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- ISNULL(oSER, 0)) END) AS ServiceCost
FROM            INVENTORY_TRANS LEFT OUTER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                         SUM(ACT_SERVICE_COST) AS oSER
                               FROM            INV_TRANS_DIST
                               GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE        (INVENTORY_TRANS.TRANSACTION_DATE BETWEEN @oSTART_DATE AND @oEND_DATE) AND (INVENTORY_TRANS.TYPE = 'O') AND
                         (INVENTORY_TRANS.CLASS = 'I') OR
                         (INVENTORY_TRANS.TRANSACTION_DATE BETWEEN @oSTART_DATE AND @oEND_DATE) AND (INVENTORY_TRANS.TYPE = 'I') AND
                         (INVENTORY_TRANS.CLASS = 'I')
GROUP BY ISNULL(INVENTORY_TRANS.PART_ID, '')
ORDER BY Part

 ]]></s>.Value
            Else
                oSQL = <s><![CDATA[

 SELECT     INVENTORY_TRANS.SITE_ID, ISNULL(INVENTORY_TRANS.PART_ID, '') AS Part, SUM(CASE type WHEN 'I' THEN QTY ELSE (- QTY) END) AS TotQty,
                      SUM(CASE type WHEN 'I' THEN ACT_MATERIAL_COST ELSE (- ISNULL(oMAT, 0)) END) AS MaterialCost,
                      SUM(CASE type WHEN 'I' THEN ACT_LABOR_COST ELSE (- ISNULL(oLAB, 0)) END) AS LaborCost,
                      SUM(CASE type WHEN 'I' THEN ACT_BURDEN_COST ELSE (- ISNULL(oBUR, 0)) END) AS BurdenCost,
                      SUM(CASE type WHEN 'I' THEN ACT_SERVICE_COST ELSE (- ISNULL(oSER, 0)) END) AS ServiceCost
FROM         INVENTORY_TRANS LEFT OUTER JOIN
                          (SELECT     OUT_TRANS_ID, SUM(ACT_MATERIAL_COST) AS oMAT, SUM(ACT_LABOR_COST) AS oLAB, SUM(ACT_BURDEN_COST) AS oBUR,
                                                   SUM(ACT_SERVICE_COST) AS oSER
                            FROM          INV_TRANS_DIST
                            GROUP BY OUT_TRANS_ID) AS oD ON INVENTORY_TRANS.TRANSACTION_ID = oD.OUT_TRANS_ID
WHERE     (INVENTORY_TRANS.TRANSACTION_DATE BETWEEN @oSTART_DATE AND @oEND_DATE) AND (INVENTORY_TRANS.TYPE = 'O') AND
                      (INVENTORY_TRANS.CLASS = 'I') AND (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID) OR
                      (INVENTORY_TRANS.TRANSACTION_DATE BETWEEN @oSTART_DATE AND @oEND_DATE) AND (INVENTORY_TRANS.TYPE = 'I') AND
                      (INVENTORY_TRANS.CLASS = 'I') AND (INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID)
GROUP BY ISNULL(INVENTORY_TRANS.PART_ID, ''), INVENTORY_TRANS.SITE_ID
ORDER BY Part

 ]]></s>.Value
            End If
            Cmd = New SqlClient.SqlCommand
            Cmd.CommandText = oSQL
            Cmd.Parameters.Add("@oSTART_DATE", SqlDbType.DateTime)
            Cmd.Parameters.Add("@oEND_DATE", SqlDbType.DateTime)
            ' @oSITE_ID is always declared; the pre-709 query never references it, so it just gets
            ' an empty string.
            Cmd.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)

            Cmd.Parameters("@oSTART_DATE").Value = DT_START_MAT_CONSUMPTION.Value
            Cmd.Parameters("@oEND_DATE").Value = DT_END_MAT_CONSUMPTION.Value

            If oDB_VERSION < 709 Then
                Cmd.Parameters("@oSITE_ID").Value = ""
            Else
                ' For multiple sites, each CSV value is trimmed of spaces and single quotes and
                ' gets its own parameter. Both LIKE predicates in the OR are rewritten to IN.
                ' Example: "'S1', 'S2'" gives @oSITE_0=S1, @oSITE_1=S2 and IN (@oSITE_0,
                ' @oSITE_1).
                If ChkSelectMultipleSites.Checked = True Then
                    Cmd.Parameters("@oSITE_ID").Value = ""
                    Dim oSiteParams As New List(Of String)
                    For Each oSiteValue As String In If(oSelectedSitesCSV, "").Split(","c)
                        oSiteParams.Add("@oSITE_" & oSiteParams.Count)
                        Cmd.Parameters.AddWithValue(oSiteParams(oSiteParams.Count - 1), oSiteValue.Trim().Trim("'"c))
                    Next
                    ' String.Replace changes every occurrence, so both halves of the WHERE clause
                    ' get the IN list.
                    oSQL = oSQL.Replace("INVENTORY_TRANS.SITE_ID LIKE @oSITE_ID",
                                  "INVENTORY_TRANS.SITE_ID IN (" & String.Join(", ", oSiteParams) & ")")
                    Cmd.CommandText = oSQL
                Else
                    ' With a single site the value goes through LIKE, so any wildcard characters
                    ' in it act as a pattern.
                    Cmd.Parameters("@oSITE_ID").Value = CMBO_SITE.Value
                End If

            End If

            GenericTableFiller(DsInventory.CONSUMPTION, Cmd, oPRIVATE_CSTRING_SYSADM)
            Cmd = Nothing
            Lbl_now_doing.Text = ""
            Lbl_now_doing.Refresh()

            Dim x, y As Integer
            Dim oDv As DataView
            Dim oPART As String = ""
            Dim oSITE As String = ""


            ' Without consumption rows or inventory rows there is nothing to match.
            If DsInventory.CONSUMPTION.Count < 1 Then Exit Sub
            If DsInventory.T_INV_BACKDATED.Count < 1 Then Exit Sub

            oDv = New DataView(DsInventory.CONSUMPTION)


            y = DsInventory.T_INV_BACKDATED.Count
            If oDB_VERSION < 709 Then
                For x = 0 To y - 1
                    Lbl_now_doing.Text = "Calculating consumption record " & x & " of " & y
                    oPART = DsInventory.T_INV_BACKDATED(x).Part
                    oDv.RowFilter = "Part ='" & oPART.Replace("'", "''") & "'"

                    If oDv.Count > 0 Then
                        ' Only the first matching consumption row is used, and its quantity and
                        ' cost are negated. Example: TotQty -40 gives QtyConsumed 40; with 20 on
                        ' hand, Turns = 2.
                        DsInventory.T_INV_BACKDATED(x).QtyConsumed = -oDv(0)("TotQty")
                        DsInventory.T_INV_BACKDATED(x).DollarsConsumed = -oDv(0)("TotCost")
                        ' Turns is left unchanged when on-hand quantity is zero, avoiding a
                        ' division by zero.
                        If DsInventory.T_INV_BACKDATED(x).TotQty <> 0 Then
                            DsInventory.T_INV_BACKDATED(x).Turns = DsInventory.T_INV_BACKDATED(x).QtyConsumed / DsInventory.T_INV_BACKDATED(x).TotQty
                        End If

                    End If
                Next
            Else
                For x = 0 To y - 1
                    Lbl_now_doing.Text = "Calculating consumption record " & x & " of " & y
                    oPART = DsInventory.T_INV_BACKDATED(x).Part
                    oSITE = DsInventory.T_INV_BACKDATED(x).SiteId
                    ' From version 709 a row matches only when both part and site agree, with
                    ' apostrophes doubled in each literal.
                    oDv.RowFilter = "Part ='" & oPART.Replace("'", "''") & "' and SITE_ID= '" & oSITE.Replace("'", "''") & "'"

                    If oDv.Count > 0 Then
                        DsInventory.T_INV_BACKDATED(x).QtyConsumed = -oDv(0)("TotQty")
                        DsInventory.T_INV_BACKDATED(x).DollarsConsumed = -oDv(0)("TotCost")
                        If DsInventory.T_INV_BACKDATED(x).TotQty <> 0 Then
                            DsInventory.T_INV_BACKDATED(x).Turns = DsInventory.T_INV_BACKDATED(x).QtyConsumed / DsInventory.T_INV_BACKDATED(x).TotQty
                        End If

                    End If
                Next
            End If


            Lbl_now_doing.Text = ""
            Lbl_now_doing.Refresh()

        Catch ex As Exception
            ' Errors are shown and swallowed, so rows already processed keep their new consumption
            ' values.
            MsgBox("Error while calculating consumption " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try


    End Sub

End Class
