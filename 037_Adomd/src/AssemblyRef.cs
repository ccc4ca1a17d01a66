/// <summary>
/// Compile-time constants naming this assembly, its product, description, build configuration and
/// base resource name; being const, their values are copied into any code that uses them.
/// </summary>
internal class AssemblyRef
{
	public const string BaseResourceName = "Infragistics.Olap.Core.strings";
	internal const string AssemblyPrefix = "Infragistics4";
	internal const string AssemblyName = "Infragistics4.Olap.DataProvider.Adomd.v23.2";
	internal const string AssemblyProduct = "Infragistics4.Olap.DataProvider.Adomd";
	internal const string AssemblyDescriptionBase = "Infragistics OLAP DataProvider.Adomd class library";
	internal const string Configuration = "Release";
	internal const string ProductTitleSuffix = "";
}
