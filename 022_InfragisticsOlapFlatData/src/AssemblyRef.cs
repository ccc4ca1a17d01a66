/*
 * Collects string constants for an assembly's name, prefix, product, description and build
 * configuration, plus the base name of its string resources.
 */
using System.Reflection;
using System.Security.Permissions;

class AssemblyRef
{
	public const string BaseResourceName								= "Infragistics.Olap.Core.strings";

	#region AssemblyXXX Constants
	internal const string AssemblyPrefix								= "Infragistics4";
	/// <summary>
	/// Spelled out literally rather than built from AssemblyPrefix, so changing the prefix does not
	/// change this name.
	/// </summary>
	internal const string AssemblyName									= "Infragistics4.Olap.DataSource.Flat.v23.2";
	internal const string AssemblyProduct								= "Infragistics4.Olap.DataSource.Flat";
	internal const string AssemblyDescriptionBase						= "Infragistics OLAP DataSource.Flat class library";
	internal const string Configuration									= "Release";
	internal const string ProductTitleSuffix							= "";
	#endregion // AssemblyXXX Constants
}
