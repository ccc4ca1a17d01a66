Option Strict Off
Option Explicit On

Partial Public Class DsACH
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TORSATRA_EFT1464DataTable
        Inherits Global.System.Data.TypedTableBase(Of TORSATRA_EFT1464Row)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_15_CrossReferenceNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_15_CrossReferenceNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_16_Institution_Branch_Transit_ForReturnsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_16_Institution_Branch_Transit_ForReturns
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_17_AccountNoForReturnsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_17_AccountNoForReturns
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_18_OriginatorSundryInformationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_18_OriginatorSundryInformation
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_19_Filler2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_19_Filler2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_20_SettlementAccountIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_20_SettlementAccountIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_21_InvalidFieldIndicatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_21_InvalidFieldIndicator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Dr_22_Filler3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDr_22_Filler3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Tr_2_LogicalRecordCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTr_2_LogicalRecordCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Tr_3_OriginatorControlNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTr_3_OriginatorControlNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Tr_4_TotalValueDebitTransactionsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTr_4_TotalValueDebitTransactions
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Tr_5_TotalNumberDebitTransactionsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTr_5_TotalNumberDebitTransactions
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Tr_6_TotalValueCreditTransactionsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTr_6_TotalValueCreditTransactions
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Tr_7_TotalNumberCreditTransactionsColumn As Global.System.Data.DataColumn
            Get
                Return Me.columnTr_7_TotalNumberCreditTransactions
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property Tr_8_FillerColumn As Global.System.Data.DataColumn
            Get
                Return Me.columnTr_8_Filler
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As TORSATRA_EFT1464Row
            Get
                Return CType(Me.Rows(index),TORSATRA_EFT1464Row)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddTORSATRA_EFT1464Row(ByVal row As TORSATRA_EFT1464Row)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddTORSATRA_EFT1464Row(  _
                    ByVal TORSATRA_BANK_ACCOUNT_ID As String,  _
                    ByVal TORSATRA_CONTROL_NO As Integer,  _
                    ByVal TORSATRA_CREATED_DATE As Date,  _
                    ByVal TORSATRA_CREATED_BY As String,  _
                    ByVal TORSATRA_TOTAL_LINE_CHARS As Short,  _
                    ByVal TORSATRA_RECORD_TYPE As String,  _
                    ByVal All_RecordTypeCode As String,  _
                    ByVal Fhr_2_LogicalRecordCount As String,  _
                    ByVal Fhr_3_OriginatorNumber As String,  _
                    ByVal Fhr_4_FileCreationNumber As String,  _
                    ByVal Fhr_5_FileCreationDate As String,  _
                    ByVal Fhr_6_DestinationDataCenter As String,  _
                    ByVal Fhr_7_Filler As String,  _
                    ByVal Fhr_8_CurrencyIdentifier As String,  _
                    ByVal Fhr_9_Filler2 As String,  _
                    ByVal Fhr_10_VersionNumber As String,  _
                    ByVal Fhr_11_SettlementAccountSeriesFiller As String,  _
                    ByVal Dr_02_RecordCount As String,  _
                    ByVal Dr_03_OriginatorControlData As String,  _
                    ByVal Dr_04_TransactionType As String,  _
                    ByVal Dr_05_Amount As String,  _
                    ByVal Dr_06_DateFundsToBeAvailabe As String,  _
                    ByVal Dr_07_SettlementInstitution_Branch_Transit As String,  _
                    ByVal Dr_08_PayeeAccountNo As String,  _
                    ByVal Dr_09_Filler1 As String,  _
                    ByVal Dr_10_StoredTransactionType As String,  _
                    ByVal Dr_11_OriginatorsShortName As String,  _
                    ByVal Dr_12_PayeeName As String,  _
                    ByVal Dr_13_OriginatorsLongName As String,  _
                    ByVal Dr_14_OriginatorNumber As String,  _
                    ByVal Dr_15_CrossReferenceNumber As String,  _
                    ByVal Dr_16_Institution_Branch_Transit_ForReturns As String,  _
                    ByVal Dr_17_AccountNoForReturns As String,  _
                    ByVal Dr_18_OriginatorSundryInformation As String,  _
                    ByVal Dr_19_Filler2 As String,  _
                    ByVal Dr_20_SettlementAccountIndicator As String,  _
                    ByVal Dr_21_InvalidFieldIndicator As String,  _
                    ByVal Dr_22_Filler3 As String,  _
                    ByVal Tr_2_LogicalRecordCount As String,  _
                    ByVal Tr_3_OriginatorControlNumber As String,  _
                    ByVal Tr_4_TotalValueDebitTransactions As String,  _
                    ByVal Tr_5_TotalNumberDebitTransactions As String,  _
                    ByVal Tr_6_TotalValueCreditTransactions As String,  _
                    ByVal Tr_7_TotalNumberCreditTransactions As String,  _
                    ByVal Tr_8_Filler As String) As TORSATRA_EFT1464Row
            Dim rowTORSATRA_EFT1464Row As TORSATRA_EFT1464Row = CType(Me.NewRow,TORSATRA_EFT1464Row)
            Dim columnValuesArray() As Object = New Object() {Nothing, TORSATRA_BANK_ACCOUNT_ID, TORSATRA_CONTROL_NO, TORSATRA_CREATED_DATE, TORSATRA_CREATED_BY, TORSATRA_TOTAL_LINE_CHARS, TORSATRA_RECORD_TYPE, All_RecordTypeCode, Fhr_2_LogicalRecordCount, Fhr_3_OriginatorNumber, Fhr_4_FileCreationNumber, Fhr_5_FileCreationDate, Fhr_6_DestinationDataCenter, Fhr_7_Filler, Fhr_8_CurrencyIdentifier, Fhr_9_Filler2, Fhr_10_VersionNumber, Fhr_11_SettlementAccountSeriesFiller, Dr_02_RecordCount, Dr_03_OriginatorControlData, Dr_04_TransactionType, Dr_05_Amount, Dr_06_DateFundsToBeAvailabe, Dr_07_SettlementInstitution_Branch_Transit, Dr_08_PayeeAccountNo, Dr_09_Filler1, Dr_10_StoredTransactionType, Dr_11_OriginatorsShortName, Dr_12_PayeeName, Dr_13_OriginatorsLongName, Dr_14_OriginatorNumber, Dr_15_CrossReferenceNumber, Dr_16_Institution_Branch_Transit_ForReturns, Dr_17_AccountNoForReturns, Dr_18_OriginatorSundryInformation, Dr_19_Filler2, Dr_20_SettlementAccountIndicator, Dr_21_InvalidFieldIndicator, Dr_22_Filler3, Tr_2_LogicalRecordCount, Tr_3_OriginatorControlNumber, Tr_4_TotalValueDebitTransactions, Tr_5_TotalNumberDebitTransactions, Tr_6_TotalValueCreditTransactions, Tr_7_TotalNumberCreditTransactions, Tr_8_Filler}
            rowTORSATRA_EFT1464Row.ItemArray = columnValuesArray
            Me.Rows.Add(rowTORSATRA_EFT1464Row)
            Return rowTORSATRA_EFT1464Row
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As TORSATRA_EFT1464DataTable = CType(MyBase.Clone,TORSATRA_EFT1464DataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TORSATRA_EFT1464DataTable()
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
            Me.columnFhr_2_LogicalRecordCount = MyBase.Columns("Fhr_2_LogicalRecordCount")
            Me.columnFhr_3_OriginatorNumber = MyBase.Columns("Fhr_3_OriginatorNumber")
            Me.columnFhr_4_FileCreationNumber = MyBase.Columns("Fhr_4_FileCreationNumber")
            Me.columnFhr_5_FileCreationDate = MyBase.Columns("Fhr_5_FileCreationDate")
            Me.columnFhr_6_DestinationDataCenter = MyBase.Columns("Fhr_6_DestinationDataCenter")
            Me.columnFhr_7_Filler = MyBase.Columns("Fhr_7_Filler")
            Me.columnFhr_8_CurrencyIdentifier = MyBase.Columns("Fhr_8_CurrencyIdentifier")
            Me.columnFhr_9_Filler2 = MyBase.Columns("Fhr_9_Filler2")
            Me.columnFhr_10_VersionNumber = MyBase.Columns("Fhr_10_VersionNumber")
            Me.columnFhr_11_SettlementAccountSeriesFiller = MyBase.Columns("Fhr_11_SettlementAccountSeriesFiller")
            Me.columnDr_02_RecordCount = MyBase.Columns("Dr_02_RecordCount")
            Me.columnDr_03_OriginatorControlData = MyBase.Columns("Dr_03_OriginatorControlData")
            Me.columnDr_04_TransactionType = MyBase.Columns("Dr_04_TransactionType")
            Me.columnDr_05_Amount = MyBase.Columns("Dr_05_Amount")
            Me.columnDr_06_DateFundsToBeAvailabe = MyBase.Columns("Dr_06_DateFundsToBeAvailabe")
            Me.columnDr_07_SettlementInstitution_Branch_Transit = MyBase.Columns("Dr_07_SettlementInstitution_Branch_Transit")
            Me.columnDr_08_PayeeAccountNo = MyBase.Columns("Dr_08_PayeeAccountNo")
            Me.columnDr_09_Filler1 = MyBase.Columns("Dr_09_Filler1")
            Me.columnDr_10_StoredTransactionType = MyBase.Columns("Dr_10_StoredTransactionType")
            Me.columnDr_11_OriginatorsShortName = MyBase.Columns("Dr_11_OriginatorsShortName")
            Me.columnDr_12_PayeeName = MyBase.Columns("Dr_12_PayeeName")
            Me.columnDr_13_OriginatorsLongName = MyBase.Columns("Dr_13_OriginatorsLongName")
            Me.columnDr_14_OriginatorNumber = MyBase.Columns("Dr_14_OriginatorNumber")
            Me.columnDr_15_CrossReferenceNumber = MyBase.Columns("Dr_15_CrossReferenceNumber")
            Me.columnDr_16_Institution_Branch_Transit_ForReturns = MyBase.Columns("Dr_16_Institution_Branch_Transit_ForReturns")
            Me.columnDr_17_AccountNoForReturns = MyBase.Columns("Dr_17_AccountNoForReturns")
            Me.columnDr_18_OriginatorSundryInformation = MyBase.Columns("Dr_18_OriginatorSundryInformation")
            Me.columnDr_19_Filler2 = MyBase.Columns("Dr_19_Filler2")
            Me.columnDr_20_SettlementAccountIndicator = MyBase.Columns("Dr_20_SettlementAccountIndicator")
            Me.columnDr_21_InvalidFieldIndicator = MyBase.Columns("Dr_21_InvalidFieldIndicator")
            Me.columnDr_22_Filler3 = MyBase.Columns("Dr_22_Filler3")
            Me.columnTr_2_LogicalRecordCount = MyBase.Columns("Tr_2_LogicalRecordCount")
            Me.columnTr_3_OriginatorControlNumber = MyBase.Columns("Tr_3_OriginatorControlNumber")
            Me.columnTr_4_TotalValueDebitTransactions = MyBase.Columns("Tr_4_TotalValueDebitTransactions")
            Me.columnTr_5_TotalNumberDebitTransactions = MyBase.Columns("Tr_5_TotalNumberDebitTransactions")
            Me.columnTr_6_TotalValueCreditTransactions = MyBase.Columns("Tr_6_TotalValueCreditTransactions")
            Me.columnTr_7_TotalNumberCreditTransactions = MyBase.Columns("Tr_7_TotalNumberCreditTransactions")
            Me.columnTr_8_Filler = MyBase.Columns("Tr_8_Filler")
        End Sub
        
    End Class
    
End Class
