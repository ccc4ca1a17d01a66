// Stands in for the marker attributes of the vendor's code generator (no part holds them): they only
// annotate the built files and do nothing at run time.

[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DartClientNameAttribute : System.Attribute { public DartClientNameAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class HybridJavaWidgetAttribute : System.Attribute { public HybridJavaWidgetAttribute(params object[] args) { } public object WidgetName; }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVAClientNameAttribute : System.Attribute { public JAVAClientNameAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVADontHideAttribute : System.Attribute { public JAVADontHideAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class NonNullableMemberAttribute : System.Attribute { public NonNullableMemberAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class ObfuscationPrefixAttribute : System.Attribute { public ObfuscationPrefixAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class SwiftClassBoundInterfaceAttribute : System.Attribute { public SwiftClassBoundInterfaceAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class SwiftWidgetAttribute : System.Attribute { public SwiftWidgetAttribute(params object[] args) { } }
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class TSDontTranslateAttribute : System.Attribute { public TSDontTranslateAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class TreatAsPXAttribute : System.Attribute { public TreatAsPXAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class UwpWidgetAttribute : System.Attribute { public UwpWidgetAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WFWidgetAttribute : System.Attribute { public WFWidgetAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class XamWidgetAttribute : System.Attribute { public XamWidgetAttribute(params object[] args) { } }
}
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class TSWidgetAttribute : System.Attribute { public TSWidgetAttribute(params object[] args) { } public object Category; public object Name; }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class UwpWidgetAttribute : System.Attribute { public UwpWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WFWidgetAttribute : System.Attribute { public WFWidgetAttribute(params object[] args) { } public object IsLicensed; }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class XamWidgetAttribute : System.Attribute { public XamWidgetAttribute(params object[] args) { } }
