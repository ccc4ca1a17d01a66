Namespace DsTreeTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class SOUR_TRANSTableAdapter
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
            tableMapping.DataSetTable = "SOUR_TRANS"
            tableMapping.ColumnMappings.Add("OUT_TRANS_ID", "OUT_TRANS_ID")
            tableMapping.ColumnMappings.Add("SOUR_TRANSACTION_ID", "SOUR_TRANSACTION_ID")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_TYPE", "SOUR_WORKORDER_TYPE")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_BASE_ID", "SOUR_WORKORDER_BASE_ID")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_LOT_ID", "SOUR_WORKORDER_LOT_ID")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_SPLIT_ID", "SOUR_WORKORDER_SPLIT_ID")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_SUB_ID", "SOUR_WORKORDER_SUB_ID")
            tableMapping.ColumnMappings.Add("SOUR_OPERATION_SEQ_NO", "SOUR_OPERATION_SEQ_NO")
            tableMapping.ColumnMappings.Add("SOUR_REQ_PIECE_NO", "SOUR_REQ_PIECE_NO")
            tableMapping.ColumnMappings.Add("SOUR_CUST_ORDER_ID", "SOUR_CUST_ORDER_ID")
            tableMapping.ColumnMappings.Add("SOUR_CUST_ORDER_LINE_NO", "SOUR_CUST_ORDER_LINE_NO")
            tableMapping.ColumnMappings.Add("SOUR_PURC_ORDER_ID", "SOUR_PURC_ORDER_ID")
            tableMapping.ColumnMappings.Add("SOUR_PURC_ORDER_LINE_NO", "SOUR_PURC_ORDER_LINE_NO")
            tableMapping.ColumnMappings.Add("SOUR_PART_ID", "SOUR_PART_ID")
            tableMapping.ColumnMappings.Add("SOUR_TRX_TYPE_STRG", "SOUR_TRX_TYPE_STRG")
            tableMapping.ColumnMappings.Add("SOUR_QTY", "SOUR_QTY")
            tableMapping.ColumnMappings.Add("SOUR_COSTED_QTY", "SOUR_COSTED_QTY")
            tableMapping.ColumnMappings.Add("SOUR_TRANSACTION_DATE", "SOUR_TRANSACTION_DATE")
            tableMapping.ColumnMappings.Add("SOUR_WAREHOUSE_ID", "SOUR_WAREHOUSE_ID")
            tableMapping.ColumnMappings.Add("SOUR_LOCATION_ID", "SOUR_LOCATION_ID")
            tableMapping.ColumnMappings.Add("SOUR_DESCRIPTION", "SOUR_DESCRIPTION")
            tableMapping.ColumnMappings.Add("SOUR_USER_ID", "SOUR_USER_ID")
            tableMapping.ColumnMappings.Add("IsCoProduct", "IsCoProduct")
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
            Me._commandCollection(0).CommandText = "SELECT        INV_TRANS_DIST.OUT_TRANS_ID, SOUR.TRANSACTION_ID AS SOUR_TRANSACTION_ID," & _ 
                " ISNULL(SOUR.WORKORDER_TYPE, '') AS SOUR_WORKORDER_TYPE, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                       " & _ 
                "  ISNULL(SOUR.WORKORDER_BASE_ID, '') AS SOUR_WORKORDER_BASE_ID, ISNULL(SOUR.WORKORD" & _ 
                "ER_LOT_ID, '') AS SOUR_WORKORDER_LOT_ID, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                       " & _ 
                "  ISNULL(SOUR.WORKORDER_SPLIT_ID, '') AS SOUR_WORKORDER_SPLIT_ID, ISNULL(SOUR.WORKOR" & _ 
                "DER_SUB_ID, '') AS SOUR_WORKORDER_SUB_ID, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                       " & _ 
                "  ISNULL(SOUR.OPERATION_SEQ_NO, 0) AS SOUR_OPERATION_SEQ_NO, ISNULL(SOUR.REQ_PIECE_" & _ 
                "NO, 0) AS SOUR_REQ_PIECE_NO, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ISNULL(SOUR.CUST_ORD" & _ 
                "ER_ID, '') AS SOUR_CUST_ORDER_ID, ISNULL(SOUR.CUST_ORDER_LINE_NO, 0) AS SOUR_CUST_" & _ 
                "ORDER_LINE_NO, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ISNULL(SOUR.PURC_ORDER_ID, '') AS SOUR_PURC_ORDER_ID, IS" & _ 
                "NULL(SOUR.PURC_ORDER_LINE_NO, 0) AS SOUR_PURC_ORDER_LINE_NO, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ISNUL" & _ 
                "L(SOUR.PART_ID, '') AS SOUR_PART_ID, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ISNULL(CASE SOUR.T" & _ 
                "YPE WHEN 'I' THEN (CASE SOUR.class WHEN 'R' THEN (CASE WHEN SOUR.WORKORDER_BASE_I" & _ 
                "D IS NOT NULL " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         THEN 'Receipt From WO' ELSE (CASE WHEN SOUR.PURC_ORDER_ID " & _ 
                "IS NOT NULL THEN 'Receipt From PO' ELSE 'Receipt' END) END) " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                     " & _ 
                "    WHEN 'A' THEN 'Adjust-in' ELSE (CASE WHEN SOUR.CUST_ORDER_ID IS NULL THEN 'Is" & _ 
                "sue-Return' ELSE 'Shipment-Return' END) END) " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ELSE (CASE" & _ 
                " SOUR.class WHEN 'R' THEN 'Receipt-Return' WHEN 'A' THEN 'Adjust-out' ELSE (CASE " & _ 
                "WHEN SOUR.CUST_ORDER_ID IS NULL " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         THEN 'Issue' ELSE 'Shipment' " & _ 
                "END) END) END, '') AS SOUR_TRX_TYPE_STRG, SOUR.QTY AS SOUR_QTY, SOUR.COSTED_QTY A" & _ 
                "S SOUR_COSTED_QTY, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         SOUR.TRANSACTION_DATE AS SOUR_TRANSACTION_" & _ 
                "DATE, ISNULL(SOUR.WAREHOUSE_ID, '') AS SOUR_WAREHOUSE_ID, ISNULL(SOUR.LOCATION_ID," & _ 
                " '') " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         AS SOUR_LOCATION_ID, ISNULL(SOUR.DESCRIPTION, '') AS SOUR_DESCRIPTION," & _ 
                " ISNULL(SOUR.USER_ID, '') AS SOUR_USER_ID, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         CASE WHEN CO_P" & _ 
                "RODUCT.WORKORDER_TYPE IS NULL THEN 'N' ELSE 'Y' END AS IsCoProduct" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM            I" & _ 
                "NVENTORY_TRANS AS SOUR INNER JOIN" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         INV_TRANS_DIST ON SO" & _ 
                "UR.TRANSACTION_ID = INV_TRANS_DIST.IN_TRANS_ID LEFT OUTER JOIN" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                       " & _ 
                "  CO_PRODUCT ON SOUR.WORKORDER_TYPE = CO_PRODUCT.WORKORDER_TYPE AND " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                   " & _ 
                "      SOUR.WORKORDER_BASE_ID = CO_PRODUCT.WORKORDER_BASE_ID AND SOUR.WORKORDER_LOT_ID" & _ 
                " = CO_PRODUCT.WORKORDER_LOT_ID AND " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         SOUR.WORKORDER_SPLIT_I" & _ 
                "D = CO_PRODUCT.WORKORDER_SPLIT_ID AND SOUR.WORKORDER_SUB_ID = CO_PRODUCT.WORKORDE" & _ 
                "R_SUB_ID AND " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         SOUR.PART_ID = CO_PRODUCT.PART_ID" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WHERE        (INV_TRA" & _ 
                "NS_DIST.OUT_TRANS_ID = @oOUT_TRANS_ID)" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ORDER BY SOUR_TRANSACTION_DATE, SOUR_TR" & _ 
                "ANSACTION_ID"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oOUT_TRANS_ID", Global.System.Data.SqlDbType.Int, 4, Global.System.Data.ParameterDirection.Input, 0, 0, "OUT_TRANS_ID", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As DsTree.SOUR_TRANSDataTable, ByVal oOUT_TRANS_ID As Integer) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(oOUT_TRANS_ID,Integer)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
    End Class
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class SOUR_FOR_PART_AND_TRACETableAdapter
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
            tableMapping.DataSetTable = "SOUR_FOR_PART_AND_TRACE"
            tableMapping.ColumnMappings.Add("PART_ID", "PART_ID")
            tableMapping.ColumnMappings.Add("TRACE_ID", "TRACE_ID")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_TYPE", "SOUR_WORKORDER_TYPE")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_BASE_ID", "SOUR_WORKORDER_BASE_ID")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_LOT_ID", "SOUR_WORKORDER_LOT_ID")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_SPLIT_ID", "SOUR_WORKORDER_SPLIT_ID")
            tableMapping.ColumnMappings.Add("SOUR_CUST_ORDER_ID", "SOUR_CUST_ORDER_ID")
            tableMapping.ColumnMappings.Add("SOUR_CUST_ORDER_LINE_NO", "SOUR_CUST_ORDER_LINE_NO")
            tableMapping.ColumnMappings.Add("SOUR_PURC_ORDER_ID", "SOUR_PURC_ORDER_ID")
            tableMapping.ColumnMappings.Add("SOUR_PURC_ORDER_LINE_NO", "SOUR_PURC_ORDER_LINE_NO")
            tableMapping.ColumnMappings.Add("SOUR_IBT_ID", "SOUR_IBT_ID")
            tableMapping.ColumnMappings.Add("SOUR_IBT_LINE_NO", "SOUR_IBT_LINE_NO")
            tableMapping.ColumnMappings.Add("SOUR_TRX_TYPE_STRG", "SOUR_TRX_TYPE_STRG")
            tableMapping.ColumnMappings.Add("SOUR_TRANSACTION_DATE", "SOUR_TRANSACTION_DATE")
            tableMapping.ColumnMappings.Add("SOUR_WORKORDER_SUB_ID", "SOUR_WORKORDER_SUB_ID")
            tableMapping.ColumnMappings.Add("SOUR_QTY", "SOUR_QTY")
            tableMapping.ColumnMappings.Add("SOUR_TRANSACTION_ID", "SOUR_TRANSACTION_ID")
            tableMapping.ColumnMappings.Add("IsCoProduct", "IsCoProduct")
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
            Me._commandCollection(0).CommandText = "SELECT        ISNULL(INVENTORY_TRANS.WORKORDER_TYPE, '') AS SOUR_WORKORDER_T" & _ 
                "YPE, ISNULL(INVENTORY_TRANS.WORKORDER_BASE_ID, '') " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         AS SOUR_WO" & _ 
                "RKORDER_BASE_ID, ISNULL(INVENTORY_TRANS.WORKORDER_LOT_ID, '') AS SOUR_WORKORDER_L" & _ 
                "OT_ID, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ISNULL(INVENTORY_TRANS.WORKORDER_SPLIT_ID, '') AS SOUR_WORKORDER_SPLIT_I" & _ 
                "D, ISNULL(INVENTORY_TRANS.WORKORDER_SUB_ID, '') " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         AS SOUR_WORKORDER_SUB_ID, " & _ 
                "ISNULL(INVENTORY_TRANS.CUST_ORDER_ID, '') AS SOUR_CUST_ORDER_ID, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "         " & _ 
                "                ISNULL(INVENTORY_TRANS.CUST_ORDER_LINE_NO, 0) AS SOUR_CUST_ORDER_LINE_NO, ISN" & _ 
                "ULL(INVENTORY_TRANS.PURC_ORDER_ID, '') " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         AS SOUR_PURC_ORD" & _ 
                "ER_ID, ISNULL(INVENTORY_TRANS.PURC_ORDER_LINE_NO, 0) AS SOUR_PURC_ORDER_LINE_NO, " & _ 
                "ISNULL(INVENTORY_TRANS.IBT_ID, '') " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         AS SOUR_IBT_ID, ISNULL(INVENT" & _ 
                "ORY_TRANS.IBT_LINE_NO, 0) AS SOUR_IBT_LINE_NO, INVENTORY_TRANS.PART_ID, TRACE_INV" & _ 
                "_TRANS.TRACE_ID, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         TRACE_INV_TRANS.QTY AS SOUR_QTY, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                     " & _ 
                "    ISNULL(CASE INVENTORY_TRANS.TYPE WHEN 'I' THEN (CASE INVENTORY_TRANS.class WHEN " & _ 
                "'R' THEN (CASE WHEN INVENTORY_TRANS.WORKORDER_BASE_ID" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                          IS NOT" & _ 
                " NULL THEN 'Receipt From WO' ELSE (CASE WHEN INVENTORY_TRANS.PURC_ORDER_ID IS NOT " & _ 
                "NULL THEN 'Receipt From PO' ELSE 'Receipt' END) END) " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         WHEN '" & _ 
                "A' THEN 'Adjust-in' ELSE (CASE WHEN INVENTORY_TRANS.CUST_ORDER_ID IS NULL THEN 'Is" & _ 
                "sue-Return' ELSE 'Shipment-Return' END) END) " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ELSE (CASE " & _ 
                "INVENTORY_TRANS.class WHEN 'R' THEN 'Receipt-Return' WHEN 'A' THEN 'Adjust-out' E" & _ 
                "LSE (CASE WHEN INVENTORY_TRANS.CUST_ORDER_ID IS NULL" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                          THEN 'I" & _ 
                "ssue' ELSE 'Shipment' END) END) END, '') AS SOUR_TRX_TYPE_STRG, INVENTORY_TRANS.T" & _ 
                "RANSACTION_DATE AS SOUR_TRANSACTION_DATE, " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         INVENTORY_TRAN" & _ 
                "S.TRANSACTION_ID AS SOUR_TRANSACTION_ID, CASE WHEN CO_PRODUCT.WORKORDER_TYPE IS N" & _ 
                "ULL " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         THEN 'N' ELSE 'Y' END AS IsCoProduct" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM           " & _ 
                " INVENTORY_TRANS INNER JOIN" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         TRACE_INV_TRANS ON INVENTORY_TRANS" & _ 
                ".TRANSACTION_ID = TRACE_INV_TRANS.TRANSACTION_ID LEFT OUTER JOIN" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         " & _ 
                "CO_PRODUCT ON INVENTORY_TRANS.WORKORDER_TYPE = CO_PRODUCT.WORKORDER_TYPE AND " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    " & _ 
                "     INVENTORY_TRANS.WORKORDER_BASE_ID = CO_PRODUCT.WORKORDER_BASE_ID AND " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                      " & _ 
                "   INVENTORY_TRANS.WORKORDER_LOT_ID = CO_PRODUCT.WORKORDER_LOT_ID AND " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         IN" & _ 
                "VENTORY_TRANS.WORKORDER_SPLIT_ID = CO_PRODUCT.WORKORDER_SPLIT_ID AND " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         IN" & _ 
                "VENTORY_TRANS.WORKORDER_SUB_ID = CO_PRODUCT.WORKORDER_SUB_ID AND INVENTORY_TRANS.PA" & _ 
                "RT_ID = CO_PRODUCT.PART_ID" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WHERE        (TRACE_INV_TRANS.PART_ID = @oPART_ID) AND (TRAC" & _ 
                "E_INV_TRANS.TRACE_ID = @oTRACE_ID) AND (INVENTORY_TRANS.TYPE = 'I') AND " &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    " & _ 
                "     (INVENTORY_TRANS.CLASS = 'R')" &Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ORDER BY SOUR_TRANSACTION_DATE, SOUR_TRANSACT" & _ 
                "ION_ID"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oPART_ID", Global.System.Data.SqlDbType.VarChar, 30, Global.System.Data.ParameterDirection.Input, 0, 0, "PART_ID", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oTRACE_ID", Global.System.Data.SqlDbType.VarChar, 30, Global.System.Data.ParameterDirection.Input, 0, 0, "TRACE_ID", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As DsTree.SOUR_FOR_PART_AND_TRACEDataTable, ByVal oPART_ID As String, ByVal oTRACE_ID As String) As Integer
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
