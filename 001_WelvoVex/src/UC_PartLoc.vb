' A Windows Forms user control that compares a part's quantity per warehouse and location, taken
' from INVENTORY_TRANS, with the sum of its TRACE_INV_TRANS quantities, and lets the user correct
' trace inventory transactions. REFRESH_ALL_PART_LOC_FOR_SELECTED_PART fills
' DsTraceFix.PART_LOC_QTY and then GET_QTY_FROM_TRACE_INV_TRX adds a trace-based total to each
' row. Activating a part-location row loads that location's trace transactions and computes
' running totals, which the CummQty column draws as progress bars. Activating a trace row fills
' the edit boxes and shows either the update button or the create button. Both write paths run
' their SQL, then recompute the TRACE in/out totals, then reload both grids, and all database work
' reads the public connection string field.
Imports System.Data.SqlClient
Imports System.Xml.Linq
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Public Class UC_PartLoc
    ''' <summary>
    ''' MinCummQty and MaxCummQty are written only by CALC_ACCUM_QTY, from the lowest and highest
    ''' running total of the loaded trace rows, and become the range of the CummQty progress bar.
    ''' </summary>
    Dim MinCummQty As Decimal = 0
    Dim MaxCummQty As Decimal = 0

    ''' <summary>
    ''' Connection string used by every query, table adapter and child form in this control. It is
    ''' declared without a type, so it is an Object. REFRESH_ALL_PART_LOC_FOR_SELECTED_PART rejects
    ''' it when it is shorter than two characters, so the host must assign it before the first
    ''' refresh.
    ''' </summary>
    Public oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC
    Private Sub UC_PartLoc_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both grids share one filter UI provider, so column filtering looks and behaves the same
        ' in each grid.
        DGV_PART_LOC_QTY.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1
        DGV_TRACE_TRX.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1


    End Sub

    Private Sub DGV_PART_LOC_QTY_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_PART_LOC_QTY.AfterRowFilterChanged
        ' The caption counts only the data rows that pass the current filter; group-by header rows
        ' are not counted.
        Me.DGV_PART_LOC_QTY.Text = "Part Location Qty Comparison (" & Me.DGV_PART_LOC_QTY.Rows.FilteredInNonGroupByRowCount & " rows)"

    End Sub

    ''' <summary>
    ''' Each handled key leaves edit mode, moves the active cell, and marks the key handled so the
    ''' grid does not process it again. It then re-enters edit mode so typing goes straight into the
    ''' new cell. Enter moves down like the Down key, and Left and Right move in tab order instead
    ''' of moving the caret inside the cell text.
    ''' </summary>
    Private Sub DGV_PART_LOC_QTY_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV_PART_LOC_QTY.KeyDown
        'Enter key was pressed and swallow the beep
        If e.KeyValue = Keys.Up Then
            ' Leaving edit mode first closes the editor of the current cell before the active cell
            ' changes.
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell)
            e.Handled = True

            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)

            Exit Sub
        End If

        If e.KeyValue = Keys.Down Then
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
            e.Handled = True

            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)

            Exit Sub
        End If
        If e.KeyValue = Keys.Enter Then
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
            e.Handled = True

            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)

            Exit Sub
        End If
        If e.KeyValue = Keys.Right Then
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab)
            e.Handled = True

            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
            Exit Sub
        End If

        If e.KeyValue = Keys.Left Then
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab)
            e.Handled = True

            Me.DGV_PART_LOC_QTY.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
            Exit Sub
        End If
    End Sub

#Region "Grid Part Loc Qty"


#End Region

