Partial Public Class DsInventory
    Inherits Global.System.Data.DataSet
    
    Partial Public Class T_INV_BACKDATEDRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Whs() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.WhsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Whs' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.WhsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Loc() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.LocColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Loc' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.LocColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property QtyConsumed() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.QtyConsumedColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'QtyConsumed' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.QtyConsumedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property DollarsConsumed() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.DollarsConsumedColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DollarsConsumed' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.DollarsConsumedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Turns() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.TurnsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Turns' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.TurnsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Description() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.DescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Description' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.DescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Cmdty() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.CmdtyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cmdty' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.CmdtyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ProdCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.ProdCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProdCode' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.ProdCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CalcValByWhsWhenFIFObyPart() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.CalcValByWhsWhenFIFObyPartColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CalcValByWhsWhenFIFObyPart' in table 'T_INV_BACKDATED' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.CalcValByWhsWhenFIFObyPartColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UoM() As String
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.UoMColumn),String)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.UoMColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TOT_UNIT_COST() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.TOT_UNIT_COSTColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TOT_UNIT_COST' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.TOT_UNIT_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FABRICATED() As String
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.FABRICATEDColumn),String)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.FABRICATEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PURCHASED() As String
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.PURCHASEDColumn),String)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.PURCHASEDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property MFG_PART_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.MFG_PART_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MFG_PART_ID' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.MFG_PART_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SAFETY_STOCK_QTY() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.SAFETY_STOCK_QTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SAFETY_STOCK_QTY' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.SAFETY_STOCK_QTYColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PLANNER_USER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.PLANNER_USER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PLANNER_USER_ID' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.PLANNER_USER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property BUYER_USER_ID() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.BUYER_USER_IDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BUYER_USER_ID' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.BUYER_USER_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ABC_CODE() As String
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.ABC_CODEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ABC_CODE' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.ABC_CODEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UNIT_MATERIAL_COST() As Decimal
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.UNIT_MATERIAL_COSTColumn),Decimal)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.UNIT_MATERIAL_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UNIT_LABOR_COST() As Decimal
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.UNIT_LABOR_COSTColumn),Decimal)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.UNIT_LABOR_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UNIT_BURDEN_COST() As Decimal
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.UNIT_BURDEN_COSTColumn),Decimal)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.UNIT_BURDEN_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UNIT_SERVICE_COST() As Decimal
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.UNIT_SERVICE_COSTColumn),Decimal)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.UNIT_SERVICE_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FIXED_COST() As Decimal
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.FIXED_COSTColumn),Decimal)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.FIXED_COSTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property UNIT_PRICE() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.UNIT_PRICEColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIT_PRICE' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.UNIT_PRICEColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property QTY_ON_HAND() As Decimal
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.QTY_ON_HANDColumn),Decimal)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.QTY_ON_HANDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property QTY_ON_ORDER() As Decimal
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.QTY_ON_ORDERColumn),Decimal)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.QTY_ON_ORDERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property QTY_IN_DEMAND() As Decimal
            Get
                Return CType(Me(Me.tableT_INV_BACKDATED.QTY_IN_DEMANDColumn),Decimal)
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.QTY_IN_DEMANDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Traceable() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableT_INV_BACKDATED.TraceableColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Traceable' in table 'T_INV_BACKDATED' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableT_INV_BACKDATED.TraceableColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsSiteIdNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.SiteIdColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetSiteIdNull()
            Me(Me.tableT_INV_BACKDATED.SiteIdColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsPartNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.PartColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetPartNull()
            Me(Me.tableT_INV_BACKDATED.PartColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotQtyNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.TotQtyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotQtyNull()
            Me(Me.tableT_INV_BACKDATED.TotQtyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsMaterialCostNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.MaterialCostColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetMaterialCostNull()
            Me(Me.tableT_INV_BACKDATED.MaterialCostColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLaborCostNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.LaborCostColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLaborCostNull()
            Me(Me.tableT_INV_BACKDATED.LaborCostColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsBurdenCostNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.BurdenCostColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetBurdenCostNull()
            Me(Me.tableT_INV_BACKDATED.BurdenCostColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsServiceCostNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.ServiceCostColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetServiceCostNull()
            Me(Me.tableT_INV_BACKDATED.ServiceCostColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsInventoryBalanceNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.InventoryBalanceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetInventoryBalanceNull()
            Me(Me.tableT_INV_BACKDATED.InventoryBalanceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDifferenceNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.DifferenceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDifferenceNull()
            Me(Me.tableT_INV_BACKDATED.DifferenceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTotCostNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.TotCostColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTotCostNull()
            Me(Me.tableT_INV_BACKDATED.TotCostColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsWhsNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.WhsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetWhsNull()
            Me(Me.tableT_INV_BACKDATED.WhsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsLocNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.LocColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetLocNull()
            Me(Me.tableT_INV_BACKDATED.LocColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsQtyConsumedNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.QtyConsumedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetQtyConsumedNull()
            Me(Me.tableT_INV_BACKDATED.QtyConsumedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsDollarsConsumedNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.DollarsConsumedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetDollarsConsumedNull()
            Me(Me.tableT_INV_BACKDATED.DollarsConsumedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsTurnsNull() As Boolean
            Return Me.IsNull(Me.tableT_INV_BACKDATED.TurnsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetTurnsNull()
            Me(Me.tableT_INV_BACKDATED.TurnsColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
