/*
 * Describes a shapefile record by a field-values reference string and a bounds rectangle; each
 * setter stores the value and marks the property dirty by its C# name.
 */
namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for ShapefileRecord
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class ShapefileRecordDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			get { return "ShapefileRecord"; }
		}

		/// <summary>
		/// Field values are referenced by a string rather than held directly.
		/// </summary>
		[Infragistics.Portable.Runtime.ClientNameAttribute("fieldValuesRef")]
		public string FieldValuesRef
		{
			get { return _fieldValuesRef; }
			set
			{
				_fieldValuesRef = value;
				MarkDirty("FieldValuesRef");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("bounds")]
		public RectDescription Bounds
		{
			get { return _bounds; }
			set
			{
				_bounds = value;
				// Marks dirty on every assignment, including an unchanged or null Bounds.
				MarkDirty("Bounds");
			}
		}

		// private fields
		private string _fieldValuesRef;
		/// <summary>
		/// Null until assigned.
		/// </summary>
		private RectDescription _bounds;
	}
}
