Option Strict Off
Option Explicit On

Partial Public Class DsPartTracing
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AUX_EXPORT_TREERow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetINFONull()
            Me(Me.tableAUX_EXPORT_TREE.INFOColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPART_IDNull() As Boolean
            Return Me.IsNull(Me.tableAUX_EXPORT_TREE.PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPART_IDNull()
            Me(Me.tableAUX_EXPORT_TREE.PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPART_DESCNull() As Boolean
            Return Me.IsNull(Me.tableAUX_EXPORT_TREE.PART_DESCColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPART_DESCNull()
            Me(Me.tableAUX_EXPORT_TREE.PART_DESCColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTRACE_IDNull() As Boolean
            Return Me.IsNull(Me.tableAUX_EXPORT_TREE.TRACE_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTRACE_IDNull()
            Me(Me.tableAUX_EXPORT_TREE.TRACE_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTRX_TYPENull() As Boolean
            Return Me.IsNull(Me.tableAUX_EXPORT_TREE.TRX_TYPEColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTRX_TYPENull()
            Me(Me.tableAUX_EXPORT_TREE.TRX_TYPEColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsQTYNull() As Boolean
            Return Me.IsNull(Me.tableAUX_EXPORT_TREE.QTYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetQTYNull()
            Me(Me.tableAUX_EXPORT_TREE.QTYColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class T_PART_TRACINGRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As T_PART_TRACINGRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As T_PART_TRACINGRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As T_PART_TRACINGRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class T_TRACES_GENERATED_BY_WORowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As T_TRACES_GENERATED_BY_WORow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As T_TRACES_GENERATED_BY_WORow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As T_TRACES_GENERATED_BY_WORow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class T_ECNRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As T_ECNRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As T_ECNRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As T_ECNRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class TRACES_FOR_PARTRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As TRACES_FOR_PARTRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As TRACES_FOR_PARTRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As TRACES_FOR_PARTRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Class AUX_EXPORT_TREERowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As AUX_EXPORT_TREERow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal row As AUX_EXPORT_TREERow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Row() As AUX_EXPORT_TREERow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub T_PART_TRACINGRowChangeEventHandler(ByVal sender As Object, ByVal e As T_PART_TRACINGRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub T_TRACES_GENERATED_BY_WORowChangeEventHandler(ByVal sender As Object, ByVal e As T_TRACES_GENERATED_BY_WORowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub T_ECNRowChangeEventHandler(ByVal sender As Object, ByVal e As T_ECNRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub TRACES_FOR_PARTRowChangeEventHandler(ByVal sender As Object, ByVal e As TRACES_FOR_PARTRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
    Public Delegate Sub AUX_EXPORT_TREERowChangeEventHandler(ByVal sender As Object, ByVal e As AUX_EXPORT_TREERowChangeEvent)
End Class

Namespace DsPartTracingTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Partial Public Class T_PART_TRACINGTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _transaction As Global.System.Data.SqlClient.SqlTransaction
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Property Transaction() As Global.System.Data.SqlClient.SqlTransaction
            Get
                Return Me._transaction
            End Get
            Set
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "T_PART_TRACING"
            tableMapping.ColumnMappings.Add("PART_ID", "PART_ID")
            tableMapping.ColumnMappings.Add("TRACE_ID", "TRACE_ID")
            tableMapping.ColumnMappings.Add("TRANSACTION_ID", "TRANSACTION_ID")
            tableMapping.ColumnMappings.Add("WORKORDER_TYPE", "WORKORDER_TYPE")
            tableMapping.ColumnMappings.Add("WORKORDER_BASE_ID", "WORKORDER_BASE_ID")
            tableMapping.ColumnMappings.Add("WORKORDER_LOT_ID", "WORKORDER_LOT_ID")
            tableMapping.ColumnMappings.Add("WORKORDER_SPLIT_ID", "WORKORDER_SPLIT_ID")
            tableMapping.ColumnMappings.Add("WORKORDER_SUB_ID", "WORKORDER_SUB_ID")
            tableMapping.ColumnMappings.Add("CUST_ORDER_ID", "CUST_ORDER_ID")
            tableMapping.ColumnMappings.Add("CUST_ORDER_LINE_NO", "CUST_ORDER_LINE_NO")
            tableMapping.ColumnMappings.Add("PURC_ORDER_ID", "PURC_ORDER_ID")
            tableMapping.ColumnMappings.Add("PURC_ORDER_LINE_NO", "PURC_ORDER_LINE_NO")
            tableMapping.ColumnMappings.Add("TYPE", "TYPE")
            tableMapping.ColumnMappings.Add("CLASS", "CLASS")
            tableMapping.ColumnMappings.Add("QTY", "QTY")
            tableMapping.ColumnMappings.Add("TRANSACTION_DATE", "TRANSACTION_DATE")
            tableMapping.ColumnMappings.Add("WAREHOUSE_ID", "WAREHOUSE_ID")
            tableMapping.ColumnMappings.Add("LOCATION_ID", "LOCATION_ID")
            tableMapping.ColumnMappings.Add("Trx_Description", "Trx_Description")
            tableMapping.ColumnMappings.Add("USER_ID", "USER_ID")
            tableMapping.ColumnMappings.Add("IBT_ID", "IBT_ID")
            tableMapping.ColumnMappings.Add("IBT_LINE_NO", "IBT_LINE_NO")
            tableMapping.ColumnMappings.Add("StillInStock", "StillInStock")
            tableMapping.ColumnMappings.Add("PartDescription", "PartDescription")
            tableMapping.ColumnMappings.Add("OPERATION_SEQ_NO", "OPERATION_SEQ_NO")
            tableMapping.ColumnMappings.Add("REQ_PIECE_NO", "REQ_PIECE_NO")
            tableMapping.ColumnMappings.Add("TransactionType", "TransactionType")
            tableMapping.ColumnMappings.Add("STOCK_UM", "STOCK_UM")
            tableMapping.ColumnMappings.Add("PRODUCT_CODE", "PRODUCT_CODE")
            tableMapping.ColumnMappings.Add("COMMODITY_CODE", "COMMODITY_CODE")
            tableMapping.ColumnMappings.Add("FABRICATED", "FABRICATED")
            tableMapping.ColumnMappings.Add("PURCHASED", "PURCHASED")
            tableMapping.ColumnMappings.Add("WO_STATUS", "WO_STATUS")
            tableMapping.ColumnMappings.Add("WO_DESIRED_QTY", "WO_DESIRED_QTY")
            tableMapping.ColumnMappings.Add("WO_RECEIVED_QTY", "WO_RECEIVED_QTY")
            tableMapping.ColumnMappings.Add("TRACE_INV_TRANS_QTY", "TRACE_INV_TRANS_QTY")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = My.MySettings.Default.Cstring
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT     TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, TRACE_INV_TRANS.TRANSA"& _ 
                "CTION_ID, ISNULL(INVENTORY_TRANS.WORKORDER_TYPE, '') "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      AS WORKORDER_TYPE, ISNULL(INVENTORY_TRANS.WORKORDER_BASE_ID," & _ 
                " '') AS WORKORDER_BASE_ID, ISNULL(INVENTORY_TRANS.WORKORDER_LOT_ID, '') "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      AS"& _ 
                " WORKORDER_LOT_ID, ISNULL(INVENTORY_TRANS.WORKORDER_SPLIT_ID, '') AS WORKORDER_SP"& _ 
                "LIT_ID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      ISNULL(INVENTORY_TRANS.WORKORDER_SUB_ID, '') AS WORKORDER_SUB_ID, ISNU"& _ 
                "LL(INVENTORY_TRANS.CUST_ORDER_ID, '') AS CUST_ORDER_ID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      ISNULL("& _ 
                "INVENTORY_TRANS.CUST_ORDER_LINE_NO, 0) AS CUST_ORDER_LINE_NO, ISNULL(INVENTORY_TR"& _ 
                "ANS.PURC_ORDER_ID, '') AS PURC_ORDER_ID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      ISNULL(INVENTORY_TRANS.PURC_ORDER_LINE_"& _ 
                "NO, 0) AS PURC_ORDER_LINE_NO, INVENTORY_TRANS.TYPE, INVENTORY_TRANS.CLASS, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                   "& _ 
                "   INVENTORY_TRANS.QTY, INVENTORY_TRANS.TRANSACTION_DATE, ISNULL(INVENTORY_TRANS.WA"& _ 
                "REHOUSE_ID, '') AS WAREHOUSE_ID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      ISNULL(INVENTORY_TRANS.LOCATION_ID, '') AS L"& _ 
                "OCATION_ID, ISNULL(INVENTORY_TRANS.DESCRIPTION, '') AS Trx_Description, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      ISN"& _ 
                "ULL(INVENTORY_TRANS.USER_ID, '') AS USER_ID, ISNULL(INVENTORY_TRANS.IBT_ID, '') AS"& _ 
                " IBT_ID, ISNULL(INVENTORY_TRANS.IBT_LINE_NO, 0) "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      AS IBT_LINE_NO, TRACE.IN_QTY - T"& _ 
                "RACE.OUT_QTY AS StillInStock, ISNULL(PART.DESCRIPTION, '') AS PartDescription, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                    "& _ 
                "  ISNULL(INVENTORY_TRANS.OPERATION_SEQ_NO, '-') AS OPERATION_SEQ_NO, ISNULL(INVENTO"& _ 
                "RY_TRANS.REQ_PIECE_NO, '-') AS REQ_PIECE_NO, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      CASE INVENTORY_TRANS.TYPE WHEN 'I' "& _ 
                "THEN (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in'"& _ 
                " ELSE (CASE WHEN inventory_trans.CUST_ORDER_ID"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                       IS NULL THEN 'Issue-Return' E"& _ 
                "LSE 'Shipment-Return' END) END) "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      ELSE (CASE INVENTORY_TRANS.class WHEN 'R' THEN 'Receip"& _ 
                "t-Return' WHEN 'A' THEN 'Adjust-out' ELSE (CASE WHEN inventory_trans.CUST_ORDER_I"& _ 
                "D IS NULL "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      THEN 'Issue' ELSE 'Shipment' END) END) END AS TransactionTy"& _ 
                "pe, ISNULL(PART.STOCK_UM, '') AS STOCK_UM, ISNULL(PART.PRODUCT_CODE, '') "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                   "& _ 
                "   AS PRODUCT_CODE, ISNULL(PART.COMMODITY_CODE, '') AS COMMODITY_CODE, ISNULL(PART.F"& _ 
                "ABRICATED, '') AS FABRICATED, ISNULL(PART.PURCHASED, '') "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      AS PURCHASED, ISNULL(WORK_ORDER."& _ 
                "STATUS, '') AS WO_STATUS, ISNULL(WORK_ORDER.DESIRED_QTY, 0) AS WO_DESIRED_QTY, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                " & _ 
                "      ISNULL(WORK_ORDER.RECEIVED_QTY, 0) AS WO_RECEIVED_QTY, ABS(TRACE_INV_TRANS.QTY)"& _ 
                " AS TRACE_INV_TRANS_QTY"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FROM         TRACE_INV_TRANS INNER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  "& _ 
                "                    INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVEN"& _ 
                "TORY_TRANS.TRANSACTION_ID INNER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      TRACE ON TRACE_INV_TRANS.PART_ID = TRAC"& _ 
                "E.PART_ID AND TRACE_INV_TRANS.TRACE_ID = TRACE.ID INNER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      PART ON TRACE_I"& _ 
                "NV_TRANS.PART_ID = PART.ID LEFT OUTER JOIN"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      WORK_ORDER ON INVENTORY_TRANS.WORKOR"& _ 
                "DER_TYPE = WORK_ORDER.TYPE AND "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      INVENTORY_TRANS.WORKORDER_BASE_ID = WORK_ORDER.B"& _ 
                "ASE_ID AND INVENTORY_TRANS.WORKORDER_LOT_ID = WORK_ORDER.LOT_ID AND "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                      INVENTO"& _ 
                "RY_TRANS.WORKORDER_SPLIT_ID = WORK_ORDER.SPLIT_ID AND INVENTORY_TRANS.WORKORDER_S"& _ 
                "UB_ID = WORK_ORDER.SUB_ID"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"WHERE     (TRACE_INV_TRANS.PART_ID LIKE @oPART_ID) AND"& _ 
                " (INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL) AND (TRACE_INV_TRANS.TRACE_ID LIKE @"& _ 
                "oTRACE_ID)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ORDER BY TRACE_INV_TRANS.TRANSACTION_ID, TRACE_INV_TRANS.PART_ID"& _ 
                ", TRACE_INV_TRANS.TRACE_ID"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oPART_ID", Global.System.Data.SqlDbType.VarChar, 30, Global.System.Data.ParameterDirection.Input, 0, 0, "PART_ID", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oTRACE_ID", Global.System.Data.SqlDbType.VarChar, 30, Global.System.Data.ParameterDirection.Input, 0, 0, "TRACE_ID", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As DsPartTracing.T_PART_TRACINGDataTable, ByVal oPART_ID As String, ByVal oTRACE_ID As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (oPART_ID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oPART_ID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(oPART_ID,String)
            End If
            If (oTRACE_ID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oTRACE_ID")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(oTRACE_ID,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
    End Class
    
End Namespace
