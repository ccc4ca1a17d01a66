using Infragistics.ReportPlus.Controls.Model;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.DashboardEngine;

namespace Infragistics.ReportPlus.DashboardModel.Utilities.Xml
{
	/// <summary>
	/// Provides DataSpec visit methods.
	/// </summary>
	public abstract class DataSpecModelVisitor
		:
		DashboardModelXmlVisitor
	{
		#region Methods

		#region ADataSourceDataSpec

		/// <summary>
		/// Visits a grid visualization.
		/// </summary>
		/// <param name="adsds">The visualization.</param>
		public abstract void VisitADataSourceDataSpec(ADataSourceDataSpec adsds);

		#endregion //ADataSourceDataSpec

		#region TabularDataSpecType
        //Multiple XmlNodes
		/// <summary>
		/// Visits a grid visualization.
		/// </summary>
		/// <param name="adsds">The visualization.</param>
		public virtual TabularDataSpec VisitTabularDataSpecType(AGridDataSourceDataSpec adsds)
		{
			// Each visit handles the base spec type and returns null; subclasses override to build
			// a result.
			this.VisitAGridDataSourceDataSpecType(adsds);

			return null;
		}

		#endregion //AGridDataSourceDataSpec

		#region ChartDataSpecType

        //Multiple XmlNodes
        /// <summary>
        /// Visits a chart visualization.
        /// </summary>
        /// <param name="adsds">The visualization.</param>
        public virtual ChartDataSpec VisitChartDataSpecType(AChartVisualizationDataSpec adsds)
		{
			this.VisitAChartVisualizationDataSpecType(adsds);

			return null;
		}

		#endregion //AGridDataSourceDataSpec

		#region GeoChartVisualizationDataSpecType

		/// <summary>
		/// Visits a Geo chart visualization.
		/// </summary>
		/// <param name="adsds">The visualization.</param>
		public virtual GeoChartVisualizationDataSpec VisitGeoChartVisualizationDataSpecType(AGeoChartVisualizationDataSpec adsds)
		{
			this.VisitAGeoChartVisualizationDataSpecType(adsds);

			return null;
		}

		#endregion //GeoChartVisualizationDataSpecType

		#region DateRangeVisualizationDataSpecType

        //Multiple XmlNodes or a single Node with different data
        /// <summary>
        /// Visits a DateRange visualization.
        /// </summary>
        /// <param name="adsds">The visualization.</param>
        public virtual DateRangeVisualizationDataSpec VisitDateRangeVisualizationDataSpecType(ADateRangeVisualizationDataSpec adsds)
		{
			this.VisitADateRangeVisualizationDataSpecType(adsds);

			return null;
		}

		#endregion //DateRangeVisualizationDataSpecType

		#region DualCountVisualizationDataSpecType
		/// <summary>
		/// Visits a DualCount comparisson visualization.
		/// </summary>
		/// <param name="adsds">The visualization.</param>
		public virtual DualCountVisualizationDataSpec VisitDualCountVisualizationDataSpecType(ADualCountVisualizationDataSpec adsds)
		{
			this.VisitADualCountVisualizationDataSpecType(adsds);

			return null;
		}

		#endregion //DualCountVisualizationDataSpecType

		#region TextBoxDataSpecType

		/// <summary>
		/// Visits a text box visualization.
		/// </summary>
		/// <param name="adsds">The visualization.</param>
		public virtual void VisitTextBoxDataSpecType(TextBoxDataSpec adsds)
		{
        }

		#endregion //TabularDataSpecType

		#endregion //Methods
	}
}
