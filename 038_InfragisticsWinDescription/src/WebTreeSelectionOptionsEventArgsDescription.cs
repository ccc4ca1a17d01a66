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
	public class WebTreeSelectionOptionsEventArgsDescription : Description 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public virtual string Type
		{
			// This string must match the factory key and the metadata key used in the metadata
			// class.
			get { return "WebTreeSelectionOptionsEventArgs"; }
		}
		#endregion

		#region Detail
	/// <summary>
	/// Unlike the sibling event-args types, this type declares no marshal-by-value fields, which
	/// matches the absence of that key in its metadata.
	/// </summary>
	private WebTreeSelectionOptionsEventDetailDescription _detail;
	/// <summary>
	/// Gets or sets the Detail which is a WebTreeSelectionOptionsEventDetailDescription instance.
    /// </summary>
	[ClientName("detail")]
	public WebTreeSelectionOptionsEventDetailDescription Detail
	{
		get	{ return  _detail; }
		// Setting Detail reports only this property name as dirty; changes inside the detail
		// object are not reported.
		set	{ _detail = value; MarkDirty("Detail"); }
	}
		#endregion
    }
}
