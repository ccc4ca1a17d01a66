' Subclasses an Infragistics tree node so each node carries a type, a sign and account flags, and
' each property setter pushes that state straight into the node's cells and appearance. The
' NodeType setter sets the icon, caption, appearance and IsNodeForRegularAccount. NodeSign and
' IsAccountSummary read the stored type, so NodeType must be set first for their type-specific
' effects to apply. ReportLineExtraInfo builds a separate appearance that replaces the one
' NodeType assigned. A chart label renderer at the end formats data values as currency, or as a
' percentage of a fixed maximum for one label.
Imports Infragistics.Win
Imports BravoBex

<Serializable()> _
Public Class MyTreeNode
    Inherits Infragistics.Win.UltraWinTree.UltraTreeNode

#Region "Properties"

    ''' <summary>
    ''' A new node's sign starts as Add, the first member with value 0, until NodeSign is assigned.
    ''' </summary>
    Public Enum NodeSignEnum
        Add
        Subtract
    End Enum

    ''' <summary>
    ''' Members up to R take implicit values 0 to 12, so R is 12. The trial balance parents start
    ''' again at 50, Blank is 90 and UndefinedNodeType is 100. A fresh node holds RootNode (0), but
    ''' no RootNode styling is applied until NodeType is assigned.
    ''' </summary>
    Public Enum NodeTypeEnum
        RootNode
        RootIncomeStatement
        RootBalanceSheet
        RootTrialBalance
        RootChartOfAccounts
        RootCustomGroup
        RootAccountGroup
        Control
        A
        L
        E
        Q
        R

        AssetParentTrialBalance = 50
        LiabilityParentTrialBalance
        EquityParentTrialBalance
        RevenueParentTrialBalance
        ExpenseParentTrialBalance


        Blank = 90
        UndefinedNodeType = 100
    End Enum

    ''' <summary>
    ''' These are backing fields only, and the visual effects live in the setters. Writing these
    ''' fields directly skips every cell and appearance update.
    ''' </summary>
    Private _Nodetype As NodeTypeEnum
    Private _NodeSign As NodeSignEnum

    Private _IsNodeForRegularAccount As Boolean
    Private _IsAccountSummary As Boolean
    Private _IsAccountActive As Boolean
    Private _Description As String
    Private _HasActivity As Boolean

    ''' <summary>
    ''' Each case assigns the matching App_ appearance and oTEXT icon, and some also set a fixed
    ''' caption; cases without a caption keep the existing text. oTEXT is indexed without an Exists
    ''' check, so the node must already have that column. Optional cells such as oTYPE are written
    ''' only when present.
    ''' </summary>
    Public Property NodeType() As NodeTypeEnum
        Get
            Return _Nodetype
        End Get
        Set(ByVal value As NodeTypeEnum)
            _Nodetype = value
            Select Case value
                Case NodeTypeEnum.RootNode
                    ' No caption is set here, so a root node keeps whatever text it already had.
                    Override.NodeAppearance = App_RootNode
                    Cells("oTEXT").Appearance.Image = My.Resources.Tree

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.RootChartOfAccounts
                    Override.NodeAppearance = App_RootChartOfAccounts
                    Cells("oTEXT").Value = "Chart of Accounts"
                    Cells("oTEXT").Appearance.Image = My.Resources.Tree

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.RootIncomeStatement
                    Override.NodeAppearance = App_RootIncomeStatement
                    Cells("oTEXT").Value = "Income Statement"
                    Cells("oTEXT").Appearance.Image = My.Resources.Tree

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.RootBalanceSheet
                    Override.NodeAppearance = App_RootBalanceSheet
                    Cells("oTEXT").Value = "Balance Sheet"
                    Cells("oTEXT").Appearance.Image = My.Resources.Tree

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.RootTrialBalance
                    Override.NodeAppearance = App_RootTrialBalance
                    Cells("oTEXT").Value = "Trial Balance"
                    Cells("oTEXT").Appearance.Image = My.Resources.Tree

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.RootCustomGroup
                    ' Starts with the Plus icon; NodeSign later swaps it to Minus when Subtract is
                    ' chosen.
                    Override.NodeAppearance = App_RootCustomGroup

                    Cells("oTEXT").Appearance.Image = My.Resources.Plus
                    If Cells.Exists("oTYPE") Then
                        Cells("oTYPE").Value = "Custom Group"
                    End If

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.RootAccountGroup
                    Override.NodeAppearance = App_RootAccountGroup
                    ' The caption is a prompt meant to be overwritten. NodeSign later swaps
                    ' AccGroupPlus for AccGroupMinus on Subtract.
                    Cells("oTEXT").Value = "Enter a name for this new Account Group"
                    Cells("oTEXT").Appearance.Image = My.Resources.AccGroupPlus

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.Control
                    Override.NodeAppearance = App_Control
                    Cells("oTEXT").Value = "Control"
                    Cells("oTEXT").Appearance.Image = My.Resources.Tree

                    IsNodeForRegularAccount = False
                ' The five letter types are the only ones that mark the node as a regular account
                ' and write their letter into oTYPE. IsAccountSummary checks this same set of five
                ' before applying drill-down styling.
                Case NodeTypeEnum.A
                    Override.NodeAppearance = App_A
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_A_blue_icon
                    If Cells.Exists("oTYPE") Then
                        Cells("oTYPE").Value = "A"
                    End If

                    IsNodeForRegularAccount = True
                Case NodeTypeEnum.E
                    Override.NodeAppearance = App_E
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_E_gold_icon
                    If Cells.Exists("oTYPE") Then
                        Cells("oTYPE").Value = "E"
                    End If

                    IsNodeForRegularAccount = True
                Case NodeTypeEnum.L
                    Override.NodeAppearance = App_L
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_L_icon
                    If Cells.Exists("oTYPE") Then
                        Cells("oTYPE").Value = "L"
                    End If

                    IsNodeForRegularAccount = True
                Case NodeTypeEnum.Q
                    Override.NodeAppearance = App_Q
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_Q_lg_icon
                    If Cells.Exists("oTYPE") Then
                        Cells("oTYPE").Value = "Q"
                    End If

                    IsNodeForRegularAccount = True
                Case NodeTypeEnum.R
                    Override.NodeAppearance = App_R
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_R_pink_icon
                    If Cells.Exists("oTYPE") Then
                        Cells("oTYPE").Value = "R"
                    End If

                    IsNodeForRegularAccount = True
                ' Trial balance parent nodes reuse the letter icons but are not regular accounts
                ' and write nothing to oTYPE.
                Case NodeTypeEnum.AssetParentTrialBalance
                    Override.NodeAppearance = App_AssetParentTrialBalance
                    Cells("oTEXT").Value = "Assets"
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_A_blue_icon

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.LiabilityParentTrialBalance
                    Override.NodeAppearance = App_LiabilityParentTrialBalance
                    Cells("oTEXT").Value = "Liability"
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_L_icon

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.EquityParentTrialBalance
                    Override.NodeAppearance = App_EquityParentTrialBalance
                    Cells("oTEXT").Value = "Equity"
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_Q_lg_icon

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.RevenueParentTrialBalance
                    Override.NodeAppearance = App_RevenueParentTrialBalance
                    Cells("oTEXT").Value = "Revenue"
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_R_pink_icon

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.ExpenseParentTrialBalance
                    Override.NodeAppearance = App_ExpenseParentTrialBalance
                    Cells("oTEXT").Value = "Expense"
                    Cells("oTEXT").Appearance.Image = My.Resources.Letter_E_gold_icon

                    IsNodeForRegularAccount = False
                Case NodeTypeEnum.UndefinedNodeType
                    Override.NodeAppearance = App_UndefinedNodeType

                    IsNodeForRegularAccount = False
                ' Reuses the chart-of-accounts appearance but blanks the caption. NodeSign will
                ' not stamp ADD onto a Blank node.
                Case NodeTypeEnum.Blank
                    Override.NodeAppearance = App_RootChartOfAccounts
                    Cells("oTEXT").Value = ""

                    IsNodeForRegularAccount = False
                ' Catches any integer not named in the enum, for example CType(20, NodeTypeEnum),
                ' and styles it like UndefinedNodeType.
                Case Else
                    Override.NodeAppearance = App_UndefinedNodeType

                    IsNodeForRegularAccount = False
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Only RootCustomGroup and RootAccountGroup nodes change icon with the sign, using Plus/Minus
    ''' or AccGroupPlus/AccGroupMinus. Other types only get the oADD_OR_SUBTRACT cell text. Because
    ''' the icon choice reads _Nodetype, setting NodeType after NodeSign resets these two types to
    ''' their plus icon.
    ''' </summary>
    Public Property NodeSign() As NodeSignEnum
        Get
            Return _NodeSign
        End Get
        Set(ByVal value As NodeSignEnum)
            _NodeSign = value
            Select Case value
                Case NodeSignEnum.Add
                    Select Case Me._Nodetype
                        Case NodeTypeEnum.RootCustomGroup
                            Cells("oTEXT").Appearance.Image = My.Resources.Plus
                        Case NodeTypeEnum.RootAccountGroup
                            Cells("oTEXT").Appearance.Image = My.Resources.AccGroupPlus
                    End Select
                    ' ADD is skipped for Blank nodes, leaving their sign cell untouched. SUBTRACT
                    ' below is written for every type that has the cell.
                    If Cells.Exists("oADD_OR_SUBTRACT") AndAlso NodeType <> NodeTypeEnum.Blank Then
                        Cells("oADD_OR_SUBTRACT").Value = "ADD"
                    End If

                Case NodeSignEnum.Subtract
                    Select Case Me._Nodetype
                        Case NodeTypeEnum.RootCustomGroup
                            Cells("oTEXT").Appearance.Image = My.Resources.Minus
                        Case NodeTypeEnum.RootAccountGroup
                            Cells("oTEXT").Appearance.Image = My.Resources.AccGroupMinus
                    End Select
                    If Cells.Exists("oADD_OR_SUBTRACT") Then
                        Cells("oADD_OR_SUBTRACT").Value = "SUBTRACT"
                    End If
            End Select
        End Set
    End Property

    Public Property IsNodeForRegularAccount() As Boolean
        Get
            Return _IsNodeForRegularAccount
        End Get
        Set(ByVal value As Boolean)
            _IsNodeForRegularAccount = value
        End Set
    End Property
    ''' <summary>
    ''' True bolds the caption and writes Y to oSUMMARY_ACCOUNT. False writes N and, for the five
    ''' letter types only, gives the month cells and YTD the drill-down appearance.
    ''' </summary>
    Public Property IsAccountSummary() As Boolean
        Get
            Return _IsAccountSummary
        End Get
        Set(ByVal value As Boolean)
            _IsAccountSummary = value

            If value = True Then
                Cells("oTEXT").Appearance.FontData.Bold = DefaultableBoolean.True
                If Cells.Exists("oSUMMARY_ACCOUNT") Then
                    Cells("oSUMMARY_ACCOUNT").Value = "Y"
                End If

            Else
                If Cells.Exists("oSUMMARY_ACCOUNT") Then
                    Cells("oSUMMARY_ACCOUNT").Value = "N"
                End If

                If _Nodetype = NodeTypeEnum.A Or _Nodetype = NodeTypeEnum.E Or _Nodetype = NodeTypeEnum.L Or _Nodetype = NodeTypeEnum.Q Or _Nodetype = NodeTypeEnum.R Then
                    ' Month columns are keyed "1" to "12", and each is styled only if that key
                    ' exists, so a tree showing fewer months still works.
                    For i = 1 To 12
                        If Cells.Exists(i.ToString) Then
                            Cells(i.ToString).Appearance = App_DrillDown
                        End If
                    Next

                    If Cells.Exists("YTD") Then
                        Cells("YTD").Appearance = App_DrillDown
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' False paints the caption and the oACTIVE cell white on OrangeRed and stores N. True only
    ''' writes Y and leaves any existing colours unchanged.
    ''' </summary>
    Public Property IsAccountActive() As Boolean
        Get
            Return _IsAccountActive
        End Get
        Set(ByVal value As Boolean)
            _IsAccountActive = value
            If value = True Then
                If Cells.Exists("oACTIVE") Then
                    Cells("oACTIVE").Value = "Y"
                End If
            Else
                Cells("oTEXT").Appearance.BackColor = Color.OrangeRed
                Cells("oTEXT").Appearance.ForeColor = Color.White

                If Cells.Exists("oACTIVE") Then
                    Cells("oACTIVE").Value = "N"
                    Cells("oACTIVE").Appearance.BackColor = Color.OrangeRed
                    Cells("oACTIVE").Appearance.ForeColor = Color.White
                End If
            End If
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
    Public Property HasActivity() As Boolean
        Get
            Return _HasActivity
        End Get
        Set(ByVal value As Boolean)
            _HasActivity = value
        End Set
    End Property


    Private _ReportLineExtraInfo As FinBoard.ReportLineExtraInfo

    ''' <summary>
    ''' Builds a new Appearance from the supplied colours, bold, underline and size, and makes it
    ''' the node appearance. This replaces the appearance chosen by NodeType, while cell-level
    ''' settings such as oTEXT icons stay as they were.
    ''' </summary>
    Public Property ReportLineExtraInfo() As FinBoard.ReportLineExtraInfo
        Get
            Return _ReportLineExtraInfo
        End Get
        Set(ByVal value As FinBoard.ReportLineExtraInfo)
            _ReportLineExtraInfo = value

            Dim oAppearance As New Infragistics.Win.Appearance

            oAppearance.BackColor = _ReportLineExtraInfo.BackGroundColor
            oAppearance.ForeColor = _ReportLineExtraInfo.FontColor

            If _ReportLineExtraInfo.IsFontBold Then
                oAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            Else
                oAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False

            End If

            If _ReportLineExtraInfo.IsUnderlined Then
                oAppearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True
            Else
                oAppearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.False

            End If

            ' A FontSize of 0 keeps the inherited size; any other value, such as 12, becomes
            ' SizeInPoints 12.0.
            If _ReportLineExtraInfo.FontSize <> 0 Then
                oAppearance.FontData.SizeInPoints = CType(_ReportLineExtraInfo.FontSize, Single)
            End If

            Override.NodeAppearance = oAppearance
        End Set
    End Property

#End Region

    ''' <summary>
    ''' HasActivity already defaults to False, so this assignment only makes the starting state
    ''' explicit.
    ''' </summary>
    Public Sub New()
        HasActivity = False
    End Sub

    ''' <summary>
    ''' Delegates everything to the base deserialization constructor, so the fields declared in this
    ''' class keep their defaults after deserialization.
    ''' </summary>
    Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
End Class


''' <summary>
''' The chart calls this per label with a context table and draws the returned string.
''' </summary>
Public Class MyLabelRenderer
    Implements Infragistics.UltraChart.Resources.IRenderLabel

