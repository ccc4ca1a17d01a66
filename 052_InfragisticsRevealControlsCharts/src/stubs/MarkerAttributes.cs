// Stands in for the marker attributes of the vendor's code generator (no part holds them): they only
// annotate the built files and do nothing at run time.

[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVADontHideAttribute : System.Attribute { public JAVADontHideAttribute(params object[] args) { } }
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVADontHideAttribute : System.Attribute { public JAVADontHideAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
}
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class SwiftWidgetAttribute : System.Attribute { public SwiftWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class XamWidgetAttribute : System.Attribute { public XamWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class UwpWidgetAttribute : System.Attribute { public UwpWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WFWidgetAttribute : System.Attribute { public WFWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetModuleImplementationAttribute : System.Attribute { public WidgetModuleImplementationAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVAPropertyDefaultValueAttribute : System.Attribute { public JAVAPropertyDefaultValueAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JsonAPISuppressWidgetMemberAttribute : System.Attribute { public JsonAPISuppressWidgetMemberAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JsonAPIPrimitiveValueAttribute : System.Attribute { public JsonAPIPrimitiveValueAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVAClassIsServerTypeAttribute : System.Attribute
{
    public JAVAClassIsServerTypeAttribute(params object[] args) { }
    public string[] Namespaces { get; set; }
    public string[] Assemblies { get; set; }
}

namespace Infragistics.Reveal
{
    // The widget packages the marker attributes name.
    [System.Flags]
    internal enum RevealModuleTypes
    {
        RevealWidgetPackageFull = 1,
        RevealWidgetPackageNetNative = 2,
        RevealWidgetPackageLite = 4
    }
}
