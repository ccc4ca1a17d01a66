Public Class POAccrualHelper

    Public Property VisualImport_TotalPOAccrual As Decimal
    Public Property VisualImport_TotalLines As Integer

    ''' <summary>
    ''' An empty table makes the SUM DBNull, which fails conversion to Decimal. Any failure leaves
    ''' both properties at their previous values.
    ''' </summary>
    Public Sub GetInfoFromImportFromVisual(ImportedTable As DsPoAccrual.PO_ACCRUAL_FROM_VISUALDataTable)
        Try
            VisualImport_TotalPOAccrual = ImportedTable.Compute("SUM(INVOICED_RECEIVER_AMOUNT)", "")
            VisualImport_TotalLines = ImportedTable.Count
        Catch ex As Exception
            MsgBox("Error while getting info from imported file " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

End Class
