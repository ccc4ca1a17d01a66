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
    /// An internal data interchange class that gets populated by the Xam Pivot Grid and is serialized to childer sites.
    /// </summary>
	[DontHide]
	[DontObfuscate]
	public class WebValuesChangeDetailDescription : Description 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public virtual string Type
		{
			// This string must match the factory key and the metadata key used in the metadata
			// class.
			get { return "WebValuesChangeDetail"; }
		}
		#endregion

		#region Values
	/// <summary>
	/// The array is stored by reference; null and empty are kept as given.
	/// </summary>
	private WebPivotValueDescription[] _values;
	/// <summary>
	/// Gets or sets the Values which is a collection of WebPivotValueDescription instances.
    /// </summary>
	[ClientName("values")]
	public WebPivotValueDescription[] Values
	{
		get	{ return  _values; }
		// Only replacing the whole array marks Values dirty.
		set	{ _values = value; MarkDirty("Values"); }
	}
		#endregion

		/// <summary>
		/// These static fields are read by name, so renaming them breaks marshalling by value.
		/// </summary>
		[DontObfuscate]
		private static bool __marshalByValue = true;
		[DontObfuscate]
		private static string __marshalByValueAlias = "ValuesChangeDetail";
    }
}
