using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.DashboardModel.Utilities;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Binding target that represents the dashboard's DateRange bound to the DateGlobalFilter for a given visualization.
	/// </summary>
	public class DateGlobalFilterBindingTarget
		: BindingTarget
	{
		/// <summary>
		/// Gets the field name of the global filter that should be used for the bound target.
		/// </summary>
		public string GlobalFilterFieldName
		{
			get
			{
                return this.NonDefaultPropertyValues.SafeGet(GlobalFilterFieldNameProperty) as string;
			}
			set
			{
                this.NonDefaultPropertyValues[GlobalFilterFieldNameProperty] = value;
			}
		}

		/// <summary>
		/// Gets the global filter id for the bound target. The global filter must be of type
		/// DateGlobalFilter.
		/// </summary>
		public string GlobalFilterId
		{
			get
			{
				// Always the main date filter id; the setter ignores its value.
				return DateGlobalFilter.MainDateGlobalFilterId;
			}
			set
			{
			}
		}
	}
}
