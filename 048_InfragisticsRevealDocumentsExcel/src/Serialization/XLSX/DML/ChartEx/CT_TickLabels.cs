using System;
using System.Collections.Generic;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_TickLabels Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_TickLabels
		: ISupportSetProperty
	{
		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		public CT_TickLabels()
		{
			// The list is created here so that SetProperty can append extension elements without a
			// null check.
			this.ExtLst = new List<CT_Extension>();
		}
		#endregion //Constructor
		#region Public Properties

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
			// Extensions are the only child content this class keeps; any other property id is
			// ignored.
			switch (propId)
			{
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

	#endregion //CT_TickLabels Class
}
