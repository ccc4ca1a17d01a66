using Infragistics.ReportPlus.Builds;
using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.Common.Text;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.Linq;
using Infragistics.ReportPlus.Common;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Class that represents the data source of the dashboard model as an object. 
	/// </summary>
	public class DataSource : ModelBase
	{
		/// <summary>
		/// Gets or sets the identifier of the data source.
		/// </summary>
		/// <value>
		/// The identifier.
		/// </value>
		public string Id
		{
			get
			{
				// Null when no id is stored.
				return this.NonDefaultPropertyValues.SafeGet(IdProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[IdProperty] = value;
			}
		}
	}
}
