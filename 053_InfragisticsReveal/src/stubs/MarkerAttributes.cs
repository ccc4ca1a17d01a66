// Stands in for the marker attributes of the vendor's code generator (no part holds them): they only
// annotate the built files and do nothing at run time.

[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class ClientNameAttribute : System.Attribute { public ClientNameAttribute(params object[] args) { } }
namespace Dart {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
}
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DartClientNameAttribute : System.Attribute { public DartClientNameAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DontHideAttribute : System.Attribute { public DontHideAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DontObfuscateAttribute : System.Attribute { public DontObfuscateAttribute(params object[] args) { } }
namespace HybridJava {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
}
namespace Java {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DontHideAttribute : System.Attribute { public DontHideAttribute(params object[] args) { } }
}
namespace Swift {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
}
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class SwiftClientNameAttribute : System.Attribute { public SwiftClientNameAttribute(params object[] args) { } }
namespace Uwp {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
}
namespace Wf {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
}
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
namespace Wpf {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
}
namespace Xam {
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
}
