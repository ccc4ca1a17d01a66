'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class CASH_DISBURSEMENTDataTable
        Inherits Global.System.Data.TypedTableBase(Of CASH_DISBURSEMENTRow)
        
        Private columnBANK_ACCOUNT_ID As Global.System.Data.DataColumn
        
        Private columnCURRENCY_ID As Global.System.Data.DataColumn
        
        Private columnCONTROL_NO As Global.System.Data.DataColumn
        
        Private columnVENDOR_ID As Global.System.Data.DataColumn
        
        Private columnPAYEE_NAME As Global.System.Data.DataColumn
        
        Private columnADDR_1 As Global.System.Data.DataColumn
        
        Private columnADDR_2 As Global.System.Data.DataColumn
        
        Private columnADDR_3 As Global.System.Data.DataColumn
        
        Private columnCITY As Global.System.Data.DataColumn
        
        Private columnSTATE As Global.System.Data.DataColumn
        
        Private columnZIPCODE As Global.System.Data.DataColumn
        
        Private columnCOUNTRY As Global.System.Data.DataColumn
        
        Private columnVEND_BANK_ACCT_ID As Global.System.Data.DataColumn
        
        Private columnCHECK_NO As Global.System.Data.DataColumn
        
        Private columnAMOUNT As Global.System.Data.DataColumn
        
        Private columnCHECK_DATE As Global.System.Data.DataColumn
        
        Private columnPAYMENT_BATCH_NO As Global.System.Data.DataColumn
        
        Private columnCHECK_CURRENCY_ID As Global.System.Data.DataColumn
        
        Private columnSTATUS As Global.System.Data.DataColumn
        
        Private columnVEND_BANK_NAME As Global.System.Data.DataColumn
        
        Private columnVEND_BANK_IBAN As Global.System.Data.DataColumn
        
        Private columnVEND_BANK_SWIFT As Global.System.Data.DataColumn
        
        Private columnVEND_BANK_ACC_NO As Global.System.Data.DataColumn
        
        Private columnVEND_BANK_COUNTRY_ID As Global.System.Data.DataColumn
        
        Private columnPAYEE_REF_CODE As Global.System.Data.DataColumn
        
        Private columnPAYMENT_FILENAME As Global.System.Data.DataColumn
        
        Private columnVEND_PRIORITY As Global.System.Data.DataColumn
        
        Private columnPAYMENT_METHOD As Global.System.Data.DataColumn
        
        Private columnVendorStandardEntryClassCode As Global.System.Data.DataColumn
        
        Private columnMissingBankInfo As Global.System.Data.DataColumn
        
        Private columnWasAlreadyInACHFile As Global.System.Data.DataColumn
        
        Private columnIncludedInACHFile As Global.System.Data.DataColumn
        
        Private columnFlag As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "CASH_DISBURSEMENT"
            Me.BeginInit
            Me.InitClass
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
        Public ReadOnly Property BANK_ACCOUNT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBANK_ACCOUNT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CURRENCY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCURRENCY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CONTROL_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCONTROL_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VENDOR_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVENDOR_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PAYEE_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYEE_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ADDR_1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnADDR_1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ADDR_2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnADDR_2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ADDR_3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnADDR_3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCITY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property STATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ZIPCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnZIPCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property COUNTRYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOUNTRY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_ACCT_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_ACCT_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CHECK_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHECK_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CHECK_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHECK_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PAYMENT_BATCH_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_BATCH_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property CHECK_CURRENCY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHECK_CURRENCY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property STATUSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTATUS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_NAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_NAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_IBANColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_IBAN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_SWIFTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_SWIFT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_ACC_NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_ACC_NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_BANK_COUNTRY_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_BANK_COUNTRY_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PAYEE_REF_CODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYEE_REF_CODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PAYMENT_FILENAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_FILENAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VEND_PRIORITYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVEND_PRIORITY
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property PAYMENT_METHODColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENT_METHOD
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property VendorStandardEntryClassCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVendorStandardEntryClassCode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property MissingBankInfoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMissingBankInfo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property WasAlreadyInACHFileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWasAlreadyInACHFile
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property IncludedInACHFileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIncludedInACHFile
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FlagColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFlag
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
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CASH_DISBURSEMENTRowChanging As CASH_DISBURSEMENTRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CASH_DISBURSEMENTRowChanged As CASH_DISBURSEMENTRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CASH_DISBURSEMENTRowDeleting As CASH_DISBURSEMENTRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event CASH_DISBURSEMENTRowDeleted As CASH_DISBURSEMENTRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddCASH_DISBURSEMENTRow(ByVal row As CASH_DISBURSEMENTRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddCASH_DISBURSEMENTRow( _
                    ByVal BANK_ACCOUNT_ID As String,  _
                    ByVal CURRENCY_ID As String,  _
                    ByVal CONTROL_NO As Integer,  _
                    ByVal VENDOR_ID As String,  _
                    ByVal PAYEE_NAME As String,  _
                    ByVal ADDR_1 As String,  _
                    ByVal ADDR_2 As String,  _
                    ByVal ADDR_3 As String,  _
                    ByVal CITY As String,  _
                    ByVal STATE As String,  _
                    ByVal ZIPCODE As String,  _
                    ByVal COUNTRY As String,  _
                    ByVal VEND_BANK_ACCT_ID As String,  _
                    ByVal CHECK_NO As Integer,  _
                    ByVal AMOUNT As Decimal,  _
                    ByVal CHECK_DATE As Date,  _
                    ByVal PAYMENT_BATCH_NO As Integer,  _
                    ByVal CHECK_CURRENCY_ID As String,  _
                    ByVal STATUS As String,  _
                    ByVal VEND_BANK_NAME As String,  _
                    ByVal VEND_BANK_IBAN As String,  _
                    ByVal VEND_BANK_SWIFT As String,  _
                    ByVal VEND_BANK_ACC_NO As String,  _
                    ByVal VEND_BANK_COUNTRY_ID As String,  _
                    ByVal PAYEE_REF_CODE As String,  _
                    ByVal PAYMENT_FILENAME As String,  _
                    ByVal VEND_PRIORITY As String,  _
                    ByVal PAYMENT_METHOD As String,  _
                    ByVal VendorStandardEntryClassCode As String,  _
                    ByVal MissingBankInfo As Boolean,  _
                    ByVal WasAlreadyInACHFile As String,  _
                    ByVal IncludedInACHFile As Boolean,  _
                    ByVal Flag As Boolean) As CASH_DISBURSEMENTRow
            Dim rowCASH_DISBURSEMENTRow As CASH_DISBURSEMENTRow = CType(Me.NewRow,CASH_DISBURSEMENTRow)
            Dim columnValuesArray() As Object = New Object() {BANK_ACCOUNT_ID, CURRENCY_ID, CONTROL_NO, VENDOR_ID, PAYEE_NAME, ADDR_1, ADDR_2, ADDR_3, CITY, STATE, ZIPCODE, COUNTRY, VEND_BANK_ACCT_ID, CHECK_NO, AMOUNT, CHECK_DATE, PAYMENT_BATCH_NO, CHECK_CURRENCY_ID, STATUS, VEND_BANK_NAME, VEND_BANK_IBAN, VEND_BANK_SWIFT, VEND_BANK_ACC_NO, VEND_BANK_COUNTRY_ID, PAYEE_REF_CODE, PAYMENT_FILENAME, VEND_PRIORITY, PAYMENT_METHOD, VendorStandardEntryClassCode, MissingBankInfo, WasAlreadyInACHFile, IncludedInACHFile, Flag}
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
            Me.columnVEND_BANK_NAME = MyBase.Columns("VEND_BANK_NAME")
            Me.columnVEND_BANK_IBAN = MyBase.Columns("VEND_BANK_IBAN")
            Me.columnVEND_BANK_SWIFT = MyBase.Columns("VEND_BANK_SWIFT")
            Me.columnVEND_BANK_ACC_NO = MyBase.Columns("VEND_BANK_ACC_NO")
            Me.columnVEND_BANK_COUNTRY_ID = MyBase.Columns("VEND_BANK_COUNTRY_ID")
            Me.columnPAYEE_REF_CODE = MyBase.Columns("PAYEE_REF_CODE")
            Me.columnPAYMENT_FILENAME = MyBase.Columns("PAYMENT_FILENAME")
            Me.columnVEND_PRIORITY = MyBase.Columns("VEND_PRIORITY")
            Me.columnPAYMENT_METHOD = MyBase.Columns("PAYMENT_METHOD")
            Me.columnVendorStandardEntryClassCode = MyBase.Columns("VendorStandardEntryClassCode")
            Me.columnMissingBankInfo = MyBase.Columns("MissingBankInfo")
            Me.columnWasAlreadyInACHFile = MyBase.Columns("WasAlreadyInACHFile")
            Me.columnIncludedInACHFile = MyBase.Columns("IncludedInACHFile")
            Me.columnFlag = MyBase.Columns("Flag")
        End Sub
        
    End Class
    
End Class
