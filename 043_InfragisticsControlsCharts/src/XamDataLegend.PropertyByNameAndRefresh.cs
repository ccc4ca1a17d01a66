/*
 * Applies legend settings by name, connects the control to its view for templating, measuring and
 * arranging, and rebuilds legend content from the target's series. A refresh is queued once
 * through the view, and DoRefresh clears that flag, regenerates content, reports any size change
 * to the view and renders. Measuring pulls content forward through GetDesiredSize, which can build
 * content immediately instead of waiting for the queued refresh. Series are filtered against
 * include and exclude name maps, matching on legend key, index text or title, then grouped by an
 * order index and flattened in ascending index order.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Markup;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Charts {
	public partial class XamDataLegend : Control, INotifyPropertyChanged, IDataLegend
    {
		/// <summary>
		/// Routes a property-name constant to the matching property setter, casting value to that
		/// property's type. Names that match no case fall through and change nothing. Casts to
		/// value types are unboxing conversions and need the exact boxed type, so a boxed double
		/// 2.0 sent for ValueFormatMaxFractions throws InvalidCastException. A null value for a
		/// value-type case, such as bool, double, Thickness or FontWeight, throws
		/// NullReferenceException.
		/// </summary>
		void IDataLegend.UpdatePropertyByName(string propertyName, object value) {
			switch (propertyName) {
				case ValueFormatAbbreviationPropertyName:
					this.ValueFormatAbbreviation = (DataAbbreviationMode)value;
					break;
				case ValueFormatMaxFractionsPropertyName:
					this.ValueFormatMaxFractions = (int)value;
					break;
				case ValueFormatMinFractionsPropertyName:
					this.ValueFormatMinFractions = (int)value;
					break;
				case ValueFormatModePropertyName:
					this.ValueFormatMode = (DataLegendValueMode)value;
					break;
				case ValueFormatCulturePropertyName:
					this.ValueFormatCulture = (string)value;
					break;
				case ValueFormatUseGroupingPropertyName:
					this.ValueFormatUseGrouping = (bool)value;
					break;
				case ValueFormatStringPropertyName:
					this.ValueFormatString = (string)value;
					break;
				case ValueFormatSpecifiersPropertyName:
					this.ValueFormatSpecifiers = (object[])value;
					break;
				case ValueRowMarginPropertyName:
					this.ValueRowMargin = (Thickness)value;
					break;
				case ValueRowVisiblePropertyName:
					this.ValueRowVisible = (bool)value;
					break;
				case ValueTextWhenMissingDataPropertyName:
					this.ValueTextWhenMissingData = (string)value;
					break;
				case ValueTextUseSeriesColorsPropertyName:
					this.ValueTextUseSeriesColors = (bool)value;
					break;
				case ValueTextMarginPropertyName:
					this.ValueTextMargin = (Thickness)value;
					break;
				case ValueTextColorPropertyName:
					this.ValueTextColor = (System.Windows.Media.Brush)value;
					break;
				case ValueTextFontFamilyPropertyName:
					this.ValueTextFontFamily = (FontFamily)value;
					break;
				case ValueTextFontSizePropertyName:
					this.ValueTextFontSize = (double)value;
					break;
				case ValueTextFontStretchPropertyName:
					this.ValueTextFontStretch = (FontStretch)value;
					break;
				case ValueTextFontStylePropertyName:
					this.ValueTextFontStyle = (FontStyle)value;
					break;
				case ValueTextFontWeightPropertyName:
					this.ValueTextFontWeight = (FontWeight)value;
					break;
				case HeaderFormatStringPropertyName:
					this.HeaderFormatString = (string)value;
					break;
				case HeaderFormatSpecifiersPropertyName:
					this.HeaderFormatSpecifiers = (object[])value;
					break;
				case HeaderFormatCulturePropertyName:
					this.HeaderFormatCulture = (string)value;
					break;
				case HeaderFormatDatePropertyName:
					this.HeaderFormatDate = (DataLegendHeaderDateMode)value;
					break;
				case HeaderFormatTimePropertyName:
					this.HeaderFormatTime = (DataLegendHeaderTimeMode)value;
					break;
				case HeaderTextPropertyName:
					this.HeaderText = (string)value;
					break;
				case HeaderTextColorPropertyName:
					this.HeaderTextColor = (System.Windows.Media.Brush)value;
					break;
				case HeaderTextMarginPropertyName:
					this.HeaderTextMargin = (Thickness)value;
					break;
				case HeaderRowMarginPropertyName:
					this.HeaderRowMargin = (Thickness)value;
					break;
				case HeaderRowVisiblePropertyName:
					this.HeaderRowVisible = (bool)value;
					break;
				case HeaderTextFontFamilyPropertyName:
					this.HeaderTextFontFamily = (FontFamily)value;
					break;
				case HeaderTextFontSizePropertyName:
					this.HeaderTextFontSize = (double)value;
					break;
				case HeaderTextFontStretchPropertyName:
					this.HeaderTextFontStretch = (FontStretch)value;
					break;
				case HeaderTextFontStylePropertyName:
					this.HeaderTextFontStyle = (FontStyle)value;
					break;
				case HeaderTextFontWeightPropertyName:
					this.HeaderTextFontWeight = (FontWeight)value;
					break;
				case SummaryTitleTextColorPropertyName:
					this.SummaryTitleTextColor = (System.Windows.Media.Brush)value;
					break;
				case SummaryTitleTextFontFamilyPropertyName:
					this.SummaryTitleTextFontFamily = (FontFamily)value;
					break;
				case SummaryTitleTextFontSizePropertyName:
					this.SummaryTitleTextFontSize = (double)value;
					break;
				case SummaryTitleTextFontStretchPropertyName:
					this.SummaryTitleTextFontStretch = (FontStretch)value;
					break;
				case SummaryTitleTextFontStylePropertyName:
					this.SummaryTitleTextFontStyle = (FontStyle)value;
					break;
				case SummaryTitleTextFontWeightPropertyName:
					this.SummaryTitleTextFontWeight = (FontWeight)value;
					break;
				case SummaryTypePropertyName:
					this.SummaryType = (DataLegendSummaryType)value;
					break;
				case SummaryTitleTextPropertyName:
					this.SummaryTitleText = (string)value;
					break;
				case SummaryTitleTextMarginPropertyName:
					this.SummaryTitleTextMargin = (Thickness)value;
					break;
				case SummaryRowMarginPropertyName:
					this.SummaryRowMargin = (Thickness)value;
					break;
				case SummaryValueTextColorPropertyName:
					this.SummaryValueTextColor = (System.Windows.Media.Brush)value;
					break;
				case SummaryValueTextFontFamilyPropertyName:
					this.SummaryValueTextFontFamily = (FontFamily)value;
					break;
				case SummaryValueTextFontSizePropertyName:
					this.SummaryValueTextFontSize = (double)value;
					break;
				case SummaryValueTextFontStretchPropertyName:
					this.SummaryValueTextFontStretch = (FontStretch)value;
					break;
				case SummaryValueTextFontStylePropertyName:
					this.SummaryValueTextFontStyle = (FontStyle)value;
					break;
				case SummaryValueTextFontWeightPropertyName:
					this.SummaryValueTextFontWeight = (FontWeight)value;
					break;
				case SummaryLabelTextPropertyName:
					this.SummaryLabelText = (string)value;
					break;
				case SummaryLabelTextColorPropertyName:
					this.SummaryLabelTextColor = (System.Windows.Media.Brush)value;
					break;
				case SummaryLabelTextFontFamilyPropertyName:
					this.SummaryLabelTextFontFamily = (FontFamily)value;
					break;
				case SummaryLabelTextFontSizePropertyName:
					this.SummaryLabelTextFontSize = (double)value;
					break;
				case SummaryLabelTextFontStretchPropertyName:
					this.SummaryLabelTextFontStretch = (FontStretch)value;
					break;
				case SummaryLabelTextFontStylePropertyName:
					this.SummaryLabelTextFontStyle = (FontStyle)value;
					break;
				case SummaryLabelTextFontWeightPropertyName:
					this.SummaryLabelTextFontWeight = (FontWeight)value;
					break;
				case SummaryUnitsTextPropertyName:
					this.SummaryUnitsText = (string)value;
					break;
				case SummaryUnitsTextColorPropertyName:
					this.SummaryUnitsTextColor = (System.Windows.Media.Brush)value;
					break;
				case SummaryUnitsTextFontFamilyPropertyName:
					this.SummaryUnitsTextFontFamily = (FontFamily)value;
					break;
				case SummaryUnitsTextFontSizePropertyName:
					this.SummaryUnitsTextFontSize = (double)value;
					break;
				case SummaryUnitsTextFontStretchPropertyName:
					this.SummaryUnitsTextFontStretch = (FontStretch)value;
					break;
				case SummaryUnitsTextFontStylePropertyName:
					this.SummaryUnitsTextFontStyle = (FontStyle)value;
					break;
				case SummaryUnitsTextFontWeightPropertyName:
					this.SummaryUnitsTextFontWeight = (FontWeight)value;
					break;
				case BadgeMarginPropertyName:
					this.BadgeMargin = (System.Windows.Thickness)value;
					break;
				case BadgeShapePropertyName:
					this.BadgeShape = (LegendItemBadgeShape)value;
					break;
				case UnitsDisplayModePropertyName:
					this.UnitsDisplayMode = (DataLegendUnitsMode)value;
					break;
				case UnitsTextPropertyName:
					this.UnitsText = (string)value;
					break;
				case UnitsTextColorPropertyName:
					this.UnitsTextColor = (System.Windows.Media.Brush)value;
					break;
				case UnitsTextMarginPropertyName:
					this.UnitsTextMargin = (Thickness)value;
					break;
				case UnitsTextFontFamilyPropertyName:
					this.UnitsTextFontFamily = (FontFamily)value;
					break;
				case UnitsTextFontSizePropertyName:
					this.UnitsTextFontSize = (double)value;
					break;
				case UnitsTextFontStretchPropertyName:
					this.UnitsTextFontStretch = (FontStretch)value;
					break;
				case UnitsTextFontStylePropertyName:
					this.UnitsTextFontStyle = (FontStyle)value;
					break;
				case UnitsTextFontWeightPropertyName:
					this.UnitsTextFontWeight = (FontWeight)value;
					break;
				case TitleTextMarginPropertyName:
					this.TitleTextMargin = (Thickness)value;
					break;
				case TitleTextColorPropertyName:
					this.TitleTextColor = (System.Windows.Media.Brush)value;
					break;
				case TitleTextFontFamilyPropertyName:
					this.TitleTextFontFamily = (FontFamily)value;
					break;
				case TitleTextFontSizePropertyName:
					this.TitleTextFontSize = (double)value;
					break;
				case TitleTextFontStretchPropertyName:
					this.TitleTextFontStretch = (FontStretch)value;
					break;
				case TitleTextFontStylePropertyName:
					this.TitleTextFontStyle = (FontStyle)value;
					break;
				case TitleTextFontWeightPropertyName:
					this.TitleTextFontWeight = (FontWeight)value;
					break;
				case LabelDisplayModePropertyName:
					this.LabelDisplayMode = (DataLegendLabelMode)value;
					break;
				case LabelTextColorPropertyName:
					this.LabelTextColor = (System.Windows.Media.Brush)value;
					break;
				case LabelTextMarginPropertyName:
					this.LabelTextMargin = (Thickness)value;
					break;
				case LabelTextFontFamilyPropertyName:
					this.LabelTextFontFamily = (FontFamily)value;
					break;
				case LabelTextFontSizePropertyName:
					this.LabelTextFontSize = (double)value;
					break;
				case LabelTextFontStretchPropertyName:
					this.LabelTextFontStretch = (FontStretch)value;
					break;
				case LabelTextFontStylePropertyName:
					this.LabelTextFontStyle = (FontStyle)value;
					break;
				case LabelTextFontWeightPropertyName:
					this.LabelTextFontWeight = (FontWeight)value;
					break;
				case IncludedSeriesPropertyName:
					// The string-array cases are reference casts, so a null value passes the cast
					// without error, unlike the value-type cases.
					this.IncludedSeries = (string[])value;
					break;
				case ExcludedSeriesPropertyName:
					this.ExcludedSeries = (string[])value;
					break;
				case IncludedColumnsPropertyName:
					this.IncludedColumns = (string[])value;
					break;
				case ExcludedColumnsPropertyName:
					this.ExcludedColumns = (string[])value;
					break;
		}
		}
		#region View

		/// <summary>
		/// View is dereferenced without null checks by Flush, OnApplyTemplate, QueueRefresh and
		/// DoRefresh, so it must be assigned before any of them runs.
		/// </summary>
		internal DataLegendView View { get; set; }
		/// <summary>
		/// Builds a view bound to this control but does not store it; the caller decides whether to
		/// assign it to View.
		/// </summary>
		internal DataLegendView CreateView() {
			return new DataLegendView(this);
		}

		/// <summary>
		/// Set by ArrangeOverride to the arranged area with its origin at 0,0, or Rect.Empty when
		/// the arranged size is empty.
		/// </summary>
		internal Rect Viewport { get; set; }
		#endregion

		[DontObfuscate]
		public void Flush()  
		{
			// Skips the flush only when content exists and measures zero by zero; with no content
			// at all the view is still flushed.
			if (_content != null && _content.Width == 0 && _content.Height == 0)
				return;

			View.Flush();
		}

		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			
			// The base template is applied first so that the lookup handed to the view can resolve
			// named template parts by calling GetTemplateChild.
			View.OnTemplateProvided(n => this.GetTemplateChild(n));
		}

		protected override Size MeasureOverride(Size constraint)
		{
			// The base result is discarded and the constraint is ignored: a legend whose content
			// is 120 by 40 reports 120 by 40 even under a 50-wide constraint.
			base.MeasureOverride(constraint);
			
			return GetDesiredSize();
		}

		protected override Size ArrangeOverride(Size arrangeBounds){
					Size dimensions = base.ArrangeOverride(arrangeBounds);
			// An empty Size becomes Rect.Empty rather than a zero-sized rectangle, so the two
			// cases stay distinguishable.
			if (dimensions.IsEmpty) {
				Viewport = Rect.Empty;
			} else {
				Viewport = new Rect(0, 0, dimensions.Width, dimensions.Height);
			}

			return dimensions;
		}

		#region QueueRefresh

		internal void QueueRefresh()
		{
			// Prevents queuing a second refresh while one is pending. The flag takes the view's
			// return value, so if the view declines to queue, a later call can try again.
			if (_refreshQueued)
				return;

			_refreshQueued = View.QueueRefresh();
		}

		private void EnsureContentUpdated()
		{
			// Three cases: with no refresh pending and content present, nothing happens; with no
			// refresh pending and no content, a refresh is queued and content is also built now;
			// with a refresh pending, content is built now. Building here does not clear the flag,
			// so the queued DoRefresh still runs later.
			if (!_refreshQueued)
			{
				if (_content == null)
					this.QueueRefresh();
				else
					return;
			}

			this.UpdateContent();
		}

		[JAVAClientName("ResolveDesiredSize")]	
		internal Size GetDesiredSize() {
			// Content may be generated at this point, so the size returned reflects the latest
			// series rather than the last queued refresh.
			EnsureContentUpdated();

			// No content yields 0 by 0, which MeasureOverride reports as the desired size.
			if (_content == null)
				return new Size(0, 0);
			else
				return new Size(_content.Width, _content.Height);
		}

		private void UpdateContent()
		{
			// With no target, or a detached one, existing content is cleared and generation is
			// skipped.
			if (ActualTarget == null || ActualTarget.IsDetached)
			{
				ClearContent();
				return;
			}
			IDataLegendSeries[] Series = ActualTarget.GetDataLegendSeries();
			// Generation sees only the filtered, ordered list, never the target's raw series
			// array.
			List<IDataLegendSeries> FilteredSeries = FilterAndOrderSeries(Series);
			//let the renderer generate the new content
			GenerateContent(FilteredSeries);
		}

		/// <summary>
		/// filters the series to remove series that are not among included or are among excluded, then orders them
		/// according to included (if any) or otherwise by series index
		/// </summary>
		private List<IDataLegendSeries> FilterAndOrderSeries(IDataLegendSeries[] newSeries)
		{
			// Keyed by order index; each list keeps series in input order, so series sharing an
			// index stay in the order the target returned them.
			Dictionary<int, List<IDataLegendSeries>> orderedSeries = new Dictionary<int, List<IDataLegendSeries>>();
			for (int i = 0; i < newSeries.Length; i++)
			{
				string value = newSeries[i].Title == null ? null : newSeries[i].Title.ToString();
				// With no include map every series is included; otherwise a series must match on
				// its legend key, its index as text, or its title.
				bool includeSerie = _seriesNamesToInclude != null ? 
					(_seriesNamesToInclude.ContainsKey(newSeries[i].DataLegendKey) || _seriesNamesToInclude.ContainsKey(newSeries[i].Index.ToString()) || _seriesNamesToInclude.ContainsKey(value))
					: true;
				// With no exclude map nothing is excluded; a match on any of the same three names
				// excludes the series.
				bool excludeSerie = _seriesNamesToExclude != null ?
					(_seriesNamesToExclude.ContainsKey(newSeries[i].DataLegendKey) || _seriesNamesToExclude.ContainsKey(newSeries[i].Index.ToString()) || _seriesNamesToExclude.ContainsKey(value))
					: false;
				// Value overlay series are dropped unless an include map exists and names them;
				// even then an exclude match still removes them on the next check.
				if (!newSeries[i].IsValueOverlay || (includeSerie && _seriesNamesToInclude != null))
				{
					if (includeSerie && !excludeSerie)
					{
						// Example: with an include map of B to 0 and A to 1, series A at index 0
						// gets order 1 and series B at index 1 gets order 0, so B is listed before
						// A; a series C absent from the map never reaches this line.
						int filteredIndex = GetFilteredSeriesIndex(newSeries[i]);
						if (!orderedSeries.ContainsKey(filteredIndex))
							orderedSeries.Add(filteredIndex, new List<IDataLegendSeries>());

						orderedSeries[filteredIndex].Add(newSeries[i]);
					}
				}
			}
			// Dictionary key order is not relied on; the keys are copied and sorted ascending
			// before flattening.
			List<int> orderedIndex = new List<int>(orderedSeries.Keys);
			orderedIndex.Sort();

			List<IDataLegendSeries> filteredSeries = new List<IDataLegendSeries>();

			foreach (int index in orderedIndex)
			{
				foreach (IDataLegendSeries serie in orderedSeries[index])
				{
					filteredSeries.Add(serie);
				}
			}
			return filteredSeries;
		}

		private int GetFilteredSeriesIndex(IDataLegendSeries series)
		{
			// Without an include map the series keeps its own Index, so the order follows the
			// target's indexes.
			if (_seriesNamesToInclude == null)
				return series.Index;

			// Lookup priority is legend key, then index text, then title; the first match supplies
			// the order value, even if a later name maps to a different value.
			string seriesKey = series.DataLegendKey;
			if (_seriesNamesToInclude.ContainsKey(seriesKey))
				return _seriesNamesToInclude[seriesKey];

			string seriesIndex = series.Index.ToString();
			if (_seriesNamesToInclude.ContainsKey(seriesIndex))
				return _seriesNamesToInclude[seriesIndex];

			string seriesTitle = series.Title == null ? null : series.Title.ToString();
			if (_seriesNamesToInclude.ContainsKey(seriesTitle))
				return _seriesNamesToInclude[seriesTitle];

			// Fallback when none of the three names is in the include map.
			return series.Index;
		}

		[Weak]
		internal void DoRefresh()
		{
			// The flag is cleared before the validity check, so even when the view is invalid and
			// the method returns early, QueueRefresh can queue again.
			_refreshQueued = false;
			if (!this.View.IsValid)
				return;

			// The size before updating is kept for comparison; missing content counts as 0 by 0 on
			// both sides.
			Size old = new Size(0, 0);
			if (_content != null)
				old = new Size(_content.Width, _content.Height);

			this.UpdateContent();

			Size getNew = new Size(0, 0);

			if (_content != null)
				getNew = new Size(_content.Width, _content.Height);

			// Example: content growing from 100 by 30 to 100 by 45 reports 100 by 45 to the view,
			// while an unchanged size skips the notification and only re-renders.
			if (!old.Equals(getNew))
			{
				this.View.DesiredSizeChanged(getNew.Width, getNew.Height);
			}

			//update the rendering
			this.RenderContent(_content,false);
		}

		private void Log(string message_)
		{
		}
		#endregion
	}
}
