Option Strict Off
Option Explicit On

Partial Public Class DsWIP
    Inherits Global.System.Data.DataSet
    
    Partial Public Class GL_TRANS_DETAILSDataTable
        Inherits Global.System.Data.TypedTableBase(Of GL_TRANS_DETAILSRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewGL_TRANS_DETAILSRow() As GL_TRANS_DETAILSRow
            Return CType(Me.NewRow,GL_TRANS_DETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New GL_TRANS_DETAILSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(GL_TRANS_DETAILSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.TotalColumn.Expression = "Material + Labor + Burden + Service  "
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent GL_TRANS_DETAILSRowChanged(Me, New GL_TRANS_DETAILSRowChangeEvent(CType(e.Row,GL_TRANS_DETAILSRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent GL_TRANS_DETAILSRowChanging(Me, New GL_TRANS_DETAILSRowChangeEvent(CType(e.Row,GL_TRANS_DETAILSRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent GL_TRANS_DETAILSRowDeleted(Me, New GL_TRANS_DETAILSRowChangeEvent(CType(e.Row,GL_TRANS_DETAILSRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent GL_TRANS_DETAILSRowDeleting(Me, New GL_TRANS_DETAILSRowChangeEvent(CType(e.Row,GL_TRANS_DETAILSRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveGL_TRANS_DETAILSRow(ByVal row As GL_TRANS_DETAILSRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsWIP = New DsWIP()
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
            attribute2.FixedValue = "GL_TRANS_DETAILSDataTable"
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
    Partial Public Class WIP_CALCRow
        Inherits Global.System.Data.DataRow
        
        Private tableWIP_CALC As WIP_CALCDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableWIP_CALC = CType(Me.Table,WIP_CALCDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SiteId() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.SiteIdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SiteId' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.SiteIdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BASE_ID() As String
            Get
                Return CType(Me(Me.tableWIP_CALC.BASE_IDColumn),String)
            End Get
            Set
                Me(Me.tableWIP_CALC.BASE_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LOT_ID() As String
            Get
                Return CType(Me(Me.tableWIP_CALC.LOT_IDColumn),String)
            End Get
            Set
                Me(Me.tableWIP_CALC.LOT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SPLIT_ID() As String
            Get
                Return CType(Me(Me.tableWIP_CALC.SPLIT_IDColumn),String)
            End Get
            Set
                Me(Me.tableWIP_CALC.SPLIT_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRX_ACT_MATERIAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.TRX_ACT_MATERIAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRX_ACT_MATERIAL_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.TRX_ACT_MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRX_ACT_BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.TRX_ACT_BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRX_ACT_BURDEN_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.TRX_ACT_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRX_ACT_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.TRX_ACT_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRX_ACT_SERVICE_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.TRX_ACT_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_ACT_LABOR_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.LT_ACT_LABOR_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_ACT_LABOR_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.LT_ACT_LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_ACT_BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.LT_ACT_BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_ACT_BURDEN_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.LT_ACT_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SER_ACT_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.SER_ACT_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SER_ACT_SERVICE_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.SER_ACT_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SER_ACT_BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.SER_ACT_BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SER_ACT_BURDEN_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.SER_ACT_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SER_ACT_FREIGHT() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.SER_ACT_FREIGHTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SER_ACT_FREIGHT' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.SER_ACT_FREIGHTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PAY_MATERIAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.PAY_MATERIAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAY_MATERIAL_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.PAY_MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PAY_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.PAY_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PAY_SERVICE_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.PAY_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WIP_MATERIAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.WIP_MATERIAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WIP_MATERIAL_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.WIP_MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WIP_LABOR_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.WIP_LABOR_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WIP_LABOR_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.WIP_LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WIP_BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.WIP_BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WIP_BURDEN_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.WIP_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WIP_SERVICE_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.WIP_SERVICE_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WIP_SERVICE_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.WIP_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WIP_TOTAL_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.WIP_TOTAL_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WIP_TOTAL_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.WIP_TOTAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TRX_ACT_LABOR_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.TRX_ACT_LABOR_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TRX_ACT_LABOR_COST' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.TRX_ACT_LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property STATUS() As String
            Get
                Return CType(Me(Me.tableWIP_CALC.STATUSColumn),String)
            End Get
            Set
                Me(Me.tableWIP_CALC.STATUSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PART_ID' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DESIRED_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.DESIRED_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESIRED_QTY' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.DESIRED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property RECEIVED_QTY() As Decimal
            Get
                Return CType(Me(Me.tableWIP_CALC.RECEIVED_QTYColumn),Decimal)
            End Get
            Set
                Me(Me.tableWIP_CALC.RECEIVED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property WO_PART_DESC() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.WO_PART_DESCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_PART_DESC' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.WO_PART_DESCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PRODUCT_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.PRODUCT_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRODUCT_CODE' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.PRODUCT_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property COMMODITY_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableWIP_CALC.COMMODITY_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COMMODITY_CODE' in table 'WIP_CALC' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWIP_CALC.COMMODITY_CODEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