#Region "Grid Trace Transactions"


    Private Sub DGV_TRACE_TRX_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DGV_TRACE_TRX.InitializeLayout
        ' The CummQty cell is drawn by the progress bar editor, so its bar length is relative to
        ' the Minimum..Maximum range that CALC_ACCUM_QTY sets from the loaded rows.
        e.Layout.Bands(0).Columns("CummQty").EditorComponent = UltraProgressBarCummQty
    End Sub

    Private Sub DGV_TRACE_TRX_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_TRACE_TRX.AfterRowFilterChanged
        Me.DGV_TRACE_TRX.Text = "Total Transactions (" & Me.DGV_TRACE_TRX.Rows.FilteredInNonGroupByRowCount & " rows)"
    End Sub

    ''' <summary>
    ''' Same key handling as the part-location grid: leave edit mode, move, swallow the key, and
    ''' edit the new cell.
    ''' </summary>
    Private Sub DGV_TRACE_TRX_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV_TRACE_TRX.KeyDown
        'Enter key was pressed and swallow the beep
        If e.KeyValue = Keys.Up Then
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell)
            e.Handled = True

            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)

            Exit Sub
        End If

        If e.KeyValue = Keys.Down Then
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
            e.Handled = True

            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)

            Exit Sub
        End If
        If e.KeyValue = Keys.Enter Then
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
            e.Handled = True

            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)

            Exit Sub
        End If
        If e.KeyValue = Keys.Right Then
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab)
            e.Handled = True

            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
            Exit Sub
        End If

        If e.KeyValue = Keys.Left Then
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab)
            e.Handled = True

            Me.DGV_TRACE_TRX.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
            Exit Sub
        End If
    End Sub

    Private Sub DGV_TRACE_TRX_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles DGV_TRACE_TRX.ClickCell
        Try
            Dim oColumnKey As String
            oColumnKey = e.Cell.Column.Key

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Prepares the edit boxes for the activated trace row and decides which write action the user
    ''' is offered.
    ''' </summary>
    Private Sub DGV_TRACE_TRX_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_TRACE_TRX.AfterRowActivate
        Try
            ' The trace id box is cleared first, so a row with a null TRACE_ID leaves it empty for
            ' the user to type a new id for CREATE_NEW_TRACE_INV_TRX.
            TB_TRACE_ID.Clear()
            ' A row with a TRACE_ID can only be updated, and a row without one can only be given a
            ' new trace transaction; the two buttons are never both visible after this runs.
            If Not IsDBNull(Me.DGV_TRACE_TRX.ActiveRow.Cells("TRACE_ID").Value) Then
                TB_TRACE_ID.Text = CStr(Me.DGV_TRACE_TRX.ActiveRow.Cells("TRACE_ID").Value)
                BtnUpdateTraceInvQty.Visible = True
                BtnCreateNewTraceInvTrx.Visible = False
            Else
                BtnUpdateTraceInvQty.Visible = False
                BtnCreateNewTraceInvTrx.Visible = True
            End If
            ' When TraceQty is null, the quantity box is not cleared and keeps whatever text it
            ' held before.
            If Not IsDBNull(Me.DGV_TRACE_TRX.ActiveRow.Cells("TraceQty").Value) Then
                TB_NEW_TRACE_INV_QTY.Text = CStr(Me.DGV_TRACE_TRX.ActiveRow.Cells("TraceQty").Value)
            End If
        Catch ex As Exception
            MsgBox("Error while selecting trace record " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the per-location quantity for the part in TB_PART_ID, then adds the trace-based
    ''' totals; both write methods call it again after changing data.
    ''' </summary>
    Public Sub REFRESH_ALL_PART_LOC_FOR_SELECTED_PART()
        Try
            If TB_PART_ID.TextLength = 0 Then
                MsgBox("Please enter a Part Id", vbInformation, "TORSATRA365")
                TB_PART_ID.Focus()
                Exit Sub
            End If
            ' A short string is treated as no database chosen.
            If oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC.Length < 2 Then
                MsgBox("Please select a database", vbInformation, "TORSATRA365")
                Exit Sub
            End If

            'First get Qty and total Qty per warehouse and locactions
            Dim xDataSql As XElement
            ' Type 'O' rows count as negative, and all other rows count as positive. For example,
            ' inbound 10 and 5 with an outbound 4 gives LOC_QTY 11 for that warehouse and
            ' location.
            xDataSql =
                    <s><![CDATA[

SELECT     WAREHOUSE_ID, LOCATION_ID, PART_ID, SUM(CASE WHEN Type = 'O' THEN - Qty ELSE Qty END) AS LOC_QTY
FROM         INVENTORY_TRANS
GROUP BY WAREHOUSE_ID, LOCATION_ID, PART_ID
HAVING      (PART_ID = @oPART_ID)
ORDER BY WAREHOUSE_ID, LOCATION_ID, PART_ID

 ]]></s>


            Dim sSQL As String = xDataSql.Value
            Dim ocmd As New SqlCommand

            ocmd.CommandText = sSQL

            ocmd.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
            ocmd.Parameters("@oPART_ID").Value = TB_PART_ID.Text
            ' Cleared first so that rows from a previously entered part are not kept alongside the
            ' new part's rows.
            Me.DsTraceFix.PART_LOC_QTY.Clear()
            GenericTableFiller(Me.DsTraceFix.PART_LOC_QTY, ocmd, Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC)
            ocmd = Nothing


            ' Must run after the fill, because it walks the PART_LOC_QTY rows that were just
            ' loaded.
            GET_QTY_FROM_TRACE_INV_TRX()
            DGV_PART_LOC_QTY.Text = "Part Location Qty Comparison (" & Me.DGV_PART_LOC_QTY.Rows.FilteredInNonGroupByRowCount & ")"

        Catch ex As Exception
            MsgBox("Error while refreshing data Part Location data for selected part id." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' For each part-location row, this stores the sum of trace transaction quantities at that same
    ''' warehouse and location in TOT_TRACE_LOC_QTY, so it sits beside LOC_QTY for comparison.
    ''' </summary>
    Private Sub GET_QTY_FROM_TRACE_INV_TRX()
        Try
            If Me.DsTraceFix.PART_LOC_QTY.Count = 0 Then Exit Sub
            Dim oPART_ID As String = ""
            Dim oWAREHOUSE_ID As String = ""
            Dim oLOCATION_ID As String = ""

            For x = 0 To Me.DsTraceFix.PART_LOC_QTY.Count - 1
                oPART_ID = Me.DsTraceFix.PART_LOC_QTY(x).PART_ID
                oWAREHOUSE_ID = Me.DsTraceFix.PART_LOC_QTY(x).WAREHOUSE_ID
                oLOCATION_ID = Me.DsTraceFix.PART_LOC_QTY(x).LOCATION_ID
                ' -777777777 comes back only when the query returns no row, and the row's
                ' TOT_TRACE_LOC_QTY is then left as it was. When the function hits an error it
                ' returns 0, and that 0 is stored.
                If GetQtyBasedOnTraceInvTrx(oPART_ID, oWAREHOUSE_ID, oLOCATION_ID) <> -777777777 Then
                    Me.DsTraceFix.PART_LOC_QTY(x).TOT_TRACE_LOC_QTY = GetQtyBasedOnTraceInvTrx(oPART_ID, oWAREHOUSE_ID, oLOCATION_ID)
                End If
            Next

        Catch ex As Exception
            MsgBox("Error while getting Qty from Trace Inv Trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads DsTraceFix.TRACE_INV_TRX for the warehouse, location and part of the active
    ''' part-location row, then recomputes the running totals; with no active row it does nothing.
    ''' </summary>
    Private Sub GET_TRACE_TRX_FOR_SELECTED_PART_LOC()
        Try
            If IsNothing(Me.DGV_PART_LOC_QTY.ActiveRow) Then Exit Sub
            Dim oPART_ID As String = ""
            Dim oWAREHOUSE_ID As String = ""
            Dim oLOCATION_ID As String = ""

            oPART_ID = Me.DGV_PART_LOC_QTY.ActiveRow.Cells("PART_ID").Value
            oWAREHOUSE_ID = Me.DGV_PART_LOC_QTY.ActiveRow.Cells("WAREHOUSE_ID").Value
            oLOCATION_ID = Me.DGV_PART_LOC_QTY.ActiveRow.Cells("LOCATION_ID").Value

            ' The adapter is pointed at the current connection string on every call, so a database
            ' change takes effect on the next fill.
            TRACE_INV_TRXTableAdapter.Connection.ConnectionString = Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC
            TRACE_INV_TRXTableAdapter.Fill(DsTraceFix.TRACE_INV_TRX, oWAREHOUSE_ID, oLOCATION_ID, oPART_ID)
            DGV_TRACE_TRX.Text = "Total Transactions (" & Me.DGV_TRACE_TRX.Rows.FilteredInNonGroupByRowCount & " rows)"
            ' Running totals are computed after the fill because they read the rows in the order
            ' the adapter loaded them.
            CALC_ACCUM_QTY()
        Catch ex As Exception
            MsgBox("Error while gathering trace trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a running total of TraceQty into CummQty, row by row in table order, and fits the
    ''' progress bar range to the lowest and highest totals.
    ''' </summary>
    Private Sub CALC_ACCUM_QTY()
        Try
            If Me.DsTraceFix.TRACE_INV_TRX.Count = 0 Then Exit Sub
            ' A null TraceQty is written back into the row as 0, so the sums below never add a
            ' DBNull.
            If IsDBNull(DsTraceFix.TRACE_INV_TRX(0).Item("TraceQty")) Then
                Me.DsTraceFix.TRACE_INV_TRX(0).Item("TraceQty") = 0
            End If
            Me.DsTraceFix.TRACE_INV_TRX(0).Item("CummQty") = Me.DsTraceFix.TRACE_INV_TRX(0).Item("TraceQty")
            For i = 1 To Me.DsTraceFix.TRACE_INV_TRX.Count - 1
                If IsDBNull(DsTraceFix.TRACE_INV_TRX(i).Item("TraceQty")) Then
                    Me.DsTraceFix.TRACE_INV_TRX(i).Item("TraceQty") = 0
                End If
                ' Each row adds its own TraceQty to the previous row's total. For example,
                ' TraceQty 5, -2 and null gives CummQty 5, 3 and 3.
                Me.DsTraceFix.TRACE_INV_TRX(i).Item("CummQty") = Me.DsTraceFix.TRACE_INV_TRX(i - 1).Item("CummQty") + Me.DsTraceFix.TRACE_INV_TRX(i).Item("TraceQty")
            Next
            ' Compute scans the whole table, so these are the extremes over all loaded rows and
            ' not only the filtered ones.
            MinCummQty = CDec(DsTraceFix.TRACE_INV_TRX.Compute("Min(CummQty)", ""))
            MaxCummQty = CDec(DsTraceFix.TRACE_INV_TRX.Compute("Max(CummQty)", ""))
            ' The order of the two assignments depends on where the new range lies. For example,
            ' if the bar runs 0..100 and the totals run -50..-10, Maximum -10 is below Minimum 0,
            ' so Minimum drops to -50 before Maximum is set. In the other case, Maximum is raised
            ' before Minimum moves up.
            If MaxCummQty < UltraProgressBarCummQty.Minimum Then
                Me.UltraProgressBarCummQty.Minimum = Convert.ToInt32(MinCummQty)
                Me.UltraProgressBarCummQty.Maximum = Convert.ToInt32(MaxCummQty)
            Else
                Me.UltraProgressBarCummQty.Maximum = Convert.ToInt32(MaxCummQty)
                Me.UltraProgressBarCummQty.Minimum = Convert.ToInt32(MinCummQty)
            End If

        Catch ex As Exception
            MsgBox("Error while calc accum Qty " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes IN_QTY and OUT_QTY of one TRACE row from its trace inventory transactions. Both
    ''' write methods call it before reloading the grids.
    ''' </summary>
    Public Sub RESUMARIZE_IN_OUT_QTY_FOR_PART_TRACE(ByVal oPART_ID As String, ByVal oTRACE_ID As String, CsTring As String)
        Try
            Dim xDataSql As XElement
            ' IN_QTY is the sum of positive QTY values, and OUT_QTY is the negated sum of negative
            ' ones. For example, QTY 5, 3 and -2 gives IN_QTY 8 and OUT_QTY 2. Transactions with a
            ' TRANSFER_TRANS_ID or IBT_ID are skipped. Because of the inner join, a trace with no
            ' remaining qualifying transactions is not updated.
            xDataSql =
                    <s><![CDATA[

--declare @oPART_ID as varchar (30)
--declare @oTRACE_ID as varchar (30)

--set @oPART_ID ='97838'
--set @oTRACE_ID ='B1'

--Upate TRACE
UPDATE    TRACE
SET              IN_QTY = Z.TotTraceTrxIN_QTY, OUT_QTY = - Z.TotTraceTrxOUT_QTY
FROM         TRACE INNER JOIN
                          (SELECT     TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, SUM(CASE WHEN TRACE_INV_TRANS.QTY > 0 THEN TRACE_INV_TRANS.QTY ELSE 0 END)
                                                    AS TotTraceTrxIN_QTY, SUM(CASE WHEN TRACE_INV_TRANS.QTY < 0 THEN TRACE_INV_TRANS.QTY ELSE 0 END) AS TotTraceTrxOUT_QTY
                            FROM          TRACE_INV_TRANS INNER JOIN
                                                   INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVENTORY_TRANS.TRANSACTION_ID
                            WHERE      (INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL) AND (INVENTORY_TRANS.IBT_ID IS NULL)
                            GROUP BY TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID
                            HAVING      (TRACE_INV_TRANS.TRACE_ID = @oTRACE_ID) AND (TRACE_INV_TRANS.PART_ID = @oPART_ID)) AS Z ON TRACE.PART_ID = Z.PART_ID AND
                      TRACE.ID = Z.TRACE_ID

 ]]></s>
            Dim sSql As String = xDataSql.Value

            ' Using closes the connection even when ExecuteNonQuery throws.
            Using oConn As New SqlConnection(CsTring)
                Dim oCmd As New SqlCommand(sSql, oConn)

                oCmd.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
                oCmd.Parameters.Add("@oTRACE_ID", SqlDbType.VarChar)

                oCmd.Parameters(0).Value = oPART_ID
                oCmd.Parameters(1).Value = oTRACE_ID
                oConn.Open()
                Dim i As Integer = oCmd.ExecuteNonQuery()


            End Using


        Catch ex As Exception
            MsgBox("Error while resumarizing in/out qty for part / trace " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the QTY of the active trace transaction with the number in TB_NEW_TRACE_INV_QTY,
    ''' then re-summarizes its trace and reloads both grids.
    ''' </summary>
    Private Sub UPDATE_TRACE_INV_TRX_QTY()
        Try
            If IsNothing(Me.DGV_TRACE_TRX.ActiveRow) Then
                MsgBox("Select a trace inventory record and try again", vbInformation, "TORSATRA365")
                Exit Sub
            End If

            If TB_NEW_TRACE_INV_QTY.TextLength = 0 Then
                MsgBox("Enter new trace Inv Qty", vbInformation, "TORSATRA365")
                TB_NEW_TRACE_INV_QTY.Focus()
                Exit Sub
            End If

            Dim xDataSql As XElement
            xDataSql =
                    <s><![CDATA[

--Declare @oROWID as int
--declare @oQTY as decimal (14,4)
--set @oROWID= 1
--set @oQTY=21

UPDATE    TRACE_INV_TRANS
SET              QTY = @oQTY
WHERE     (ROWID = @oROWID)

 ]]></s>
            Dim sSql As String = xDataSql.Value

            Using oConn As New SqlConnection(Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC)
                Dim oCmd As New SqlCommand(sSql, oConn)

                oCmd.Parameters.Add("@oROWID", SqlDbType.Int)
                oCmd.Parameters.Add("@oQTY", SqlDbType.Decimal)

                ' The row is identified by its TRACE_INV_ROWID cell. The quantity is sent as text
                ' into a decimal parameter, so text that does not convert makes ExecuteNonQuery
                ' throw, and control goes to the Catch before any refresh happens.
                oCmd.Parameters(0).Value = Me.DGV_TRACE_TRX.ActiveRow.Cells("TRACE_INV_ROWID").Value
                oCmd.Parameters(1).Value = CStr(Me.TB_NEW_TRACE_INV_QTY.Text)


                If oConn.State = ConnectionState.Closed Then oConn.Open()

                Dim i As Integer = oCmd.ExecuteNonQuery()
                MsgBox("Records affected: " & i, vbInformation, "TORSATRA365")

            End Using
            Dim oPART_ID As String = ""
            Dim oTRACE_ID As String = ""

            ' Part and trace ids are read after the update but before the refresh calls below,
            ' which reload the trace grid.
            oPART_ID = CStr(Me.DGV_TRACE_TRX.ActiveRow.Cells("PART_ID").Value)
            oTRACE_ID = CStr(Me.DGV_TRACE_TRX.ActiveRow.Cells("TRACE_ID").Value)

            ' Order matters: TRACE totals are recomputed first, then the part-location totals are
            ' refreshed, then the trace rows are reloaded. GET_TRACE_TRX_FOR_SELECTED_PART_LOC
            ' exits quietly if the refresh leaves no active part-location row.
            RESUMARIZE_IN_OUT_QTY_FOR_PART_TRACE(oPART_ID, oTRACE_ID, Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC)

            REFRESH_ALL_PART_LOC_FOR_SELECTED_PART()
            GET_TRACE_TRX_FOR_SELECTED_PART_LOC()

        Catch ex As Exception
            MsgBox("Error while updating Qty in Trace Inv Trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a trace inventory transaction for the active row's inventory transaction under the
    ''' trace id typed in TB_TRACE_ID. It creates the TRACE record first when it is missing, then
    ''' re-summarizes and reloads like the update path.
    ''' </summary>
    Private Sub CREATE_NEW_TRACE_INV_TRX()
        Try
            If IsNothing(Me.DGV_TRACE_TRX.ActiveRow) Then
                MsgBox("Select a trace inventory record and try again", vbInformation, "TORSATRA365")
                Exit Sub
            End If

            If TB_NEW_TRACE_INV_QTY.TextLength = 0 Then
                MsgBox("Enter new trace Inv Qty", vbInformation, "TORSATRA365")
                TB_NEW_TRACE_INV_QTY.Focus()
                Exit Sub
            End If
            If TB_TRACE_ID.TextLength = 0 Then
                MsgBox("Enter Trace Id", vbInformation, "TORSATRA365")
                TB_TRACE_ID.Focus()
                Exit Sub
            End If
            Dim xDataSql As XElement
            ' The IF NOT EXISTS step creates the TRACE parent, with NUMBERING_ID set to the part
            ' id and zero in/out totals, which RESUMARIZE_IN_OUT_QTY_FOR_PART_TRACE then fills in.
            ' The second insert is always executed, so running this twice for the same transaction
            ' adds two trace rows.
            xDataSql =
                    <s><![CDATA[

--Declare @oPART_ID as varchar (30)
--set @oPART_ID = '1'

--Declare @oTRACE_ID as varchar (30)
--set @oTRACE_ID = 'FIX TRACE'

--Declare @oTRANSACTION_ID as int
--set @oTRANSACTION_ID = 11

--Declare @oQTY decimal (14,4)
--set @oQTY = 11

--Declare @oCREATE_DATE date
--set @oCREATE_DATE = '1/1/2000'

--Create a trace record if it does not exist
IF NOT EXISTS(SELECT     ROWID AS TOTREC
FROM         TRACE
WHERE     (PART_ID = @oPART_ID) AND (ID = @oTRACE_ID))
INSERT INTO TRACE
                      (PART_ID, ID, NUMBERING_ID , OUT_QTY, IN_QTY)
                      Values(@oPART_ID,@oTRACE_ID,@oPART_ID,0,0)

--Crete Trace Inv trx record
INSERT INTO TRACE_INV_TRANS
                      (PART_ID, TRACE_ID, TRANSACTION_ID, QTY, CREATE_DATE, COSTED_QTY)
                      Values(@oPART_ID,@oTRACE_ID,@oTRANSACTION_ID,@oQTY,@oCREATE_DATE,0)

 ]]></s>
            Dim sSql As String = xDataSql.Value

            Using oConn As New SqlConnection(Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC)
                Dim oCmd As New SqlCommand(sSql, oConn)

                oCmd.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
                ' Part, transaction id and create date all come from the active grid row, and the
                ' new row's CREATE_DATE is the row's TRANSACTION_DATE; only the trace id and
                ' quantity come from the text boxes.
                oCmd.Parameters("@oPART_ID").Value = Me.DGV_TRACE_TRX.ActiveRow.Cells("PART_ID").Value
                oCmd.Parameters.Add("@oTRACE_ID", SqlDbType.VarChar)
                oCmd.Parameters("@oTRACE_ID").Value = CStr(Me.TB_TRACE_ID.Text)
                oCmd.Parameters.Add("@oTRANSACTION_ID", SqlDbType.Int)
                oCmd.Parameters("@oTRANSACTION_ID").Value = Me.DGV_TRACE_TRX.ActiveRow.Cells("TRANSACTION_ID").Value
                oCmd.Parameters.Add("@oQTY", SqlDbType.Decimal)
                oCmd.Parameters("@oQTY").Value = CStr(Me.TB_NEW_TRACE_INV_QTY.Text)
                oCmd.Parameters.Add("@oCREATE_DATE", SqlDbType.DateTime)
                oCmd.Parameters("@oCREATE_DATE").Value = Me.DGV_TRACE_TRX.ActiveRow.Cells("TRANSACTION_DATE").Value


                If oConn.State = ConnectionState.Closed Then oConn.Open()

                Dim i As Integer = oCmd.ExecuteNonQuery()
                MsgBox("Records affected: " & i, vbInformation, "TORSATRA365")

            End Using
            Dim oPART_ID As String = ""
            Dim oTRACE_ID As String = ""

            oPART_ID = CStr(Me.DGV_TRACE_TRX.ActiveRow.Cells("PART_ID").Value)
            ' The trace id is taken from the text box, because this path is offered for rows whose
            ' TRACE_ID is null.
            oTRACE_ID = CStr(Me.TB_TRACE_ID.Text)

            RESUMARIZE_IN_OUT_QTY_FOR_PART_TRACE(oPART_ID, oTRACE_ID, Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC)

            REFRESH_ALL_PART_LOC_FOR_SELECTED_PART()
            GET_TRACE_TRX_FOR_SELECTED_PART_LOC()

        Catch ex As Exception
            MsgBox("Error while creating missing Trace Inv trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub


#End Region


    Private Sub BtnRefresh_Click(sender As Object, e As EventArgs) Handles BtnRefresh.Click
        REFRESH_ALL_PART_LOC_FOR_SELECTED_PART()

    End Sub

    ''' <summary>
    ''' Opens the transaction details form modally for the entered part, passing the same connection
    ''' string and "%" as the warehouse value.
    ''' </summary>
    Private Sub Btn_All_Inv_Trx_Click(sender As Object, e As EventArgs) Handles Btn_All_Inv_Trx.Click
        Try
            If TB_PART_ID.TextLength = 0 Then
                MsgBox("Please enter a Part Id", vbInformation, "TORSATRA365")
                TB_PART_ID.Focus()
                Exit Sub
            End If
            Dim fPartTransDetailsLoc As New FtransDetails With {
                .oCONEXSTRING_SYSADM_TRANS_DETAILS = Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC,
                .oPART_ID = Me.TB_PART_ID.Text,
                .oWHSE1 = "%",
                .oMAX_DATE_FOR_DETAILS = CDate("1/1/2050")
            }

            fPartTransDetailsLoc.ShowDialog()

        Catch ex As Exception
            MsgBox("Error while gaathering all trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnUpdateTraceInvQty_Click_1(sender As Object, e As EventArgs) Handles BtnUpdateTraceInvQty.Click
        UPDATE_TRACE_INV_TRX_QTY()
    End Sub

    Private Sub BtnCreateNewTraceInvTrx_Click(sender As Object, e As EventArgs) Handles BtnCreateNewTraceInvTrx.Click
        CREATE_NEW_TRACE_INV_TRX()
    End Sub


    ''' <summary>
    ''' Opens the trace inventory transaction form for the entered part with "%" as the trace id.
    ''' Its REFRESH_TRACE_INV_TRX is called before ShowDialog so the data is loaded when it appears.
    ''' </summary>
    Private Sub Btn_All_Trace_Inv_Trx_Click(sender As Object, e As EventArgs) Handles Btn_All_Trace_Inv_Trx.Click
        Try
            If TB_PART_ID.TextLength = 0 Then
                MsgBox("Please enter a Part Id", vbInformation, "TORSATRA365")
                TB_PART_ID.Focus()
                Exit Sub
            End If
            Dim fTraceInvTrx As New FTraceInvTrx With {
                    .oCSTRING_SYSADM_TRACE_INV_TRX_FOR_UPDATE = Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC
            }
            fTraceInvTrx.TB_PART_ID.Text = TB_PART_ID.Text
            fTraceInvTrx.TB_TRACE_ID.Text = "%"
            fTraceInvTrx.REFRESH_TRACE_INV_TRX()
            fTraceInvTrx.ShowDialog()

        Catch ex As Exception
            MsgBox("Error while gaathering all trace trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the sum of trace transaction QTY whose inventory transaction is at the given
    ''' warehouse and location for the part. For example, trace rows of 4 and -1 there give 3, which
    ''' can then be compared with LOC_QTY.
    ''' </summary>
    Private Function GetQtyBasedOnTraceInvTrx(ByVal oPART_ID As String, ByVal oWAREHOUSE_ID As String, ByVal oLOCATION_ID As String) As Decimal
        Try
            Dim xDataSql As XElement
            xDataSql =
                    <s><![CDATA[

SELECT     SUM(TRACE_INV_TRANS.QTY) AS [Qty Calc From Trace Trx]
FROM         TRACE_INV_TRANS INNER JOIN
                      INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVENTORY_TRANS.TRANSACTION_ID
GROUP BY TRACE_INV_TRANS.PART_ID, INVENTORY_TRANS.LOCATION_ID, INVENTORY_TRANS.WAREHOUSE_ID
HAVING      (INVENTORY_TRANS.WAREHOUSE_ID = @oWAREHOUSE_ID) AND (INVENTORY_TRANS.LOCATION_ID = @oLOCATION_ID) AND
                      (TRACE_INV_TRANS.PART_ID = @oPART_ID)

 ]]></s>
            Dim sSql As String = xDataSql.Value

            Using oConn As New SqlConnection(Me.oCSTRING_SYSADM_TRACE_FIX_UC_PARTLOC)
                Dim oCmd As New SqlCommand(sSql, oConn)

                oCmd.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
                oCmd.Parameters.Add("@oWAREHOUSE_ID", SqlDbType.VarChar)
                oCmd.Parameters.Add("@oLOCATION_ID", SqlDbType.VarChar)

                oCmd.Parameters("@oPART_ID").Value = oPART_ID
                oCmd.Parameters("@oWAREHOUSE_ID").Value = oWAREHOUSE_ID
                oCmd.Parameters("@oLOCATION_ID").Value = oLOCATION_ID
                oConn.Open()

                Dim oResult As Object = oCmd.ExecuteScalar()
                ' The HAVING clause drops every group that does not match, so no row comes back
                ' and ExecuteScalar returns Nothing. A group whose QTY values are all null yields
                ' DBNull instead, which fails CDec and ends in the Catch returning 0.
                If IsNothing(oResult) Then
                    Return -777777777
                End If
                Return CDec(oResult)
            End Using

        Catch ex As Exception
            MsgBox("Error while calculating Qty by Trace trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Selecting a part-location row drives the trace grid, so the trace rows shown always belong
    ''' to the active location.
    ''' </summary>
    Private Sub DGV_PART_LOC_QTY_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_PART_LOC_QTY.AfterRowActivate
        GET_TRACE_TRX_FOR_SELECTED_PART_LOC()
    End Sub

End Class
