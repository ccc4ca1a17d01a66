using System;
using System.Collections.Generic;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_Gridlines Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_Gridlines
		: ISupportSetProperty
	{
		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		public CT_Gridlines()
		{
			// The list is created in the constructor, and the private setter keeps it from being
			// replaced.
			this.ExtLst = new List<CT_Extension>();
		}
		#endregion //Constructor
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'spPr' element.
		/// </summary>
		public CT_ShapeProperties_DML SpPr
		{
			get;
			set;
		}

		/// <summary>
		/// Gets/sets the 'extLst' element.
		/// </summary>
		public List<CT_Extension> ExtLst
		{
			get;
			private set;
		}
		#endregion //Public Properties	

		#region ISupportSetProperty Implementation

		#region SetProperty
		/// <summary>
		/// Sets the specified value to the specified property.
		/// </summary>
		/// <param name="propId">Specifies the property.</param>
		/// <param name="value">Value to set.</param>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			// SpPr is replaced each time, so the last shape-properties element read wins;
			// extensions accumulate in ExtLst.
			switch (propId)
			{
				case ElementPropertyIds.DML_Chart_CT_ShapeProperties_DML:
					{
						this.SpPr = value as CT_ShapeProperties_DML;
						break;
					}
				case ElementPropertyIds.CT_Extension:
					{
						this.ExtLst.Add( value as CT_Extension );
						break;
					}
			}
		}
		#endregion//SetProperty
		#endregion //ISupportSetProperty Implementation

		#region Base Class Overrides

		#region ToString
		/// <summary>
		/// Returns a string representation of this instance
		/// </summary>
		public override string ToString ()
		{
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}

			return type.Name;
		}
		#endregion //ToString
		#endregion //Base Class Overrides
	}

	#endregion //CT_Gridlines Class
}
