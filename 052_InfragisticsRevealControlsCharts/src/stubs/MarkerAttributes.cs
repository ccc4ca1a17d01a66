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
