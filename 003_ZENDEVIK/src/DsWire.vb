Partial Class DsWire
    Partial Public Class CASH_DISBURSEMENTDataTable

    End Class

    ''' <summary>
    ''' Passes the affected row and the kind of change together to handlers of the MT103 delegate
    ''' below. Both values are set once in the constructor and can only be read afterwards.
    ''' </summary>
    Public Class TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As TORSATRA_WIRE_TRANSFER_MT103Row

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Stores both arguments as given, without checking them, so a Nothing row reaches Row
        ''' unchanged.
        ''' </summary>
        Public Sub New(ByVal row As TORSATRA_WIRE_TRANSFER_MT103Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As TORSATRA_WIRE_TRANSFER_MT103Row
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Public Delegate Sub CASH_DISBURSEMENTRowChangeEventHandler(ByVal sender As Object, ByVal e As CASH_DISBURSEMENTRowChangeEvent)

    ''' <summary>
    ''' Handlers receive the sender plus the event-argument object defined above.
    ''' </summary>
    Public Delegate Sub TORSATRA_WIRE_TRANSFER_MT103RowChangeEventHandler(ByVal sender As Object, ByVal e As TORSATRA_WIRE_TRANSFER_MT103RowChangeEvent)
End Class
