Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.7.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowVerticalAnalysis() As Boolean
            Get
                Return CType(Me("ShowVerticalAnalysis"),Boolean)
            End Get
            Set
                Me("ShowVerticalAnalysis") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("None")>  _
        Public Property Divisor() As String
            Get
                Return CType(Me("Divisor"),String)
            End Get
            Set
                Me("Divisor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastLogin() As String
            Get
                Return CType(Me("LastLogin"),String)
            End Get
            Set
                Me("LastLogin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowPrevBal() As Boolean
            Get
                Return CType(Me("ShowPrevBal"),Boolean)
            End Get
            Set
                Me("ShowPrevBal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowAccNum() As Boolean
            Get
                Return CType(Me("ShowAccNum"),Boolean)
            End Get
            Set
                Me("ShowAccNum") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowGridLines() As Boolean
            Get
                Return CType(Me("ShowGridLines"),Boolean)
            End Get
            Set
                Me("ShowGridLines") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HideLowerLevelDetails() As Boolean
            Get
                Return CType(Me("HideLowerLevelDetails"),Boolean)
            End Get
            Set
                Me("HideLowerLevelDetails") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowBudgets() As Boolean
            Get
                Return CType(Me("ShowBudgets"),Boolean)
            End Get
            Set
                Me("ShowBudgets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EnableHyperLinksToVisual() As Boolean
            Get
                Return CType(Me("EnableHyperLinksToVisual"),Boolean)
            End Get
            Set
                Me("EnableHyperLinksToVisual") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IncludeUnclearedCheques() As Boolean
            Get
                Return CType(Me("IncludeUnclearedCheques"),Boolean)
            End Get
            Set
                Me("IncludeUnclearedCheques") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property SelectedPeriod() As Integer
            Get
                Return CType(Me("SelectedPeriod"),Integer)
            End Get
            Set
                Me("SelectedPeriod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowAcccountWithActOnly() As Boolean
            Get
                Return CType(Me("ShowAcccountWithActOnly"),Boolean)
            End Get
            Set
                Me("ShowAcccountWithActOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowVarianceAnalysis() As Boolean
            Get
                Return CType(Me("ShowVarianceAnalysis"),Boolean)
            End Get
            Set
                Me("ShowVarianceAnalysis") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300, 350")>  _
        Public Property PanelMasterDBSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("PanelMasterDBSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("PanelMasterDBSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowConsolidation() As Boolean
            Get
                Return CType(Me("ShowConsolidation"),Boolean)
            End Get
            Set
                Me("ShowConsolidation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowPrevYear() As Boolean
            Get
                Return CType(Me("ShowPrevYear"),Boolean)
            End Get
            Set
                Me("ShowPrevYear") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ClientAppVersion() As String
            Get
                Return CType(Me("ClientAppVersion"),String)
            End Get
            Set
                Me("ClientAppVersion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedSitesFinBoard() As String
            Get
                Return CType(Me("LastSelectedSitesFinBoard"),String)
            End Get
            Set
                Me("LastSelectedSitesFinBoard") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedCurrFinBoard() As String
            Get
                Return CType(Me("LastSelectedCurrFinBoard"),String)
            End Get
            Set
                Me("LastSelectedCurrFinBoard") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property oLocalCurrentGridLayoutVersion() As Integer
            Get
                Return CType(Me("oLocalCurrentGridLayoutVersion"),Integer)
            End Get
            Set
                Me("oLocalCurrentGridLayoutVersion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FinBoardDrilldownShowMultiLineRef() As Boolean
            Get
                Return CType(Me("FinBoardDrilldownShowMultiLineRef"),Boolean)
            End Get
            Set
                Me("FinBoardDrilldownShowMultiLineRef") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property WebBoardButtonDefPage() As String
            Get
                Return CType(Me("WebBoardButtonDefPage"),String)
            End Get
            Set
                Me("WebBoardButtonDefPage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property WebBoardPrincipalDefPage() As String
            Get
                Return CType(Me("WebBoardPrincipalDefPage"),String)
            End Get
            Set
                Me("WebBoardPrincipalDefPage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EnableWebBoardPrincipalDefPage() As Boolean
            Get
                Return CType(Me("EnableWebBoardPrincipalDefPage"),Boolean)
            End Get
            Set
                Me("EnableWebBoardPrincipalDefPage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FinBoardDrilldownSplitRefIntoColumns() As Boolean
            Get
                Return CType(Me("FinBoardDrilldownSplitRefIntoColumns"),Boolean)
            End Get
            Set
                Me("FinBoardDrilldownSplitRefIntoColumns") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedSitesGP() As String
            Get
                Return CType(Me("LastSelectedSitesGP"),String)
            End Get
            Set
                Me("LastSelectedSitesGP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("850, 423")>  _
        Public Property FDrillDownDetailsSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FDrillDownDetailsSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("FDrillDownDetailsSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property FDrillDownLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("FDrillDownLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("FDrillDownLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedCurrGeneralLedger() As String
            Get
                Return CType(Me("LastSelectedCurrGeneralLedger"),String)
            End Get
            Set
                Me("LastSelectedCurrGeneralLedger") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedSitesGeneralLedger() As String
            Get
                Return CType(Me("LastSelectedSitesGeneralLedger"),String)
            End Get
            Set
                Me("LastSelectedSitesGeneralLedger") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GeneralLedgerChkShowExtraInfo() As Boolean
            Get
                Return CType(Me("GeneralLedgerChkShowExtraInfo"),Boolean)
            End Get
            Set
                Me("GeneralLedgerChkShowExtraInfo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GeneralLedgerChkCompareTotals() As Boolean
            Get
                Return CType(Me("GeneralLedgerChkCompareTotals"),Boolean)
            End Get
            Set
                Me("GeneralLedgerChkCompareTotals") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GeneralLedgerChkDisableDrilldownInLedger() As Boolean
            Get
                Return CType(Me("GeneralLedgerChkDisableDrilldownInLedger"),Boolean)
            End Get
            Set
                Me("GeneralLedgerChkDisableDrilldownInLedger") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FbShowCharts() As Boolean
            Get
                Return CType(Me("FbShowCharts"),Boolean)
            End Get
            Set
                Me("FbShowCharts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("943, 146")>  _
        Public Property FbPanelChartSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FbPanelChartSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("FbPanelChartSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowDashboardTemplates() As Boolean
            Get
                Return CType(Me("ShowDashboardTemplates"),Boolean)
            End Get
            Set
                Me("ShowDashboardTemplates") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GpChkSkipShipToAddressDuringDataMining() As Boolean
            Get
                Return CType(Me("GpChkSkipShipToAddressDuringDataMining"),Boolean)
            End Get
            Set
                Me("GpChkSkipShipToAddressDuringDataMining") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property GpDetailsGridLayoutVersion() As String
            Get
                Return CType(Me("GpDetailsGridLayoutVersion"),String)
            End Get
            Set
                Me("GpDetailsGridLayoutVersion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GpChkConsolidateSites() As Boolean
            Get
                Return CType(Me("GpChkConsolidateSites"),Boolean)
            End Get
            Set
                Me("GpChkConsolidateSites") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Ocean-Dark")>  _
        Public Property RevealDashboardTheme() As String
            Get
                Return CType(Me("RevealDashboardTheme"),String)
            End Get
            Set
                Me("RevealDashboardTheme") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ChkPivotRowsTotals() As Boolean
            Get
                Return CType(Me("ChkPivotRowsTotals"),Boolean)
            End Get
            Set
                Me("ChkPivotRowsTotals") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ChkPivotColumnsTotals() As Boolean
            Get
                Return CType(Me("ChkPivotColumnsTotals"),Boolean)
            End Get
            Set
                Me("ChkPivotColumnsTotals") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ChkPivotCompactLayout() As Boolean
            Get
                Return CType(Me("ChkPivotCompactLayout"),Boolean)
            End Get
            Set
                Me("ChkPivotCompactLayout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedSitesGPMFG() As String
            Get
                Return CType(Me("LastSelectedSitesGPMFG"),String)
            End Get
            Set
                Me("LastSelectedSitesGPMFG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2021-04-02")>  _
        Public Property MgfGpDP_START_DATE() As Date
            Get
                Return CType(Me("MgfGpDP_START_DATE"),Date)
            End Get
            Set
                Me("MgfGpDP_START_DATE") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2021-04-02")>  _
        Public Property MgfGpDP_END_DATE() As Date
            Get
                Return CType(Me("MgfGpDP_END_DATE"),Date)
            End Get
            Set
                Me("MgfGpDP_END_DATE") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MgfGpCMBO_CUR() As String
            Get
                Return CType(Me("MgfGpCMBO_CUR"),String)
            End Get
            Set
                Me("MgfGpCMBO_CUR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ChkLogicExtenderShowOptions() As Boolean
            Get
                Return CType(Me("ChkLogicExtenderShowOptions"),Boolean)
            End Get
            Set
                Me("ChkLogicExtenderShowOptions") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=DEMO700;Persist Security Info=True;User ID=sysadm;Password=YOUR_PASSWORD")>  _
        Public ReadOnly Property Cstring() As String
            Get
                Return CType(Me("Cstring"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=TORSATRA_DW;Persist Security Info=True;User ID=SYSADM;Password=YOUR_PASSWORD")>  _
        Public ReadOnly Property TORSATRA_DW_EBOARD_PRIVATEConnectionString() As String
            Get
                Return CType(Me("TORSATRA_DW_EBOARD_PRIVATEConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=TORSATRA_DW;Persist Security Info=True;User ID=SYSADM;Password=YOUR_PASSWORD")>  _
        Public ReadOnly Property TORSATRA_DW_Cstring() As String
            Get
                Return CType(Me("TORSATRA_DW_Cstring"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=VBX712;Persist Security Info=True;User ID=SYSADM;Password=YOUR_PASSWORD")>  _
        Public ReadOnly Property CString712() As String
            Get
                Return CType(Me("CString712"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=DEMO904;Integrated Security=True")>  _
        Public ReadOnly Property DEMO904ConnectionString() As String
            Get
                Return CType(Me("DEMO904ConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ChkPivotTotalsBeforeContents() As Boolean
            Get
                Return CType(Me("ChkPivotTotalsBeforeContents"),Boolean)
            End Get
            Set
                Me("ChkPivotTotalsBeforeContents") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1196, 146")>  _
        Public Property PanelDashboardSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("PanelDashboardSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("PanelDashboardSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GpChkLoadDataInDescOrder() As Boolean
            Get
                Return CType(Me("GpChkLoadDataInDescOrder"),Boolean)
            End Get
            Set
                Me("GpChkLoadDataInDescOrder") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
End Namespace
