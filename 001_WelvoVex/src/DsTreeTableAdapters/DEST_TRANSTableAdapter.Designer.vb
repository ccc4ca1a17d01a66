Namespace DsTreeTableAdapters

    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class DEST_TRANSTableAdapter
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
            tableMapping.DataSetTable = "DEST_TRANS"
            tableMapping.ColumnMappings.Add("DEST_TRANSACTION_ID", "DEST_TRANSACTION_ID")
            tableMapping.ColumnMappings.Add("DEST_WORKORDER_TYPE", "DEST_WORKORDER_TYPE")
            tableMapping.ColumnMappings.Add("DEST_WORKORDER_BASE_ID", "DEST_WORKORDER_BASE_ID")
            tableMapping.ColumnMappings.Add("DEST_WORKORDER_LOT_ID", "DEST_WORKORDER_LOT_ID")
            tableMapping.ColumnMappings.Add("DEST_WORKORDER_SPLIT_ID", "DEST_WORKORDER_SPLIT_ID")
            tableMapping.ColumnMappings.Add("DEST_WORKORDER_SUB_ID", "DEST_WORKORDER_SUB_ID")
            tableMapping.ColumnMappings.Add("DEST_CUST_ORDER_ID", "DEST_CUST_ORDER_ID")
            tableMapping.ColumnMappings.Add("DEST_TRX_TYPE_STRG", "DEST_TRX_TYPE_STRG")
            tableMapping.ColumnMappings.Add("QTY", "QTY")
            tableMapping.ColumnMappings.Add("COSTED_QTY", "COSTED_QTY")
            tableMapping.ColumnMappings.Add("TRANSACTION_DATE", "TRANSACTION_DATE")
            tableMapping.ColumnMappings.Add("WAREHOUSE_ID", "WAREHOUSE_ID")
            tableMapping.ColumnMappings.Add("LOCATION_ID", "LOCATION_ID")
            tableMapping.ColumnMappings.Add("DESCRIPTION", "DESCRIPTION")
            tableMapping.ColumnMappings.Add("USER_ID", "USER_ID")
            tableMapping.ColumnMappings.Add("PartIdFromTraceInvTrans", "PartIdFromTraceInvTrans")
            tableMapping.ColumnMappings.Add("TRACE_ID", "TRACE_ID")
            tableMapping.ColumnMappings.Add("DEST_OPERATION_SEQ_NO", "DEST_OPERATION_SEQ_NO")
            tableMapping.ColumnMappings.Add("DEST_PIECE_NO", "DEST_PIECE_NO")
            tableMapping.ColumnMappings.Add("DEST_CUST_ORDER_LINE_NO", "DEST_CUST_ORDER_LINE_NO")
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
            Me._commandCollection(0).CommandText = "SELECT        DEST.TRANSACTION_ID AS DEST_TRANSACTION_ID, ISNULL(DEST.WORKORDER_TY"& _ 
                "PE, '') AS DEST_WORKORDER_TYPE, ISNULL(DEST.WORKORDER_BASE_ID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         '') AS DEST_W"& _ 
                "ORKORDER_BASE_ID, ISNULL(DEST.WORKORDER_LOT_ID, '') AS DEST_WORKORDER_LOT_ID, IS"& _ 
                "NULL(DEST.WORKORDER_SPLIT_ID, '') " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         AS DEST_WORKORDER_SPLIT_ID, "& _ 
                "ISNULL(DEST.WORKORDER_SUB_ID, '') AS DEST_WORKORDER_SUB_ID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    "& _ 
                "     ISNULL(CAST(DEST.OPERATION_SEQ_NO AS varchar(5)), '') AS DEST_OPERATION_SEQ_NO, I"& _ 
                "SNULL(CAST(DEST.REQ_PIECE_NO AS varchar(5)), '') " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         "& _ 
                "AS DEST_PIECE_NO, ISNULL(DEST.CUST_ORDER_ID, '') AS DEST_CUST_ORDER_ID, ISNULL(CA"& _ 
                "ST(DEST.CUST_ORDER_LINE_NO AS varchar(5)), '') " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         "& _ 
                "AS DEST_CUST_ORDER_LINE_NO, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ISNULL(CASE DEST.TYPE WHEN"& _ 
                " 'I' THEN (CASE DEST.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE "& _ 
                "(CASE WHEN DEST.CUST_ORDER_ID IS NULL" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                          THEN '"& _ 
                "Issue-Return' ELSE 'Shipment-Return' END) END) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           "& _ 
                "              ELSE (CASE DEST.class WHEN 'R' THEN 'Receipt-Return' WHEN 'A' THEN 'Adju"& _ 
                "st-out' ELSE (CASE WHEN DEST.CUST_ORDER_ID IS NULL " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         "& _ 
                "THEN 'Issue' ELSE 'Shipment' END) END) END, '') AS DEST_TRX_TYPE_STRG, CASE WHEN "& _ 
                "TRACE_INV_TRANS.trace_id IS NULL " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         THEN DES"& _ 
                "T.QTY ELSE TRACE_INV_TRANS.qty END AS QTY, DEST.COSTED_QTY, DEST.TRANSACTION_DATE"& _ 
                ", ISNULL(DEST.WAREHOUSE_ID, '') " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         AS WAREHOUSE_ID, I"& _ 
                "SNULL(DEST.LOCATION_ID, '') AS LOCATION_ID, ISNULL(DEST.DESCRIPTION, '') AS DESCR"& _ 
                "IPTION, ISNULL(DEST.USER_ID, '') AS USER_ID, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         ISNU"& _ 
                "LL(TRACE_INV_TRANS.PART_ID, '') AS PartIdFromTraceInvTrans, ISNULL(TRACE_INV_TRAN"& _ 
                "S.TRACE_ID, '') AS TRACE_ID" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM            INVENTORY_TRANS AS DEST LEFT OUTER JOIN" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         "& _ 
                "TRACE_INV_TRANS ON DEST.TRANSACTION_ID = TRACE_INV_TRANS.TRANSACTION_ID" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WHERE    "& _ 
                "    (ISNULL(DEST.WORKORDER_TYPE, '') LIKE @oDEST_WORKORDER_TYPE) AND (ISNULL(DEST.WO"& _ 
                "RKORDER_BASE_ID, '') " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         LIKE @oDEST_WORKORDER_BASE_ID) "& _ 
                "AND (ISNULL(DEST.WORKORDER_LOT_ID, '') LIKE @oDEST_WORKORDER_LOT_ID) AND " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "       "& _ 
                "                  (ISNULL(DEST.WORKORDER_SPLIT_ID, '') LIKE @oDEST_WORKORDER_SPLIT_ID) AND "& _ 
                "(ISNULL(DEST.WORKORDER_SUB_ID, '') " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         LIKE @oDEST_WOR"& _ 
                "KORDER_SUB_ID) AND (ISNULL(CAST(DEST.OPERATION_SEQ_NO AS varchar(5)), '') LIKE @"& _ 
                "oOPERATION_SEQ_NO) AND " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         (ISNULL(CAST(DEST.REQ_PIECE_NO "& _ 
                "AS varchar(5)), '') LIKE @oREQ_PIECE_NO) AND (ISNULL(DEST.CUST_ORDER_ID, '') LIKE"& _ 
                " @oCUST_ORDER_ID) AND " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         (ISNULL(CAST(DEST.CUST_ORDER_"& _ 
                "LINE_NO AS varchar(5)), '') LIKE @oCUST_ORDER_LINE_NO)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ORDER BY DEST."& _ 
                "TRANSACTION_DATE, DEST_TRANSACTION_ID"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oDEST_WORKORDER_TYPE", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oDEST_WORKORDER_BASE_ID", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oDEST_WORKORDER_LOT_ID", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oDEST_WORKORDER_SPLIT_ID", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oDEST_WORKORDER_SUB_ID", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oOPERATION_SEQ_NO", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oREQ_PIECE_NO", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oCUST_ORDER_ID", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@oCUST_ORDER_LINE_NO", Global.System.Data.SqlDbType.VarChar, 1024, Global.System.Data.ParameterDirection.Input, 0, 0, "", Global.System.Data.DataRowVersion.Current, false, Nothing, "", "", ""))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As DsTree.DEST_TRANSDataTable, ByVal oDEST_WORKORDER_TYPE As String, ByVal oDEST_WORKORDER_BASE_ID As String, ByVal oDEST_WORKORDER_LOT_ID As String, ByVal oDEST_WORKORDER_SPLIT_ID As String, ByVal oDEST_WORKORDER_SUB_ID As String, ByVal oOPERATION_SEQ_NO As String, ByVal oREQ_PIECE_NO As String, ByVal oCUST_ORDER_ID As String, ByVal oCUST_ORDER_LINE_NO As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (oDEST_WORKORDER_TYPE Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oDEST_WORKORDER_TYPE")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(oDEST_WORKORDER_TYPE,String)
            End If
            If (oDEST_WORKORDER_BASE_ID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oDEST_WORKORDER_BASE_ID")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(oDEST_WORKORDER_BASE_ID,String)
            End If
            If (oDEST_WORKORDER_LOT_ID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oDEST_WORKORDER_LOT_ID")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(oDEST_WORKORDER_LOT_ID,String)
            End If
            If (oDEST_WORKORDER_SPLIT_ID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oDEST_WORKORDER_SPLIT_ID")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(oDEST_WORKORDER_SPLIT_ID,String)
            End If
            If (oDEST_WORKORDER_SUB_ID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oDEST_WORKORDER_SUB_ID")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(oDEST_WORKORDER_SUB_ID,String)
            End If
            If (oOPERATION_SEQ_NO Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oOPERATION_SEQ_NO")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(oOPERATION_SEQ_NO,String)
            End If
            If (oREQ_PIECE_NO Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oREQ_PIECE_NO")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(oREQ_PIECE_NO,String)
            End If
            If (oCUST_ORDER_ID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oCUST_ORDER_ID")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(oCUST_ORDER_ID,String)
            End If
            If (oCUST_ORDER_LINE_NO Is Nothing) Then
                Throw New Global.System.ArgumentNullException("oCUST_ORDER_LINE_NO")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(oCUST_ORDER_LINE_NO,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
    End Class
End Namespace
