using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// (Data Point).
	/// </summary>
	/// <remarks>
	/// <para class="body">This element specifies a series of non-default individual data records.</para>
	/// <para class="body">[Example: Consider a chart where an individual data point has been deleted: 
	/// <pre>
	/// &lt;dPt&gt;
	///   &lt;idx val="1"/&gt;
	///   &lt;invertIfNegative val="0"/&gt;
	///   &lt;marker&gt;
	///     &lt;symbol val="x"/&gt;
	///     &lt;size val="14"/&gt;
	///   &lt;/marker&gt;
	///   &lt;bubble3D val="0"/&gt;
	/// &lt;/dPt&gt;
	/// </pre>
	/// This example demonstrates how to mark a data point's marker as read/write via a dPt element.
	/// </para>
	/// </remarks>
	internal class CT_DPt : ISupportSetProperty
	{
		#region Member Variables

		private CT_UnsignedInt idxField;
		private CT_Boolean invertIfNegativeField;
		private CT_Marker_Chart markerField;
		private CT_Boolean bubble3DField;
		private CT_UnsignedInt explosionField;
		private CT_ShapeProperties_DML spPrField;
		private CT_PictureOptions pictureOptionsField;
		private List<CT_Extension> extLstField;
		#endregion Member Variables

		#region Contructor
		/// <summary>
		/// 
		/// </summary>
		public CT_DPt()
		{
		}
		#endregion Contructor

		#region Properties
		/// <summary>
		/// (Data Point Index)
		/// </summary>
		public CT_UnsignedInt Idx
		{
			get
			{
				return this.idxField;
			}
			set
			{
				this.idxField = value;
			}
		}
		
		/// <summary>
		/// (Invert if Negative)
		/// </summary>
		public CT_Boolean InvertIfNegative
		{
			get
			{
				return this.invertIfNegativeField;
			}
			set
			{
				this.invertIfNegativeField = value;
			}
		}
		
		/// <summary>
		/// (Data Point Marker)
		/// </summary>
		public CT_Marker_Chart Marker
		{
			get
			{
				return this.markerField;
			}
			set
			{
				this.markerField = value;
			}
		}
		
		/// <summary>
		/// (3D Bubble)
		/// </summary>
		public CT_Boolean Bubble3D
		{
			get
			{
				return this.bubble3DField;
			}
			set
			{
				this.bubble3DField = value;
			}
		}
		
		/// <summary>
		/// (Pie Explosion)
		/// </summary>
		public CT_UnsignedInt Explosion
		{
			get
			{
				return this.explosionField;
			}
			set
			{
				this.explosionField = value;
			}
		}
		
		/// <summary>
		/// (Data Point Fill)
		/// </summary>
		public CT_ShapeProperties_DML SpPr
		{
			get
			{
				return this.spPrField;
			}
			set
			{
				this.spPrField = value;
			}
		}
		
		/// <summary>
		///  (Data Point 3D Image Options)
		/// </summary>
		public CT_PictureOptions PictureOptions
		{
			get
			{
				return this.pictureOptionsField;
			}
			set
			{
				this.pictureOptionsField = value;
			}
		}

		/// <summary>
		/// (Extension List)
		/// </summary>
		public List<CT_Extension> ExtLst
		{
			get
			{
				return this.extLstField;
			}
			set
			{
				this.extLstField = value;
			}
		}
		#endregion Properties

		#region Methods
		#region SetProperty
		/// <summary>
		/// Sets a child element property on the element.
		/// </summary>
		/// <param name="propId">The id of the property to set.</param>
		/// <param name="value">The value to set.</param>
		public void SetProperty(ElementPropertyIds propId, object value)
		{

			// Each child element replaces the matching property, so a repeated child keeps only
			// the last one read. Unknown ids are ignored.
			switch (propId)
			{
					
				// The idx child identifies which point of the series this entry overrides.
				case ElementPropertyIds.Unknown817: this.Idx = value as CT_UnsignedInt; break;
				case ElementPropertyIds.Unknown848: this.InvertIfNegative = value as CT_Boolean; break;
				case ElementPropertyIds.Unknown979: this.Marker = value as CT_Marker_Chart; break;
				case ElementPropertyIds.Unknown183: this.Bubble3D = value as CT_Boolean; break;
				case ElementPropertyIds.Unknown598: this.Explosion = value as CT_UnsignedInt; break;
				case ElementPropertyIds.Unknown1570: this.SpPr = value as CT_ShapeProperties_DML; break;
				case ElementPropertyIds.Unknown1199: this.PictureOptions = value as CT_PictureOptions; break;
				// The extension list is stored through the conversion from CT_ExtensionList. Any
				// other value type leaves ExtLst null.
				case ElementPropertyIds.Unknown601: this.ExtLst = (List<CT_Extension>)(value as CT_ExtensionList); break;
			}
        }
		#endregion //SetProperty
		#region ToString
		/// <summary>
		/// Returns the name of the type.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			Type type = this.GetType();
			return (type != null) ? type.Name : base.ToString();
		}
		#endregion //ToString
		#endregion // Methods
	}
}
