using DML_Chart = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;

using System.Xml.Serialization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_PrintSettingsEx Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_PrintSettingsEx : DML_Chart.CT_PrintSettings
	{
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'pageSetup' element.
		/// </summary>
		public CT_PageSetup PageSetupEx
		{
			// This holds a page setup of the chartex type, kept separate from anything the base
			// print settings class may carry.
			get;
			set;
		}
		#endregion //Public Properties	
	}

	#endregion //CT_PrintSettingsEx Class
}
