''' <summary>
''' Asks whether a new count sheet is a count ("C") or a re-count ("R"); FPhysicalCount2 reads
''' CountOrRecount once the dialog closes.
''' </summary>
Public Class FCountOrRecount

    Public ReadOnly Property CountOrRecount As String
        Get
            Return If(RB_RECOUNT.Checked, "R", "C")
        End Get
    End Property

End Class
