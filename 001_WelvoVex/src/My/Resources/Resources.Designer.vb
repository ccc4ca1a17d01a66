Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("WelvoVex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AiSk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AiSk", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AppIcon() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AppIcon", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property axButtonAdd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("axButtonAdd", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property axDeploymentDetails() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("axDeploymentDetails", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Barcode() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Barcode", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BOM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BOM", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChartIt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ChartIt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property circle1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("circle1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property circle2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("circle2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property circle3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("circle3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property circle4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("circle4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CloseWindow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CloseWindow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cloud_Download() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cloud_Download", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Columns() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Columns", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EfficiencyByDpt() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EfficiencyByDpt", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EfficiencyByDptByEmpl() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EfficiencyByDptByEmpl", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeSummary() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeSummary", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property ExcelExport() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExcelExport", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FilterRemove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FilterRemove", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Find() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Find", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Freeze_Columns() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Freeze_Columns", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gear_Clock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gear_Clock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Home() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Home", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_fiscalyearsettings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_fiscalyearsettings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_settings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_syssettings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_syssettings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IndirectAnalysis() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("IndirectAnalysis", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property IndirectAnalysisByEmpl() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("IndirectAnalysisByEmpl", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("info", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Lab() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Lab", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LaborAnaliticsPng() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LaborAnaliticsPng", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Layouts() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Layouts", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Location_Identification_Label() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Location_Identification_Label", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthEnd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthEnd", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Part_Identification_Label() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Part_Identification_Label", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property PDF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PDF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PhysicalCount() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PhysicalCount", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Plus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Plus", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Printer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Printer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PrinterOrange() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PrinterOrange", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh_Red24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh_Red24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Reports() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reports", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property run() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("run", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ScrollBar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ScrollBar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property search() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("search", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Table() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Table", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TORSATRA365_Logo_Apps() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TORSATRA365_Logo_Apps", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_AdjustIn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_AdjustIn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_AdjustOut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_AdjustOut", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_CO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_CO", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_CO_Lines() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_CO_Lines", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_CO_Ship() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_CO_Ship", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_Error() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_Error", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_Icon1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_Icon1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_Icon11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_Icon11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_Icon2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_Icon2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_Info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_Info", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_Issue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_Issue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_IssueReturn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_IssueReturn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_PO_Receive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_PO_Receive", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_ReceiveReturn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_ReceiveReturn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_TraceablePart() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_TraceablePart", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_WO_Header() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_WO_Header", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_WO_Leg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_WO_Leg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_WO_MainLeg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_WO_MainLeg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_WO_Receive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_WO_Receive", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tree_WO_Req() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tree_WO_Req", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property USDollarSign24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("USDollarSign24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property User24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("User24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property webview2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("webview2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
