Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_EFT80DataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_EFT80Row)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_EFT80RowChanged As TORSATRA_EFT80RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_EFT80RowDeleting As TORSATRA_EFT80RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event TORSATRA_EFT80RowDeleted As TORSATRA_EFT80RowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddTORSATRA_EFT80Row(ByVal row As TORSATRA_EFT80Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddTORSATRA_EFT80Row( _
                    ByVal TORSATRA_BANK_ACCOUNT_ID As String,  _
                    ByVal TORSATRA_CONTROL_NO As Integer,  _
                    ByVal TORSATRA_CREATED_DATE As Date,  _
                    ByVal TORSATRA_CREATED_BY As String,  _
                    ByVal TORSATRA_TOTAL_LINE_CHARS As Short,  _
                    ByVal TORSATRA_RECORD_TYPE As String,  _
                    ByVal All_RecordTypeCode As String,  _
                    ByVal Fhr_Filler1 As String,  _
                    ByVal Fhr_DestinationDataCenter As String,  _
                    ByVal Fhr_Filler2 As String,  _
                    ByVal Fhr_OriginatorNumber As String,  _
                    ByVal Fhr_FileCreationDate As String,  _
                    ByVal Fhr_FileCreationNumber As String,  _
                    ByVal Fhr_Filler3 As String,  _
                    ByVal Fhr_InstitutionNumber As String,  _
                    ByVal Fhr_BranchTransitNumber As String,  _
                    ByVal Fhr_AccountNumber As String,  _
                    ByVal Fhr_Filler4 As String,  _
                    ByVal Fhr_OriginatorShortName As String,  _
                    ByVal Fhr_Filler5 As String,  _
                    ByVal Fhr_CurrencyIndicator As String,  _
                    ByVal Fhr_Filler6 As String,  _
                    ByVal Bhr_Filler1 As String,  _
                    ByVal Bhr_TransactionCode As String,  _
                    ByVal Bhr_SundryInformation As String,  _
                    ByVal Bhr_ValueDate As String,  _
                    ByVal Bhr_Filler2 As String,  _
                    ByVal Edr_CreditDebitIdentifier As String,  _
                    ByVal Edr_Filler1 As String,  _
                    ByVal Edr_InstitutionId As String,  _
                    ByVal Edr_BranchTransitNumber As String,  _
                    ByVal Edr_PayeeAccountNumber As String,  _
                    ByVal Edr_Filler2 As String,  _
                    ByVal Edr_Amount As String,  _
                    ByVal Edr_CrossReferenceNumber As String,  _
                    ByVal Edr_PayeeName As String,  _
                    ByVal Edr_Filler3 As String,  _
                    ByVal Bcr_TransactionCode As String,  _
                    ByVal Bcr_BatchEntryCount As String,  _
                    ByVal Bcr_Reserved As String,  _
                    ByVal Bcr_Filler1 As String,  _
                    ByVal Bcr_EntryDollarAmount As String,  _
                    ByVal Bcr_Filler2 As String,  _
                    ByVal Fcr_BatchCount As String,  _
                    ByVal Fcr_DetailCount As String,  _
                    ByVal Fcr_Filler1 As String) As TORSATRA_EFT80Row
            Dim rowTORSATRA_EFT80Row As TORSATRA_EFT80Row = CType(Me.NewRow,TORSATRA_EFT80Row)
            Dim columnValuesArray() As Object = New Object() {Nothing, TORSATRA_BANK_ACCOUNT_ID, TORSATRA_CONTROL_NO, TORSATRA_CREATED_DATE, TORSATRA_CREATED_BY, TORSATRA_TOTAL_LINE_CHARS, TORSATRA_RECORD_TYPE, All_RecordTypeCode, Fhr_Filler1, Fhr_DestinationDataCenter, Fhr_Filler2, Fhr_OriginatorNumber, Fhr_FileCreationDate, Fhr_FileCreationNumber, Fhr_Filler3, Fhr_InstitutionNumber, Fhr_BranchTransitNumber, Fhr_AccountNumber, Fhr_Filler4, Fhr_OriginatorShortName, Fhr_Filler5, Fhr_CurrencyIndicator, Fhr_Filler6, Bhr_Filler1, Bhr_TransactionCode, Bhr_SundryInformation, Bhr_ValueDate, Bhr_Filler2, Edr_CreditDebitIdentifier, Edr_Filler1, Edr_InstitutionId, Edr_BranchTransitNumber, Edr_PayeeAccountNumber, Edr_Filler2, Edr_Amount, Edr_CrossReferenceNumber, Edr_PayeeName, Edr_Filler3, Bcr_TransactionCode, Bcr_BatchEntryCount, Bcr_Reserved, Bcr_Filler1, Bcr_EntryDollarAmount, Bcr_Filler2, Fcr_BatchCount, Fcr_DetailCount, Fcr_Filler1}
            rowTORSATRA_EFT80Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowTORSATRA_EFT80Row)
            Return rowTORSATRA_EFT80Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TORSATRA_EFT80DataTable = CType(MyBase.Clone,TORSATRA_EFT80DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TORSATRA_EFT80DataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnTORSATRA_ROWID = MyBase.Columns("TORSATRA_ROWID")
            Me.columnTORSATRA_BANK_ACCOUNT_ID = MyBase.Columns("TORSATRA_BANK_ACCOUNT_ID")
            Me.columnTORSATRA_CONTROL_NO = MyBase.Columns("TORSATRA_CONTROL_NO")
            Me.columnTORSATRA_CREATED_DATE = MyBase.Columns("TORSATRA_CREATED_DATE")
            Me.columnTORSATRA_CREATED_BY = MyBase.Columns("TORSATRA_CREATED_BY")
            Me.columnTORSATRA_TOTAL_LINE_CHARS = MyBase.Columns("TORSATRA_TOTAL_LINE_CHARS")
            Me.columnTORSATRA_RECORD_TYPE = MyBase.Columns("TORSATRA_RECORD_TYPE")
            Me.columnAll_RecordTypeCode = MyBase.Columns("All_RecordTypeCode")
            Me.columnFhr_Filler1 = MyBase.Columns("Fhr_Filler1")
            Me.columnFhr_DestinationDataCenter = MyBase.Columns("Fhr_DestinationDataCenter")
            Me.columnFhr_Filler2 = MyBase.Columns("Fhr_Filler2")
            Me.columnFhr_OriginatorNumber = MyBase.Columns("Fhr_OriginatorNumber")
            Me.columnFhr_FileCreationDate = MyBase.Columns("Fhr_FileCreationDate")
            Me.columnFhr_FileCreationNumber = MyBase.Columns("Fhr_FileCreationNumber")
            Me.columnFhr_Filler3 = MyBase.Columns("Fhr_Filler3")
            Me.columnFhr_InstitutionNumber = MyBase.Columns("Fhr_InstitutionNumber")
            Me.columnFhr_BranchTransitNumber = MyBase.Columns("Fhr_BranchTransitNumber")
            Me.columnFhr_AccountNumber = MyBase.Columns("Fhr_AccountNumber")
            Me.columnFhr_Filler4 = MyBase.Columns("Fhr_Filler4")
            Me.columnFhr_OriginatorShortName = MyBase.Columns("Fhr_OriginatorShortName")
            Me.columnFhr_Filler5 = MyBase.Columns("Fhr_Filler5")
            Me.columnFhr_CurrencyIndicator = MyBase.Columns("Fhr_CurrencyIndicator")
            Me.columnFhr_Filler6 = MyBase.Columns("Fhr_Filler6")
            Me.columnBhr_Filler1 = MyBase.Columns("Bhr_Filler1")
            Me.columnBhr_TransactionCode = MyBase.Columns("Bhr_TransactionCode")
            Me.columnBhr_SundryInformation = MyBase.Columns("Bhr_SundryInformation")
            Me.columnBhr_ValueDate = MyBase.Columns("Bhr_ValueDate")
            Me.columnBhr_Filler2 = MyBase.Columns("Bhr_Filler2")
            Me.columnEdr_CreditDebitIdentifier = MyBase.Columns("Edr_CreditDebitIdentifier")
            Me.columnEdr_Filler1 = MyBase.Columns("Edr_Filler1")
            Me.columnEdr_InstitutionId = MyBase.Columns("Edr_InstitutionId")
            Me.columnEdr_BranchTransitNumber = MyBase.Columns("Edr_BranchTransitNumber")
            Me.columnEdr_PayeeAccountNumber = MyBase.Columns("Edr_PayeeAccountNumber")
            Me.columnEdr_Filler2 = MyBase.Columns("Edr_Filler2")
            Me.columnEdr_Amount = MyBase.Columns("Edr_Amount")
            Me.columnEdr_CrossReferenceNumber = MyBase.Columns("Edr_CrossReferenceNumber")
            Me.columnEdr_PayeeName = MyBase.Columns("Edr_PayeeName")
            Me.columnEdr_Filler3 = MyBase.Columns("Edr_Filler3")
            Me.columnBcr_TransactionCode = MyBase.Columns("Bcr_TransactionCode")
            Me.columnBcr_BatchEntryCount = MyBase.Columns("Bcr_BatchEntryCount")
            Me.columnBcr_Reserved = MyBase.Columns("Bcr_Reserved")
            Me.columnBcr_Filler1 = MyBase.Columns("Bcr_Filler1")
            Me.columnBcr_EntryDollarAmount = MyBase.Columns("Bcr_EntryDollarAmount")
            Me.columnBcr_Filler2 = MyBase.Columns("Bcr_Filler2")
            Me.columnFcr_BatchCount = MyBase.Columns("Fcr_BatchCount")
            Me.columnFcr_DetailCount = MyBase.Columns("Fcr_DetailCount")
            Me.columnFcr_Filler1 = MyBase.Columns("Fcr_Filler1")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnTORSATRA_ROWID = New Global.System.Data.DataColumn("TORSATRA_ROWID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_ROWID)
            Me.columnTORSATRA_BANK_ACCOUNT_ID = New Global.System.Data.DataColumn("TORSATRA_BANK_ACCOUNT_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_BANK_ACCOUNT_ID)
            Me.columnTORSATRA_CONTROL_NO = New Global.System.Data.DataColumn("TORSATRA_CONTROL_NO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CONTROL_NO)
            Me.columnTORSATRA_CREATED_DATE = New Global.System.Data.DataColumn("TORSATRA_CREATED_DATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CREATED_DATE)
            Me.columnTORSATRA_CREATED_BY = New Global.System.Data.DataColumn("TORSATRA_CREATED_BY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_CREATED_BY)
            Me.columnTORSATRA_TOTAL_LINE_CHARS = New Global.System.Data.DataColumn("TORSATRA_TOTAL_LINE_CHARS", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_TOTAL_LINE_CHARS)
            Me.columnTORSATRA_RECORD_TYPE = New Global.System.Data.DataColumn("TORSATRA_RECORD_TYPE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTORSATRA_RECORD_TYPE)
            Me.columnAll_RecordTypeCode = New Global.System.Data.DataColumn("All_RecordTypeCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAll_RecordTypeCode)
            Me.columnFhr_Filler1 = New Global.System.Data.DataColumn("Fhr_Filler1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_Filler1)
            Me.columnFhr_DestinationDataCenter = New Global.System.Data.DataColumn("Fhr_DestinationDataCenter", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_DestinationDataCenter)
            Me.columnFhr_Filler2 = New Global.System.Data.DataColumn("Fhr_Filler2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_Filler2)
            Me.columnFhr_OriginatorNumber = New Global.System.Data.DataColumn("Fhr_OriginatorNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_OriginatorNumber)
            Me.columnFhr_FileCreationDate = New Global.System.Data.DataColumn("Fhr_FileCreationDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_FileCreationDate)
            Me.columnFhr_FileCreationNumber = New Global.System.Data.DataColumn("Fhr_FileCreationNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_FileCreationNumber)
            Me.columnFhr_Filler3 = New Global.System.Data.DataColumn("Fhr_Filler3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_Filler3)
            Me.columnFhr_InstitutionNumber = New Global.System.Data.DataColumn("Fhr_InstitutionNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_InstitutionNumber)
            Me.columnFhr_BranchTransitNumber = New Global.System.Data.DataColumn("Fhr_BranchTransitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_BranchTransitNumber)
            Me.columnFhr_AccountNumber = New Global.System.Data.DataColumn("Fhr_AccountNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_AccountNumber)
            Me.columnFhr_Filler4 = New Global.System.Data.DataColumn("Fhr_Filler4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_Filler4)
            Me.columnFhr_OriginatorShortName = New Global.System.Data.DataColumn("Fhr_OriginatorShortName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_OriginatorShortName)
            Me.columnFhr_Filler5 = New Global.System.Data.DataColumn("Fhr_Filler5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_Filler5)
            Me.columnFhr_CurrencyIndicator = New Global.System.Data.DataColumn("Fhr_CurrencyIndicator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_CurrencyIndicator)
            Me.columnFhr_Filler6 = New Global.System.Data.DataColumn("Fhr_Filler6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFhr_Filler6)
            Me.columnBhr_Filler1 = New Global.System.Data.DataColumn("Bhr_Filler1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_Filler1)
            Me.columnBhr_TransactionCode = New Global.System.Data.DataColumn("Bhr_TransactionCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_TransactionCode)
            Me.columnBhr_SundryInformation = New Global.System.Data.DataColumn("Bhr_SundryInformation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_SundryInformation)
            Me.columnBhr_ValueDate = New Global.System.Data.DataColumn("Bhr_ValueDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_ValueDate)
            Me.columnBhr_Filler2 = New Global.System.Data.DataColumn("Bhr_Filler2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBhr_Filler2)
            Me.columnEdr_CreditDebitIdentifier = New Global.System.Data.DataColumn("Edr_CreditDebitIdentifier", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_CreditDebitIdentifier)
            Me.columnEdr_Filler1 = New Global.System.Data.DataColumn("Edr_Filler1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_Filler1)
            Me.columnEdr_InstitutionId = New Global.System.Data.DataColumn("Edr_InstitutionId", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_InstitutionId)
            Me.columnEdr_BranchTransitNumber = New Global.System.Data.DataColumn("Edr_BranchTransitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_BranchTransitNumber)
            Me.columnEdr_PayeeAccountNumber = New Global.System.Data.DataColumn("Edr_PayeeAccountNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_PayeeAccountNumber)
            Me.columnEdr_Filler2 = New Global.System.Data.DataColumn("Edr_Filler2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_Filler2)
            Me.columnEdr_Amount = New Global.System.Data.DataColumn("Edr_Amount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_Amount)
            Me.columnEdr_CrossReferenceNumber = New Global.System.Data.DataColumn("Edr_CrossReferenceNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_CrossReferenceNumber)
            Me.columnEdr_PayeeName = New Global.System.Data.DataColumn("Edr_PayeeName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_PayeeName)
            Me.columnEdr_Filler3 = New Global.System.Data.DataColumn("Edr_Filler3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEdr_Filler3)
            Me.columnBcr_TransactionCode = New Global.System.Data.DataColumn("Bcr_TransactionCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_TransactionCode)
            Me.columnBcr_BatchEntryCount = New Global.System.Data.DataColumn("Bcr_BatchEntryCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_BatchEntryCount)
            Me.columnBcr_Reserved = New Global.System.Data.DataColumn("Bcr_Reserved", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_Reserved)
            Me.columnBcr_Filler1 = New Global.System.Data.DataColumn("Bcr_Filler1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_Filler1)
            Me.columnBcr_EntryDollarAmount = New Global.System.Data.DataColumn("Bcr_EntryDollarAmount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_EntryDollarAmount)
            Me.columnBcr_Filler2 = New Global.System.Data.DataColumn("Bcr_Filler2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBcr_Filler2)
            Me.columnFcr_BatchCount = New Global.System.Data.DataColumn("Fcr_BatchCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_BatchCount)
            Me.columnFcr_DetailCount = New Global.System.Data.DataColumn("Fcr_DetailCount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_DetailCount)
            Me.columnFcr_Filler1 = New Global.System.Data.DataColumn("Fcr_Filler1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFcr_Filler1)
            Me.columnTORSATRA_ROWID.AutoIncrement = true
            Me.columnTORSATRA_ROWID.AutoIncrementSeed = -1
            Me.columnTORSATRA_ROWID.AutoIncrementStep = -1
            Me.columnTORSATRA_ROWID.AllowDBNull = false
            Me.columnTORSATRA_ROWID.ReadOnly = true
            Me.columnTORSATRA_BANK_ACCOUNT_ID.AllowDBNull = false
            Me.columnTORSATRA_BANK_ACCOUNT_ID.MaxLength = 15
            Me.columnTORSATRA_CREATED_BY.MaxLength = 30
            Me.columnTORSATRA_RECORD_TYPE.MaxLength = 30
            Me.columnAll_RecordTypeCode.MaxLength = 1
            Me.columnFhr_Filler1.MaxLength = 2
            Me.columnFhr_DestinationDataCenter.MaxLength = 5
            Me.columnFhr_Filler2.MaxLength = 5
            Me.columnFhr_OriginatorNumber.MaxLength = 10
            Me.columnFhr_FileCreationDate.MaxLength = 6
            Me.columnFhr_FileCreationNumber.MaxLength = 4
            Me.columnFhr_Filler3.MaxLength = 1
            Me.columnFhr_InstitutionNumber.MaxLength = 4
            Me.columnFhr_BranchTransitNumber.MaxLength = 5
            Me.columnFhr_AccountNumber.MaxLength = 12
            Me.columnFhr_Filler4.MaxLength = 2
            Me.columnFhr_OriginatorShortName.MaxLength = 15
            Me.columnFhr_Filler5.MaxLength = 1
            Me.columnFhr_CurrencyIndicator.MaxLength = 3
            Me.columnFhr_Filler6.MaxLength = 4
            Me.columnBhr_Filler1.MaxLength = 46
            Me.columnBhr_TransactionCode.MaxLength = 3
            Me.columnBhr_SundryInformation.MaxLength = 10
            Me.columnBhr_ValueDate.MaxLength = 6
            Me.columnBhr_Filler2.MaxLength = 14
            Me.columnEdr_CreditDebitIdentifier.MaxLength = 1
            Me.columnEdr_Filler1.MaxLength = 1
            Me.columnEdr_InstitutionId.MaxLength = 4
            Me.columnEdr_BranchTransitNumber.MaxLength = 5
            Me.columnEdr_PayeeAccountNumber.MaxLength = 12
            Me.columnEdr_Filler2.MaxLength = 5
            Me.columnEdr_Amount.MaxLength = 10
            Me.columnEdr_CrossReferenceNumber.MaxLength = 13
            Me.columnEdr_PayeeName.MaxLength = 22
            Me.columnEdr_Filler3.MaxLength = 6
            Me.columnBcr_TransactionCode.MaxLength = 3
            Me.columnBcr_BatchEntryCount.MaxLength = 6
            Me.columnBcr_Reserved.MaxLength = 10
            Me.columnBcr_Filler1.MaxLength = 20
            Me.columnBcr_EntryDollarAmount.MaxLength = 12
            Me.columnBcr_Filler2.MaxLength = 28
            Me.columnFcr_BatchCount.MaxLength = 6
            Me.columnFcr_DetailCount.MaxLength = 6
            Me.columnFcr_Filler1.MaxLength = 67
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewTORSATRA_EFT80Row() As TORSATRA_EFT80Row
            Return CType(Me.NewRow,TORSATRA_EFT80Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TORSATRA_EFT80Row(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TORSATRA_EFT80Row)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent TORSATRA_EFT80RowChanged(Me, New TORSATRA_EFT80RowChangeEvent(CType(e.Row,TORSATRA_EFT80Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TORSATRA_EFT80RowChanging(Me, New TORSATRA_EFT80RowChangeEvent(CType(e.Row,TORSATRA_EFT80Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TORSATRA_EFT80RowDeleted(Me, New TORSATRA_EFT80RowChangeEvent(CType(e.Row,TORSATRA_EFT80Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TORSATRA_EFT80RowDeleting(Me, New TORSATRA_EFT80RowChangeEvent(CType(e.Row,TORSATRA_EFT80Row), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveTORSATRA_EFT80Row(ByVal row As TORSATRA_EFT80Row)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
