/*
 * Describes where the middle color stop of a value color scale sits. Unlike the end stops, it can
 * only be a number or a percentage; there is no extreme-value form. Both forms are set from child
 * objects through SetProperty.
 */
#region Using directives
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_ValueColorMiddlePosition Class

	///<summary>
	///Class to represent CT_ValueColorMiddlePosition complex type.
	///</summary>
	internal class CT_ValueColorMiddlePosition : ISupportSetProperty 
	{
		#region Constructors

		
		public CT_ValueColorMiddlePosition()
		{
		}

		#endregion // Constructors

		#region Public Methods
		
		public CT_NumberColorPosition Number { get; set; }
	
		public CT_PercentageColorPosition Percent { get; set; }

		#endregion // Public Methods

		#region ISupportSetProperty Members

		/// <summary>
		/// Number and Percent are set independently, so if both arrive, both are kept. The as casts
		/// turn a mismatched value into null, and other ids, including ExtremeValue, are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
			case ElementPropertyIds.Number:
				this.Number = value as CT_NumberColorPosition;
				break;
			case ElementPropertyIds.Percent:
				this.Percent = value as CT_PercentageColorPosition;
				break;
			}
		}

		#endregion // ISupportSetProperty Members

		#region ToString

		/// <summary>
		/// Returns human readable representation of this object.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (null != type)
				return type.Name;

			return base.ToString();
		}
		#endregion // ToString
	}

	#endregion // CT_ValueColorMiddlePosition Class
}
