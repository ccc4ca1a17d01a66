using System;
using Infragistics.Portable;
using Infragistics.Portable.Runtime;
using Infragistics.Portable.Presenters;
using Infragistics.Portable.DataBinding;
using Infragistics.Portable.ComponentModel;
using System.ComponentModel;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Mathematics;
using Infragistics.Portable.Component;
using RuntimeServices = Infragistics.Portable.RuntimeServices;






using System.Runtime.Versioning;
namespace Infragistics.Win.Description
{
    /// <summary>
    /// An internal data interchange class that gets populated by the Xam Tree and is serialized to childer sites.
    /// </summary>
	[DontHide]
	[DontObfuscate]
	public class WebTreeSelectionChangeEventArgsDescription : Description 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public virtual string Type
		{
			// This string must equal the key that the metadata class registers under.
			get { return "WebTreeSelectionChangeEventArgs"; }
		}
		#endregion

		#region Detail
	/// <summary>
	/// The Detail value is held by reference, and setting it reports only the name "Detail" as
	/// dirty.
	/// </summary>
	private WebTreeSelectionChangeDetailDescription _detail;
	/// <summary>
	/// Gets or sets the Detail which is a WebTreeSelectionChangeDetailDescription instance.
    /// </summary>
	[ClientName("detail")]
	public WebTreeSelectionChangeDetailDescription Detail
	{
		get	{ return  _detail; }
		// Replacing Detail marks this property dirty, but changes made inside the detail object
		// are not reported here.
		set	{ _detail = value; MarkDirty("Detail"); }
	}
		#endregion

		/// <summary>
		/// Both static fields are looked up by name, so renaming them breaks marshalling by value.
		/// </summary>
		[DontObfuscate]
		private static bool __marshalByValue = true;
		/// <summary>
		/// The alias must match the front-end name in the metadata's qualified name.
		/// </summary>
		[DontObfuscate]
		private static string __marshalByValueAlias = "TreeSelectionChangeEventArgs";
    }
}
