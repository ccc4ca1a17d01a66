Option Strict Off
Option Explicit On

Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CUSTOMER_ORDERSDataTable
        Inherits Global.System.Data.TypedTableBase(Of CUSTOMER_ORDERSRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CoUser9Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCoUser9
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CoUser10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCoUser10
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CO_EmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCO_Email
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SITE_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSITE_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property RdlSubfolderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRdlSubfolder
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PrinterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrinter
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As CUSTOMER_ORDERSRow
            Get
                Return CType(Me.Rows(index),CUSTOMER_ORDERSRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CUSTOMER_ORDERSRowChanging As CUSTOMER_ORDERSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CUSTOMER_ORDERSRowChanged As CUSTOMER_ORDERSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CUSTOMER_ORDERSRowDeleting As CUSTOMER_ORDERSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CUSTOMER_ORDERSRowDeleted As CUSTOMER_ORDERSRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddCUSTOMER_ORDERSRow(ByVal row As CUSTOMER_ORDERSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddCUSTOMER_ORDERSRow( _
                    ByVal CUSTOMER_ID As String,  _
                    ByVal CUST_NAME As String,  _
                    ByVal CO_ID As String,  _
                    ByVal CUSTOMER_PO_REF As String,  _
                    ByVal SHIP_VIA As String,  _
                    ByVal TERRITORY As String,  _
                    ByVal SALESREP_ID As String,  _
                    ByVal ORDER_DATE As Date,  _
                    ByVal DESIRED_SHIP_DATE As Date,  _
                    ByVal BACK_ORDER As String,  _
                    ByVal STATUS As String,  _
                    ByVal TOTAL_AMT_ORDERED As Decimal,  _
                    ByVal TOTAL_AMT_SHIPPED As Decimal,  _
                    ByVal LAST_SHIPPED_DATE As Date,  _
                    ByVal Currency_Symbol As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal PRINTED_DATE As Date,  _
                    ByVal WAREHOUSE_ID As String,  _
                    ByVal CARRIER_ID As String,  _
                    ByVal DAYS_EARLY As Short,  _
                    ByVal CREATE_DATE As Date,  _
                    ByVal Flag As Boolean,  _
                    ByVal emailAddress As String,  _
                    ByVal CustUser1 As String,  _
                    ByVal CustUser2 As String,  _
                    ByVal CustUser3 As String,  _
                    ByVal CustUser4 As String,  _
                    ByVal CustUser5 As String,  _
                    ByVal CustUser6 As String,  _
                    ByVal CustUser7 As String,  _
                    ByVal CustUser8 As String,  _
                    ByVal CustUser9 As String,  _
                    ByVal CustUser10 As String,  _
                    ByVal CoUser1 As String,  _
                    ByVal CoUser2 As String,  _
                    ByVal CoUser3 As String,  _
                    ByVal CoUser4 As String,  _
                    ByVal CoUser5 As String,  _
                    ByVal CoUser6 As String,  _
                    ByVal CoUser7 As String,  _
                    ByVal CoUser8 As String,  _
                    ByVal CoUser9 As String,  _
                    ByVal CoUser10 As String,  _
                    ByVal CO_Email As String,  _
                    ByVal SITE_ID As String,  _
                    ByVal RdlSubfolder As String,  _
                    ByVal Printer As String) As CUSTOMER_ORDERSRow
            Dim rowCUSTOMER_ORDERSRow As CUSTOMER_ORDERSRow = CType(Me.NewRow,CUSTOMER_ORDERSRow)
            Dim columnValuesArray() As Object = New Object() {CUSTOMER_ID, CUST_NAME, CO_ID, CUSTOMER_PO_REF, SHIP_VIA, TERRITORY, SALESREP_ID, ORDER_DATE, DESIRED_SHIP_DATE, BACK_ORDER, STATUS, TOTAL_AMT_ORDERED, TOTAL_AMT_SHIPPED, LAST_SHIPPED_DATE, Currency_Symbol, CURRENCY_ID, PRINTED_DATE, WAREHOUSE_ID, CARRIER_ID, DAYS_EARLY, CREATE_DATE, Flag, emailAddress, CustUser1, CustUser2, CustUser3, CustUser4, CustUser5, CustUser6, CustUser7, CustUser8, CustUser9, CustUser10, CoUser1, CoUser2, CoUser3, CoUser4, CoUser5, CoUser6, CoUser7, CoUser8, CoUser9, CoUser10, CO_Email, SITE_ID, RdlSubfolder, Printer}
            rowCUSTOMER_ORDERSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCUSTOMER_ORDERSRow)
            Return rowCUSTOMER_ORDERSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As CUSTOMER_ORDERSDataTable = CType(MyBase.Clone,CUSTOMER_ORDERSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New CUSTOMER_ORDERSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnCUSTOMER_ID = MyBase.Columns("CUSTOMER_ID")
            Me.columnCUST_NAME = MyBase.Columns("CUST_NAME")
            Me.columnCO_ID = MyBase.Columns("CO_ID")
            Me.columnCUSTOMER_PO_REF = MyBase.Columns("CUSTOMER_PO_REF")
            Me.columnSHIP_VIA = MyBase.Columns("SHIP_VIA")
            Me.columnTERRITORY = MyBase.Columns("TERRITORY")
            Me.columnSALESREP_ID = MyBase.Columns("SALESREP_ID")
            Me.columnORDER_DATE = MyBase.Columns("ORDER_DATE")
            Me.columnDESIRED_SHIP_DATE = MyBase.Columns("DESIRED_SHIP_DATE")
            Me.columnBACK_ORDER = MyBase.Columns("BACK_ORDER")
            Me.columnSTATUS = MyBase.Columns("STATUS")
            Me.columnTOTAL_AMT_ORDERED = MyBase.Columns("TOTAL_AMT_ORDERED")
            Me.columnTOTAL_AMT_SHIPPED = MyBase.Columns("TOTAL_AMT_SHIPPED")
            Me.columnLAST_SHIPPED_DATE = MyBase.Columns("LAST_SHIPPED_DATE")
            Me.columnCurrency_Symbol = MyBase.Columns("Currency_Symbol")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnPRINTED_DATE = MyBase.Columns("PRINTED_DATE")
            Me.columnWAREHOUSE_ID = MyBase.Columns("WAREHOUSE_ID")
            Me.columnCARRIER_ID = MyBase.Columns("CARRIER_ID")
            Me.columnDAYS_EARLY = MyBase.Columns("DAYS_EARLY")
            Me.columnCREATE_DATE = MyBase.Columns("CREATE_DATE")
            Me.columnFlag = MyBase.Columns("Flag")
            Me.columnemailAddress = MyBase.Columns("emailAddress")
            Me.columnCustUser1 = MyBase.Columns("CustUser1")
            Me.columnCustUser2 = MyBase.Columns("CustUser2")
            Me.columnCustUser3 = MyBase.Columns("CustUser3")
            Me.columnCustUser4 = MyBase.Columns("CustUser4")
            Me.columnCustUser5 = MyBase.Columns("CustUser5")
            Me.columnCustUser6 = MyBase.Columns("CustUser6")
            Me.columnCustUser7 = MyBase.Columns("CustUser7")
            Me.columnCustUser8 = MyBase.Columns("CustUser8")
            Me.columnCustUser9 = MyBase.Columns("CustUser9")
            Me.columnCustUser10 = MyBase.Columns("CustUser10")
            Me.columnCoUser1 = MyBase.Columns("CoUser1")
            Me.columnCoUser2 = MyBase.Columns("CoUser2")
            Me.columnCoUser3 = MyBase.Columns("CoUser3")
            Me.columnCoUser4 = MyBase.Columns("CoUser4")
            Me.columnCoUser5 = MyBase.Columns("CoUser5")
            Me.columnCoUser6 = MyBase.Columns("CoUser6")
            Me.columnCoUser7 = MyBase.Columns("CoUser7")
            Me.columnCoUser8 = MyBase.Columns("CoUser8")
            Me.columnCoUser9 = MyBase.Columns("CoUser9")
            Me.columnCoUser10 = MyBase.Columns("CoUser10")
            Me.columnCO_Email = MyBase.Columns("CO_Email")
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnRdlSubfolder = MyBase.Columns("RdlSubfolder")
            Me.columnPrinter = MyBase.Columns("Printer")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnCUSTOMER_ID = New Global.System.Data.DataColumn("CUSTOMER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_ID)
            Me.columnCUST_NAME = New Global.System.Data.DataColumn("CUST_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUST_NAME)
            Me.columnCO_ID = New Global.System.Data.DataColumn("CO_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_ID)
            Me.columnCUSTOMER_PO_REF = New Global.System.Data.DataColumn("CUSTOMER_PO_REF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUSTOMER_PO_REF)
            Me.columnSHIP_VIA = New Global.System.Data.DataColumn("SHIP_VIA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSHIP_VIA)
            Me.columnTERRITORY = New Global.System.Data.DataColumn("TERRITORY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTERRITORY)
            Me.columnSALESREP_ID = New Global.System.Data.DataColumn("SALESREP_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSALESREP_ID)
            Me.columnORDER_DATE = New Global.System.Data.DataColumn("ORDER_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnORDER_DATE)
            Me.columnDESIRED_SHIP_DATE = New Global.System.Data.DataColumn("DESIRED_SHIP_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESIRED_SHIP_DATE)
            Me.columnBACK_ORDER = New Global.System.Data.DataColumn("BACK_ORDER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBACK_ORDER)
            Me.columnSTATUS = New Global.System.Data.DataColumn("STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATUS)
            Me.columnTOTAL_AMT_ORDERED = New Global.System.Data.DataColumn("TOTAL_AMT_ORDERED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOTAL_AMT_ORDERED)
            Me.columnTOTAL_AMT_SHIPPED = New Global.System.Data.DataColumn("TOTAL_AMT_SHIPPED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTOTAL_AMT_SHIPPED)
            Me.columnLAST_SHIPPED_DATE = New Global.System.Data.DataColumn("LAST_SHIPPED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLAST_SHIPPED_DATE)
            Me.columnCurrency_Symbol = New Global.System.Data.DataColumn("Currency_Symbol", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrency_Symbol)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnPRINTED_DATE = New Global.System.Data.DataColumn("PRINTED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRINTED_DATE)
            Me.columnWAREHOUSE_ID = New Global.System.Data.DataColumn("WAREHOUSE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWAREHOUSE_ID)
            Me.columnCARRIER_ID = New Global.System.Data.DataColumn("CARRIER_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCARRIER_ID)
            Me.columnDAYS_EARLY = New Global.System.Data.DataColumn("DAYS_EARLY", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDAYS_EARLY)
            Me.columnCREATE_DATE = New Global.System.Data.DataColumn("CREATE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCREATE_DATE)
            Me.columnFlag = New Global.System.Data.DataColumn("Flag", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFlag)
            Me.columnemailAddress = New Global.System.Data.DataColumn("emailAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnemailAddress)
            Me.columnCustUser1 = New Global.System.Data.DataColumn("CustUser1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser1)
            Me.columnCustUser2 = New Global.System.Data.DataColumn("CustUser2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser2)
            Me.columnCustUser3 = New Global.System.Data.DataColumn("CustUser3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser3)
            Me.columnCustUser4 = New Global.System.Data.DataColumn("CustUser4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser4)
            Me.columnCustUser5 = New Global.System.Data.DataColumn("CustUser5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser5)
            Me.columnCustUser6 = New Global.System.Data.DataColumn("CustUser6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser6)
            Me.columnCustUser7 = New Global.System.Data.DataColumn("CustUser7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser7)
            Me.columnCustUser8 = New Global.System.Data.DataColumn("CustUser8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser8)
            Me.columnCustUser9 = New Global.System.Data.DataColumn("CustUser9", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser9)
            Me.columnCustUser10 = New Global.System.Data.DataColumn("CustUser10", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCustUser10)
            Me.columnCoUser1 = New Global.System.Data.DataColumn("CoUser1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser1)
            Me.columnCoUser2 = New Global.System.Data.DataColumn("CoUser2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser2)
            Me.columnCoUser3 = New Global.System.Data.DataColumn("CoUser3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser3)
            Me.columnCoUser4 = New Global.System.Data.DataColumn("CoUser4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser4)
            Me.columnCoUser5 = New Global.System.Data.DataColumn("CoUser5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser5)
            Me.columnCoUser6 = New Global.System.Data.DataColumn("CoUser6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser6)
            Me.columnCoUser7 = New Global.System.Data.DataColumn("CoUser7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser7)
            Me.columnCoUser8 = New Global.System.Data.DataColumn("CoUser8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser8)
            Me.columnCoUser9 = New Global.System.Data.DataColumn("CoUser9", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser9)
            Me.columnCoUser10 = New Global.System.Data.DataColumn("CoUser10", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoUser10)
            Me.columnCO_Email = New Global.System.Data.DataColumn("CO_Email", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCO_Email)
            Me.columnSITE_ID = New Global.System.Data.DataColumn("SITE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnRdlSubfolder = New Global.System.Data.DataColumn("RdlSubfolder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRdlSubfolder)
            Me.columnPrinter = New Global.System.Data.DataColumn("Printer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrinter)
            Me.columnCUSTOMER_ID.MaxLength = 15
            Me.columnCUST_NAME.MaxLength = 50
            Me.columnCO_ID.MaxLength = 15
            Me.columnCUSTOMER_PO_REF.MaxLength = 40
            Me.columnSHIP_VIA.MaxLength = 40
            Me.columnTERRITORY.MaxLength = 15
            Me.columnSALESREP_ID.MaxLength = 15
            Me.columnBACK_ORDER.MaxLength = 1
            Me.columnSTATUS.MaxLength = 1
            Me.columnCurrency_Symbol.Caption = "Currency Symbol"
            Me.columnCURRENCY_ID.MaxLength = 15
            Me.columnWAREHOUSE_ID.MaxLength = 15
            Me.columnCARRIER_ID.MaxLength = 15
            Me.columnFlag.DefaultValue = false
            Me.columnCustUser1.MaxLength = 80
            Me.columnCustUser2.MaxLength = 80
            Me.columnCustUser3.MaxLength = 80
            Me.columnCustUser4.MaxLength = 80
            Me.columnCustUser5.MaxLength = 80
            Me.columnCustUser6.MaxLength = 80
            Me.columnCustUser7.MaxLength = 80
            Me.columnCustUser8.MaxLength = 80
            Me.columnCustUser9.MaxLength = 80
            Me.columnCustUser10.MaxLength = 80
            Me.columnCoUser1.MaxLength = 80
            Me.columnCoUser2.MaxLength = 80
            Me.columnCoUser3.MaxLength = 80
            Me.columnCoUser4.MaxLength = 80
            Me.columnCoUser5.MaxLength = 80
            Me.columnCoUser6.MaxLength = 80
            Me.columnCoUser7.MaxLength = 80
            Me.columnCoUser8.MaxLength = 80
            Me.columnCoUser9.MaxLength = 80
            Me.columnCoUser10.MaxLength = 80
            Me.columnCO_Email.MaxLength = 50
            Me.columnRdlSubfolder.Caption = "RDL Subfolder"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewCUSTOMER_ORDERSRow() As CUSTOMER_ORDERSRow
            Return CType(Me.NewRow,CUSTOMER_ORDERSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CUSTOMER_ORDERSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CUSTOMER_ORDERSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CUSTOMER_ORDERSRowChangedEvent) Is Nothing) Then
                RaiseEvent CUSTOMER_ORDERSRowChanged(Me, New CUSTOMER_ORDERSRowChangeEvent(CType(e.Row,CUSTOMER_ORDERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CUSTOMER_ORDERSRowChangingEvent) Is Nothing) Then
                RaiseEvent CUSTOMER_ORDERSRowChanging(Me, New CUSTOMER_ORDERSRowChangeEvent(CType(e.Row,CUSTOMER_ORDERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CUSTOMER_ORDERSRowDeletedEvent) Is Nothing) Then
                RaiseEvent CUSTOMER_ORDERSRowDeleted(Me, New CUSTOMER_ORDERSRowChangeEvent(CType(e.Row,CUSTOMER_ORDERSRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