#Region "Data Members"

    ''' <summary>
    ''' Divisor for GP_Percent values, fixed at construction. Because the division is on Decimal, a
    ''' zero here makes percent labels throw DivideByZeroException.
    ''' </summary>
    Private maxValue As Decimal

#End Region

#Region "Constructor"
    Public Sub New(ByVal maxValue As Decimal)
        Me.maxValue = maxValue
    End Sub

#End Region

#Region "Interface"

    ''' <summary>
    ''' DATA_VALUE is converted to Decimal. A GP_Percent label is divided by maxValue and shown as a
    ''' percentage; any other label is shown as currency. Example: value 30 with maxValue 120 gives
    ''' 0.25, which FormatPercent shows as 25.00% in a typical culture.
    ''' </summary>
    Public Overloads Function ToString(ByVal context As System.Collections.Hashtable) As String Implements Infragistics.UltraChart.Resources.IRenderLabel.ToString
        Dim retVal As String = String.Empty
        Dim value As Decimal = CDec(context("DATA_VALUE"))
        ' A missing ITEM_LABEL compares as not equal, so such values fall through to currency
        ' formatting.
        If context("ITEM_LABEL") = "GP_Percent" Then
            value /= maxValue
            ' The value goes through CStr before formatting, so the text round-trips through the
            ' current culture.
            retVal = FormatPercent(CStr(value))
        Else
            retVal = FormatCurrency(CStr(value))
        End If
        Return retVal
    End Function

#End Region

End Class
