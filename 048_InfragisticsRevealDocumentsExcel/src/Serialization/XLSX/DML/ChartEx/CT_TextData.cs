using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_TextData Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_TextData
		: ISupportSetProperty
	{
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'f' element.
		/// </summary>
		public CT_Formula F
		{
			get;
			set;
		}

		/// <summary>
		/// Gets/sets the 'v' element.
		/// </summary>
		public string V
		{
			get;
			set;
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
			switch (propId)
			{
				// Both ids are handled here, and a value of the wrong type leaves the property
				// null.
				case ElementPropertyIds.CT_Formula_f:
					{
						this.F = value as CT_Formula;
						break;
					}
				case ElementPropertyIds.CT_Formula_v:
					{
						this.V = value as string;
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

	#endregion //CT_TextData Class
}
