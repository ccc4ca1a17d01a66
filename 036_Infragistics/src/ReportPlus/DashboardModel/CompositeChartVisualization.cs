/*
 * Models a composite chart that holds two measure lists, Chart1 and Chart2, inside a
 * CompositeChartVisualizationDataSpec reached through the base DataSpec. Each chart has its own
 * filter, kept either as a global filter id or as a local filter in the data spec. The getters
 * resolve the global filter first, and the setters write one slot and clear the other.
 * GetChart1ValueColumns narrows the Chart1 measures to one spec per summarized field that suits
 * the combo chart measure type in Settings. Most members return null or an empty collection when
 * no data spec of the right type is present.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.ReportPlus.Common;
using Infragistics.ReportPlus.DashboardEngine;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControlsDataSourceProvider;
using Infragistics.ReportPlus.Dashboard.Model;
using Infragistics.ReportPlus.Controls.ApplicationUI.Model;
using Infragistics.ReportPlus.Controls.Visualizations;
using Infragistics.ReportPlus.Controls.Model;
using Infragistics.ReportPlus.Controls.ApplicationUI.Visualizations;
using System.Windows.Media.Animation;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControls;
using Infragistics.ReportPlus.Linq;
using Infragistics.ReportPlus.NativeWPFControls;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using System.Data;
using Infragistics.ReportPlus.Common.Text;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControls.Map;
using System.Windows.Shapes;
using Ellipse = System.Windows.Shapes.Ellipse;
using Path = System.Windows.Shapes.Path;
using TextBox = System.Windows.Controls.TextBox;
using Rectangle = System.Windows.Shapes.Rectangle;
using Infragistics.ReportPlus.WPF.Visualizations.Composer;
using DevAge.Drawing;
using Infragistics.ReportPlus.Dashboard;
using Infragistics.ReportPlus.Dashboards;
using Newtonsoft.Json.Linq;
using System.Windows.Documents;
using System.Linq;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using Infragistics.ReportPlus.Controls.Model.Xml;



namespace Infragistics.ReportPlus.DashboardModel
{
	public class CompositeChartVisualization : StackableVisualization
	{
		public CompositeChartVisualization(IDashboardControlContext context) : base(context)
		{ }

		#region Static members

		/// <summary>
		/// Gets the default series type based on the composite chart visualization kind.
		/// </summary>
		public override SeriesType GetDefaultSeriesType()
		{
			// Composite is returned unconditionally, whatever the data spec holds.
			return SeriesType.Composite;
		}

		#endregion //Static members

		public CompositeChartVisualizationDataSpec ChartDataSpec
		{
			get
			{
				return this.DataSpec as CompositeChartVisualizationDataSpec;
			}
		}

		public override bool AreFiltersLocal
		{
			get
			{
				// True when either chart's resolved filter is local. A composite can report both
				// local and global at once when its two charts differ.
				return this.Chart1Filter is ILocalFilter || this.Chart2Filter is ILocalFilter;
			}
		}

		public override bool AreFiltersGlobal
		{
			get
			{
				return this.Chart1Filter is IGlobalFilter || this.Chart2Filter is IGlobalFilter;
			}
		}

		#region Binding helper methods

		/// <summary>
		/// Returns the data spec stored in this ComboChartVisualization.
		/// </summary>
		public CompositeChartVisualizationDataSpec GetCompositeChartVisualizationDataSpec()
		{
			return this.DataSpec as CompositeChartVisualizationDataSpec;
		}

		public MeasureColumnSpec[] GetChart1ValueColumns()
		{
			return GetChart1ValueColumns(null);
		}

		/// <summary>
		/// Returns all actually present measure columns specs that are compatible with the Settings.ComboChartMeasureType of this ComboChartVisualization.
		/// </summary>
		public MeasureColumnSpec[] GetChart1ValueColumns(ADataSource alternateDataSource)
		{
			// With neither an effective nor an alternate data source there is nothing to check the
			// columns against, so an empty array is returned.
			if(this.EffectiveDataSource == null && alternateDataSource == null) return new MeasureColumnSpec[0];

			DataSpec dataSpec = this.GetCompositeChartVisualizationDataSpec();
			ADataSource ds = this.EffectiveDataSource;

			// A non-null alternate source replaces the effective one for the calculated-field
			// check below.
			if (alternateDataSource != null)
			{
				ds = alternateDataSource;
			}

			var groupByFunc = MeasureColumnSpec.GroupByFunc(dataSpec as ADataSourceDataSpec);
			var grpList = new List<IGrouping<object, MeasureColumnSpec>>();

			// calculated fields are evaluated whether they are sorted by or not 
			FieldBasedDataSourceBase source = ds as FieldBasedDataSourceBase;
			// Specs are grouped by the key that GroupByFunc derives from the data spec, compared
			// with SummarizedFieldComparer. A calculated-field group is dropped unless the source
			// has a calculation-error entry in its binding properties, and a source that is not
			// field-based keeps every group. If GroupByFunc yields null, the list stays empty and
			// so does the result.
			if (ds != null && groupByFunc != null)
				grpList = this.Chart1Columns.GroupBy(d => groupByFunc(d), new SummarizedFieldComparer()).Where(grp =>
										source == null || (!source.ColumnIsCalculated(grp.Key as DataFieldReference) || source.ColumnBindingProperties.ContainsKey(CalculationErrorConstants.CalculationErrorMessage))).ToList();

			// The set keeps any spec from appearing twice in the result.
			HashSet<MeasureColumnSpec> set = new HashSet<MeasureColumnSpec>();
			foreach (var grp in grpList)
			{
				// Only the last spec of each group is tested and kept. For example, Chart1 specs
				// A, B and C, where A and C summarize the same field, give the groups {A, C} and
				// {B}; then C and B are checked against the measure type and returned if
				// compatible.
				if (IsMeasureColumnSpecCompatibleWithChart1ValueColumnsType(grp.LastOrDefault(), this.Settings.ComboChartMeasureType.GetUIValue(), this.Context))
					set.Add(grp.LastOrDefault());
			}
			return set.ToArray();
		}
		#endregion

		#region chart filters

		/// <summary>
		/// Returns the local filter associated with the primary chart of this ComboChartVisualization.
		/// </summary>
		public IFilter Chart1Filter
		{
			get
			{
				if (this.ChartDataSpec == null)
					return null;

				// A global filter found for the stored id wins over the local filter kept in the
				// data spec.
				IGlobalFilter globalFilter = this.FindGlobalFilter(this.ChartDataSpec.Chart1GlobalFilterId);

				if (globalFilter != null)
					return globalFilter;

				return this.ChartDataSpec.Chart1Filter;
			}
		}

		/// <summary>
		/// Sets the local filter associated with the primary chart of this ComboChartVisualization to the given value.
		/// </summary>
		public void SetChart1Filter(IFilter filter, bool skipPropertyChange = false)
		{
			DateGlobalFilter globalFilter;
			// If the dashboard reports a date global filter, its id is stored and the local filter
			// is cleared, and the filter argument is ignored entirely.
			if (this.Dashboard.DateGlobalFilterOrGlobalPeriods(true, out globalFilter) && globalFilter != null)
			{
				// skipPropertyChange is passed through unchanged to each write.
				this.SetPropertyReturnCopy(VisualizationBase.Chart1GlobalFilterIdProperty.Name, skipPropertyChange, globalFilter.Id);
				this.SetPropertyReturnCopy(VisualizationBase.Chart1FilterProperty.Name, skipPropertyChange, null);
			}
			else
			{
				// Otherwise a global filter argument is stored by its id. Anything else, null
				// included, is stored as the local filter with the id cleared. Each branch writes
				// both slots, so the two never both hold a value.
				IGlobalFilter globalFilterSet = filter as IGlobalFilter;

				if (globalFilterSet != null)
				{
					this.SetPropertyReturnCopy(VisualizationBase.Chart1GlobalFilterIdProperty.Name, skipPropertyChange, globalFilterSet.Id);
					this.SetPropertyReturnCopy(VisualizationBase.Chart1FilterProperty.Name, skipPropertyChange, null);
				}
				else
				{
					this.SetPropertyReturnCopy(VisualizationBase.Chart1GlobalFilterIdProperty.Name, skipPropertyChange, null);
					this.SetPropertyReturnCopy(VisualizationBase.Chart1FilterProperty.Name, skipPropertyChange, filter);
				}
			}
		}

		/// <summary>
		/// Returns the local filter associated with the secondary chart of this ComboChartVisualization.
		/// </summary>
		public IFilter Chart2Filter
		{
			get
			{
				if (this.ChartDataSpec == null)
					return null;

				IGlobalFilter globalFilter = this.FindGlobalFilter(this.ChartDataSpec.Chart2GlobalFilterId);

				if (globalFilter != null)
					return globalFilter;

				return this.ChartDataSpec.Chart2Filter;
			}
		}

		/// <summary>
		/// Sets the local filter associated with the secondary chart of this ComboChartVisualization to the given value.
		/// </summary>
		public void SetChart2Filter(IFilter filter, bool skipPropertyChange = false)
		{
			DateGlobalFilter globalFilter;
			// Same steps as SetChart1Filter, applied to the Chart2 id and filter properties.
			if (this.Dashboard.DateGlobalFilterOrGlobalPeriods(true, out globalFilter) && globalFilter != null)
			{
				this.SetPropertyReturnCopy(VisualizationBase.Chart2GlobalFilterIdProperty.Name, skipPropertyChange, globalFilter.Id);
				this.SetPropertyReturnCopy(VisualizationBase.Chart2FilterProperty.Name, skipPropertyChange, null);
			}
			else
			{
				IGlobalFilter globalFilterSet = filter as IGlobalFilter;

				if (globalFilterSet != null)
				{
					this.SetPropertyReturnCopy(VisualizationBase.Chart2GlobalFilterIdProperty.Name, skipPropertyChange, globalFilterSet.Id);
					this.SetPropertyReturnCopy(VisualizationBase.Chart2FilterProperty.Name, skipPropertyChange, null);
				}
				else
				{
					this.SetPropertyReturnCopy(VisualizationBase.Chart2GlobalFilterIdProperty.Name, skipPropertyChange, null);
					this.SetPropertyReturnCopy(VisualizationBase.Chart2FilterProperty.Name, skipPropertyChange, filter);
				}
			}
		}
		#endregion

		#region Visualization data
		/// <summary>
		/// Gets all value column specs that are bound to the first chart of this ComboChartVisualization.
		/// </summary>
		public List<MeasureColumnSpec> Chart1Columns
		{
			get
			{
				// Without a data spec, a new empty list is returned each time, so items added to
				// it are not stored anywhere.
				if(this.ChartDataSpec == null)
					return new List<MeasureColumnSpec>();

				return this.ChartDataSpec.Chart1;
			}
		}


		/// <summary>
		/// Gets all value column specs that are bound to the second chart of this ComboChartVisualization.
		/// </summary>
		public List<MeasureColumnSpec> Chart2Columns
		{
			get
			{
				if (this.ChartDataSpec == null)
					return new List<MeasureColumnSpec>();

				return this.ChartDataSpec.Chart2;
			}
		}
		#endregion
	}
}
