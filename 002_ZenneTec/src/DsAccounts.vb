Partial Public Class DsAccounts
End Class
