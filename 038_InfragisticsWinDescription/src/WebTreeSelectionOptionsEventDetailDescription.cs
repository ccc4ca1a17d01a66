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
	public class WebTreeSelectionOptionsEventDetailDescription : Description 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public virtual string Type
		{
			// This string must match the factory key and the metadata key used in the metadata
			// class.
			get { return "WebTreeSelectionOptionsEventDetail"; }
		}
		#endregion

		#region NewSelection
	/// <summary>
	/// NewSelection is declared as an array here but described as a collection in the metadata map.
	/// </summary>
	private WebTreeItemDescription[] _newSelection;
	/// <summary>
	/// Gets or sets the NewSelection which is a collection of WebTreeItemDescription instances.
    /// </summary>
	[ClientName("newSelection")]
	public WebTreeItemDescription[] NewSelection
	{
		get	{ return  _newSelection; }
		// The array is stored without a copy; MarkDirty sees only whole replacements of it.
		set	{ _newSelection = value; MarkDirty("NewSelection"); }
	}
		#endregion

		/// <summary>
		/// These static fields are read by name, so their names and values must stay unchanged.
		/// </summary>
		[DontObfuscate]
		private static bool __marshalByValue = true;
		[DontObfuscate]
		private static string __marshalByValueAlias = "TreeSelectionOptionsEventDetail";
    }
}
