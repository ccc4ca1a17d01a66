/*
 * Groups the 3D view settings of a chart. Each one is kept as its own small value object: CT_RotX,
 * CT_HPercent, CT_RotY, CT_DepthPercent and CT_Perspective, plus a CT_Boolean RAngAx flag and
 * extensions. CT_Chart holds one of these in View3D. SetProperty stores each child by id,
 * replacing earlier values, and ignores ids it does not list.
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
	internal class CT_View3D : ISupportSetProperty
	{
		#region Fields

		/// <summary>
		/// Each of these fields stays null until its id is set. Code reading them has to tell an
		/// absent setting apart from one whose Val is 0, and null is not the same as each type's
		/// DefaultVal.
		/// </summary>
		private CT_RotX rotXField;
		private CT_HPercent hPercentField;
		private CT_RotY rotYField;
		private CT_DepthPercent depthPercentField;
		private CT_Boolean rAngAxField;
		private CT_Perspective perspectiveField;
		private List<CT_Extension> extLstField;

		#endregion // Fields

		#region Properties

		public CT_RotX RotX
		{
			get { return this.rotXField; }
			set { this.rotXField = value; }
		}

		public CT_HPercent HPercent
		{
			get { return this.hPercentField; }
			set { this.hPercentField = value; }
		}

		public CT_RotY RotY
		{
			get { return this.rotYField; }
			set { this.rotYField = value; }
		}

		public CT_DepthPercent DepthPercent
		{
			get { return this.depthPercentField; }
			set { this.depthPercentField = value; }
		}

		public CT_Boolean RAngAx
		{
			get { return this.rAngAxField; }
			set { this.rAngAxField = value; }
		}

		public CT_Perspective Perspective
		{
			get { return this.perspectiveField; }
			set { this.perspectiveField = value; }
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
			// Every id maps to exactly one field, so a repeated id simply overwrites, and an
			// unknown id leaves the object unchanged.
			switch ( propId )
			{
                // CT_View3D specific properties
				case ElementPropertyIds.rotX:
					// A value of another type becomes null through the as cast and clears the
					// field instead of raising an error.
					this.RotX = value as CT_RotX;
					break;
				case ElementPropertyIds.hPercent:
					this.HPercent = value as CT_HPercent;
					break;
				case ElementPropertyIds.rotY:
					this.RotY = value as CT_RotY;
					break;
				case ElementPropertyIds.depthPercent:
					this.DepthPercent = value as CT_DepthPercent;
					break;
				case ElementPropertyIds.rAngAx:
					this.RAngAx = value as CT_Boolean;
					break;
				case ElementPropertyIds.perspective:
					this.Perspective = value as CT_Perspective;
					break;
				case ElementPropertyIds.extLst:
					// Stored as CT_ExtensionList; any other value type leaves ExtLst null.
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

			// Yields the runtime type's simple name, e.g. "CT_View3D".
			return itemType.Name;
		}
		#endregion // ToString
	}
}
