// Stands in for the marker attributes of the vendor's code generator (no part holds them): they only
// annotate the built files and do nothing at run time.

[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class BlazorIgnoreAttribute : System.Attribute { public BlazorIgnoreAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DontHideAttribute : System.Attribute { public DontHideAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class UwpWidgetAttribute : System.Attribute { public UwpWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WidgetAttribute : System.Attribute { public WidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class WpfWidgetAttribute : System.Attribute { public WpfWidgetAttribute(params object[] args) { } }
[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class XamWidgetAttribute : System.Attribute { public XamWidgetAttribute(params object[] args) { } }
