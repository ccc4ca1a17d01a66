Partial Class DsSales
End Class

Namespace DsSalesTableAdapters
End Namespace
