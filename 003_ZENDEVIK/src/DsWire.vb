Partial Class DsWire
    Partial Public Class CASH_DISBURSEMENTDataTable

    End Class
End Class
