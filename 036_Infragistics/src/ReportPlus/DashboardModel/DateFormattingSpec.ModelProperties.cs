using Infragistics.ReportPlus.Common.Dates;
using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using Infragistics.ReportPlus.Controls.Model.Xml;
namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Specifies a short date format that is either a custom or a predefiend format.
    /// </summary>
    public class DateFormattingSpec
        : ModelBase
	{
		#region Properties

		/// <summary>
		/// Gets or sets a short date format string as specified by CulturInfo.
		/// </summary>
		public string DateFormat
		{
			get
			{
				// Null when no format is stored.
				return this.NonDefaultPropertyValues.SafeGet(DateFormatProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[DateFormatProperty] = value;
			}
		}


		#endregion //Properties
	}
}
