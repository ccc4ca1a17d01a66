Partial Public Class DsSmartViews

    Partial Public Class SMART_VEWSDataTable


    End Class

End Class
