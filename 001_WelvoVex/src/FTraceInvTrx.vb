' Shows and edits trace inventory transactions for one part and trace, and recalculates the
' affected summaries after saving. The form's connection string comes from a public field that the
' caller sets before the form loads; loading, refreshing and saving each apply it to the table
' adapter. Refresh fills the grid from the part and trace text boxes. Save first records every
' changed part and trace pair, then writes the changes, then recalculates the in and out
' quantities of each recorded pair.
Imports TorroRo
Public Class FTraceInvTrx

    ''' <summary>
    ''' Declared without a type, so it holds an Object; it must hold the connection string before
    ''' Load, Refresh or Save runs.
    ''' </summary>
    Public oCSTRING_SYSADM_TRACE_INV_TRX_FOR_UPDATE

    Private Sub FTraceInvTrx_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TRACE_INV_TRANS_FOR_UPDATETableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_TRACE_INV_TRX_FOR_UPDATE
        InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_TRACE_INV_TRX, True)
    End Sub

    Private Sub DGV_TRACE_INV_TRX_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_TRACE_INV_TRX.AfterRowFilterChanged
        ' Counts only the data rows that pass the filter, skipping group-by header rows.
        DGV_TRACE_INV_TRX.Text = "Total Trx (" & DGV_TRACE_INV_TRX.Rows.FilteredInNonGroupByRowCount & ")"
    End Sub

    Private Sub UltraGrid1_BeforeRowsDeleted(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) Handles DGV_TRACE_INV_TRX.BeforeRowsDeleted

        Dim answer As DialogResult = MessageBox.Show("Deleting " + e.Rows.Length.ToString + " row(s). Continue?", "Delete rows?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If (DialogResult.No = answer) Then
            e.Cancel = True
        End If

        ' This check runs after the prompt, so more than three rows are refused even when the user
        ' answered Yes.
        If e.Rows.Length > 3 Then
            MsgBox("A max of 3 records can be deleted at a time. Try again", vbInformation, "TORSATRA365")

            e.Cancel = True
        End If


    End Sub

    Sub REFRESH_TRACE_INV_TRX()
        Try
            TRACE_INV_TRANS_FOR_UPDATETableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_TRACE_INV_TRX_FOR_UPDATE
            ' Loads only the rows that match the part and trace typed in the two text boxes.
            Me.TRACE_INV_TRANS_FOR_UPDATETableAdapter.Fill(DsTraceFix.TRACE_INV_TRANS_FOR_UPDATE, TB_PART_ID.Text, TB_TRACE_ID.Text)

            DGV_TRACE_INV_TRX.Text = "Total Trx (" & DGV_TRACE_INV_TRX.Rows.FilteredInNonGroupByRowCount & ")"
        Catch ex As Exception
            MsgBox("Error while refreshing Trace Inv Trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")

        End Try

    End Sub

    Sub SAVE_TRACE_INV_TRX()
        Try

            ' Recalculates each recorded part and trace pair after the update.
            Dim UC = New UC_PartLoc
            DsTraceFix.TEMP_PART_TRACE_HOLDER.Clear()
            ' Added, modified and deleted rows are collected before Update, because a successful
            ' Update accepts the changes and resets every RowState to Unchanged. A deleted row
            ' keeps its part and trace only in its original version. A part and trace pair
            ' changed in several rows is recalculated once per row.
            For Each row As System.Data.DataRow In DsTraceFix.TRACE_INV_TRANS_FOR_UPDATE
                If row.RowState <> DataRowState.Unchanged Then

                    Dim oVersion = If(row.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)
                    Dim aRow As DsTraceFix.TEMP_PART_TRACE_HOLDERRow
                    aRow = DsTraceFix.TEMP_PART_TRACE_HOLDER.NewRow
                    ' For example, a row whose trace changed from T1 to T2 records T2 here and T1
                    ' below, so both pairs are recalculated.
                    aRow.PART_ID = row("PART_ID", oVersion)
                    aRow.TRACE_ID = row("TRACE_ID", oVersion)

                    DsTraceFix.TEMP_PART_TRACE_HOLDER.Rows.Add(aRow)
                    ' A row moved to another part or trace leaves its original pair to recalculate too.
                    If row.RowState = DataRowState.Modified Then DsTraceFix.TEMP_PART_TRACE_HOLDER.AddTEMP_PART_TRACE_HOLDERRow(row("PART_ID", DataRowVersion.Original), row("TRACE_ID", DataRowVersion.Original))
                End If

            Next

            TRACE_INV_TRANS_FOR_UPDATETableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_TRACE_INV_TRX_FOR_UPDATE
            ' If this throws, the catch shows the error and no pair is recalculated; the holder is
            ' cleared again at the start of the next save.
            Me.TRACE_INV_TRANS_FOR_UPDATETableAdapter.Update(DsTraceFix.TRACE_INV_TRANS_FOR_UPDATE)

            If DsTraceFix.TEMP_PART_TRACE_HOLDER.Count > 0 Then
                For kk = 0 To DsTraceFix.TEMP_PART_TRACE_HOLDER.Count - 1
                    UC.RESUMARIZE_IN_OUT_QTY_FOR_PART_TRACE(DsTraceFix.TEMP_PART_TRACE_HOLDER(kk).PART_ID, DsTraceFix.TEMP_PART_TRACE_HOLDER(kk).TRACE_ID, oCSTRING_SYSADM_TRACE_INV_TRX_FOR_UPDATE)
                Next
            End If

            ' Empties the holder after every pair has been recalculated.
            DsTraceFix.TEMP_PART_TRACE_HOLDER.Clear()

        Catch ex As Exception
            MsgBox("Error while saving Trace Inv Trx " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnRefresh_Click(sender As Object, e As EventArgs) Handles BtnRefresh.Click
        REFRESH_TRACE_INV_TRX()

    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        SAVE_TRACE_INV_TRX()
    End Sub


End Class
