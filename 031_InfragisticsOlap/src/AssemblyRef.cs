/// <summary>
/// Holds compile-time string constants giving the assembly's name, prefix, product and description,
/// its build configuration, a product title suffix, and the base name of its string resources.
/// </summary>
internal class AssemblyRef
{
	public const string BaseResourceName = "Infragistics.Olap.Core.strings";
	internal const string AssemblyPrefix = "Infragistics4";
	internal const string AssemblyName = "Infragistics4.Olap.DataSource.Mdx.v23.2";
	internal const string AssemblyProduct = "Infragistics4.Olap.DataSource.Mdx";
	internal const string AssemblyDescriptionBase = "Infragistics OLAP MDX DataSource class library";
	internal const string Configuration = "Release";
	internal const string ProductTitleSuffix = "";
}
