using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.DashboardModel.Utilities;
namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Binding Target which specifies the GlobalFilter to use when binding to a global filter.
	/// </summary>
	public class DataBasedGlobalFilterBindingTarget :	BindingTarget
	{
		/// <summary>
		/// Gets the Id of the global filter to which to bind.
		/// </summary>
		public string GlobalFilterId
		{
			get
			{
				// Plain stored value; null when never set.
				return this.NonDefaultPropertyValues.SafeGet(GlobalFilterIdProperty) as string;
			}
			set
			{
                this.NonDefaultPropertyValues[GlobalFilterIdProperty] = value;
			}
		}

		/// <summary>
		/// Gets the field name of the global filter to which to bind.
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
	}
}
