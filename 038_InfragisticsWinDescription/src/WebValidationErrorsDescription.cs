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
    /// An internal data interchange class that gets populated by the Xam Grid and is serialized to child sites.
    /// </summary>
	[DontHide]
	[DontObfuscate]
	public class WebValidationErrorsDescription : Description 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public virtual string Type
		{
			// This string must match the key that the grids metadata class registers under.
			get { return "WebValidationErrors"; }
		}
		#endregion
    }
}
