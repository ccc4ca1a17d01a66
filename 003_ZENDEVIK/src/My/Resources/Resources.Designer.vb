Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    ' The strongly typed resources of the program (My.Resources).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ZENDEVIK.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = Value
            End Set
        End Property

        Friend ReadOnly Property AppIcon() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AppIcon", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property AppLog() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AppLog", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Calender() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Calender", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckForUpdates2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckForUpdates2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CloseWindow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CloseWindow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EmailAccounts3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EmailAccounts3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ExcelExport() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExcelExport", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FlagGreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlagGreen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Home() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Home", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Integration() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Integration", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Lab() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Lab", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogicExtender() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogicExtender", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MetroMoreActions() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MetroMoreActions", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MetroSave() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MetroSave", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pdf2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pdf2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Permission2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Permission2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PostProcessor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PostProcessor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Process() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Process", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RDLTemplates_Oracle() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("RDLTemplates_Oracle", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property Refresh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReportBuilder1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReportBuilder1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SSRS_Report_Template_notes() As String
            Get
                Return ResourceManager.GetString("SSRS_Report_Template_notes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Settings", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Share() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Share", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TORSATRA365_Logo_Apps() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA365_Logo_Apps", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_CustOrderTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_CustOrderTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_CustStmtTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_CustStmtTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_CustStmtTemplate_SQL2016_B() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_CustStmtTemplate_SQL2016_B", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_CustomerSummaryTemplate_SQL() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_CustomerSummaryTemplate_SQL", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_DunningLetterTemplate_SQL() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_DunningLetterTemplate_SQL", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_DunningLetterTemplate_Visual700_SQL() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_DunningLetterTemplate_Visual700_SQL", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_InvoiceTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_InvoiceTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_POTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_POTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_PackListTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_PackListTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_PaymentTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_PaymentTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_PickListTemplate() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_PickListTemplate", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_QuoteTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_QuoteTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_RMATemplate_SQL() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_RMATemplate_SQL", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_TravellerTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_TravellerTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property TORSATRA_VendorSummaryTemplate_SQL2016() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA_VendorSummaryTemplate_SQL2016", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property Themes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Themes", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property User24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("User24", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property axDeploymentDetails() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("axDeploymentDetails", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property information() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("information", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property printer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("printer", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property search() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("search", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property webview2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("webview2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
