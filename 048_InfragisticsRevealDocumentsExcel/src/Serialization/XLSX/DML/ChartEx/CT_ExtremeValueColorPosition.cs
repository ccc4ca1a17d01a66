/*
 * Stands for a value color stop placed at the data's extreme. It holds no data, so all it can
 * express is being present, as CT_ValueColorEndPosition.ExtremeValue.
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
	#region CT_ExtremeValueColorPosition Class
	///<summary>
	///Class to represent CT_ExtremeValueColorPosition complex type.
	///</summary>
	internal class CT_ExtremeValueColorPosition
	{
		#region ToString

		/// <summary>
		/// Returns human readable representation of this object.
		/// </summary>
		public override string ToString()
		{
			// Returns the runtime type name, here "CT_ExtremeValueColorPosition".
			Type type = this.GetType();
			if (null != type)
				return type.Name;

			return base.ToString();
		}
		#endregion // ToString
	}

	#endregion // CT_ExtremeValueColorPosition Class

}
