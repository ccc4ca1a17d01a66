Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The user's layout of the PO-accrual and audits screens (grid widths and panel sizes), kept
    ''' between sessions.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0.5")>
        Public Property FPOAccrual_DGV_RULES_DEFINITIONS_WidthProportion() As Double
            Get
                Return CType(Me("FPOAccrual_DGV_RULES_DEFINITIONS_WidthProportion"), Double)
            End Get
            Set
                Me("FPOAccrual_DGV_RULES_DEFINITIONS_WidthProportion") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("762, 192")>
        Public Property AuditsRulesGridSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("AuditsRulesGridSize"), Global.System.Drawing.Size)
            End Get
            Set
                Me("AuditsRulesGridSize") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("758, 160")>
        Public Property UC_SqlEditor1Size() As Global.System.Drawing.Size
            Get
                Return CType(Me("UC_SqlEditor1Size"), Global.System.Drawing.Size)
            End Get
            Set
                Me("UC_SqlEditor1Size") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("349, 513")>
        Public Property PanelStepsGridsAndPackageCommentsSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("PanelStepsGridsAndPackageCommentsSize"), Global.System.Drawing.Size)
            End Get
            Set
                Me("PanelStepsGridsAndPackageCommentsSize") = Value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ElmeLia.My.MySettings
            Get
                Return Global.ElmeLia.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
