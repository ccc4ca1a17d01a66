using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_Text Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_Text
		: ISupportSetProperty
	{
		#region Member Variables

		/// <summary>
		/// This field is not read or written by any member shown here.
		/// </summary>
		private object itemField;

		#endregion //Member Variables
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'txData' element.
		/// </summary>
		public CT_TextData TxData
		{
			get;
			set;
		}

		/// <summary>
		/// Gets/sets the 'rich' element.
		/// </summary>
		public CT_TextBody_DML Rich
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
			// Rich and TxData are kept in separate properties; setting one does not clear the
			// other.
			switch (propId)
			{
				case ElementPropertyIds.CT_Text_rich:
					{
						this.Rich = value as CT_TextBody_DML;
						break;
					}
				case ElementPropertyIds.CT_TextData:
					{
						this.TxData = value as CT_TextData;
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

	#endregion //CT_Text Class
}
