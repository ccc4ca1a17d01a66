Option Strict Off
Option Explicit On

Partial Public Class DsWire
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CASH_DISBURSEMENTDataTable
        Inherits Global.System.Data.TypedTableBase(Of CASH_DISBURSEMENTRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_ADDR_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_ADDR_3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_CITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_CITY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_STATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_ZIPCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_ZIPCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_COUNTRY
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As CASH_DISBURSEMENTRow
            Get
                Return CType(Me.Rows(index),CASH_DISBURSEMENTRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddCASH_DISBURSEMENTRow(ByVal row As CASH_DISBURSEMENTRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddCASH_DISBURSEMENTRow(ByVal BANK_ACCOUNT_ID As String, ByVal CURRENCY_ID As String, ByVal CONTROL_NO As Integer, ByVal VENDOR_ID As String, ByVal PAYEE_NAME As String, ByVal ADDR_1 As String, ByVal ADDR_2 As String, ByVal ADDR_3 As String, ByVal CITY As String, ByVal STATE As String, ByVal ZIPCODE As String, ByVal COUNTRY As String, ByVal VEND_BANK_ACCT_ID As String, ByVal CHECK_NO As Integer, ByVal AMOUNT As Decimal, ByVal CHECK_DATE As Date, ByVal PAYMENT_BATCH_NO As Integer, ByVal CHECK_CURRENCY_ID As String, ByVal STATUS As String, ByVal VEND_BANK_BANK_ID As String, ByVal VEND_BANK_NAME As String, ByVal VEND_BANK_IBAN As String, ByVal VEND_BANK_SWIFT As String, ByVal VEND_BANK_ACC_NO As String, ByVal VEND_BANK_DESCRIPTION As String, ByVal VEND_BANK_COUNTRY_ID As String, ByVal PAYEE_REF_CODE As String, ByVal PAYMENT_FILENAME As String, ByVal VEND_PRIORITY As String, ByVal PAYMENT_METHOD As String, ByVal MissingBankInfo As Boolean, ByVal WasAlreadyInACHFile As String, ByVal IncludedInACHFile As Boolean, ByVal Flag As Boolean, ByVal VendorStandardEntryClassCode As String, ByVal VEND_BANK_ADDR_1 As String, ByVal VEND_BANK_ADDR_2 As String, ByVal VEND_BANK_ADDR_3 As String, ByVal VEND_BANK_CITY As String, ByVal VEND_BANK_STATE As String, ByVal VEND_BANK_ZIPCODE As String, ByVal VEND_BANK_COUNTRY As String) As CASH_DISBURSEMENTRow
            Dim rowCASH_DISBURSEMENTRow As CASH_DISBURSEMENTRow = CType(Me.NewRow,CASH_DISBURSEMENTRow)
            Dim columnValuesArray() As Object = New Object() {BANK_ACCOUNT_ID, CURRENCY_ID, CONTROL_NO, VENDOR_ID, PAYEE_NAME, ADDR_1, ADDR_2, ADDR_3, CITY, STATE, ZIPCODE, COUNTRY, VEND_BANK_ACCT_ID, CHECK_NO, AMOUNT, CHECK_DATE, PAYMENT_BATCH_NO, CHECK_CURRENCY_ID, STATUS, VEND_BANK_BANK_ID, VEND_BANK_NAME, VEND_BANK_IBAN, VEND_BANK_SWIFT, VEND_BANK_ACC_NO, VEND_BANK_DESCRIPTION, VEND_BANK_COUNTRY_ID, PAYEE_REF_CODE, PAYMENT_FILENAME, VEND_PRIORITY, PAYMENT_METHOD, MissingBankInfo, WasAlreadyInACHFile, IncludedInACHFile, Flag, VendorStandardEntryClassCode, VEND_BANK_ADDR_1, VEND_BANK_ADDR_2, VEND_BANK_ADDR_3, VEND_BANK_CITY, VEND_BANK_STATE, VEND_BANK_ZIPCODE, VEND_BANK_COUNTRY}
            rowCASH_DISBURSEMENTRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCASH_DISBURSEMENTRow)
            Return rowCASH_DISBURSEMENTRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As CASH_DISBURSEMENTDataTable = CType(MyBase.Clone,CASH_DISBURSEMENTDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New CASH_DISBURSEMENTDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnBANK_ACCOUNT_ID = MyBase.Columns("BANK_ACCOUNT_ID")
            Me.columnCURRENCY_ID = MyBase.Columns("CURRENCY_ID")
            Me.columnCONTROL_NO = MyBase.Columns("CONTROL_NO")
            Me.columnVENDOR_ID = MyBase.Columns("VENDOR_ID")
            Me.columnPAYEE_NAME = MyBase.Columns("PAYEE_NAME")
            Me.columnADDR_1 = MyBase.Columns("ADDR_1")
            Me.columnADDR_2 = MyBase.Columns("ADDR_2")
            Me.columnADDR_3 = MyBase.Columns("ADDR_3")
            Me.columnCITY = MyBase.Columns("CITY")
            Me.columnSTATE = MyBase.Columns("STATE")
            Me.columnZIPCODE = MyBase.Columns("ZIPCODE")
            Me.columnCOUNTRY = MyBase.Columns("COUNTRY")
            Me.columnVEND_BANK_ACCT_ID = MyBase.Columns("VEND_BANK_ACCT_ID")
            Me.columnCHECK_NO = MyBase.Columns("CHECK_NO")
            Me.columnAMOUNT = MyBase.Columns("AMOUNT")
            Me.columnCHECK_DATE = MyBase.Columns("CHECK_DATE")
            Me.columnPAYMENT_BATCH_NO = MyBase.Columns("PAYMENT_BATCH_NO")
            Me.columnCHECK_CURRENCY_ID = MyBase.Columns("CHECK_CURRENCY_ID")
            Me.columnSTATUS = MyBase.Columns("STATUS")
            Me.columnVEND_BANK_BANK_ID = MyBase.Columns("VEND_BANK_BANK_ID")
            Me.columnVEND_BANK_NAME = MyBase.Columns("VEND_BANK_NAME")
            Me.columnVEND_BANK_IBAN = MyBase.Columns("VEND_BANK_IBAN")
            Me.columnVEND_BANK_SWIFT = MyBase.Columns("VEND_BANK_SWIFT")
            Me.columnVEND_BANK_ACC_NO = MyBase.Columns("VEND_BANK_ACC_NO")
            Me.columnVEND_BANK_DESCRIPTION = MyBase.Columns("VEND_BANK_DESCRIPTION")
            Me.columnVEND_BANK_COUNTRY_ID = MyBase.Columns("VEND_BANK_COUNTRY_ID")
            Me.columnPAYEE_REF_CODE = MyBase.Columns("PAYEE_REF_CODE")
            Me.columnPAYMENT_FILENAME = MyBase.Columns("PAYMENT_FILENAME")
            Me.columnVEND_PRIORITY = MyBase.Columns("VEND_PRIORITY")
            Me.columnPAYMENT_METHOD = MyBase.Columns("PAYMENT_METHOD")
            Me.columnMissingBankInfo = MyBase.Columns("MissingBankInfo")
            Me.columnWasAlreadyInACHFile = MyBase.Columns("WasAlreadyInACHFile")
            Me.columnIncludedInACHFile = MyBase.Columns("IncludedInACHFile")
            Me.columnFlag = MyBase.Columns("Flag")
            Me.columnVendorStandardEntryClassCode = MyBase.Columns("VendorStandardEntryClassCode")
            Me.columnVEND_BANK_ADDR_1 = MyBase.Columns("VEND_BANK_ADDR_1")
            Me.columnVEND_BANK_ADDR_2 = MyBase.Columns("VEND_BANK_ADDR_2")
            Me.columnVEND_BANK_ADDR_3 = MyBase.Columns("VEND_BANK_ADDR_3")
            Me.columnVEND_BANK_CITY = MyBase.Columns("VEND_BANK_CITY")
            Me.columnVEND_BANK_STATE = MyBase.Columns("VEND_BANK_STATE")
            Me.columnVEND_BANK_ZIPCODE = MyBase.Columns("VEND_BANK_ZIPCODE")
            Me.columnVEND_BANK_COUNTRY = MyBase.Columns("VEND_BANK_COUNTRY")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnBANK_ACCOUNT_ID = New Global.System.Data.DataColumn("BANK_ACCOUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBANK_ACCOUNT_ID)
            Me.columnCURRENCY_ID = New Global.System.Data.DataColumn("CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCURRENCY_ID)
            Me.columnCONTROL_NO = New Global.System.Data.DataColumn("CONTROL_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCONTROL_NO)
            Me.columnVENDOR_ID = New Global.System.Data.DataColumn("VENDOR_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVENDOR_ID)
            Me.columnPAYEE_NAME = New Global.System.Data.DataColumn("PAYEE_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYEE_NAME)
            Me.columnADDR_1 = New Global.System.Data.DataColumn("ADDR_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDR_1)
            Me.columnADDR_2 = New Global.System.Data.DataColumn("ADDR_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDR_2)
            Me.columnADDR_3 = New Global.System.Data.DataColumn("ADDR_3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnADDR_3)
            Me.columnCITY = New Global.System.Data.DataColumn("CITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCITY)
            Me.columnSTATE = New Global.System.Data.DataColumn("STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATE)
            Me.columnZIPCODE = New Global.System.Data.DataColumn("ZIPCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnZIPCODE)
            Me.columnCOUNTRY = New Global.System.Data.DataColumn("COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOUNTRY)
            Me.columnVEND_BANK_ACCT_ID = New Global.System.Data.DataColumn("VEND_BANK_ACCT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_ACCT_ID)
            Me.columnCHECK_NO = New Global.System.Data.DataColumn("CHECK_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHECK_NO)
            Me.columnAMOUNT = New Global.System.Data.DataColumn("AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAMOUNT)
            Me.columnCHECK_DATE = New Global.System.Data.DataColumn("CHECK_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHECK_DATE)
            Me.columnPAYMENT_BATCH_NO = New Global.System.Data.DataColumn("PAYMENT_BATCH_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_BATCH_NO)
            Me.columnCHECK_CURRENCY_ID = New Global.System.Data.DataColumn("CHECK_CURRENCY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHECK_CURRENCY_ID)
            Me.columnSTATUS = New Global.System.Data.DataColumn("STATUS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTATUS)
            Me.columnVEND_BANK_BANK_ID = New Global.System.Data.DataColumn("VEND_BANK_BANK_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_BANK_ID)
            Me.columnVEND_BANK_NAME = New Global.System.Data.DataColumn("VEND_BANK_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_NAME)
            Me.columnVEND_BANK_IBAN = New Global.System.Data.DataColumn("VEND_BANK_IBAN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_IBAN)
            Me.columnVEND_BANK_SWIFT = New Global.System.Data.DataColumn("VEND_BANK_SWIFT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_SWIFT)
            Me.columnVEND_BANK_ACC_NO = New Global.System.Data.DataColumn("VEND_BANK_ACC_NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_ACC_NO)
            Me.columnVEND_BANK_DESCRIPTION = New Global.System.Data.DataColumn("VEND_BANK_DESCRIPTION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_DESCRIPTION)
            Me.columnVEND_BANK_COUNTRY_ID = New Global.System.Data.DataColumn("VEND_BANK_COUNTRY_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_COUNTRY_ID)
            Me.columnPAYEE_REF_CODE = New Global.System.Data.DataColumn("PAYEE_REF_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYEE_REF_CODE)
            Me.columnPAYMENT_FILENAME = New Global.System.Data.DataColumn("PAYMENT_FILENAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_FILENAME)
            Me.columnVEND_PRIORITY = New Global.System.Data.DataColumn("VEND_PRIORITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_PRIORITY)
            Me.columnPAYMENT_METHOD = New Global.System.Data.DataColumn("PAYMENT_METHOD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENT_METHOD)
            Me.columnMissingBankInfo = New Global.System.Data.DataColumn("MissingBankInfo", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMissingBankInfo)
            Me.columnWasAlreadyInACHFile = New Global.System.Data.DataColumn("WasAlreadyInACHFile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWasAlreadyInACHFile)
            Me.columnIncludedInACHFile = New Global.System.Data.DataColumn("IncludedInACHFile", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIncludedInACHFile)
            Me.columnFlag = New Global.System.Data.DataColumn("Flag", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFlag)
            Me.columnVendorStandardEntryClassCode = New Global.System.Data.DataColumn("VendorStandardEntryClassCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVendorStandardEntryClassCode)
            Me.columnVEND_BANK_ADDR_1 = New Global.System.Data.DataColumn("VEND_BANK_ADDR_1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_ADDR_1)
            Me.columnVEND_BANK_ADDR_2 = New Global.System.Data.DataColumn("VEND_BANK_ADDR_2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_ADDR_2)
            Me.columnVEND_BANK_ADDR_3 = New Global.System.Data.DataColumn("VEND_BANK_ADDR_3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_ADDR_3)
            Me.columnVEND_BANK_CITY = New Global.System.Data.DataColumn("VEND_BANK_CITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_CITY)
            Me.columnVEND_BANK_STATE = New Global.System.Data.DataColumn("VEND_BANK_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_STATE)
            Me.columnVEND_BANK_ZIPCODE = New Global.System.Data.DataColumn("VEND_BANK_ZIPCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_ZIPCODE)
            Me.columnVEND_BANK_COUNTRY = New Global.System.Data.DataColumn("VEND_BANK_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVEND_BANK_COUNTRY)
            Me.columnBANK_ACCOUNT_ID.AllowDBNull = false
            Me.columnBANK_ACCOUNT_ID.MaxLength = 15
            Me.columnCURRENCY_ID.AllowDBNull = false
            Me.columnCURRENCY_ID.MaxLength = 15
            Me.columnCONTROL_NO.AllowDBNull = false
            Me.columnVENDOR_ID.MaxLength = 15
            Me.columnPAYEE_NAME.MaxLength = 50
            Me.columnVEND_BANK_ACCT_ID.ReadOnly = true
            Me.columnVEND_BANK_ACCT_ID.MaxLength = 15
            Me.columnAMOUNT.AllowDBNull = false
            Me.columnCHECK_DATE.AllowDBNull = false
            Me.columnCHECK_CURRENCY_ID.AllowDBNull = false
            Me.columnCHECK_CURRENCY_ID.MaxLength = 15
            Me.columnSTATUS.AllowDBNull = false
            Me.columnSTATUS.MaxLength = 1
            Me.columnVEND_BANK_NAME.MaxLength = 50
            Me.columnVEND_BANK_IBAN.MaxLength = 30
            Me.columnVEND_BANK_SWIFT.MaxLength = 30
            Me.columnVEND_BANK_ACC_NO.MaxLength = 30
            Me.columnVEND_BANK_COUNTRY_ID.MaxLength = 15
            Me.columnPAYMENT_FILENAME.MaxLength = 15
            Me.columnMissingBankInfo.DefaultValue = false
            Me.columnIncludedInACHFile.DefaultValue = false
            Me.columnFlag.DefaultValue = false
            Me.columnVendorStandardEntryClassCode.Caption = "Vendor Filter (UDF)"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewCASH_DISBURSEMENTRow() As CASH_DISBURSEMENTRow
            Return CType(Me.NewRow,CASH_DISBURSEMENTRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CASH_DISBURSEMENTRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CASH_DISBURSEMENTRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CASH_DISBURSEMENTRowChangedEvent) Is Nothing) Then
                RaiseEvent CASH_DISBURSEMENTRowChanged(Me, New CASH_DISBURSEMENTRowChangeEvent(CType(e.Row,CASH_DISBURSEMENTRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CASH_DISBURSEMENTRowChangingEvent) Is Nothing) Then
                RaiseEvent CASH_DISBURSEMENTRowChanging(Me, New CASH_DISBURSEMENTRowChangeEvent(CType(e.Row,CASH_DISBURSEMENTRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CASH_DISBURSEMENTRowDeletedEvent) Is Nothing) Then
                RaiseEvent CASH_DISBURSEMENTRowDeleted(Me, New CASH_DISBURSEMENTRowChangeEvent(CType(e.Row,CASH_DISBURSEMENTRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
