Partial Class DsPoAccrual

    Partial Public Class PO_ACCRUAL_FROM_VISUALDataTable

    End Class

End Class
