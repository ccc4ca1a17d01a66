Partial Public Class DsAccountBalances
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TEMP_FOR_CHART_BAL_SHEETRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetJanNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JanColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFebNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.FebColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFebNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.FebColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMarNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.MarColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMarNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.MarColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAprNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.AprColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAprNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.AprColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMayNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.MayColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMayNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.MayColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsJunNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.JunColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetJunNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JunColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsJulNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.JulColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetJulNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.JulColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAugNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.AugColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAugNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.AugColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSepNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.SepColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSepNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.SepColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsOctNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.OctColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetOctNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.OctColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsNovNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.NovColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetNovNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.NovColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDecNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_BAL_SHEET.DecColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDecNull()
            Me(Me.tableTEMP_FOR_CHART_BAL_SHEET.DecColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class TEMP_FOR_CHART_INCOME_STMTRow
        Inherits Global.System.Data.DataRow
        
        Private tableTEMP_FOR_CHART_INCOME_STMT As TEMP_FOR_CHART_INCOME_STMTDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTEMP_FOR_CHART_INCOME_STMT = CType(Me.Table,TEMP_FOR_CHART_INCOME_STMTDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACCOUNT() As String
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.ACCOUNTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACCOUNT' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.ACCOUNTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Jan() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JanColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Jan' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JanColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Feb() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.FebColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Feb' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.FebColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Mar() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.MarColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mar' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.MarColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Apr() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.AprColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Apr' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.AprColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property May() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.MayColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'May' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.MayColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Jun() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JunColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Jun' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JunColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Jul() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JulColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Jul' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JulColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Aug() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.AugColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Aug' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.AugColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Sep() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.SepColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Sep' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.SepColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Oct() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.OctColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Oct' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.OctColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Nov() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.NovColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Nov' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.NovColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Dec() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.DecColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Dec' in table 'TEMP_FOR_CHART_INCOME_STMT' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.DecColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsACCOUNTNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.ACCOUNTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetACCOUNTNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.ACCOUNTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsJanNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.JanColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetJanNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JanColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsFebNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.FebColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetFebNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.FebColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMarNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.MarColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMarNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.MarColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAprNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.AprColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAprNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.AprColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMayNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.MayColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMayNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.MayColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsJunNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.JunColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetJunNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JunColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsJulNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.JulColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetJulNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.JulColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsAugNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.AugColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetAugNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.AugColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSepNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.SepColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSepNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.SepColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsOctNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.OctColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetOctNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.OctColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsNovNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.NovColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetNovNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.NovColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDecNull() As Boolean
            Return Me.IsNull(Me.tableTEMP_FOR_CHART_INCOME_STMT.DecColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDecNull()
            Me(Me.tableTEMP_FOR_CHART_INCOME_STMT.DecColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ACCOUNT_BUDGETRow
        Inherits Global.System.Data.DataRow
        
        Private tableACCOUNT_BUDGET As ACCOUNT_BUDGETDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableACCOUNT_BUDGET = CType(Me.Table,ACCOUNT_BUDGETDataTable)
        End Sub
        
    End Class
    
End Class
