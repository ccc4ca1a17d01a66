Namespace DsCashAnalysisTableAdapters

    '''<summary>
    '''Represents the connection and command used to retrieve the BANK_ACCOUNT table.
    '''</summary>
    Public Class BANK_ACCOUNTTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _connection As Global.System.Data.SqlClient.SqlConnection

        Public Property ClearBeforeFill As Boolean = True

        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me._connection = New Global.System.Data.SqlClient.SqlConnection(Global.ZenneTec.My.MySettings.Default.Cstring)
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
            End Set
        End Property

        Public Overloads Overridable Function Fill(ByVal dataTable As DsCashAnalysis.BANK_ACCOUNTDataTable) As Integer
            Dim command As New Global.System.Data.SqlClient.SqlCommand("SELECT        ID, DESCRIPTION" & vbCrLf & "FROM            BANK_ACCOUNT" & vbCrLf & "ORDER BY ID", Me.Connection)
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
