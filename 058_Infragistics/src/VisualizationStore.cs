/*
 * Sorts visualization type identifiers into families (category, financial, scatter, slice, gauge
 * and other) and answers which family a given type belongs to. The identifiers are strings from
 * VisualizationHelper.UniqueIdentifier, so lists are filled and searched by identifier, not by
 * enum value. A single instance is built on first access through Instance. Its private constructor
 * fills every list once. GetVisualizationItems then only reads them, except for Pivot, which gets
 * a newly built list on each call.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Resources;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Menus;
using Infragistics.Theming;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.Layouts;
using Infragistics.ReportPlus.Layouts.Logic;
using Infragistics;
using Infragistics.Controls.Editors;

namespace Infragistics
{
	public class VisualizationStore
	{
		/// <summary>
		/// The one shared instance, null until Instance is first read.
		/// </summary>
		private static VisualizationStore _store;

		private CPList _categoryVisualizations;				// Line chart | Area chart | Column chart | Bar chart
			private CPList _financialVisualizations;			// Candlestick charts | Ohlc charts
			private CPList _scatterVisualizations;				// Scatter charts 
			private CPList _sliceVisualizations;				// Doughnut | Pie | Funnel charts
		private CPList _gaugeVisualizations;				// Radial gauge | Linear gauge | Bullet graph | Label gauge
		private CPList _otherVisualizations;				// Grid | Indicator | Indicator with targets | Sparkline | Pivot Grids
		private CPList _xmlaOtherVisualizations;				// Other visualizations without Grid

		public static VisualizationStore Instance
		{
			get
			{
				// Creates the store on the first read; each later read returns that same object.
				if (_store == null)
				{
					_store = new VisualizationStore();
				}

				return _store;
			}
		}

		/// <summary>
		/// Private, so Instance is the only way to get a store. Items are added to each list in the
		/// order shown, and that is the order callers see in the lists GetVisualizationItems
		/// returns.
		/// </summary>
		private VisualizationStore()
		{
			_categoryVisualizations = new CPList();
			_categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.LineChart));
            _categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.AreaChart));
            _categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.SplineChart));
            _categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.SplineAreaChart));
            _categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.StepLineChart));
            _categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.StepAreaChart));
            _categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.ColumnChart));
			_categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.BarChart));
            _categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.RadialLineChart));
            _categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.StackedBarChart));
			_categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.StackedAreaChart));
			_categoryVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.StackedColumnChart));

			_scatterVisualizations = new CPList();
			_scatterVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.ScatterChart));
            _scatterVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.PolarLineChart));
            _sliceVisualizations = new CPList();
			_sliceVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.PieChart));
			_sliceVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.DoughnutChart));
			_sliceVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.FunnelChart));

			_financialVisualizations = new CPList();
			_financialVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.OHLC_Chart));
			_financialVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.CandlestickChart));

			_gaugeVisualizations = new CPList();
			_gaugeVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.RadialGauge));
            _gaugeVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.LinearGauge));
            _gaugeVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.BulletGraph));
            _gaugeVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.LabelGauge));

			_otherVisualizations = new CPList();
			_otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.Grid));
			_otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.Indicator));
			_otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.IndicatorTarget));
			_otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.Sparkline));
			_otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.Pivot));
			_otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.Image));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.JSExtension));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.SingleRow));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.Map));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.HeatMap));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.ChoroplethMap));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.ScatterMap));
			_otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.TreeMap));
			_otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.BubbleChart));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.CompositeChart));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.ScriptR));
            _otherVisualizations.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.ScriptPython));

            // Built as a copy of _otherVisualizations minus the Grid identifier. It must come
            // after that list is filled, or it would be empty.
            _xmlaOtherVisualizations = new CPList();
			int imax = _otherVisualizations.Count;
			string gridGuid = VisualizationHelper.UniqueIdentifier(VisualizationType.Grid);
			// Uses imax, read once before the loop. Of the 17 entries in the other list, only Grid
			// is skipped, so this list gets 16.
			for (int i = 0; i < imax; i++)
			{
				// The cast holds because every entry added above is a string from
				// UniqueIdentifier; Equals then compares the text of the two identifiers.
				string otherVis = (string)_otherVisualizations[i];
				if (!otherVis.Equals(gridGuid))
				{
					_xmlaOtherVisualizations.Add(otherVis);
				}
			}
		}

		/// <summary>
		/// Finds the family of the given type by testing the lists in a fixed order and returning
		/// on the first match. The enum value is turned into its identifier before each Contains
		/// check. For BarChart, this returns the 12-entry category list. For every family except
		/// Pivot, it returns the stored field itself.
		/// </summary>
		public CPList GetVisualizationItems(VisualizationType visualizationType)
		{
			// Pivot is checked first and is answered with a fresh list, not a stored one.
			if (visualizationType == VisualizationType.Pivot)
			{
				CPList list = new CPList();
				list.Add(VisualizationHelper.UniqueIdentifier(VisualizationType.Pivot));

				// Appends the category items after Pivot, so the result holds 1 + 12 = 13 entries,
				// with Pivot first.
				for (int i = 0; i < _categoryVisualizations.Count; ++i)
					list.Add(_categoryVisualizations[i]);

				return list;
			}
			else if (_categoryVisualizations.Contains(VisualizationHelper.UniqueIdentifier(visualizationType)) || visualizationType == VisualizationType.TimeSeriesChart)
			{
				// TimeSeriesChart is not in the category list, but the extra condition above maps
				// it to this family anyway.
				return _categoryVisualizations;
			}
			else if (_financialVisualizations.Contains(VisualizationHelper.UniqueIdentifier(visualizationType)))
			{
				return _financialVisualizations;
			}
			else if (_scatterVisualizations.Contains(VisualizationHelper.UniqueIdentifier(visualizationType)))
			{
				return _scatterVisualizations;
			}
			else if (_sliceVisualizations.Contains(VisualizationHelper.UniqueIdentifier(visualizationType)))
			{
				return _sliceVisualizations;
			}
			else if (_gaugeVisualizations.Contains(VisualizationHelper.UniqueIdentifier(visualizationType)))
			{
				return _gaugeVisualizations;
			}
			else
			{
				// Reached for any type in none of the checked families. That includes everything
				// that is only in the other list, such as Grid, Map or Sparkline, so callers must
				// handle null.
				return null;
			}
		}
	}
}
