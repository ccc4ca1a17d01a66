Partial Public Class DsLaborTickets
    Inherits Global.System.Data.DataSet
    
    Partial Public Class LABOR_ANALYSISRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_SETUP_HRS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_SETUP_HRSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_SETUP_HRS' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_SETUP_HRSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_RUN_HRS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_RUN_HRSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_RUN_HRS' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_RUN_HRSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_CALC_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_CALC_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_CALC_QTY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_CALC_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_TOT_HOURS_WORKED() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_TOT_HOURS_WORKEDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_TOT_HOURS_WORKED' in table 'LABOR_ANALYSIS' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_TOT_HOURS_WORKEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_SETUP_HOURS_WORKED() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_SETUP_HOURS_WORKEDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_SETUP_HOURS_WORKED' in table 'LABOR_ANALYSIS' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_SETUP_HOURS_WORKEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_RUN_HOURS_WORKED() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_RUN_HOURS_WORKEDColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_RUN_HOURS_WORKED' in table 'LABOR_ANALYSIS' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_RUN_HOURS_WORKEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_ESTIMATED_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_ESTIMATED_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_ESTIMATED_QTY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_ESTIMATED_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_EFFICIENCY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_EFFICIENCYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_EFFICIENCY' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_EFFICIENCYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_DirectVsIndirect() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_DirectVsIndirectColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_DirectVsIndirect' in table 'LABOR_ANALYSIS' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_DirectVsIndirectColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_IndirectDesc() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_IndirectDescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_IndirectDesc' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_IndirectDescColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_RESOURCE() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_RESOURCEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_RESOURCE' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_RESOURCEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_IN_PROCESS() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_IN_PROCESSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_IN_PROCESS' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_IN_PROCESSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_ACT_SETUP_HRS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_ACT_SETUP_HRSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_ACT_SETUP_HRS' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_ACT_SETUP_HRSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property OP_ACT_RUN_HRS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.OP_ACT_RUN_HRSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OP_ACT_RUN_HRS' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.OP_ACT_RUN_HRSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IndirectGL() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.IndirectGLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IndirectGL' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.IndirectGLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_LABOR_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.ACT_LABOR_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_LABOR_COST' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.ACT_LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_BURDEN_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.ACT_BURDEN_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_BURDEN_COST' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.ACT_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property MonthYear() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.MonthYearColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MonthYear' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.MonthYearColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property YearMonth() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.YearMonthColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'YearMonth' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.YearMonthColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TOT_ACT_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.TOT_ACT_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TOT_ACT_COST' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.TOT_ACT_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EARNING_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.EARNING_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EARNING_CODE' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.EARNING_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property HOURLY_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.HOURLY_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HOURLY_COST' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.HOURLY_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property LT_DESCRIPTION() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.LT_DESCRIPTIONColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LT_DESCRIPTION' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.LT_DESCRIPTIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Labor_GL_Acc() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.Labor_GL_AccColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Labor_GL_Acc' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.Labor_GL_AccColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Burden_GL_Acc() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.Burden_GL_AccColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Burden_GL_Acc' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.Burden_GL_AccColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Labor_GL_Acc_Desc() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.Labor_GL_Acc_DescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Labor_GL_Acc_Desc' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.Labor_GL_Acc_DescColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Burden_GL_Acc_Desc() As String
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.Burden_GL_Acc_DescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Burden_GL_Acc_Desc' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.Burden_GL_Acc_DescColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CLOCK_IN() As Date
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.CLOCK_INColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLOCK_IN' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.CLOCK_INColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CLOCK_OUT() As Date
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.CLOCK_OUTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLOCK_OUT' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.CLOCK_OUTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_CLOCK_IN() As Date
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.ACT_CLOCK_INColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_CLOCK_IN' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.ACT_CLOCK_INColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ACT_CLOCK_OUT() As Date
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.ACT_CLOCK_OUTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ACT_CLOCK_OUT' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.ACT_CLOCK_OUTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UNADJ_CLOCK_IN() As Date
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.UNADJ_CLOCK_INColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNADJ_CLOCK_IN' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.UNADJ_CLOCK_INColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UNADJ_CLOCK_OUT() As Date
            Get
                Try 
                    Return CType(Me(Me.tableLABOR_ANALYSIS.UNADJ_CLOCK_OUTColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNADJ_CLOCK_OUT' in table 'LABOR_ANALYSIS' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLABOR_ANALYSIS.UNADJ_CLOCK_OUTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSkipNull() As Boolean
            Return Me.IsNull(Me.tableLABOR_ANALYSIS.SkipColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSkipNull()
            Me(Me.tableLABOR_ANALYSIS.SkipColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSiteIdNull() As Boolean
            Return Me.IsNull(Me.tableLABOR_ANALYSIS.SiteIdColumn)
        End Function
        
    End Class
    
End Class
