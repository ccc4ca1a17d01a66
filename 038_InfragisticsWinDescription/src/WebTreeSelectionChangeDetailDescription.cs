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
	public class WebTreeSelectionChangeDetailDescription : Description 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public virtual string Type
		{
			// This string must match the key the metadata class uses for both the factory and the
			// metadata.
			get { return "WebTreeSelectionChangeDetail"; }
		}
		#endregion

		#region NewSelection
	/// <summary>
	/// A null array and an empty array are both stored as given, without a copy or a check.
	/// </summary>
	private WebTreeItemDescription[] _newSelection;
	/// <summary>
	/// Gets or sets the NewSelection which is a collection of WebTreeItemDescription instances.
    /// </summary>
	[ClientName("newSelection")]
	public WebTreeItemDescription[] NewSelection
	{
		get	{ return  _newSelection; }
		// MarkDirty records only the property name; changes made to items inside the array are not
		// reported.
		set	{ _newSelection = value; MarkDirty("NewSelection"); }
	}
		#endregion

		/// <summary>
		/// These static fields are read by name, so both the names and the values must stay as they
		/// are.
		/// </summary>
		[DontObfuscate]
		private static bool __marshalByValue = true;
		[DontObfuscate]
		private static string __marshalByValueAlias = "TreeSelectionChangeDetail";
    }
}
