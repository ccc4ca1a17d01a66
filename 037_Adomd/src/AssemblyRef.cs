internal class AssemblyRef
{
	/// <summary>
	/// Resource name used to look up localized strings.
	/// </summary>
	public const string BaseResourceName = "Infragistics.Olap.Core.strings";
	internal const string AssemblyPrefix = "Fensarix";
	/// <summary>
	/// Full assembly name, including the version suffix.
	/// </summary>
	internal const string AssemblyName = "Fensarix.Olap.DataProvider.Adomd.v23.2";
	internal const string AssemblyProduct = "Fensarix.Olap.DataProvider.Adomd";
	internal const string AssemblyDescriptionBase = "Infragistics OLAP DataProvider.Adomd class library";
	internal const string Configuration = "Release";
	internal const string ProductTitleSuffix = "";
}
