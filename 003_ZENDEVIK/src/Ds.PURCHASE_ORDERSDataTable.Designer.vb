Option Strict Off
Option Explicit On

Partial Public Class Ds
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PURCHASE_ORDERSDataTable
        Inherits Global.System.Data.TypedTableBase(Of PURCHASE_ORDERSRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_CONTACT_INFOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_CONTACT_INFO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_CONTACT_PHONEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_CONTACT_PHONE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_DESIRED_RECV_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_DESIRED_RECV_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_TOTAL_AMT_ORDEREDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_TOTAL_AMT_ORDERED
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PRINTED_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRINTED_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PO_PROMISE_SHIP_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPO_PROMISE_SHIP_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_6
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_7Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_7
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_8
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_9Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_9
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PoUser_10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPoUser_10
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ENTITY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnENTITY_ID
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
        Public ReadOnly Property Currency_SymbolColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCurrency_Symbol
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As PURCHASE_ORDERSRow
            Get
                Return CType(Me.Rows(index),PURCHASE_ORDERSRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event PURCHASE_ORDERSRowChanging As PURCHASE_ORDERSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event PURCHASE_ORDERSRowChanged As PURCHASE_ORDERSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event PURCHASE_ORDERSRowDeleting As PURCHASE_ORDERSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event PURCHASE_ORDERSRowDeleted As PURCHASE_ORDERSRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddPURCHASE_ORDERSRow(ByVal row As PURCHASE_ORDERSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddPURCHASE_ORDERSRow( _
                    ByVal VendorName As String,  _
                    ByVal PO_ID As String,  _
                    ByVal ORDER_DATE As Date,  _
                    ByVal BUYER As String,  _
                    ByVal SHIP_VIA As String,  _
                    ByVal STATUS As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal emailAddress As String,  _
                    ByVal VENDOR_ID As String,  _
                    ByVal Flag As Boolean,  _
                    ByVal PO_PROMISE_DATE As Date,  _
                    ByVal PO_CREATE_DATE As Date,  _
                    ByVal PO_CONTACT_INFO As String,  _
                    ByVal PO_CONTACT_PHONE As String,  _
                    ByVal PO_DESIRED_RECV_DATE As Date,  _
                    ByVal PO_TOTAL_AMT_ORDERED As Decimal,  _
                    ByVal PRINTED_DATE As Date,  _
                    ByVal PO_PROMISE_SHIP_DATE As Date,  _
                    ByVal PoUser_1 As String,  _
                    ByVal PoUser_2 As String,  _
                    ByVal PoUser_3 As String,  _
                    ByVal PoUser_4 As String,  _
                    ByVal PoUser_5 As String,  _
                    ByVal PoUser_6 As String,  _
                    ByVal PoUser_7 As String,  _
                    ByVal PoUser_8 As String,  _
                    ByVal PoUser_9 As String,  _
                    ByVal PoUser_10 As String,  _
                    ByVal ENTITY_ID As String,  _
                    ByVal SITE_ID As String,  _
                    ByVal Currency_Symbol As String,  _
                    ByVal RdlSubfolder As String) As PURCHASE_ORDERSRow
            Dim rowPURCHASE_ORDERSRow As PURCHASE_ORDERSRow = CType(Me.NewRow,PURCHASE_ORDERSRow)
            Dim columnValuesArray() As Object = New Object() {VendorName, PO_ID, ORDER_DATE, BUYER, SHIP_VIA, STATUS, CURRENCY_ID, emailAddress, VENDOR_ID, Flag, PO_PROMISE_DATE, PO_CREATE_DATE, PO_CONTACT_INFO, PO_CONTACT_PHONE, PO_DESIRED_RECV_DATE, PO_TOTAL_AMT_ORDERED, PRINTED_DATE, PO_PROMISE_SHIP_DATE, PoUser_1, PoUser_2, PoUser_3, PoUser_4, PoUser_5, PoUser_6, PoUser_7, PoUser_8, PoUser_9, PoUser_10, ENTITY_ID, SITE_ID, Currency_Symbol, RdlSubfolder}
            rowPURCHASE_ORDERSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPURCHASE_ORDERSRow)
            Return rowPURCHASE_ORDERSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PURCHASE_ORDERSDataTable = CType(MyBase.Clone,PURCHASE_ORDERSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PURCHASE_ORDERSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnVendorName = MyBase.Columns("VendorName")
            Me.columnPO_ID = MyBase.Columns("PO_ID")
            Me.columnORDER_DATE = MyBase.Columns("ORDER_DATE")
            Me.columnBUYER = MyBase.Columns("BUYER")
            Me.columnSHIP_VIA = MyBase.Columns("SHIP_VIA")
            Me.columnSTATUS = MyBase.Columns("STATUS")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnemailAddress = MyBase.Columns("emailAddress")
            Me.columnVENDOR_ID = MyBase.Columns("VENDOR_ID")
            Me.columnFlag = MyBase.Columns("Flag")
            Me.columnPO_PROMISE_DATE = MyBase.Columns("PO_PROMISE_DATE")
            Me.columnPO_CREATE_DATE = MyBase.Columns("PO_CREATE_DATE")
            Me.columnPO_CONTACT_INFO = MyBase.Columns("PO_CONTACT_INFO")
            Me.columnPO_CONTACT_PHONE = MyBase.Columns("PO_CONTACT_PHONE")
            Me.columnPO_DESIRED_RECV_DATE = MyBase.Columns("PO_DESIRED_RECV_DATE")
            Me.columnPO_TOTAL_AMT_ORDERED = MyBase.Columns("PO_TOTAL_AMT_ORDERED")
            Me.columnPRINTED_DATE = MyBase.Columns("PRINTED_DATE")
            Me.columnPO_PROMISE_SHIP_DATE = MyBase.Columns("PO_PROMISE_SHIP_DATE")
            Me.columnPoUser_1 = MyBase.Columns("PoUser_1")
            Me.columnPoUser_2 = MyBase.Columns("PoUser_2")
            Me.columnPoUser_3 = MyBase.Columns("PoUser_3")
            Me.columnPoUser_4 = MyBase.Columns("PoUser_4")
            Me.columnPoUser_5 = MyBase.Columns("PoUser_5")
            Me.columnPoUser_6 = MyBase.Columns("PoUser_6")
            Me.columnPoUser_7 = MyBase.Columns("PoUser_7")
            Me.columnPoUser_8 = MyBase.Columns("PoUser_8")
            Me.columnPoUser_9 = MyBase.Columns("PoUser_9")
            Me.columnPoUser_10 = MyBase.Columns("PoUser_10")
            Me.columnENTITY_ID = MyBase.Columns("ENTITY_ID")
            Me.columnSITE_ID = MyBase.Columns("SITE_ID")
            Me.columnCurrency_Symbol = MyBase.Columns("Currency_Symbol")
            Me.columnRdlSubfolder = MyBase.Columns("RdlSubfolder")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnVendorName = New Global.System.Data.DataColumn("VendorName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVendorName)
            Me.columnPO_ID = New Global.System.Data.DataColumn("PO_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_ID)
            Me.columnORDER_DATE = New Global.System.Data.DataColumn("ORDER_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnORDER_DATE)
            Me.columnBUYER = New Global.System.Data.DataColumn("BUYER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBUYER)
            Me.columnSHIP_VIA = New Global.System.Data.DataColumn("SHIP_VIA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSHIP_VIA)
            Me.columnSTATUS = New Global.System.Data.DataColumn("STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATUS)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnemailAddress = New Global.System.Data.DataColumn("emailAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnemailAddress)
            Me.columnVENDOR_ID = New Global.System.Data.DataColumn("VENDOR_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVENDOR_ID)
            Me.columnFlag = New Global.System.Data.DataColumn("Flag", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFlag)
            Me.columnPO_PROMISE_DATE = New Global.System.Data.DataColumn("PO_PROMISE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_PROMISE_DATE)
            Me.columnPO_CREATE_DATE = New Global.System.Data.DataColumn("PO_CREATE_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_CREATE_DATE)
            Me.columnPO_CONTACT_INFO = New Global.System.Data.DataColumn("PO_CONTACT_INFO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_CONTACT_INFO)
            Me.columnPO_CONTACT_PHONE = New Global.System.Data.DataColumn("PO_CONTACT_PHONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_CONTACT_PHONE)
            Me.columnPO_DESIRED_RECV_DATE = New Global.System.Data.DataColumn("PO_DESIRED_RECV_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_DESIRED_RECV_DATE)
            Me.columnPO_TOTAL_AMT_ORDERED = New Global.System.Data.DataColumn("PO_TOTAL_AMT_ORDERED", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_TOTAL_AMT_ORDERED)
            Me.columnPRINTED_DATE = New Global.System.Data.DataColumn("PRINTED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRINTED_DATE)
            Me.columnPO_PROMISE_SHIP_DATE = New Global.System.Data.DataColumn("PO_PROMISE_SHIP_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPO_PROMISE_SHIP_DATE)
            Me.columnPoUser_1 = New Global.System.Data.DataColumn("PoUser_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_1)
            Me.columnPoUser_2 = New Global.System.Data.DataColumn("PoUser_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_2)
            Me.columnPoUser_3 = New Global.System.Data.DataColumn("PoUser_3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_3)
            Me.columnPoUser_4 = New Global.System.Data.DataColumn("PoUser_4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_4)
            Me.columnPoUser_5 = New Global.System.Data.DataColumn("PoUser_5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_5)
            Me.columnPoUser_6 = New Global.System.Data.DataColumn("PoUser_6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_6)
            Me.columnPoUser_7 = New Global.System.Data.DataColumn("PoUser_7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_7)
            Me.columnPoUser_8 = New Global.System.Data.DataColumn("PoUser_8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_8)
            Me.columnPoUser_9 = New Global.System.Data.DataColumn("PoUser_9", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_9)
            Me.columnPoUser_10 = New Global.System.Data.DataColumn("PoUser_10", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPoUser_10)
            Me.columnENTITY_ID = New Global.System.Data.DataColumn("ENTITY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnENTITY_ID)
            Me.columnSITE_ID = New Global.System.Data.DataColumn("SITE_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSITE_ID)
            Me.columnCurrency_Symbol = New Global.System.Data.DataColumn("Currency_Symbol", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrency_Symbol)
            Me.columnRdlSubfolder = New Global.System.Data.DataColumn("RdlSubfolder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRdlSubfolder)
            Me.columnVendorName.MaxLength = 50
            Me.columnPO_ID.MaxLength = 15
            Me.columnBUYER.MaxLength = 15
            Me.columnSHIP_VIA.MaxLength = 40
            Me.columnSTATUS.MaxLength = 1
            Me.columnCURRENCY_ID.MaxLength = 15
            Me.columnVENDOR_ID.MaxLength = 15
            Me.columnFlag.DefaultValue = CType(false,Boolean)
            Me.columnPO_CONTACT_INFO.MaxLength = 61
            Me.columnPO_CONTACT_PHONE.MaxLength = 20
            Me.columnPoUser_1.MaxLength = 80
            Me.columnPoUser_2.MaxLength = 80
            Me.columnPoUser_3.MaxLength = 80
            Me.columnPoUser_4.MaxLength = 80
            Me.columnPoUser_5.MaxLength = 80
            Me.columnPoUser_6.MaxLength = 80
            Me.columnPoUser_7.MaxLength = 80
            Me.columnPoUser_8.MaxLength = 80
            Me.columnPoUser_9.MaxLength = 80
            Me.columnPoUser_10.MaxLength = 80
            Me.columnENTITY_ID.Caption = "Entity Id"
            Me.columnSITE_ID.Caption = "Site Id"
            Me.columnCurrency_Symbol.Caption = "Currency Symbol"
            Me.columnRdlSubfolder.Caption = "RDL Subfolder"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewPURCHASE_ORDERSRow() As PURCHASE_ORDERSRow
            Return CType(Me.NewRow,PURCHASE_ORDERSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PURCHASE_ORDERSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PURCHASE_ORDERSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PURCHASE_ORDERSRowChangedEvent) Is Nothing) Then
                RaiseEvent PURCHASE_ORDERSRowChanged(Me, New PURCHASE_ORDERSRowChangeEvent(CType(e.Row,PURCHASE_ORDERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PURCHASE_ORDERSRowChangingEvent) Is Nothing) Then
                RaiseEvent PURCHASE_ORDERSRowChanging(Me, New PURCHASE_ORDERSRowChangeEvent(CType(e.Row,PURCHASE_ORDERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PURCHASE_ORDERSRowDeletedEvent) Is Nothing) Then
                RaiseEvent PURCHASE_ORDERSRowDeleted(Me, New PURCHASE_ORDERSRowChangeEvent(CType(e.Row,PURCHASE_ORDERSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PURCHASE_ORDERSRowDeletingEvent) Is Nothing) Then
                RaiseEvent PURCHASE_ORDERSRowDeleting(Me, New PURCHASE_ORDERSRowChangeEvent(CType(e.Row,PURCHASE_ORDERSRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
