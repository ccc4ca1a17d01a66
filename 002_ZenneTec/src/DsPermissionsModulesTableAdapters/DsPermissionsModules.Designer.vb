Namespace DsPermissionsModulesTableAdapters

    '''<summary>
    '''Represents the connection and command used to retrieve the USERS table.
    '''</summary>
    Public Class USERSTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _connection As Global.System.Data.SqlClient.SqlConnection

        Public Property ClearBeforeFill As Boolean = True

        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me._connection = New Global.System.Data.SqlClient.SqlConnection(My.MySettings.Default.Cstring)
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
            End Set
        End Property

        Public Overloads Overridable Function Fill(ByVal dataTable As DsPermissionsModules.USERSDataTable) As Integer
            Dim command As New Global.System.Data.SqlClient.SqlCommand("SELECT        NAME AS USER_ID" & vbLf &
                                                                   "FROM            SYSUSERAUTH AS A" & vbLf &
                                                                   "WHERE        (UPPER(NAME) NOT LIKE 'DB[_]%') AND (UPPER(NAME) NOT IN ('SYSADM', 'SYSREP', 'SYSSQL', 'EIS', 'SYS', 'DBO', 'GUEST', 'PUBLIC', 'SYSTEM', 'DBSNMP')) AND" & vbLf &
                                                                   "                          (NOT (UPPER(NAME) LIKE '%#'))" & vbLf &
                                                                   "ORDER BY USER_ID", Me.Connection)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Using adapter As New Global.System.Data.SqlClient.SqlDataAdapter(command)
                Return adapter.Fill(dataTable)
            End Using
        End Function
    End Class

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
