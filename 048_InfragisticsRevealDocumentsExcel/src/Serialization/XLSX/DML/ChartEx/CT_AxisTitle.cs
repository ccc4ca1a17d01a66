using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_AxisTitle Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_AxisTitle
		: ChartExTitleBase, ISupportSetProperty
	{
		#region ISupportSetProperty Implementation

		#region SetProperty
		/// <summary>
		/// Sets the specified value to the specified property.
		/// </summary>
		/// <param name="propId">Specifies the property.</param>
		/// <param name="value">Value to set.</param>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			// All property handling is done by ChartExTitleBase, so the ids an axis title accepts
			// are the ones the base class accepts.
			base.SetPropertyCore(propId, value);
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

	#endregion //CT_AxisTitle Class
}
