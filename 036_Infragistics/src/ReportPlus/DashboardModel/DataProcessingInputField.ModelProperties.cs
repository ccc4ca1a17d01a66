using System.Linq;
using Infragistics.ReportPlus.Builds;
using Infragistics.ReportPlus.Dashboards;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.AnalyticsProviders.DataProcessingModel;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Represents a model for defining which input column to be mapped to a task input. Note that either the input value or a fixed value need to be passed to the task input.
	/// </summary>
	public class DataProcessingInputField
		: DataProcessingModelBase
	{
		#region Properties

		/// <summary>
		/// Gets a column name in the result set returned from a task.
		/// </summary>
		public string ResultColumnName
		{
			get
			{
				// These getters index the dictionary directly, unlike SafeGet elsewhere in this
				// model.
				return this.NonDefaultPropertyValues[ResultColumnNameProperty] as string;
			}
			set
			{
				this.NonDefaultPropertyValues[ResultColumnNameProperty] = value;
			}
		}

		/// <summary>
		/// Gets a column name in the data source in this visualization data spec which will be fed into the task along with the fixed value. Either the input column or the fixed value needs to be specified for every task input.
		/// </summary>
		public string InputColumnName
		{
			get
			{
				return this.NonDefaultPropertyValues[InputColumnNameProperty] as string;
			}
			set
			{
				this.NonDefaultPropertyValues[InputColumnNameProperty] = value;
			}
		}

		/// <summary>
		/// Gets a fixed value to be used for all rows of the task input. Either the input column or the fixed value needs to be specified for every task input.
		/// </summary>
		public string FixedValue
		{
			get
			{
				return this.NonDefaultPropertyValues[FixedValueProperty] as string;
			}
			set
			{
				this.NonDefaultPropertyValues[FixedValueProperty] = value;
			}
		}

		#endregion //Properties
	}
}
