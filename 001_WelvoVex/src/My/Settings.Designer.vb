Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.7.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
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
        Public Property ShowErrors() As Boolean
            Get
                Return CType(Me("ShowErrors"),Boolean)
            End Get
            Set
                Me("ShowErrors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SegregateByWhse() As Boolean
            Get
                Return CType(Me("SegregateByWhse"),Boolean)
            End Get
            Set
                Me("SegregateByWhse") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ThemeIndex() As Integer
            Get
                Return CType(Me("ThemeIndex"),Integer)
            End Get
            Set
                Me("ThemeIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TraceExplodeAllLevels() As Boolean
            Get
                Return CType(Me("TraceExplodeAllLevels"),Boolean)
            End Get
            Set
                Me("TraceExplodeAllLevels") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TraceTree_Back_or_For() As Integer
            Get
                Return CType(Me("TraceTree_Back_or_For"),Integer)
            End Get
            Set
                Me("TraceTree_Back_or_For") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property OP_DOC_TYPE_Value() As Integer
            Get
                Return CType(Me("OP_DOC_TYPE_Value"),Integer)
            End Get
            Set
                Me("OP_DOC_TYPE_Value") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowBackwardTreeColumns() As Boolean
            Get
                Return CType(Me("ShowBackwardTreeColumns"),Boolean)
            End Get
            Set
                Me("ShowBackwardTreeColumns") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Chk_DoNotIndentTypeColumn() As Boolean
            Get
                Return CType(Me("Chk_DoNotIndentTypeColumn"),Boolean)
            End Get
            Set
                Me("Chk_DoNotIndentTypeColumn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowForwardTreeCols() As Boolean
            Get
                Return CType(Me("ShowForwardTreeCols"),Boolean)
            End Get
            Set
                Me("ShowForwardTreeCols") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BackWTreeDontBrindPartInfo() As Boolean
            Get
                Return CType(Me("BackWTreeDontBrindPartInfo"),Boolean)
            End Get
            Set
                Me("BackWTreeDontBrindPartInfo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BackWTreeNoLookTrxReqNoIss() As Boolean
            Get
                Return CType(Me("BackWTreeNoLookTrxReqNoIss"),Boolean)
            End Get
            Set
                Me("BackWTreeNoLookTrxReqNoIss") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BackwardTreeFormatting() As Integer
            Get
                Return CType(Me("BackwardTreeFormatting"),Integer)
            End Get
            Set
                Me("BackwardTreeFormatting") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LabelPrinterName() As String
            Get
                Return CType(Me("LabelPrinterName"),String)
            End Get
            Set
                Me("LabelPrinterName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property LabelNumberOfCopies() As Integer
            Get
                Return CType(Me("LabelNumberOfCopies"),Integer)
            End Get
            Set
                Me("LabelNumberOfCopies") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DataCollectionLocalFolder() As String
            Get
                Return CType(Me("DataCollectionLocalFolder"),String)
            End Get
            Set
                Me("DataCollectionLocalFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DataCollectionOffLine() As Boolean
            Get
                Return CType(Me("DataCollectionOffLine"),Boolean)
            End Get
            Set
                Me("DataCollectionOffLine") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DataCollectionDontClearLoc() As Boolean
            Get
                Return CType(Me("DataCollectionDontClearLoc"),Boolean)
            End Get
            Set
                Me("DataCollectionDontClearLoc") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DataCollectionHideDec() As Boolean
            Get
                Return CType(Me("DataCollectionHideDec"),Boolean)
            End Get
            Set
                Me("DataCollectionHideDec") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ComboPartForceUpper() As Boolean
            Get
                Return CType(Me("ComboPartForceUpper"),Boolean)
            End Get
            Set
                Me("ComboPartForceUpper") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property LTKeepSmartViewsFilters() As Boolean
            Get
                Return CType(Me("LTKeepSmartViewsFilters"),Boolean)
            End Get
            Set
                Me("LTKeepSmartViewsFilters") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property oWipShowSplitInfo() As Boolean
            Get
                Return CType(Me("oWipShowSplitInfo"),Boolean)
            End Get
            Set
                Me("oWipShowSplitInfo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property OP_STD_COST_SOURCE_CHKED_ITEM() As Integer
            Get
                Return CType(Me("OP_STD_COST_SOURCE_CHKED_ITEM"),Integer)
            End Get
            Set
                Me("OP_STD_COST_SOURCE_CHKED_ITEM") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property OsSendBarcodeImageToLabel() As Integer
            Get
                Return CType(Me("OsSendBarcodeImageToLabel"),Integer)
            End Get
            Set
                Me("OsSendBarcodeImageToLabel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property InvTransDetailsAutoSizeColRows() As Boolean
            Get
                Return CType(Me("InvTransDetailsAutoSizeColRows"),Boolean)
            End Get
            Set
                Me("InvTransDetailsAutoSizeColRows") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1382, 146")>  _
        Public Property InventoryPanelChartsSize() As Global.System.Drawing.Size
            Get
                Dim n As Object = Me("InventoryPanelChartsSize")
                If (n Is Nothing) Then
                    Return CType(Global.System.Drawing.Size.Empty,System.Drawing.Size)
                Else
                    Return CType(n,System.Drawing.Size)
                End If
            End Get
            Set
                Me("InventoryPanelChartsSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ChckShowInvStatsAndChartCheck() As Boolean
            Get
                Return CType(Me("ChckShowInvStatsAndChartCheck"),Boolean)
            End Get
            Set
                Me("ChckShowInvStatsAndChartCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedSiteId() As String
            Get
                Return CType(Me("LastSelectedSiteId"),String)
            End Get
            Set
                Me("LastSelectedSiteId") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1204, 146")>  _
        Public Property InvTransDetailsSplitHeight() As Global.System.Drawing.Size
            Get
                Dim n As Object = Me("InvTransDetailsSplitHeight")
                If (n Is Nothing) Then
                    Return CType(Global.System.Drawing.Size.Empty,System.Drawing.Size)
                Else
                    Return CType(n,System.Drawing.Size)
                End If
            End Get
            Set
                Me("InvTransDetailsSplitHeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1204, 562")>  _
        Public Property InvTransDetailsWindowSize() As Global.System.Drawing.Size
            Get
                Dim n As Object = Me("InvTransDetailsWindowSize")
                If (n Is Nothing) Then
                    Return CType(Global.System.Drawing.Size.Empty,System.Drawing.Size)
                Else
                    Return CType(n,System.Drawing.Size)
                End If
            End Get
            Set
                Me("InvTransDetailsWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=DEMO908SP2;Persist Security Info=True;User "& _ 
            "ID=SYSADM;Password=<password>")>  _
        Public ReadOnly Property Cstring() As String
            Get
                Return CType(Me("Cstring"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=DEMO908SP2;Persist Security Info=True;User "& _ 
            "ID=SYSADM;Password=<password>")>  _
        Public ReadOnly Property Cstring2019() As String
            Get
                Return CType(Me("Cstring2019"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LabelsFor() As String
            Get
                Return CType(Me("LabelsFor"),String)
            End Get
            Set
                Me("LabelsFor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ChkAutoRefresh() As Boolean
            Get
                Return CType(Me("ChkAutoRefresh"),Boolean)
            End Get
            Set
                Me("ChkAutoRefresh") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedSiteIdsCSV() As String
            Get
                Return CType(Me("LastSelectedSiteIdsCSV"),String)
            End Get
            Set
                Me("LastSelectedSiteIdsCSV") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ChkSelectMultipleSitesChecked() As Boolean
            Get
                Return CType(Me("ChkSelectMultipleSitesChecked"),Boolean)
            End Get
            Set
                Me("ChkSelectMultipleSitesChecked") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.WelvoVex.My.MySettings
            Get
                Return Global.WelvoVex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
