Public Class POAccrualHelper

    Public Property VisualImport_TotalPOAccrual As Decimal
    Public Property VisualImport_TotalLines As Integer

    ''' <summary>
    ''' An empty table makes the SUM DBNull, which is taken as zero. Any failure leaves
    ''' both properties at their previous values.
    ''' </summary>
    Public Sub GetInfoFromImportFromVisual(ImportedTable As DsPoAccrual.PO_ACCRUAL_FROM_VISUALDataTable)
        Try
            Dim total As Object = ImportedTable.Compute("SUM(INVOICED_RECEIVER_AMOUNT)", "")
            VisualImport_TotalPOAccrual = If(IsDBNull(total), 0D, CDec(total))
            VisualImport_TotalLines = ImportedTable.Count
        Catch ex As Exception
            MsgBox("Error while getting info from imported file " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

End Class
