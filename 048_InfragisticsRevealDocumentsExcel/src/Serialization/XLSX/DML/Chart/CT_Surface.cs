/*
 * Stores the formatting of one chart surface: thickness, shape properties, picture options and
 * extensions. CT_Chart uses this type for its Floor, SideWall and BackWall. SetProperty stores
 * each child by id and ignores ids it does not list.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	// <summary>
	// Generated Code
	// </summary>
	internal class CT_Surface : ISupportSetProperty
	{
		#region Fields

		private CT_UnsignedInt thicknessField;
		private CT_ShapeProperties_DML spPrField;
		private CT_PictureOptions pictureOptionsField;
		private List<CT_Extension> extLstField;

		#endregion // Fields

		#region Properties

		public CT_UnsignedInt Thickness
		{
			get { return this.thicknessField; }
			set { this.thicknessField = value; }
		}

		public CT_ShapeProperties_DML SpPr
		{
			get { return this.spPrField; }
			set { this.spPrField = value; }
		}

		public CT_PictureOptions PictureOptions
		{
			get { return this.pictureOptionsField; }
			set { this.pictureOptionsField = value; }
		}

		public List<CT_Extension> ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}

		#endregion // Properties

		#region ISupportSetProperty
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			// Each call replaces the previous value for that id; there is no list and no
			// forwarding group here.
			switch ( propId )
			{
                // CT_Surface specific properties
				case ElementPropertyIds.thickness:
					// A value of the wrong type becomes null through the as cast and clears the
					// field.
					this.Thickness = value as CT_UnsignedInt;
					break;
				case ElementPropertyIds.spPr_Chart:
					this.SpPr = value as CT_ShapeProperties_DML;
					break;
				case ElementPropertyIds.pictureOptions:
					this.PictureOptions = value as CT_PictureOptions;
					break;
				case ElementPropertyIds.extLst:
					// Accepted only as a CT_ExtensionList; other types leave ExtLst null.
					this.ExtLst = value as CT_ExtensionList;
					break;
			}
		}
		#endregion //ISupportSetProperty

		#region ToString
		public override string ToString()
		{
			Type itemType = this.GetType();

			if (itemType == null)
				return base.ToString();

			// Yields the runtime type's simple name, e.g. "CT_Surface".
			return itemType.Name;
		}
		#endregion // ToString
	}
}
