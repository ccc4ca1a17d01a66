Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.11.0.0"),  _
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
         Global.System.Configuration.DefaultSettingValueAttribute("1000, 700")>  _
        Public Property WindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("WindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("WindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property Location() As Global.System.Drawing.Point
            Get
                Return CType(Me("Location"),Global.System.Drawing.Point)
            End Get
            Set
                Me("Location") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 333")>  _
        Public Property INV_SPLITTER_LOC() As Global.System.Drawing.Point
            Get
                Return CType(Me("INV_SPLITTER_LOC"),Global.System.Drawing.Point)
            End Get
            Set
                Me("INV_SPLITTER_LOC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ConsolidateEmailsByCustomer() As Boolean
            Get
                Return CType(Me("ConsolidateEmailsByCustomer"),Boolean)
            End Get
            Set
                Me("ConsolidateEmailsByCustomer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GenerateEmailandAttachPDF() As Boolean
            Get
                Return CType(Me("GenerateEmailandAttachPDF"),Boolean)
            End Get
            Set
                Me("GenerateEmailandAttachPDF") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HideCreditMemo() As Boolean
            Get
                Return CType(Me("HideCreditMemo"),Boolean)
            End Get
            Set
                Me("HideCreditMemo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintHardCopies() As Boolean
            Get
                Return CType(Me("PrintHardCopies"),Boolean)
            End Get
            Set
                Me("PrintHardCopies") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DefaultPrinter() As String
            Get
                Return CType(Me("DefaultPrinter"),String)
            End Get
            Set
                Me("DefaultPrinter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property InvoiceNumberOfCopies() As String
            Get
                Return CType(Me("InvoiceNumberOfCopies"),String)
            End Get
            Set
                Me("InvoiceNumberOfCopies") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AllCustomersCOAck() As Boolean
            Get
                Return CType(Me("AllCustomersCOAck"),Boolean)
            End Get
            Set
                Me("AllCustomersCOAck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GenerateCOAckAndAttachToEmail() As Boolean
            Get
                Return CType(Me("GenerateCOAckAndAttachToEmail"),Boolean)
            End Get
            Set
                Me("GenerateCOAckAndAttachToEmail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 333")>  _
        Public Property CUST_STMET_SPLIT_LOC() As Global.System.Drawing.Point
            Get
                Return CType(Me("CUST_STMET_SPLIT_LOC"),Global.System.Drawing.Point)
            End Get
            Set
                Me("CUST_STMET_SPLIT_LOC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 365")>  _
        Public Property CO_SPLITTER_LOC() As Global.System.Drawing.Point
            Get
                Return CType(Me("CO_SPLITTER_LOC"),Global.System.Drawing.Point)
            End Get
            Set
                Me("CO_SPLITTER_LOC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Maximized")>  _
        Public Property FPrincWindState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FPrincWindState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("FPrincWindState") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastPDFfolderUsed() As String
            Get
                Return CType(Me("LastPDFfolderUsed"),String)
            End Get
            Set
                Me("LastPDFfolderUsed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MergeInvoicePDF() As Boolean
            Get
                Return CType(Me("MergeInvoicePDF"),Boolean)
            End Get
            Set
                Me("MergeInvoicePDF") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 361")>  _
        Public Property PO_SPLITTER_LOC() As Global.System.Drawing.Point
            Get
                Return CType(Me("PO_SPLITTER_LOC"),Global.System.Drawing.Point)
            End Get
            Set
                Me("PO_SPLITTER_LOC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintHardCopiesCO() As Boolean
            Get
                Return CType(Me("PrintHardCopiesCO"),Boolean)
            End Get
            Set
                Me("PrintHardCopiesCO") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintHardCopiesPO() As Boolean
            Get
                Return CType(Me("PrintHardCopiesPO"),Boolean)
            End Get
            Set
                Me("PrintHardCopiesPO") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GeneratePOAckAndAttachToEmail() As Boolean
            Get
                Return CType(Me("GeneratePOAckAndAttachToEmail"),Boolean)
            End Get
            Set
                Me("GeneratePOAckAndAttachToEmail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 380")>  _
        Public Property QUO_SPLITTER_LOC() As Global.System.Drawing.Point
            Get
                Return CType(Me("QUO_SPLITTER_LOC"),Global.System.Drawing.Point)
            End Get
            Set
                Me("QUO_SPLITTER_LOC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ShareDashBFormat() As Integer
            Get
                Return CType(Me("ShareDashBFormat"),Integer)
            End Get
            Set
                Me("ShareDashBFormat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DashBRpt() As String
            Get
                Return CType(Me("DashBRpt"),String)
            End Get
            Set
                Me("DashBRpt") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("PageWidth")>  _
        Public Property ReportZoomMode() As Global.Microsoft.Reporting.WinForms.ZoomMode
            Get
                Return CType(Me("ReportZoomMode"),Global.Microsoft.Reporting.WinForms.ZoomMode)
            End Get
            Set
                Me("ReportZoomMode") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("0, 334")>  _
        Public Property PACKLIST_SPLITTER_LOC() As Global.System.Drawing.Point
            Get
                Return CType(Me("PACKLIST_SPLITTER_LOC"),Global.System.Drawing.Point)
            End Get
            Set
                Me("PACKLIST_SPLITTER_LOC") = value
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
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ReportZoomPercent() As Integer
            Get
                Return CType(Me("ReportZoomPercent"),Integer)
            End Get
            Set
                Me("ReportZoomPercent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property ReportZoomPercentDashboard() As Integer
            Get
                Return CType(Me("ReportZoomPercentDashboard"),Integer)
            End Get
            Set
                Me("ReportZoomPercentDashboard") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("PageWidth")>  _
        Public Property ReportZoomModeDashBoard() As Global.Microsoft.Reporting.WinForms.ZoomMode
            Get
                Return CType(Me("ReportZoomModeDashBoard"),Global.Microsoft.Reporting.WinForms.ZoomMode)
            End Get
            Set
                Me("ReportZoomModeDashBoard") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ConsolidateEmailsByVendor() As Boolean
            Get
                Return CType(Me("ConsolidateEmailsByVendor"),Boolean)
            End Get
            Set
                Me("ConsolidateEmailsByVendor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AchIatEftAccount() As String
            Get
                Return CType(Me("AchIatEftAccount"),String)
            End Get
            Set
                Me("AchIatEftAccount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FilterValidFileNamesOnly() As Boolean
            Get
                Return CType(Me("FilterValidFileNamesOnly"),Boolean)
            End Get
            Set
                Me("FilterValidFileNamesOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GeneratePLAndAttachToEmail() As Boolean
            Get
                Return CType(Me("GeneratePLAndAttachToEmail"),Boolean)
            End Get
            Set
                Me("GeneratePLAndAttachToEmail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VendorSummary() As Boolean
            Get
                Return CType(Me("VendorSummary"),Boolean)
            End Get
            Set
                Me("VendorSummary") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PoEnableDateRange() As Boolean
            Get
                Return CType(Me("PoEnableDateRange"),Boolean)
            End Get
            Set
                Me("PoEnableDateRange") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 341")>  _
        Public Property TRAVELLER_SPLITTER_LOC() As Global.System.Drawing.Point
            Get
                Return CType(Me("TRAVELLER_SPLITTER_LOC"),Global.System.Drawing.Point)
            End Get
            Set
                Me("TRAVELLER_SPLITTER_LOC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TraverlerEnableDateRange() As Boolean
            Get
                Return CType(Me("TraverlerEnableDateRange"),Boolean)
            End Get
            Set
                Me("TraverlerEnableDateRange") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CmboWireTransfersAccountsVal() As String
            Get
                Return CType(Me("CmboWireTransfersAccountsVal"),String)
            End Get
            Set
                Me("CmboWireTransfersAccountsVal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CHK_RELEASED_CS() As Boolean
            Get
                Return CType(Me("CHK_RELEASED_CS"),Boolean)
            End Get
            Set
                Me("CHK_RELEASED_CS") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CHK_FIRMED_CS() As Boolean
            Get
                Return CType(Me("CHK_FIRMED_CS"),Boolean)
            End Get
            Set
                Me("CHK_FIRMED_CS") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CHK_CLOSED_CS() As Boolean
            Get
                Return CType(Me("CHK_CLOSED_CS"),Boolean)
            End Get
            Set
                Me("CHK_CLOSED_CS") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CHK_CANCELLED_CS() As Boolean
            Get
                Return CType(Me("CHK_CANCELLED_CS"),Boolean)
            End Get
            Set
                Me("CHK_CANCELLED_CS") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CHK_ENABLE_DATE_RANGE_CS() As Boolean
            Get
                Return CType(Me("CHK_ENABLE_DATE_RANGE_CS"),Boolean)
            End Get
            Set
                Me("CHK_ENABLE_DATE_RANGE_CS") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CHK_ONHOLD_CS() As Boolean
            Get
                Return CType(Me("CHK_ONHOLD_CS"),Boolean)
            End Get
            Set
                Me("CHK_ONHOLD_CS") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RMA_CHK_ON_HOLD() As Boolean
            Get
                Return CType(Me("RMA_CHK_ON_HOLD"),Boolean)
            End Get
            Set
                Me("RMA_CHK_ON_HOLD") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RMA_CHK_OPEN() As Boolean
            Get
                Return CType(Me("RMA_CHK_OPEN"),Boolean)
            End Get
            Set
                Me("RMA_CHK_OPEN") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RMA_CHK_RECEIVED() As Boolean
            Get
                Return CType(Me("RMA_CHK_RECEIVED"),Boolean)
            End Get
            Set
                Me("RMA_CHK_RECEIVED") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RMA_CHK_CLOSED() As Boolean
            Get
                Return CType(Me("RMA_CHK_CLOSED"),Boolean)
            End Get
            Set
                Me("RMA_CHK_CLOSED") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RMA_CHK_CANCELLED() As Boolean
            Get
                Return CType(Me("RMA_CHK_CANCELLED"),Boolean)
            End Get
            Set
                Me("RMA_CHK_CANCELLED") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=DEMO908SP2;Persist Security Info=True;User I"& _ 
            "D=SYSADM;Password=<password>")>  _
        Public ReadOnly Property CString() As String
            Get
                Return CType(Me("CString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14333;Initial Catalog=DEMO908SP2;Persist Security Info=True;User I"& _ 
            "D=SYSADM;Password=<password>")>  _
        Public ReadOnly Property Cstring652() As String
            Get
                Return CType(Me("Cstring652"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DATA SOURCE=devserver.example:1521/VMFG70;PASSWORD=<password>;PERSIST SECURITY INFO=True;USER ID=SYSADM"& _ 
            "")>  _
        Public ReadOnly Property CstringOracleW7DEV() As String
            Get
                Return CType(Me("CstringOracleW7DEV"),String)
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
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property NotificationsCancelationDate() As Date
            Get
                Return CType(Me("NotificationsCancelationDate"),Date)
            End Get
            Set
                Me("NotificationsCancelationDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PickListDateFilter() As Boolean
            Get
                Return CType(Me("PickListDateFilter"),Boolean)
            End Get
            Set
                Me("PickListDateFilter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CmboConfigInstances() As String
            Get
                Return CType(Me("CmboConfigInstances"),String)
            End Get
            Set
                Me("CmboConfigInstances") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.ZENDEVIK.My.MySettings
            Get
                Return Global.ZENDEVIK.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
