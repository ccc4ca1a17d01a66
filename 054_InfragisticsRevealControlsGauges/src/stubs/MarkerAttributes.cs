// Stands in for the marker attributes of the vendor's code generator (no part holds them): they only
// annotate the built files and do nothing at run time.

[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class ClientNameAttribute : System.Attribute { public ClientNameAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DartWidgetAttribute : System.Attribute { public DartWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DontObfuscateAttribute : System.Attribute { public DontObfuscateAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVAWidgetAttribute : System.Attribute { public JAVAWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class SwiftWidgetAttribute : System.Attribute { public SwiftWidgetAttribute(params object[] args) { } }
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DartWidgetAttribute : System.Attribute { public DartWidgetAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVADontHideAttribute : System.Attribute { public JAVADontHideAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class JAVAWidgetAttribute : System.Attribute { public JAVAWidgetAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class SwiftWidgetAttribute : System.Attribute { public SwiftWidgetAttribute(params object[] args) { } }
}
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class TSWidgetAttribute : System.Attribute { public TSWidgetAttribute(params object[] args) { } }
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
namespace System.Runtime.CompilerServices {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class XamiOSEnumNameAttribute : System.Attribute { public XamiOSEnumNameAttribute(params object[] args) { } }
}
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class TSWidgetAttribute : System.Attribute { public TSWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class UwpWidgetAttribute : System.Attribute { public UwpWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WFWidgetAttribute : System.Attribute { public WFWidgetAttribute(params object[] args) { } public object IsLicensed; }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class XamWidgetAttribute : System.Attribute { public XamWidgetAttribute(params object[] args) { } }
