' Extends the Infragistics UltraTree into a financial-report grid whose columns are shown, hidden,
' formatted, sized and ordered from report options held as properties. Assigning the report object
' picks the tree type from its ReportId. Most option setters only store their value, so a caller
' sets the options and then calls ShowHideColumnns to apply them; only DecimalPlaces,
' ShowGridLines and ShowCharts change the columns at once. ShowHideColumnns hides every Decimal
' column, re-shows those that the tree type, period choice and flags ask for, then renumbers every
' column's OriginX from a sorted ColumnSeq snapshot. ResizeAllTreeColumns and
' ApplyDefaultPropertiesAndBehaviour set widths, general look and editing, and report failures in
' a message box instead of raising them.
Imports BravoBex.FinBoard
Imports Infragistics.Win.UltraWinTree

Public Class MyTree
    Inherits Infragistics.Win.UltraWinTree.UltraTree

    ''' <summary>
    ''' Raised on the first ShowHideColumnns call, so TreeColumnsOrganizer.LoadTreeColumnPositions
    ''' runs only once per tree instance; later calls reuse whatever OriginX values the previous
    ''' call assigned.
    ''' </summary>
    Private ColumnsLayoutAlreadyLoaded As Boolean = False

    ''' <summary>
    ''' Starts as ChartOfAccountsTree, the enum's first value, and keeps that value when the
    ''' report's ReportId is not IS, BS or TB.
    ''' </summary>
    Private _TreeType As TreeTypeEnum
    Property TreeType() As TreeTypeEnum
        Get
            Return _TreeType
        End Get
        Set(ByVal value As TreeTypeEnum)
            _TreeType = value
        End Set
    End Property
    Public Sub New()
        ' Assigning through the property rather than the field runs the ReportId mapping, so
        ' TreeType is derived before any other option, such as ShowBudget, is set.
        oTorsatraFinancialReport = New TorsatraFinancialReport()
    End Sub

    Private _oTorsatraFinancialReport As TorsatraFinancialReport
    Property oTorsatraFinancialReport() As TorsatraFinancialReport
        Get
            Return _oTorsatraFinancialReport
        End Get
        Set(ByVal value As TorsatraFinancialReport)
            _oTorsatraFinancialReport = value

            ' Only IS, BS and TB change TreeType; any other ReportId keeps the previous type, so
            ' replacing an income statement report with an unmapped one leaves IncomeStatementTree
            ' in place.
            Select Case Me._oTorsatraFinancialReport.ReportId
                Case "IS"
                    TreeType = TreeTypeEnum.IncomeStatementTree
                Case "BS"
                    TreeType = TreeTypeEnum.BalanceSheetTree
                Case "TB"
                    TreeType = TreeTypeEnum.TrialBalanceTree
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Like the other string and year properties that only store a value, this is not read anywhere
    ''' in this class when columns are laid out.
    ''' </summary>
    Private _Company_Name As String
    Property Company_Name() As String
        Get
            Return _Company_Name
        End Get
        Set(ByVal value As String)
            _Company_Name = value
        End Set
    End Property

    Private _EntityId As String
    Property EntityId() As String
        Get
            Return _EntityId
        End Get
        Set(ByVal value As String)
            _EntityId = value
        End Set
    End Property

    Private _CurrencyId As String
    Property CurrencyId() As String
        Get
            Return _CurrencyId
        End Get
        Set(ByVal value As String)
            _CurrencyId = value
        End Set
    End Property


    Private _Year As Int16
    Property Year() As Int16
        Get
            Return _Year
        End Get
        Set(ByVal value As Int16)
            _Year = value
        End Set
    End Property


    Private _ShowBudget As Boolean
    Property ShowBudget() As Boolean
        Get
            Return _ShowBudget
        End Get
        Set(ByVal value As Boolean)
            ' The trial balance check reads TreeType at the moment ShowBudget is assigned.
            ' oTorsatraFinancialReport must therefore be set first, because changing the report
            ' later does not re-evaluate ShowBudget.
            If TreeType = (TreeTypeEnum.TrialBalanceTree) Then
                ' Because ShowHideColumnns reads this stored value, trial balance trees never show
                ' Budget or Var columns, whatever the caller asked for.
                _ShowBudget = False
            Else
                _ShowBudget = value
            End If

        End Set
    End Property


    ''' <summary>
    ''' Drives the PrevYear_ columns in ShowHideColumnns; the PrevYear_C percentage columns
    ''' additionally need EnableVerticalAnalysis.
    ''' </summary>
    Private _ShowPriorYearBalances As Boolean
    Property ShowPriorYearBalances() As Boolean
        Get
            Return _ShowPriorYearBalances
        End Get
        Set(ByVal value As Boolean)
            _ShowPriorYearBalances = value
        End Set
    End Property


    ''' <summary>
    ''' Controls the C-prefixed percentage columns (C1 to C12 and C_YTD), which DecimalPlaces
    ''' formats as percentages.
    ''' </summary>
    Private _EnableVerticalAnalysis As Boolean
    Property EnableVerticalAnalysis() As Boolean
        Get
            Return _EnableVerticalAnalysis
        End Get
        Set(ByVal value As Boolean)
            _EnableVerticalAnalysis = value
        End Set
    End Property


    ''' <summary>
    ''' Matched against the exact texts 12 Months, Last 3 Months and Select Month; any other text
    ''' leaves every month column hidden, while Nothing makes ShowHideColumnns return before
    ''' changing anything.
    ''' </summary>
    Private _ShownPeriods As String
    Property ShownPeriods() As String
        Get
            Return _ShownPeriods
        End Get
        Set(ByVal value As String)
            _ShownPeriods = value
        End Set
    End Property


    ''' <summary>
    ''' Month number read by the Last 3 Months and Select Month choices in ShowHideColumnns; only
    ''' values from 1 to 12 select a month.
    ''' </summary>
    Private _CutOffMonth As Int16
    Property CutOffMonth() As Int16
        Get
            Return _CutOffMonth
        End Get
        Set(ByVal value As Int16)
            _CutOffMonth = value
        End Set
    End Property

    Private _CutOffMonthCaption As String
    Property CutOffMonthCaption() As String
        Get
            Return _CutOffMonthCaption
        End Get
        Set(ByVal value As String)
            _CutOffMonthCaption = value
        End Set
    End Property

    Private _DecimalPlaces As Int16
    Property DecimalPlaces() As Int16
        Get
            Return _DecimalPlaces
        End Get
        Set(ByVal value As Int16)
            _DecimalPlaces = value

            ' Only 0, 1 and 2 are handled; any other value is stored but leaves formats as they
            ' were. Formats are written onto the Decimal columns that exist at this moment, so
            ' columns added afterwards keep their own format until DecimalPlaces is set again.
            Select Case _DecimalPlaces
                Case 0
                    For Each Col As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn In Me.ColumnSettings.RootColumnSet.Columns
                        If Col.DataType Is GetType(Decimal) Then
                            ' The part after the semicolon is the .NET format for negative
                            ' numbers, so with 0 places -1234.6 shows as (1,235) and 1234.6 shows
                            ' as 1,235.
                            Col.Format = "#,##0;(#,##0)"
                            ' Keys starting with C, such as C3 or C_YTD, get a percent format,
                            ' which multiplies by 100: 0.1234 shows as 12% here, 12.3% with one
                            ' place and 12.34% with two. This format has no negative section, so
                            ' negatives keep a minus sign instead of parentheses.
                            If Col.Key.StartsWith("C") Then
                                Col.Format = "#,##0%"
                            End If
                            ' PrevYear_C keys do not start with C, so they need their own check to
                            ' receive the same percent format.
                            If Col.Key.StartsWith("PrevYear_C") Then
                                Col.Format = "#,##0%"
                            End If

                        End If
                    Next

                Case 1
                    For Each Col As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn In Me.ColumnSettings.RootColumnSet.Columns
                        If Col.DataType Is GetType(Decimal) Then
                            Col.Format = "#,##0.0;(#,##0.0)"
                            If Col.Key.StartsWith("C") Then
                                Col.Format = "#,##0.0%"
                            End If
                            If Col.Key.StartsWith("PrevYear_C") Then
                                Col.Format = "#,##0.0%"
                            End If
                        End If
                    Next

                Case 2
                    For Each Col As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn In Me.ColumnSettings.RootColumnSet.Columns
                        If Col.DataType Is GetType(Decimal) Then
                            Col.Format = "#,##0.00;(#,##0.00)"
                            If Col.Key.StartsWith("C") Then
                                Col.Format = "#,##0.00%"
                            End If
                            If Col.Key.StartsWith("PrevYear_C") Then
                                Col.Format = "#,##0.00%"
                            End If
                        End If
                    Next
            End Select

        End Set
    End Property


    Private _ShowGridLines As Boolean
    Property ShowGridLines() As Boolean
        Get
            Return _ShowGridLines
        End Get
        Set(ByVal value As Boolean)
            _ShowGridLines = value
            ' Turning lines off only clears the border style; the gray BorderColor set earlier
            ' stays on CellAppearance.
            If _ShowGridLines = True Then
                Me.ColumnSettings.RootColumnSet.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                Me.ColumnSettings.RootColumnSet.CellAppearance.BorderColor = System.Drawing.Color.Gray
            Else
                Me.ColumnSettings.RootColumnSet.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            End If

        End Set
    End Property


    Private _EnableVisualConsolidation As Boolean
    Property EnableVisualConsolidation() As Boolean
        Get
            Return _EnableVisualConsolidation
        End Get
        Set(ByVal value As Boolean)
            _EnableVisualConsolidation = value
        End Set
    End Property


    Private _EnableExcelConsolidation As Boolean
    Property EnableExcelConsolidation() As Boolean
        Get
            Return _EnableExcelConsolidation
        End Get
        Set(ByVal value As Boolean)
            _EnableExcelConsolidation = value
        End Set
    End Property

    Private _MappedDatabaseFriendlyName As String
    Property MappedDatabaseFriendlyName() As String
        Get
            Return _MappedDatabaseFriendlyName
        End Get
        Set(ByVal value As String)
            _MappedDatabaseFriendlyName = value
        End Set
    End Property

    Private _SelectedSitesStringForInClauseSql As String
    Property SelectedSitesStringForInClauseSql() As String
        Get
            Return _SelectedSitesStringForInClauseSql
        End Get
        Set(ByVal value As String)
            _SelectedSitesStringForInClauseSql = value
        End Set
    End Property

    Private _ShowCharts As Boolean
    Property ShowCharts() As Boolean
        Get
            Return _ShowCharts
        End Get
        Set(ByVal value As Boolean)
            _ShowCharts = value

            ' Applies the new value straight away, unlike most other flags, which wait for
            ' ShowHideColumnns.
            ShowHideChartColumn()
        End Set
    End Property

    Public Overloads Sub ShowHideColumnns()
        Try
            ' TreeType is an enum value and so is never Nothing, which means only a Nothing
            ' ShownPeriods ends the call here.
            If IsNothing(Me.TreeType) Or IsNothing(Me.ShownPeriods) Then Exit Sub

            If ColumnsLayoutAlreadyLoaded = False Then
                ' The flag is raised before the load, so if LoadTreeColumnPositions throws, the
                ' error reaches the Catch and the load is not attempted again on later calls.
                ColumnsLayoutAlreadyLoaded = True
                TreeColumnsOrganizer.LoadTreeColumnPositions(Me)
            End If

            Dim EnableConsolidation As Boolean = False
            ' TotCons columns follow either consolidation source, so they show when visual
            ' consolidation, Excel consolidation or both are enabled.
            If Me.EnableVisualConsolidation Or Me.EnableExcelConsolidation Then EnableConsolidation = True

            ' These three keys are looked up without an Exists check. A tree lacking any of them
            ' raises here; the Catch then shows the message and every later step, including the
            ' reordering, is skipped for this call.
            Me.ColumnSettings.RootColumnSet.Columns("VisualMappedAccId").Visible = Me.EnableVisualConsolidation
            Me.ColumnSettings.RootColumnSet.Columns("VisualMappedAccDesc").Visible = Me.EnableVisualConsolidation

            Me.ColumnSettings.RootColumnSet.Columns("EXCEL_ACCOUNT").Visible = Me.EnableExcelConsolidation

            ' Every Decimal column is hidden first, so turning a period or flag off cannot leave
            ' its columns visible; the blocks below re-show only what the current options ask for.
            For Each Col As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn In Me.ColumnSettings.RootColumnSet.Columns
                If Col.DataType Is GetType(Decimal) Then
                    Col.Visible = False
                End If
            Next

            ' Only income statements get the YTD column group. Balance sheets and trial balances
            ' show only month columns, and chart-of-accounts or account-group trees keep all
            ' Decimal columns hidden.
            Select Case TreeType
                Case TreeTypeEnum.IncomeStatementTree
                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("YTD") Then Me.ColumnSettings.RootColumnSet.Columns("YTD").Visible = True
                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("C_YTD") Then Me.ColumnSettings.RootColumnSet.Columns("C_YTD").Visible = EnableVerticalAnalysis
                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("Budget YTD") Then Me.ColumnSettings.RootColumnSet.Columns("Budget YTD").Visible = ShowBudget
                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("Var YTD") Then Me.ColumnSettings.RootColumnSet.Columns("Var YTD").Visible = ShowBudget
                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("VM_MAP_ACC_A_YTD") Then Me.ColumnSettings.RootColumnSet.Columns("VM_MAP_ACC_A_YTD").Visible = EnableVisualConsolidation
                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("EXCEL_YTD") Then Me.ColumnSettings.RootColumnSet.Columns("EXCEL_YTD").Visible = EnableExcelConsolidation
                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("TotCons_YTD") Then Me.ColumnSettings.RootColumnSet.Columns("TotCons_YTD").Visible = EnableConsolidation

                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("PrevYear_YTD") Then Me.ColumnSettings.RootColumnSet.Columns("PrevYear_YTD").Visible = ShowPriorYearBalances
                    ' Prior-year percentage columns need both flags, so vertical analysis alone
                    ' shows C_YTD but not PrevYear_C_YTD.
                    If Me.ColumnSettings.RootColumnSet.Columns.Exists("PrevYear_C_YTD") Then Me.ColumnSettings.RootColumnSet.Columns("PrevYear_C_YTD").Visible = EnableVerticalAnalysis And ShowPriorYearBalances
            End Select


            If TreeType = TreeTypeEnum.BalanceSheetTree Or TreeType = TreeTypeEnum.IncomeStatementTree Or TreeType = TreeTypeEnum.TrialBalanceTree Then
                Select Case ShownPeriods
                    Case "12 Months"

                        ' Month columns are keyed 1 to 12 with the prefixes below and, unlike the
                        ' YTD ones, are not checked with Exists, so each of the nine keys must
                        ' exist for every month shown or the Catch ends the call.
                        For idx = 1 To 12
                            Me.ColumnSettings.RootColumnSet.Columns(idx.ToString).Visible = True
                            Me.ColumnSettings.RootColumnSet.Columns("C" & idx).Visible = EnableVerticalAnalysis
                            Me.ColumnSettings.RootColumnSet.Columns("PrevYear_C" & idx).Visible = EnableVerticalAnalysis And ShowPriorYearBalances
                            Me.ColumnSettings.RootColumnSet.Columns("Budget " & idx).Visible = ShowBudget
                            Me.ColumnSettings.RootColumnSet.Columns("Var " & idx).Visible = ShowBudget
                            Me.ColumnSettings.RootColumnSet.Columns("VM_MAP_ACC_A_" & idx).Visible = EnableVisualConsolidation
                            Me.ColumnSettings.RootColumnSet.Columns("EXCEL_" & idx).Visible = EnableExcelConsolidation
                            Me.ColumnSettings.RootColumnSet.Columns("TotCons_" & idx).Visible = EnableConsolidation
                            Me.ColumnSettings.RootColumnSet.Columns("PrevYear_" & idx).Visible = ShowPriorYearBalances
                        Next

                    Case "Last 3 Months"
                        For idx = 1 To 12
                            ' Shows up to three months ending at CutOffMonth. With 5, the test idx
                            ' > 2 and idx <= 5 keeps months 3, 4 and 5. With 2, only months 1 and
                            ' 2 show, because the window does not reach back into another year.
                            ' With 0, nothing shows.
                            If idx > CutOffMonth - 3 And idx <= CutOffMonth Then
                                Me.ColumnSettings.RootColumnSet.Columns(idx.ToString).Visible = True
                                Me.ColumnSettings.RootColumnSet.Columns("C" & idx).Visible = EnableVerticalAnalysis
                                Me.ColumnSettings.RootColumnSet.Columns("PrevYear_C" & idx).Visible = EnableVerticalAnalysis And ShowPriorYearBalances
                                Me.ColumnSettings.RootColumnSet.Columns("Budget " & idx).Visible = ShowBudget
                                Me.ColumnSettings.RootColumnSet.Columns("Var " & idx).Visible = ShowBudget
                                Me.ColumnSettings.RootColumnSet.Columns("VM_MAP_ACC_A_" & idx).Visible = EnableVisualConsolidation
                                Me.ColumnSettings.RootColumnSet.Columns("EXCEL_" & idx).Visible = EnableExcelConsolidation
                                Me.ColumnSettings.RootColumnSet.Columns("TotCons_" & idx).Visible = EnableConsolidation
                                Me.ColumnSettings.RootColumnSet.Columns("PrevYear_" & idx).Visible = ShowPriorYearBalances
                            End If
                        Next
                    Case "Select Month"
                        For idx = 1 To 12
                            ' Only the single month equal to CutOffMonth is shown; a value outside
                            ' 1 to 12 matches no month.
                            If idx = CutOffMonth Then
                                Me.ColumnSettings.RootColumnSet.Columns(idx.ToString).Visible = True
                                Me.ColumnSettings.RootColumnSet.Columns("C" & idx).Visible = EnableVerticalAnalysis
                                Me.ColumnSettings.RootColumnSet.Columns("PrevYear_C" & idx).Visible = EnableVerticalAnalysis And ShowPriorYearBalances
                                Me.ColumnSettings.RootColumnSet.Columns("Budget " & idx).Visible = ShowBudget
                                Me.ColumnSettings.RootColumnSet.Columns("Var " & idx).Visible = ShowBudget
                                Me.ColumnSettings.RootColumnSet.Columns("VM_MAP_ACC_A_" & idx).Visible = EnableVisualConsolidation
                                Me.ColumnSettings.RootColumnSet.Columns("EXCEL_" & idx).Visible = EnableExcelConsolidation
                                Me.ColumnSettings.RootColumnSet.Columns("TotCons_" & idx).Visible = EnableConsolidation
                                Me.ColumnSettings.RootColumnSet.Columns("PrevYear_" & idx).Visible = ShowPriorYearBalances
                            End If
                        Next
                End Select

            End If

            ' Columns with no position yet (OriginX of -1) get sequence numbers from 1000 upward
            ' in enumeration order, which places them after any positioned column whose OriginX is
            ' below 1000.
            Dim idx2 As Integer = 1000
            Dim ColList As New List(Of ColumnSeq)
            For Each Col As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn In Me.ColumnSettings.RootColumnSet.Columns
                Dim oColSeq As New ColumnSeq
                If Col.LayoutInfo.OriginX = -1 Then
                    oColSeq.OringialSequence = idx2
                    idx2 += 1
                Else
                    oColSeq.OringialSequence = Col.LayoutInfo.OriginX
                End If
                oColSeq.OringialIndex = Col.Index
                oColSeq.ColKey = Col.Key
                ColList.Add(oColSeq)
            Next

            ' This pass leaves every column with an explicit OriginX, so the next call sorts by
            ' these numbers and keeps the same order unless the layout changed in between.
            Dim idx3 As Integer = 2

            ' Ties in sequence are broken by column index, and positions are then rewritten in
            ' steps of two. oTEXT and CHART are pinned to 0 and 1 but still use up a step, so the
            ' sorted order oTEXT, A, CHART, B becomes oTEXT 0, A 4, CHART 1, B 8.
            For Each cs As ColumnSeq In (From x In ColList Order By x.OringialSequence, x.OringialIndex).ToList
                If cs.ColKey = "oTEXT" Then
                    Me.ColumnSettings.RootColumnSet.Columns(cs.ColKey).LayoutInfo.OriginX = 0
                ElseIf cs.ColKey = "CHART" Then
                    Me.ColumnSettings.RootColumnSet.Columns(cs.ColKey).LayoutInfo.OriginX = 1
                Else
                    Me.ColumnSettings.RootColumnSet.Columns(cs.ColKey).LayoutInfo.OriginX = idx3
                End If
                idx3 += 2
            Next

        Catch ex As Exception
            ' Errors are shown and swallowed, so the caller carries on with whatever visibility
            ' and positions were set before the failure.
            MsgBox("Error while showing/Hiding Columns" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Public Overloads Sub ResizeAllTreeColumns()
        Try
            For Each Col As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn In Me.ColumnSettings.RootColumnSet.Columns

                ' The first matching case wins, so VM_MAP_ACC_A_YTD must stay above the StartsWith
                ' VM_MAP_ACC_A_ case to get 160 instead of 100.
                Select Case True
                    Case Col.Key = "oTEXT"
                        Me.ColumnSettings.RootColumnSet.Columns(Col.Key).LayoutInfo.PreferredLabelSize = New System.Drawing.Size(300, 0)
                    Case Col.Key = "VisualMappedAccId"
                        ' The two mapped-account columns size to the content of the currently
                        ' visible nodes instead of a fixed width, so their width depends on which
                        ' nodes are expanded when this runs.
                        Me.ColumnSettings.RootColumnSet.Columns(Col.Key).PerformAutoResize(Infragistics.Win.UltraWinTree.ColumnAutoSizeMode.VisibleNodes)
                    Case Col.Key = "VisualMappedAccDesc"
                        Me.ColumnSettings.RootColumnSet.Columns(Col.Key).PerformAutoResize(Infragistics.Win.UltraWinTree.ColumnAutoSizeMode.VisibleNodes)
                    Case Col.Key = "VM_MAP_ACC_A_YTD"
                        Me.ColumnSettings.RootColumnSet.Columns(Col.Key).LayoutInfo.PreferredLabelSize = New System.Drawing.Size(160, 0)
                    Case Col.Key.StartsWith("VM_MAP_ACC_A_")
                        Me.ColumnSettings.RootColumnSet.Columns(Col.Key).LayoutInfo.PreferredLabelSize = New System.Drawing.Size(100, 0)
                    Case Col.Key.StartsWith("TotCons")
                        Me.ColumnSettings.RootColumnSet.Columns(Col.Key).LayoutInfo.PreferredLabelSize = New System.Drawing.Size(160, 0)
                    Case Col.Key = "TotCons_YTD"
                        Me.ColumnSettings.RootColumnSet.Columns(Col.Key).LayoutInfo.PreferredLabelSize = New System.Drawing.Size(160, 0)
                    Case Else
                        ' Every other column, including the month and YTD value columns, gets a
                        ' preferred width of 90.
                        Me.ColumnSettings.RootColumnSet.Columns(Col.Key).LayoutInfo.PreferredLabelSize = New System.Drawing.Size(90, 0)
                End Select

            Next

        Catch ex As Exception
            MsgBox("Error while resizing tree columns " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Public Overloads Sub ApplyDefaultPropertiesAndBehaviour(ByVal AllowEditions As Boolean, Optional oAutoFitColumnsEnum As Infragistics.Win.UltraWinTree.AutoFitColumns = Infragistics.Win.UltraWinTree.AutoFitColumns.None)
        Try
            Me.Override.HotTracking = Infragistics.Win.DefaultableBoolean.True
            Me.Override.HotTrackingNodeAppearance.BackColor = System.Drawing.ColorTranslator.FromHtml("#66EE9F")
            Me.Override.HotTrackingNodeAppearance.ForeColor = System.Drawing.Color.Black
            Me.Override.ActiveNodeAppearance.BackColor = System.Drawing.ColorTranslator.FromHtml("#6DBAF0")
            Me.Override.ActiveNodeAppearance.ForeColor = System.Drawing.Color.Black

            ' True allows cell editing always and also enables cut, copy and delete. False only
            ' changes the cell-edit mode and leaves the cut, copy and delete settings as they
            ' were, so a later call with False does not undo an earlier True.
            If AllowEditions = True Then
                Me.ColumnSettings.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.Always

                Me.Override.AllowCut = Infragistics.Win.DefaultableBoolean.True
                Me.Override.AllowCopy = Infragistics.Win.DefaultableBoolean.True
                Me.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.True

            Else
                Me.ColumnSettings.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.ExceptActiveCellByMouseClick
            End If

            Me.Override.NodeDoubleClickAction = Infragistics.Win.UltraWinTree.NodeDoubleClickAction.ToggleExpansion
            Me.ColumnSettings.TabNavigation = Infragistics.Win.UltraWinTree.TabNavigation.NextCell

            Me.ColumnSettings.RootColumnSet.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            Me.ColumnSettings.AllowSorting = Infragistics.Win.DefaultableBoolean.False

            ' Applies the caller's AutoFitColumns choice, None by default. Autosizing here
            ' considers all nodes, unlike the VisibleNodes mode that ResizeAllTreeColumns uses for
            ' the mapped-account columns.
            Me.ColumnSettings.AutoFitColumns = oAutoFitColumnsEnum
            Me.ColumnSettings.ColumnAutoSizeMode = Infragistics.Win.UltraWinTree.ColumnAutoSizeMode.AllNodes


        Catch ex As Exception
            MsgBox("Error while formatting report. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Public Overloads Sub ShowHideChartColumn()
        ' Does nothing when no CHART column exists yet, so a ShowCharts value set before the
        ' columns are created takes effect only when this runs again; ShowHideColumnns does not
        ' call it.
        If Me.ColumnSettings.RootColumnSet.Columns.Exists("CHART") Then
            Me.ColumnSettings.RootColumnSet.Columns("CHART").Visible = Me.ShowCharts
            Me.ColumnSettings.RootColumnSet.Columns("CHART").AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.Always
        End If

    End Sub

    ''' <summary>
    ''' The ReportId mapping yields only the middle three values. ChartOfAccountsTree comes from the
    ''' default or from setting TreeType directly, and AccountGroupTree comes only from setting
    ''' TreeType directly.
    ''' </summary>
    Public Enum TreeTypeEnum
        ChartOfAccountsTree
        IncomeStatementTree
        BalanceSheetTree
        TrialBalanceTree
        AccountGroupTree
    End Enum

End Class

''' <summary>
''' Snapshot of one column used by ShowHideColumnns for sorting. It holds the key used to find the
''' column again, the sort sequence taken from OriginX or the 1000-upward fallback, and the column
''' index used as a tie-breaker.
''' </summary>
Public Class ColumnSeq
    Private _ColKey As String
    Property ColKey() As String
        Get
            Return _ColKey
        End Get
        Set(ByVal value As String)
            _ColKey = value
        End Set
    End Property

    Private _OringialSequence As Int32
    Property OringialSequence() As Int32
        Get
            Return _OringialSequence
        End Get
        Set(ByVal value As Int32)
            _OringialSequence = value
        End Set
    End Property

    Private _OringialIndex As Int32
    Property OringialIndex() As Int32
        Get
            Return _OringialIndex
        End Get
        Set(ByVal value As Int32)
            _OringialIndex = value
        End Set
    End Property
End Class
