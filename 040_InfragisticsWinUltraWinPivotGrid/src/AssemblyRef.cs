/*
 * Groups the assembly's identity strings as compile-time constants, so attributes and resource
 * lookups elsewhere can refer to one shared definition.
 */
using System;

internal class AssemblyRef
{
	internal const string AssemblyName = "Infragistics4.Win.UltraWinPivotGrid.v23.2";

	internal const string BinderAssemblyName = "Infragistics4.Win.UltraWinPivotGrid.v23.2";

	internal const string AssemblyPrefix = "Infragistics4";
	internal const string AssemblyProduct = "Infragistics4.Win.UltraWinPivotGrid";
	internal const string AssemblyDescriptionBase = "Infragistics UltraPivotGrid Control class library";
	internal const string Configuration = "Release";

	internal const string ProductTitleSuffix = "";

	/// <summary>
	/// A fully qualified assembly name: simple name, version, culture and public key token.
	/// </summary>
	public const string Design = "Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";
	public const string BaseResourceName = "Infragistics.Win.UltraWinPivotGrid.strings";
}
