/// <summary>
/// Holds compile-time string constants naming the assembly, product, description, build
/// configuration and resource base name; being const, each value is embedded into any code that
/// references it at compile time.
/// </summary>
internal class AssemblyRef
{
public const System.String BaseResourceName = "Infragistics.Olap.Core.strings";
internal const System.String AssemblyPrefix = "Infragistics4";
internal const System.String AssemblyName = "Infragistics4.Olap.DataSource.v23.2";
internal const System.String AssemblyProduct = "Infragistics4.Olap.DataSource";
internal const System.String AssemblyDescriptionBase = "Infragistics OLAP DataSource class library";
internal const System.String Configuration = "Release";
internal const System.String ProductTitleSuffix = "";
public AssemblyRef()
{
}
}
