using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// (Data Point 3D Image Options).
	/// </summary>
	/// <remarks>	
	/// <para class="body">If a pictureFormat element is applied to a data point, this element will specify the formatting options.</para>
	/// <para class="body">[Example: Consider the attribute values. 
	/// <pre>
	///   &lt;applyToEnd val="0"/&gt;
	///   &lt;applyToSides val="0"/&gt;
	///   &lt;applyToFront val="1"/&gt;
	///   &lt;pictureFormat val="stretch"/&gt;
	///   &lt;pictureStackUnit val="31"/&gt;
	/// </pre>
	/// This information will be stored as attribute values applying to their repsective elements.
	/// </para>
	/// </remarks>
	/// <see cref="CT_DPt"/>
	internal class CT_PictureOptions : ISupportSetProperty
	{
		#region Member Variables

		private CT_Boolean applyToFrontField;
		private CT_Boolean applyToSidesField;
		private CT_Boolean applyToEndField;
		private CT_PictureFormat pictureFormatField;
		private CT_PictureStackUnit pictureStackUnitField;
		#endregion Member Variables

		#region Contructor
		/// <summary>
		/// 
		/// </summary>
		public CT_PictureOptions()
		{
		}
		#endregion Contructor

		#region Properties
		/// <summary>
		/// (Apply To Front)
		/// </summary>
		public CT_Boolean ApplyToFront
		{
			get
			{
				return this.applyToFrontField;
			}
			set
			{
				this.applyToFrontField = value;
			}
		}
		
		/// <summary>
		/// (Apply To Sides)
		/// </summary>
		public CT_Boolean ApplyToSides
		{
			get
			{
				return this.applyToSidesField;
			}
			set
			{
				this.applyToSidesField = value;
			}
		}
		
		/// <summary>
		/// (Apply To End)
		/// </summary>
		public CT_Boolean ApplyToEnd
		{
			get
			{
				return this.applyToEndField;
			}
			set
			{
				this.applyToEndField = value;
			}
		}
		
		/// <summary>
		/// (Picture Format)
		/// </summary>
		public CT_PictureFormat PictureFormat
		{
			get
			{
				return this.pictureFormatField;
			}
			set
			{
				this.pictureFormatField = value;
			}
		}
		
		/// <summary>
		/// (3D Picture Stack Unit)
		/// </summary>
		public CT_PictureStackUnit PictureStackUnit
		{
			get
			{
				return this.pictureStackUnitField;
			}
			set
			{
				this.pictureStackUnitField = value;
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
			// Each option child replaces its property, so repeats keep the last value. Unknown ids
			// are ignored.
			switch (propId)
			{
				// A value of the wrong type leaves the property null, and null reads the same as
				// the element being absent.
				case ElementPropertyIds.Unknown51: this.ApplyToFront = value as CT_Boolean; break;
				case ElementPropertyIds.Unknown52: this.ApplyToSides = value as CT_Boolean; break;
				case ElementPropertyIds.Unknown50: this.ApplyToEnd = value as CT_Boolean; break;
				case ElementPropertyIds.Unknown1198: this.PictureFormat = value as CT_PictureFormat; break;
				case ElementPropertyIds.Unknown1200: this.PictureStackUnit = value as CT_PictureStackUnit; break;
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
