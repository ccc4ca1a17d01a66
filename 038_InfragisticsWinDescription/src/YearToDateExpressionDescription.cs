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
    /// An internal data interchange class that gets populated by both the Xam Grid and Xam Pivot Grid and is serialized to childer sites.
    /// </summary>
	[DontHide]
	[DontObfuscate]
	public class YearToDateExpressionDescription : WrapperExpressionDescription 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public override string Type
		{
			// This name must match the factory key and the metadata key used in the metadata
			// class.
			get { return "YearToDateExpression"; }
		}
		#endregion

		/// <summary>
		/// These static fields are read by name, so both names and values must stay as they are.
		/// </summary>
		[DontObfuscate]
		private static bool __marshalByValue = true;
		[DontObfuscate]
		private static string __marshalByValueAlias = "YearToDateExpression";
    }
}
