Option Strict Off
Option Explicit On

Partial Public Class DsInventory
    Inherits Global.System.Data.DataSet
    
    Partial Public Class INV_BALANCE_BY_GLDataTable
        Inherits Global.System.Data.TypedTableBase(Of INV_BALANCE_BY_GLRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event INV_BALANCE_BY_GLRowDeleted As INV_BALANCE_BY_GLRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddINV_BALANCE_BY_GLRow(ByVal row As INV_BALANCE_BY_GLRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddINV_BALANCE_BY_GLRow(ByVal SiteId As String, ByVal Account As String, ByVal DESCRIPTION As String, ByVal TYPE As String, ByVal Material As Decimal, ByVal Labor As Decimal, ByVal Burden As Decimal, ByVal Service As Decimal, ByVal Total As Decimal, ByVal GLBalance As Decimal, ByVal Difference As Decimal, ByVal TotalOtherPostingDate As Decimal, ByVal GLBalanceOtherPostingDate As Decimal, ByVal DifferenceOtherPostingDate As Decimal) As INV_BALANCE_BY_GLRow
            Dim rowINV_BALANCE_BY_GLRow As INV_BALANCE_BY_GLRow = CType(Me.NewRow,INV_BALANCE_BY_GLRow)
            Dim columnValuesArray() As Object = New Object() {SiteId, Account, DESCRIPTION, TYPE, Material, Labor, Burden, Service, Total, GLBalance, Difference, TotalOtherPostingDate, GLBalanceOtherPostingDate, DifferenceOtherPostingDate}
            rowINV_BALANCE_BY_GLRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowINV_BALANCE_BY_GLRow)
            Return rowINV_BALANCE_BY_GLRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddINV_BALANCE_BY_GLRow(ByVal SiteId As String, ByVal Account As String, ByVal DESCRIPTION As String, ByVal TYPE As String, ByVal Material As Decimal, ByVal Labor As Decimal, ByVal Burden As Decimal, ByVal Service As Decimal, ByVal GLBalance As Decimal, ByVal TotalOtherPostingDate As Decimal, ByVal GLBalanceOtherPostingDate As Decimal) As INV_BALANCE_BY_GLRow
            Dim rowINV_BALANCE_BY_GLRow As INV_BALANCE_BY_GLRow = CType(Me.NewRow,INV_BALANCE_BY_GLRow)
            Dim columnValuesArray() As Object = New Object() {SiteId, Account, DESCRIPTION, TYPE, Material, Labor, Burden, Service, Nothing, GLBalance, Nothing, TotalOtherPostingDate, GLBalanceOtherPostingDate, Nothing}
            rowINV_BALANCE_BY_GLRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowINV_BALANCE_BY_GLRow)
            Return rowINV_BALANCE_BY_GLRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As INV_BALANCE_BY_GLDataTable = CType(MyBase.Clone,INV_BALANCE_BY_GLDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New INV_BALANCE_BY_GLDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSiteId = MyBase.Columns("SiteId")
            Me.columnAccount = MyBase.Columns("Account")
            Me.columnDESCRIPTION = MyBase.Columns("DESCRIPTION")
            Me.columnTYPE = MyBase.Columns("TYPE")
            Me.columnMaterial = MyBase.Columns("Material")
            Me.columnLabor = MyBase.Columns("Labor")
            Me.columnBurden = MyBase.Columns("Burden")
            Me.columnService = MyBase.Columns("Service")
            Me.columnTotal = MyBase.Columns("Total")
            Me.columnGLBalance = MyBase.Columns("GLBalance")
            Me.columnDifference = MyBase.Columns("Difference")
            Me.columnTotalOtherPostingDate = MyBase.Columns("TotalOtherPostingDate")
            Me.columnGLBalanceOtherPostingDate = MyBase.Columns("GLBalanceOtherPostingDate")
            Me.columnDifferenceOtherPostingDate = MyBase.Columns("DifferenceOtherPostingDate")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSiteId = New Global.System.Data.DataColumn("SiteId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSiteId)
            Me.columnAccount = New Global.System.Data.DataColumn("Account", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAccount)
            Me.columnDESCRIPTION = New Global.System.Data.DataColumn("DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPTION)
            Me.columnTYPE = New Global.System.Data.DataColumn("TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTYPE)
            Me.columnMaterial = New Global.System.Data.DataColumn("Material", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaterial)
            Me.columnLabor = New Global.System.Data.DataColumn("Labor", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLabor)
            Me.columnBurden = New Global.System.Data.DataColumn("Burden", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBurden)
            Me.columnService = New Global.System.Data.DataColumn("Service", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnService)
            Me.columnTotal = New Global.System.Data.DataColumn("Total", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotal)
            Me.columnGLBalance = New Global.System.Data.DataColumn("GLBalance", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGLBalance)
            Me.columnDifference = New Global.System.Data.DataColumn("Difference", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDifference)
            Me.columnTotalOtherPostingDate = New Global.System.Data.DataColumn("TotalOtherPostingDate", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalOtherPostingDate)
            Me.columnGLBalanceOtherPostingDate = New Global.System.Data.DataColumn("GLBalanceOtherPostingDate", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGLBalanceOtherPostingDate)
            Me.columnDifferenceOtherPostingDate = New Global.System.Data.DataColumn("DifferenceOtherPostingDate", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDifferenceOtherPostingDate)
            Me.columnSiteId.DefaultValue = CType("-",String)
            Me.columnAccount.ReadOnly = true
            Me.columnAccount.MaxLength = 30
            Me.columnDESCRIPTION.MaxLength = 120
            Me.columnTYPE.AllowDBNull = false
            Me.columnTYPE.MaxLength = 1
            Me.columnMaterial.ReadOnly = true
            Me.columnLabor.ReadOnly = true
            Me.columnBurden.ReadOnly = true
            Me.columnService.ReadOnly = true
            Me.columnTotal.ReadOnly = true
            Me.columnTotal.Caption = "Total Inv Bal"
            Me.columnTotal.DefaultValue = CType(0D,Decimal)
            Me.columnGLBalance.DefaultValue = CType(0D,Decimal)
            Me.columnDifference.ReadOnly = true
            Me.columnDifference.DefaultValue = CType(0D,Decimal)
            Me.columnTotalOtherPostingDate.Caption = "Total Other Post Date"
            Me.columnTotalOtherPostingDate.DefaultValue = CType(0D,Decimal)
            Me.columnGLBalanceOtherPostingDate.Caption = "GL Balance Other Post Date"
            Me.columnGLBalanceOtherPostingDate.DefaultValue = CType(0D,Decimal)
            Me.columnDifferenceOtherPostingDate.ReadOnly = true
            Me.columnDifferenceOtherPostingDate.Caption = "Difference Other Post Date"
            Me.columnDifferenceOtherPostingDate.DefaultValue = CType(0D,Decimal)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewINV_BALANCE_BY_GLRow() As INV_BALANCE_BY_GLRow
            Return CType(Me.NewRow,INV_BALANCE_BY_GLRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New INV_BALANCE_BY_GLRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(INV_BALANCE_BY_GLRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitExpressions()
            Me.TotalColumn.Expression = "Material + Labor + Burden + Service"
            Me.DifferenceColumn.Expression = "Total - GLBalance"
            Me.DifferenceOtherPostingDateColumn.Expression = "TotalOtherPostingDate - GLBalanceOtherPostingDate"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.INV_BALANCE_BY_GLRowChangedEvent) Is Nothing) Then
                RaiseEvent INV_BALANCE_BY_GLRowChanged(Me, New INV_BALANCE_BY_GLRowChangeEvent(CType(e.Row,INV_BALANCE_BY_GLRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.INV_BALANCE_BY_GLRowChangingEvent) Is Nothing) Then
                RaiseEvent INV_BALANCE_BY_GLRowChanging(Me, New INV_BALANCE_BY_GLRowChangeEvent(CType(e.Row,INV_BALANCE_BY_GLRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.INV_BALANCE_BY_GLRowDeletedEvent) Is Nothing) Then
                RaiseEvent INV_BALANCE_BY_GLRowDeleted(Me, New INV_BALANCE_BY_GLRowChangeEvent(CType(e.Row,INV_BALANCE_BY_GLRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.INV_BALANCE_BY_GLRowDeletingEvent) Is Nothing) Then
                RaiseEvent INV_BALANCE_BY_GLRowDeleting(Me, New INV_BALANCE_BY_GLRowChangeEvent(CType(e.Row,INV_BALANCE_BY_GLRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveINV_BALANCE_BY_GLRow(ByVal row As INV_BALANCE_BY_GLRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DsInventory = New DsInventory()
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
            attribute2.FixedValue = "INV_BALANCE_BY_GLDataTable"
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
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class GL_TRANS_DETAILSDataTable
        Inherits Global.System.Data.TypedTableBase(Of GL_TRANS_DETAILSRow)
        
        Private columnAccount As Global.System.Data.DataColumn
        
        Private columnAccDesc As Global.System.Data.DataColumn
        
        Private columnTYPE As Global.System.Data.DataColumn
        
        Private columnPart As Global.System.Data.DataColumn
        
        Private columnPartDesc As Global.System.Data.DataColumn
        
        Private columnUoM As Global.System.Data.DataColumn
        
        Private columnQty As Global.System.Data.DataColumn
        
        Private columnMaterial As Global.System.Data.DataColumn
        
        Private columnLabor As Global.System.Data.DataColumn
        
        Private columnBurden As Global.System.Data.DataColumn
        
        Private columnService As Global.System.Data.DataColumn
        
        Private columnTotal As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            Me.New(false)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New(ByVal initExpressions As Boolean)
            MyBase.New
            Me.TableName = "GL_TRANS_DETAILS"
            Me.BeginInit
            Me.InitClass
            If initExpressions Then
                Me.InitExpressions
            End If
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property AccountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAccount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property AccDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAccDesc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TYPEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTYPE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PartColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPart
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PartDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPartDesc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property UoMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUoM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property QtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQty
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property MaterialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaterial
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property LaborColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLabor
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property BurdenColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBurden
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ServiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnService
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TotalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotal
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As GL_TRANS_DETAILSRow
            Get
                Return CType(Me.Rows(index),GL_TRANS_DETAILSRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GL_TRANS_DETAILSRowChanging As GL_TRANS_DETAILSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event GL_TRANS_DETAILSRowChanged As GL_TRANS_DETAILSRowChangeEventHandler
        
    End Class
    
End Class
