using System;
using System.Linq;
using Infragistics.ReportPlus.Builds;
using Infragistics.ReportPlus.Dashboards;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.AnalyticsProviders.DataProcessingModel;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Model for defining which task output to be used as a visualization dimension or measure.
	/// </summary>
	public class DataProcessingOutputField
		: DataProcessingModelBase
	{
		#region Properties

		/// <summary>
		/// Gets a column name, defined in the task output, to be used as a visualization dimension or measure.
		/// </summary>
		public string OutputColumnName
		{
			get
			{
				return this.NonDefaultPropertyValues[OutputColumnNameProperty] as string;
			}
			set
			{
				this.NonDefaultPropertyValues[OutputColumnNameProperty] = value;
			}
		}

		/// <summary>
		/// Gets a column name in the result set returned from a task.
		/// </summary>
		public string ResultColumnName
		{
			get
			{
				return this.NonDefaultPropertyValues[ResultColumnNameProperty] as string;
			}
			set
			{
				this.NonDefaultPropertyValues[ResultColumnNameProperty] = value;
			}
		}

		/// <summary>
		/// Gets a data type of the given output column.
		/// </summary>
		public Type DataType
		{
			get
			{
				// Falls back to string when no type is stored.
				return this.NonDefaultPropertyValues[DataTypeProperty] as Type ?? typeof(string);
			}
			set
			{
				this.NonDefaultPropertyValues[DataTypeProperty] = value;
			}
		}

		/// <summary>
		/// Gets a name of the feature column.
		/// </summary>
		public string FeatureName
		{
			get
			{
				return this.NonDefaultPropertyValues[FeatureNameProperty] as string;
			}
			set
			{
				this.NonDefaultPropertyValues[FeatureNameProperty] = value;
			}
		}

		/// <summary>
		/// Returns true if the output column is the boolean result.
		/// </summary>
		public bool IsBoolean
		{
			get
			{
				// False when never set.
				return this.NonDefaultPropertyValues.SafeGet(IsBooleanProperty) as bool? ?? false;
			}
			set
			{
				this.NonDefaultPropertyValues[IsBooleanProperty] = value;
			}
		}

		/// <summary>
		/// Gets the name of the reference column. Reference column will be created based on the value of feature column.
		/// </summary>
		public string ReferenceColumn
		{
			get
			{
				return this.NonDefaultPropertyValues[ReferenceColumnProperty] as string;
			}
			set
			{
				this.NonDefaultPropertyValues[ReferenceColumnProperty] = value;
			}
		}

		#endregion //Properties
	}
}
