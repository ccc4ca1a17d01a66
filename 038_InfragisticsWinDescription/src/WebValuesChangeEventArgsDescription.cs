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
	public class WebValuesChangeEventArgsDescription : Description 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public virtual string Type
		{
			// This string must match the factory key and the metadata key used in the metadata
			// class.
			get { return "WebValuesChangeEventArgs"; }
		}
		#endregion

		#region Detail
	/// <summary>
	/// The Detail value is held by reference; only replacing it is reported as dirty.
	/// </summary>
	private WebValuesChangeDetailDescription _detail;
	/// <summary>
	/// Gets or sets the Detail which is a WebValuesChangeDetailDescription instance.
    /// </summary>
	[ClientName("detail")]
	public WebValuesChangeDetailDescription Detail
	{
		get	{ return  _detail; }
		// Changes made inside the detail object are not reported through this property.
		set	{ _detail = value; MarkDirty("Detail"); }
	}
		#endregion

		/// <summary>
		/// These static fields are read by name, so their names and values must stay unchanged.
		/// </summary>
		[DontObfuscate]
		private static bool __marshalByValue = true;
		[DontObfuscate]
		private static string __marshalByValueAlias = "ValuesChangeEventArgs";
    }
}
