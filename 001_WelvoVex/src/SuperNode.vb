' Models one node of a tree of orders, work-order legs, material requirements and inventory
' transactions. Each node holds the row fields a display shows and a list of child nodes.
' Construction draws each node's Id from a shared counter. Assigning NodeType fills the short
' label NodeTypeStr. UpdateVisibleText combines NodeType with the row fields, using WO_INFO_STG
' for work-order legs, into an HTML-styled line stored in VisibleText, which ToString returns.
' VisibleText is rebuilt only by that call, so callers set NodeType and the fields first and call
' UpdateVisibleText again after any change.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations

<Serializable()>
Public Class SuperNode
    ''' <summary>
    ''' Shared by every instance and public, so any code can reset it; each constructor copies its
    ''' current value into Id and then increments it, so the first node built gets 0, the next 1,
    ''' and so on.
    ''' </summary>
    Public Shared nodeId As Integer

    Public Property ParentId As Integer

    Public Property Id As Integer
    ''' <summary>
    ''' Child nodes; a BindingList raises list-change events so bound controls can follow additions
    ''' and removals. The constructor assigns a fresh empty list again after this initializer.
    ''' </summary>
    Public Property Nodes As New BindingList(Of SuperNode)()
    ''' <summary>
    ''' Member order fixes the underlying integer values, starting with RootNode at 0, so inserting
    ''' a member shifts the numbers of every later one.
    ''' </summary>
    Public Enum NodeTypeEnum
        RootNode
        CustomerOrderHeader
        CustomerOrderLine
        WorkOrderHeaderCard
        WorkOrderMainLeg
        WorkOrderLeg
        Requirement
        WOAlreadyExploded
        ShipToCustomerOrder
        ShipReturnFromCustomerOrder
        IssueToWorkOrder
        IssueReturn
        ReceiveFromWorkOrder
        ReceiveReturn
        ReceiveFromPO
        ReceiveFromUndefinedSource
        AdjustIn
        AdjustOut
    End Enum
    ''' <summary>
    ''' Defaults to RootNode, but NodeTypeStr stays Nothing until the NodeType setter actually runs.
    ''' </summary>
    Private _Nodetype As NodeTypeEnum

    ''' <summary>
    ''' Setting the type also sets NodeTypeStr for every member of NodeTypeEnum.
    ''' </summary>
    Public Property NodeType() As NodeTypeEnum
        Get
            Return _Nodetype
        End Get
        Set(ByVal value As NodeTypeEnum)
            _Nodetype = value
            Select Case value
                Case NodeTypeEnum.RootNode
                    NodeTypeStr = "Root Node"
                Case NodeTypeEnum.CustomerOrderHeader
                    NodeTypeStr = "CO"
                Case NodeTypeEnum.CustomerOrderLine
                    NodeTypeStr = "CO Ln"
                Case NodeTypeEnum.WorkOrderHeaderCard
                    NodeTypeStr = "WO Header"
                Case NodeTypeEnum.WorkOrderMainLeg
                    NodeTypeStr = "WO Main Sub"
                Case NodeTypeEnum.WorkOrderLeg
                    NodeTypeStr = "WO Leg"

                Case NodeTypeEnum.Requirement
                    NodeTypeStr = "Requirement"

                Case NodeTypeEnum.WOAlreadyExploded
                    NodeTypeStr = "WO already Exploded"

                Case NodeTypeEnum.IssueToWorkOrder
                    NodeTypeStr = "Issue to WO"
                Case NodeTypeEnum.IssueReturn
                    NodeTypeStr = "Issue Rtn"
                Case NodeTypeEnum.ShipToCustomerOrder
                    NodeTypeStr = "Shipped to CO"
                Case NodeTypeEnum.ShipReturnFromCustomerOrder
                    NodeTypeStr = "Ship Rtn from CO"
                Case NodeTypeEnum.ReceiveFromPO
                    NodeTypeStr = "Rec from PO"
                Case NodeTypeEnum.ReceiveFromWorkOrder
                    NodeTypeStr = "Rec from WO"
                Case NodeTypeEnum.ReceiveReturn
                    NodeTypeStr = "Rec Rtn"
                Case NodeTypeEnum.AdjustIn
                        NodeTypeStr = "Adj In"
                Case NodeTypeEnum.AdjustOut
                        NodeTypeStr = "Adj Out"
                Case NodeTypeEnum.ReceiveFromUndefinedSource
                    NodeTypeStr = "Undefined Receive"
            End Select
        End Set
    End Property
    Public Property VisibleText As String
    ''' <summary>
    ''' Properties tagged with the Visible Column category carry DisplayName captions,
    ''' component-model attributes read through reflection; untagged properties such as
    ''' WORKORDER_TYPE, SUBORD_WO_SUB_ID and PURC_ORDER_ID carry no caption.
    ''' </summary>
    <Category("Visible Column")>
    <DisplayName("Node Type")>
    Public Property NodeTypeStr As String
    Public Property WORKORDER_TYPE As String
    <Description("This is the description for the WORKORDER_BASE_ID field")>
    <Category("Visible Column")>
    <DisplayName("Base Id")>
    Public Property WORKORDER_BASE_ID As String
    <Category("Visible Column")>
    <DisplayName("Lot Id")>
    Public Property WORKORDER_LOT_ID As String
    <Category("Visible Column")>
    <DisplayName("Split Id")>
    Public Property WORKORDER_SPLIT_ID As String
    <Category("Visible Column")>
    <DisplayName("Sub Id")>
    Public Property WORKORDER_SUB_ID As String
    <Category("Visible Column")>
    <DisplayName("OP#")>
    Public Property OPERATION_SEQ_NO As Short?
    <Category("Visible Column")>
    <DisplayName("Pc#")>
    Public Property PIECE_NO As Short?
    Public Property SUBORD_WO_SUB_ID As String
    <Category("Visible Column")>
    <DisplayName("Part Id")>
    Public Property PART_ID As String
    <Category("Visible Column")>
    <DisplayName("Part Desc")>
    Public Property PART_DESCRIPTION As String
    <Category("Visible Column")>
    <DisplayName("Trace Id")>
    Public Property TRACE_ID As String
    <Category("Visible Column")>
    <DisplayName("Is Traceable")>
    Public Property IsTraceablePart As String
    Public Property PURC_ORDER_ID As String
    Public Property PURC_ORDER_LINE_NO As Short?
    <Category("Visible Column")>
    <DisplayName("Cust Order")>
    Public Property CUST_ORDER_ID As String
    <Category("Visible Column")>
    <DisplayName("CO Ln")>
    Public Property CO_LINE_NO As Short?
    <Category("Visible Column")>
    <DisplayName("Qty Req")>
    Public Property REQ_CALC_QTY As Decimal?
    <Category("Visible Column")>
    <DisplayName("Qty Issed")>
    Public Property REQ_ISSUED_QTY As Decimal?

    <Category("Visible Column")>
    <DisplayName("Trx Id")>
    Public Property TRANSACTION_ID As Integer?
    <Category("Visible Column")>
    <DisplayName("Trx Type")>
    Public Property TRX_TYPE_STRG As String
    <Category("Visible Column")>
    <DisplayName("Trx Qty")>
    Public Property TRX_QTY As Decimal?

    <Category("Visible Column")>
    <DisplayName("Trx Date")>
    Public Property TRANSACTION_DATE As Date?
    Public Property IsCoProduct As String

    Public Sub New()
        MyBase.New
        _Id = nodeId
        ' oTOTAL_TREE_NODES receives the same value as Id, so after each construction it holds the
        ' Id of the newest node.
        oTOTAL_TREE_NODES = nodeId
        nodeId += 1
        _Nodes = New BindingList(Of SuperNode)
    End Sub

    ''' <summary>
    ''' Builds the one-line label chosen by NodeType; bold captions are embedded as inline HTML span
    ''' elements rather than formatting applied by a control.
    ''' </summary>
    Public Sub UpdateVisibleText()
        Try
            Dim t As String = ""
            Dim tracestrg As String = ""
            ' Comparing with "" in Visual Basic treats Nothing as empty, so a missing trace id
            ' adds no suffix; the suffix is appended only for the transaction node types below.
            If _TRACE_ID <> "" Then tracestrg = "<span style=""font-weight:bold;"">   Trace Id: </span>" & TRACE_ID
            Select Case NodeType
                Case NodeTypeEnum.RootNode
                    Dim wo_full_nbr As String = "Root"
                    t = wo_full_nbr
                Case NodeTypeEnum.CustomerOrderHeader
                    Dim wo_full_nbr As String = "CO: " & _CUST_ORDER_ID
                    t = wo_full_nbr
                Case NodeTypeEnum.CustomerOrderLine
                    Dim wo_full_nbr As String = "Ln: " & _CO_LINE_NO & "<span style=""font-weight:bold;"">   Part Id: </span>" & _PART_ID
                    t = wo_full_nbr
                Case NodeTypeEnum.WorkOrderHeaderCard
                    Dim wo_full_nbr As String = "Work Orders with Base Id:  " & _WORKORDER_BASE_ID
                    t = wo_full_nbr
                Case NodeTypeEnum.WorkOrderMainLeg
                    Dim wo_full_nbr As String = "WO: " & WO_INFO_STG() & "<span style=""font-weight:bold;"">   Part Id: </span>" & _PART_ID
                    t = wo_full_nbr
                Case NodeTypeEnum.WorkOrderLeg
                    Dim wo_full_nbr As String = "Sub: " & WO_INFO_STG() & "<span style=""font-weight:bold;"">   Part Id: </span>" & _PART_ID & "  Qty Req: " & _REQ_CALC_QTY & "  Issued: " & _REQ_ISSUED_QTY
                    t = wo_full_nbr
                Case NodeTypeEnum.Requirement
                    ' Calling .Value on a Nothing REQ_CALC_QTY or REQ_ISSUED_QTY throws; the Catch
                    ' shows a message box and VisibleText keeps its previous value. N2 gives two
                    ' decimals with group separators, e.g. 1234.5 becomes 1,234.50 under an en-US
                    ' culture.
                    Dim wo_full_nbr As String = "Op: " & _OPERATION_SEQ_NO & " Pc: " & _PIECE_NO & "<span style=""font-weight:bold;"">   Part Id: </span>" & _PART_ID & "   " & _PART_DESCRIPTION & "  Qty Req: " & _REQ_CALC_QTY.Value.ToString("N2") & "  Issued: " & _REQ_ISSUED_QTY.Value.ToString("N2")
                    t = wo_full_nbr
                Case NodeTypeEnum.ReceiveFromWorkOrder, NodeTypeEnum.ReceiveReturn
                    ' Receipts from a work order and their returns show the work-order base id in
                    ' parentheses; TRX_QTY must have a value, with the same failure path as
                    ' Requirement.
                    Dim wo_full_nbr As String = TRX_TYPE_STRG & " (" & _WORKORDER_BASE_ID & ")  Trx: " & _TRANSACTION_ID & "  Qty: " & TRX_QTY.Value.ToString("N2") & "  Date: " & TRANSACTION_DATE & tracestrg
                    t = wo_full_nbr
                Case NodeTypeEnum.ReceiveFromPO
                    Dim wo_full_nbr As String = TRX_TYPE_STRG & " (" & _PURC_ORDER_ID & ")  Trx: " & _TRANSACTION_ID & "  Qty: " & TRX_QTY.Value.ToString("N2") & "  Date: " & TRANSACTION_DATE & tracestrg
                    t = wo_full_nbr

                ' These transaction types share one layout that shows no source id, only the
                ' transaction type, id, quantity, date and trace suffix.
                Case NodeTypeEnum.IssueReturn, NodeTypeEnum.ShipReturnFromCustomerOrder, NodeTypeEnum.ShipToCustomerOrder, NodeTypeEnum.IssueToWorkOrder,
                    NodeTypeEnum.ReceiveFromUndefinedSource, NodeTypeEnum.AdjustIn, NodeTypeEnum.AdjustOut
                    Dim wo_full_nbr As String = TRX_TYPE_STRG & "  Trx:" & _TRANSACTION_ID & "  Qty: " & TRX_QTY.Value.ToString("N2") & "  Date: " & TRANSACTION_DATE & tracestrg
                    t = wo_full_nbr
                ' WOAlreadyExploded has no case of its own, so it lands here and reads "Unknown
                ' type".
                Case Else
                    t = "Unknown type"
            End Select

            _VisibleText = t
        Catch ex As Exception
            ' Errors are shown in a modal box and not rethrown, so the caller carries on with
            ' whatever text the node had before.
            MsgBox("Error while preparing node text" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a work-order number as base, optional .split and -sub, then /lot, then optional op
    ''' and piece. Example: base W100, split "0", sub "2", lot "1", op 10, piece 0 gives "W100-2/1
    ''' Op: 10".
    ''' </summary>
    Private Function WO_INFO_STG() As String
        Try
            Dim wo_full_nbr As String = ""
            Dim wo_split_nbr As String = ""
            Dim wo_sub_nbr As String = ""
            Dim wo_op_stg As String = ""
            Dim wo_piece_stg As String = ""
            ' Only the literal "0" suppresses the part; a Nothing or empty split or sub still adds
            ' its separator, giving "." or "-" alone.
            If _WORKORDER_SPLIT_ID <> "0" Then
                wo_split_nbr = "." & _WORKORDER_SPLIT_ID
            End If
            If _WORKORDER_SUB_ID <> "0" Then
                wo_sub_nbr = "-" & _WORKORDER_SUB_ID
            End If
            ' With a Nothing value the nullable comparison yields Nothing, which If treats as
            ' false, so a missing op or piece is omitted just like zero.
            If _OPERATION_SEQ_NO <> 0 Then wo_op_stg = " Op: " & _OPERATION_SEQ_NO.ToString()
            If _PIECE_NO <> 0 Then wo_piece_stg = " Pc: " & _PIECE_NO.ToString()

            wo_full_nbr = _WORKORDER_BASE_ID & wo_split_nbr & wo_sub_nbr & "/" & _WORKORDER_LOT_ID & wo_op_stg & wo_piece_stg

            ' An empty or Nothing base id returns "" even though the other parts were already
            ' assembled.
            If _WORKORDER_BASE_ID <> "" Then
                Return wo_full_nbr
            Else
                Return ""
            End If
        Catch ex As Exception
            MsgBox("Error while building WO info" & vbCrLf & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Anything that shows the node through ToString sees VisibleText, which is Nothing until
    ''' UpdateVisibleText has run.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return VisibleText
    End Function
End Class
