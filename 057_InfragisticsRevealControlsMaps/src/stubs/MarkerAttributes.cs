// Stands in for the marker attributes of the vendor's code generator (no part holds them): they only
// annotate the built files and do nothing at run time.

namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DontHideAttribute : System.Attribute { public DontHideAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class HybridJavaWidgetAttribute : System.Attribute { public HybridJavaWidgetAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class TSWidgetAttribute : System.Attribute { public TSWidgetAttribute(params object[] args) { } }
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
internal sealed class TSWidgetAttribute : System.Attribute { public TSWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WFWidgetAttribute : System.Attribute { public WFWidgetAttribute(params object[] args) { } public object IsLicensed; }
