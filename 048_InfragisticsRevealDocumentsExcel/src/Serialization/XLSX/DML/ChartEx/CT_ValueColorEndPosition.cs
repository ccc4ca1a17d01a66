/*
 * Describes where an end color stop of a value color scale sits, used for both Min and Max in
 * CT_ValueColorPositions. It offers three forms: the data's extreme value, a number, or a
 * percentage. Each form arrives as a child object through SetProperty. Nothing here stops more
 * than one form from being set, and the class has no Read or Write of its own.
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
	#region CT_ValueColorEndPosition Class

	///<summary>
	///Class to represent CT_ValueColorEndPosition complex type.
	///</summary>
	internal class CT_ValueColorEndPosition : ISupportSetProperty 
	{
		#region Constructors

		
		public CT_ValueColorEndPosition()
		{
		}

		#endregion // Constructors

		#region Public Methods
		
		public CT_ExtremeValueColorPosition ExtremeValue { get; set; }

		public CT_NumberColorPosition Number { get; set; }

		public CT_PercentageColorPosition Percent { get; set; }
	
		#endregion // Public Methods

		#region ISupportSetProperty Members

		/// <summary>
		/// Each id replaces the matching property, a value of the wrong type leaves that property
		/// null, and other ids are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
			case ElementPropertyIds.ExtremeValue:
				this.ExtremeValue = value as CT_ExtremeValueColorPosition;
				break;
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

	#endregion // CT_ValueColorEndPosition Class
}
