Partial Public Class DsTree
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PART_INFODataTable
        Inherits Global.System.Data.TypedTableBase(Of PART_INFORow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsTree = New DsTree()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "PART_INFODataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class CUST_ORDER_INFORow
        Inherits Global.System.Data.DataRow
        
        Private tableCUST_ORDER_INFO As CUST_ORDER_INFODataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCUST_ORDER_INFO = CType(Me.Table,CUST_ORDER_INFODataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CUST_ORDER_ID() As String
            Get
                Return CType(Me(Me.tableCUST_ORDER_INFO.CUST_ORDER_IDColumn),String)
            End Get
            Set
                Me(Me.tableCUST_ORDER_INFO.CUST_ORDER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LINE_NO() As Short
            Get
                Return CType(Me(Me.tableCUST_ORDER_INFO.LINE_NOColumn),Short)
            End Get
            Set
                Me(Me.tableCUST_ORDER_INFO.LINE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableCUST_ORDER_INFO.PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_ID' in table 'CUST_ORDER_INFO' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCUST_ORDER_INFO.PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPART_IDNull() As Boolean
            Return Me.IsNull(Me.tableCUST_ORDER_INFO.PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPART_IDNull()
            Me(Me.tableCUST_ORDER_INFO.PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class WORK_ORDER_INFORow
        Inherits Global.System.Data.DataRow
        
        Private tableWORK_ORDER_INFO As WORK_ORDER_INFODataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableWORK_ORDER_INFO = CType(Me.Table,WORK_ORDER_INFODataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TYPE() As String
            Get
                Return CType(Me(Me.tableWORK_ORDER_INFO.TYPEColumn),String)
            End Get
            Set
                Me(Me.tableWORK_ORDER_INFO.TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BASE_ID() As String
            Get
                Return CType(Me(Me.tableWORK_ORDER_INFO.BASE_IDColumn),String)
            End Get
            Set
                Me(Me.tableWORK_ORDER_INFO.BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LOT_ID() As String
            Get
                Return CType(Me(Me.tableWORK_ORDER_INFO.LOT_IDColumn),String)
            End Get
            Set
                Me(Me.tableWORK_ORDER_INFO.LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SPLIT_ID() As String
            Get
                Return CType(Me(Me.tableWORK_ORDER_INFO.SPLIT_IDColumn),String)
            End Get
            Set
                Me(Me.tableWORK_ORDER_INFO.SPLIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SUB_ID() As String
            Get
                Return CType(Me(Me.tableWORK_ORDER_INFO.SUB_IDColumn),String)
            End Get
            Set
                Me(Me.tableWORK_ORDER_INFO.SUB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableWORK_ORDER_INFO.PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_ID' in table 'WORK_ORDER_INFO' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWORK_ORDER_INFO.PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPART_IDNull() As Boolean
            Return Me.IsNull(Me.tableWORK_ORDER_INFO.PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPART_IDNull()
            Me(Me.tableWORK_ORDER_INFO.PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class REQUIREMENTRow
        Inherits Global.System.Data.DataRow
        
        Private tableREQUIREMENT As REQUIREMENTDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableREQUIREMENT = CType(Me.Table,REQUIREMENTDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_TYPE() As String
            Get
                Return CType(Me(Me.tableREQUIREMENT.WORKORDER_TYPEColumn),String)
            End Get
            Set
                Me(Me.tableREQUIREMENT.WORKORDER_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_BASE_ID() As String
            Get
                Return CType(Me(Me.tableREQUIREMENT.WORKORDER_BASE_IDColumn),String)
            End Get
            Set
                Me(Me.tableREQUIREMENT.WORKORDER_BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_LOT_ID() As String
            Get
                Return CType(Me(Me.tableREQUIREMENT.WORKORDER_LOT_IDColumn),String)
            End Get
            Set
                Me(Me.tableREQUIREMENT.WORKORDER_LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_SPLIT_ID() As String
            Get
                Return CType(Me(Me.tableREQUIREMENT.WORKORDER_SPLIT_IDColumn),String)
            End Get
            Set
                Me(Me.tableREQUIREMENT.WORKORDER_SPLIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WORKORDER_SUB_ID() As String
            Get
                Return CType(Me(Me.tableREQUIREMENT.WORKORDER_SUB_IDColumn),String)
            End Get
            Set
                Me(Me.tableREQUIREMENT.WORKORDER_SUB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OPERATION_SEQ_NO() As Short
            Get
                Return CType(Me(Me.tableREQUIREMENT.OPERATION_SEQ_NOColumn),Short)
            End Get
            Set
                Me(Me.tableREQUIREMENT.OPERATION_SEQ_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PIECE_NO() As Short
            Get
                Return CType(Me(Me.tableREQUIREMENT.PIECE_NOColumn),Short)
            End Get
            Set
                Me(Me.tableREQUIREMENT.PIECE_NOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SUBORD_WO_SUB_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableREQUIREMENT.SUBORD_WO_SUB_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SUBORD_WO_SUB_ID' in table 'REQUIREMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableREQUIREMENT.SUBORD_WO_SUB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableREQUIREMENT.PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_ID' in table 'REQUIREMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableREQUIREMENT.PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CALC_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableREQUIREMENT.CALC_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CALC_QTY' in table 'REQUIREMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableREQUIREMENT.CALC_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ISSUED_QTY() As Decimal
            Get
                Return CType(Me(Me.tableREQUIREMENT.ISSUED_QTYColumn),Decimal)
            End Get
            Set
                Me(Me.tableREQUIREMENT.ISSUED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IsLeg() As String
            Get
                Try 
                    Return CType(Me(Me.tableREQUIREMENT.IsLegColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsLeg' in table 'REQUIREMENT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableREQUIREMENT.IsLegColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSUBORD_WO_SUB_IDNull() As Boolean
            Return Me.IsNull(Me.tableREQUIREMENT.SUBORD_WO_SUB_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSUBORD_WO_SUB_IDNull()
            Me(Me.tableREQUIREMENT.SUBORD_WO_SUB_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPART_IDNull() As Boolean
            Return Me.IsNull(Me.tableREQUIREMENT.PART_IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPART_IDNull()
            Me(Me.tableREQUIREMENT.PART_IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsCALC_QTYNull() As Boolean
            Return Me.IsNull(Me.tableREQUIREMENT.CALC_QTYColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetCALC_QTYNull()
            Me(Me.tableREQUIREMENT.CALC_QTYColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsIsLegNull() As Boolean
            Return Me.IsNull(Me.tableREQUIREMENT.IsLegColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetIsLegNull()
            Me(Me.tableREQUIREMENT.IsLegColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class DEST_TRANSRow
        Inherits Global.System.Data.DataRow
        
        Private tableDEST_TRANS As DEST_TRANSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDEST_TRANS = CType(Me.Table,DEST_TRANSDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DEST_TRANSACTION_ID() As Integer
            Get
                Return CType(Me(Me.tableDEST_TRANS.DEST_TRANSACTION_IDColumn),Integer)
            End Get
            Set
                Me(Me.tableDEST_TRANS.DEST_TRANSACTION_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DEST_WORKORDER_TYPE() As String
            Get
                Try 
                    Return CType(Me(Me.tableDEST_TRANS.DEST_WORKORDER_TYPEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEST_WORKORDER_TYPE' in table 'DEST_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDEST_TRANS.DEST_WORKORDER_TYPEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DEST_WORKORDER_BASE_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDEST_TRANS.DEST_WORKORDER_BASE_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEST_WORKORDER_BASE_ID' in table 'DEST_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDEST_TRANS.DEST_WORKORDER_BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DEST_WORKORDER_LOT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDEST_TRANS.DEST_WORKORDER_LOT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEST_WORKORDER_LOT_ID' in table 'DEST_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDEST_TRANS.DEST_WORKORDER_LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DEST_WORKORDER_SPLIT_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDEST_TRANS.DEST_WORKORDER_SPLIT_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEST_WORKORDER_SPLIT_ID' in table 'DEST_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDEST_TRANS.DEST_WORKORDER_SPLIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DEST_WORKORDER_SUB_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDEST_TRANS.DEST_WORKORDER_SUB_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEST_WORKORDER_SUB_ID' in table 'DEST_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDEST_TRANS.DEST_WORKORDER_SUB_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DEST_CUST_ORDER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableDEST_TRANS.DEST_CUST_ORDER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEST_CUST_ORDER_ID' in table 'DEST_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDEST_TRANS.DEST_CUST_ORDER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DEST_TRX_TYPE_STRG() As String
            Get
                Try 
                    Return CType(Me(Me.tableDEST_TRANS.DEST_TRX_TYPE_STRGColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEST_TRX_TYPE_STRG' in table 'DEST_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDEST_TRANS.DEST_TRX_TYPE_STRGColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableDEST_TRANS.QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'QTY' in table 'DEST_TRANS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDEST_TRANS.QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property COSTED_QTY() As Decimal
            Get
                Return CType(Me(Me.tableDEST_TRANS.COSTED_QTYColumn),Decimal)
            End Get
            Set
                Me(Me.tableDEST_TRANS.COSTED_QTYColumn) = value
            End Set
        End Property
    End Class
    
End Class
