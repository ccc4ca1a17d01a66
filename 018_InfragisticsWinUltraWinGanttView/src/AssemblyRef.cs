/*
 * Holds constant strings naming this library's resources, its assemblies and a companion design
 * assembly, and keeps one shared ResourceCustomizer instance.
 */
using System;
using System.Reflection;

using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinGanttView
{
	#region Assembly
    internal class AssemblyRef
	{
		public const string BaseResourceName = "Infragistics.Win.UltraWinGanttView.strings";
		internal const string AssemblyPrefix = "Infragistics4";

		
		/// <summary>
		/// The name is fully qualified, with version, culture and public key token, so anything
		/// that resolves an assembly from this string binds to exactly that build.
		/// </summary>
		public const string Design = "Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";

		internal const string BinderAssemblyName = "Infragistics4.Win.UltraWinGanttView.v23.2";
		internal const string AssemblyName = "Infragistics4.Win.UltraWinGanttView.v23.2";
		internal const string AssemblyProduct = "Infragistics4.Win.UltraWinGanttView";
		internal const string AssemblyDescriptionBase = "Infragistics UltraGanttView Control class library";
		
		internal const string Configuration = "Release";
		internal const string ProductTitleSuffix = "";
	}
	#endregion // Assembly

	#region ResourceCustomizer Locator
internal class ResourceCustomizerLocator
{
	#region Resource Customizer
	/// <summary>
	/// Created once, when the class is first used. Being static readonly, the reference never
	/// changes, but the customizer it points to can still be modified.
	/// </summary>
	internal static readonly ResourceCustomizer Customizer = new ResourceCustomizer();	
	#endregion

}
	#endregion // ResourceCustomizer Locator
}
