Namespace DsLaborTicketsTableAdapters

    '''<summary>
    '''Update order and connection of the designer's TableAdapterManager component.
    '''</summary>
    Public Class TableAdapterManager
        Inherits Global.System.ComponentModel.Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum

        Public Property UpdateOrder As UpdateOrderOption

        Public Property BackupDataSetBeforeUpdate As Boolean

        Public Property Connection As Global.System.Data.SqlClient.SqlConnection
    End Class
End Namespace
