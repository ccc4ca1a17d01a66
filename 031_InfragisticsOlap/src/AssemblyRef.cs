/// <summary>
/// Constant names and text used to identify this library and its string resources.
/// </summary>
internal class AssemblyRef
{
	public const string BaseResourceName = "Infragistics.Olap.Core.strings";
	internal const string AssemblyPrefix = "Fensarix";
	internal const string AssemblyName = "Fensarix.Olap.DataSource.Mdx.v23.2";
	internal const string AssemblyProduct = "Fensarix.Olap.DataSource.Mdx";
	internal const string AssemblyDescriptionBase = "Infragistics OLAP MDX DataSource class library";
	internal const string Configuration = "Release";
	internal const string ProductTitleSuffix = "";
}
