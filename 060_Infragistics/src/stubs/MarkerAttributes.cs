// Stands in for the marker attributes of the vendor's code generator (no part holds them): they only
// annotate the built files and do nothing at run time.

[System.AttributeUsage(System.AttributeTargets.All, AllowMultiple = true)]
internal sealed class DontTranslateAttribute : System.Attribute { public DontTranslateAttribute(params object[] args) { } }
