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
	public abstract class WrapperExpressionDescription : FilterExpressionDescription 
    {
		#region Type
		/// <summary>
		/// Returns the type name of the DataInterchangeModel so that it can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		public override string Type
		{
			// Subclasses override this, so the base name applies only to metadata lookup, never to
			// a constructed instance, since the class is abstract.
			get { return "WrapperExpression"; }
		}
		#endregion

		#region InnerExpression
	/// <summary>
	/// InnerExpression and Expression are separate fields, and setting one never updates the other.
	/// </summary>
	private FilterExpressionDescription _innerExpression;
	/// <summary>
	/// Gets or sets the InnerExpression which is a FilterExpressionDescription instance.
    /// </summary>
	[ClientName("innerExpression")]
	public FilterExpressionDescription InnerExpression
	{
		get	{ return  _innerExpression; }
		// Only a whole replacement is reported as dirty; changes inside the expression object are
		// not.
		set	{ _innerExpression = value; MarkDirty("InnerExpression"); }
	}
		#endregion

		#region Expression
	private FilterExpressionDescription _expression;
	/// <summary>
	/// Gets or sets the Expression which is a FilterExpressionDescription instance.
    /// </summary>
	[ClientName("expression")]
	public FilterExpressionDescription Expression
	{
		get	{ return  _expression; }
		// This is described as FilterExpression in the metadata, while InnerExpression is
		// described as the interface type.
		set	{ _expression = value; MarkDirty("Expression"); }
	}
		#endregion

		#region PropertyName
	private string _propertyName;
	/// <summary>
	/// Gets or sets the PropertyName which is a String instance.
    /// </summary>
	[ClientName("propertyName")]
	public string PropertyName
	{
		get	{ return  _propertyName; }
		// Null and empty strings are stored as given, without a check.
		set	{ _propertyName = value; MarkDirty("PropertyName"); }
	}
		#endregion

		/// <summary>
		/// These static fields are read by name, so both names and values must stay as they are.
		/// </summary>
		[DontObfuscate]
		private static bool __marshalByValue = true;
		[DontObfuscate]
		private static string __marshalByValueAlias = "WrapperExpression";
    }
}
