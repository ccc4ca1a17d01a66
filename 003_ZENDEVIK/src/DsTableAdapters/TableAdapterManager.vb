Namespace DsTableAdapters

    '''<summary>
    '''Holds the table adapters of Ds that the forms' designers set (the forms save through each adapter directly).
    '''</summary>
    Public Class TableAdapterManager
        Inherits Global.System.ComponentModel.Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum

        Public Property UpdateOrder As UpdateOrderOption

        Public Property RECEIVABLE_auxTableAdapter As RECEIVABLE_auxTableAdapter

        Public Property RECEIVABLE_aux_update_printedTableAdapter As RECEIVABLE_aux_update_printedTableAdapter

        Public Property BackupDataSetBeforeUpdate As Boolean

        Public Property Connection As Global.System.Data.IDbConnection

    End Class

End Namespace
