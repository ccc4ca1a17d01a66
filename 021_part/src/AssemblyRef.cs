/*
 * Holds compile-time string constants naming this assembly, its product and description, its
 * design-time assembly and the base name of its string resources. The class has no methods or
 * state beyond these constants.
 */
using System;
using System.Resources;
using System.Security.Permissions;
using Infragistics.Shared.Serialization;
using Infragistics.Shared;
using Infragistics.Serialization;

internal class AssemblyRef {
	/// <summary>
	/// Public, so code outside this class can read this resource base name.
	/// </summary>
	public const System.String BaseResourceName = "Infragistics.Win.UltraWinGrid.ExcelExport.strings"; 

	#region Assembly Constants
		internal const System.String AssemblyPrefix = "Infragistics4"; 
		internal const System.String DesignAssemblyPrefix = "Infragistics4"; 
		/// <summary>
		/// Full assembly-qualified name of the design-time assembly, used where a type or assembly
		/// name string is expected.
		/// </summary>
		public const System.String Design = "Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";
		internal const System.String AssemblyName = "Infragistics4.Win.UltraWinGrid.ExcelExport.v23.2"; 
		internal const System.String AssemblyProduct = "Infragistics4.Win.UltraWinGrid.ExcelExport"; 
		internal const System.String AssemblyDescriptionBase = "Infragistics UltraWinGrid Excel Export class library"; 
		internal const System.String Configuration = "Release"; 
		internal const System.String ProductTitleSuffix = ""; 

	#endregion
}
