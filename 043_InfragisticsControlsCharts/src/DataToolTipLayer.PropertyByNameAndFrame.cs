/*
 * Part of the DataToolTipLayer class that applies named property values, forwards stored overlay
 * settings to a data legend and builds the tooltip frame. PrepareFrame resolves the grouping mode
 * and empties the frame's per-tooltip lists. In individual mode it walks every series, including
 * stacked fragments and layers, preparing one tooltip per valid series and sizing the shared
 * container pool to match. In other modes it picks a target axis, gathers that axis's valid series
 * and prepares one grouped tooltip. GetAutoTargetAxis supplies that axis: an explicit TargetAxis
 * first, then the first valid category axis, then the first valid axis of a non-category series.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using Infragistics.Controls.Charts.Util;
using System.Windows.Controls;
using Infragistics.Controls.Charts.Renderer;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// DataToolTip layer. Shows a data point tooltip 
	/// </summary>
	public partial class DataToolTipLayer : AnnotationLayer
	{
		#region Methods

		/// <summary>
		/// Maps a property name constant to its property and casts the boxed value to that
		/// property's exact type. A name that matches no case falls through the switch and is
		/// ignored. A value of the wrong type fails at the cast. A null value fails wherever the
		/// target is a value type, such as Double, bool, an enum, Thickness or the font structs.
		/// </summary>
		internal void UpdatePropertyByName(string propertyName, object value)
		{
			switch (propertyName)
			{
				// DataToolTipLayer
				case GroupingModePropertyName:
					// This stores the requested mode. The mode PrepareFrame actually uses is
					// resolved again through ResolveGroupingMode on every frame.
					GroupingMode = (DataToolTipLayerGroupingMode)value;
					break;
				case PositionOffsetXPropertyName:
					PositionOffsetX = (Double)value;
					break;
				case PositionOffsetYPropertyName:
					PositionOffsetY = (Double)value;
					break;
				case DefaultPositionOffsetXPropertyName:
					DefaultPositionOffsetX = (Double)value;
					break;
				case DefaultPositionOffsetYPropertyName:
					DefaultPositionOffsetY = (Double)value;
					break;
				case GroupedPositionModeXPropertyName:
					GroupedPositionModeX = (DataTooltipGroupedPositionX)value;
					break;
				case GroupedPositionModeYPropertyName:
					GroupedPositionModeY = (DataTooltipGroupedPositionY)value;
					break;
				case ShouldUpdateWhenSeriesDataChangesPropertyName:
					ShouldUpdateWhenSeriesDataChanges = (bool)value;
					break;
				// These four filters take string arrays. A List<string> or other sequence fails
				// the cast rather than being converted.
				case IncludedSeriesPropertyName:
					IncludedSeries = (String[])value;
					break;
				case ExcludedSeriesPropertyName:
					ExcludedSeries = (String[])value;
					break;
				case IncludedColumnsPropertyName:
					IncludedColumns = (String[])value;
					break;
				case ExcludedColumnsPropertyName:
					ExcludedColumns = (String[])value;
					break;

				// The value, header, summary, badge, units, title and label cases below all follow
				// the same pattern. Because a boxed value unboxes only to its own type, a boxed
				// int 12 passed for a Double font size throws instead of becoming 12.0.
				case ValueFormatAbbreviationPropertyName:
					ValueFormatAbbreviation = (DataAbbreviationMode)value;
					break;
				case ValueFormatMaxFractionsPropertyName:
					ValueFormatMaxFractions = (int)value;
					break;
				case ValueFormatMinFractionsPropertyName:
					ValueFormatMinFractions = (int)value;
					break;
				case ValueFormatModePropertyName:
					ValueFormatMode = (DataLegendValueMode)value;
					break;
				case ValueFormatCulturePropertyName:
					ValueFormatCulture = (String)value;
					break;
				case ValueFormatUseGroupingPropertyName:
					ValueFormatUseGrouping = (bool)value;
					break;
				case ValueFormatStringPropertyName:
					ValueFormatString = (String)value;
					break;
				case ValueFormatSpecifiersPropertyName:
					ValueFormatSpecifiers = (object[])value;
					break;
				case ValueRowMarginPropertyName:
					ValueRowMargin = (Thickness)value;
					break;
				case ValueRowVisiblePropertyName:
					ValueRowVisible = (bool)value;
					break;
				case ValueTextWhenMissingDataPropertyName:
					ValueTextWhenMissingData = (String)value;
					break;
				case ValueTextUseSeriesColorsPropertyName:
					ValueTextUseSeriesColors = (bool)value;
					break;
				case ValueTextMarginPropertyName:
					ValueTextMargin = (Thickness)value;
					break;
				case ValueTextColorPropertyName:
					// Brush, like FontFamily, is a reference type, so a null value passes the cast
					// and is assigned as null.
					ValueTextColor = (Brush)value;
					break;
				case ValueTextFontFamilyPropertyName:
					ValueTextFontFamily = (FontFamily)value;
					break;
				case ValueTextFontSizePropertyName:
					ValueTextFontSize = (Double)value;
					break;
				case ValueTextFontStretchPropertyName:
					ValueTextFontStretch = (FontStretch)value;
					break;
				case ValueTextFontStylePropertyName:
					ValueTextFontStyle = (FontStyle)value;
					break;
				case ValueTextFontWeightPropertyName:
					ValueTextFontWeight = (FontWeight)value;
					break;

				case HeaderFormatStringPropertyName:
					HeaderFormatString = (String)value;
					break;
				case HeaderFormatSpecifiersPropertyName:
					HeaderFormatSpecifiers = (object[])value;
					break;
				case HeaderFormatCulturePropertyName:
					HeaderFormatCulture = (String)value;
					break;
				case HeaderFormatDatePropertyName:
					HeaderFormatDate = (DataLegendHeaderDateMode)value;
					break;
				case HeaderFormatTimePropertyName:
					HeaderFormatTime = (DataLegendHeaderTimeMode)value;
					break;
				case HeaderTextPropertyName:
					HeaderText = (String)value;
					break;
				case HeaderTextColorPropertyName:
					HeaderTextColor = (Brush)value;
					break;
				case HeaderTextMarginPropertyName:
					HeaderTextMargin = (Thickness)value;
					break;
				case HeaderRowMarginPropertyName:
					HeaderRowMargin = (Thickness)value;
					break;
				case HeaderRowVisiblePropertyName:
					HeaderRowVisible = (bool)value;
					break;
				case HeaderTextFontFamilyPropertyName:
					HeaderTextFontFamily = (FontFamily)value;
					break;
				case HeaderTextFontSizePropertyName:
					HeaderTextFontSize = (Double)value;
					break;
				case HeaderTextFontStretchPropertyName:
					HeaderTextFontStretch = (FontStretch)value;
					break;
				case HeaderTextFontStylePropertyName:
					HeaderTextFontStyle = (FontStyle)value;
					break;
				case HeaderTextFontWeightPropertyName:
					HeaderTextFontWeight = (FontWeight)value;
					break;

				case SummaryTitleTextColorPropertyName:
					SummaryTitleTextColor = (Brush)value;
					break;
				case SummaryTitleTextFontFamilyPropertyName:
					SummaryTitleTextFontFamily = (FontFamily)value;
					break;
				case SummaryTitleTextFontSizePropertyName:
					SummaryTitleTextFontSize = (Double)value;
					break;
				case SummaryTitleTextFontStretchPropertyName:
					SummaryTitleTextFontStretch = (FontStretch)value;
					break;
				case SummaryTitleTextFontStylePropertyName:
					SummaryTitleTextFontStyle = (FontStyle)value;
					break;
				case SummaryTitleTextFontWeightPropertyName:
					SummaryTitleTextFontWeight = (FontWeight)value;
					break;
				case SummaryTypePropertyName:
					SummaryType = (DataLegendSummaryType)value;
					break;
				case SummaryTitleTextPropertyName:
					SummaryTitleText = (String)value;
					break;
				case SummaryTitleTextMarginPropertyName:
					SummaryTitleTextMargin = (Thickness)value;
					break;
				case SummaryRowMarginPropertyName:
					SummaryRowMargin = (Thickness)value;
					break;
				case SummaryValueTextColorPropertyName:
					SummaryValueTextColor = (Brush)value;
					break;
				case SummaryValueTextFontFamilyPropertyName:
					SummaryValueTextFontFamily = (FontFamily)value;
					break;
				case SummaryValueTextFontSizePropertyName:
					SummaryValueTextFontSize = (Double)value;
					break;
				case SummaryValueTextFontStretchPropertyName:
					SummaryValueTextFontStretch = (FontStretch)value;
					break;
				case SummaryValueTextFontStylePropertyName:
					SummaryValueTextFontStyle = (FontStyle)value;
					break;
				case SummaryValueTextFontWeightPropertyName:
					SummaryValueTextFontWeight = (FontWeight)value;
					break;
				case SummaryLabelTextPropertyName:
					SummaryLabelText = (String)value;
					break;
				case SummaryLabelTextColorPropertyName:
					SummaryLabelTextColor = (Brush)value;
					break;
				case SummaryLabelTextFontFamilyPropertyName:
					SummaryLabelTextFontFamily = (FontFamily)value;
					break;
				case SummaryLabelTextFontSizePropertyName:
					SummaryLabelTextFontSize = (Double)value;
					break;
				case SummaryLabelTextFontStretchPropertyName:
					SummaryLabelTextFontStretch = (FontStretch)value;
					break;
				case SummaryLabelTextFontStylePropertyName:
					SummaryLabelTextFontStyle = (FontStyle)value;
					break;
				case SummaryLabelTextFontWeightPropertyName:
					SummaryLabelTextFontWeight = (FontWeight)value;
					break;
				case SummaryUnitsTextPropertyName:
					SummaryUnitsText = (String)value;
					break;
				case SummaryUnitsTextColorPropertyName:
					SummaryUnitsTextColor = (Brush)value;
					break;
				case SummaryUnitsTextFontFamilyPropertyName:
					SummaryUnitsTextFontFamily = (FontFamily)value;
					break;
				case SummaryUnitsTextFontSizePropertyName:
					SummaryUnitsTextFontSize = (Double)value;
					break;
				case SummaryUnitsTextFontStretchPropertyName:
					SummaryUnitsTextFontStretch = (FontStretch)value;
					break;
				case SummaryUnitsTextFontStylePropertyName:
					SummaryUnitsTextFontStyle = (FontStyle)value;
					break;
				case SummaryUnitsTextFontWeightPropertyName:
					SummaryUnitsTextFontWeight = (FontWeight)value;
					break;
				case BadgeMarginPropertyName:
					BadgeMargin = (Thickness)value;
					break;
				case BadgeShapePropertyName:
					BadgeShape = (LegendItemBadgeShape)value;
					break;
				case UnitsDisplayModePropertyName:
					UnitsDisplayMode = (DataLegendUnitsMode)value;
					break;
				case UnitsTextPropertyName:
					UnitsText = (String)value;
					break;
				case UnitsTextColorPropertyName:
					UnitsTextColor = (Brush)value;
					break;
				case UnitsTextMarginPropertyName:
					UnitsTextMargin = (Thickness)value;
					break;
				case UnitsTextFontFamilyPropertyName:
					UnitsTextFontFamily = (FontFamily)value;
					break;
				case UnitsTextFontSizePropertyName:
					UnitsTextFontSize = (Double)value;
					break;
				case UnitsTextFontStretchPropertyName:
					UnitsTextFontStretch = (FontStretch)value;
					break;
				case UnitsTextFontStylePropertyName:
					UnitsTextFontStyle = (FontStyle)value;
					break;
				case UnitsTextFontWeightPropertyName:
					UnitsTextFontWeight = (FontWeight)value;
					break;
				case TitleTextMarginPropertyName:
					TitleTextMargin = (Thickness)value;
					break;
				case TitleTextColorPropertyName:
					TitleTextColor = (Brush)value;
					break;
				case TitleTextFontFamilyPropertyName:
					TitleTextFontFamily = (FontFamily)value;
					break;
				case TitleTextFontSizePropertyName:
					TitleTextFontSize = (Double)value;
					break;
				case TitleTextFontStretchPropertyName:
					TitleTextFontStretch = (FontStretch)value;
					break;
				case TitleTextFontStylePropertyName:
					TitleTextFontStyle = (FontStyle)value;
					break;
				case TitleTextFontWeightPropertyName:
					TitleTextFontWeight = (FontWeight)value;
					break;
				case LabelDisplayModePropertyName:
					LabelDisplayMode = (DataLegendLabelMode)value;
					break;
				case LabelTextColorPropertyName:
					LabelTextColor = (Brush)value;
					break;
				case LabelTextMarginPropertyName:
					LabelTextMargin = (Thickness)value;
					break;
				case LabelTextFontFamilyPropertyName:
					LabelTextFontFamily = (FontFamily)value;
					break;
				case LabelTextFontSizePropertyName:
					LabelTextFontSize = (Double)value;
					break;
				case LabelTextFontStretchPropertyName:
					LabelTextFontStretch = (FontStretch)value;
					break;
				case LabelTextFontStylePropertyName:
					LabelTextFontStyle = (FontStyle)value;
					break;
				case LabelTextFontWeightPropertyName:
					LabelTextFontWeight = (FontWeight)value;
					break;
			}
		}

		/// <summary>
		/// Replays every stored overlay onto the given legend by calling the legend's own
		/// UpdatePropertyByName. The loop follows _dataLegendOverlaysList, so names are applied in
		/// that list's order. Each value is then looked up in _dataLegendOverlays by name.
		/// </summary>
		private void OverlayDataLegendProperties(IDataLegend legend)
		{
			for (int i = 0; i < _dataLegendOverlaysList.Count; i++)
			{
				string currProperty = _dataLegendOverlaysList[i];
				legend.UpdatePropertyByName(currProperty, _dataLegendOverlays[currProperty]);
			}
		}
		
		/// <summary>
		/// Re-renders the layer when an axis it depends on renders, but only while ContentInfo is
		/// not dirty. When the content is dirty, this handler does nothing.
		/// </summary>
		protected override void OnDependentAxisRender(Axis axis, bool animate)
		{
			if (!this.ContentInfo.IsDirty)
			{
				RenderSeries(animate);
			}
		}

		/// <summary>
		/// Applies the same dirty check as the axis handler, here for renders of dependent series.
		/// </summary>
		protected override void OnDependentSeriesRender(Series series, bool animate)
		{
			if (!this.ContentInfo.IsDirty)
			{
				RenderSeries(animate);
			}
		}
        /// <summary>
        /// Prepares the frame.
        /// </summary>
        /// <param name="frame">The frame.</param>
        /// <param name="view">The view.</param>
        protected override void PrepareFrame(Frame frame, SeriesView view)
        {
            // The base preparation runs first. The grouping mode is then resolved and cached once
            // per frame, before the mode branch below reads ActualGroupingMode.
            base.PrepareFrame(frame, view);
            this._actualGroupingMode = this.ResolveGroupingMode();

			DataToolTipLayerFrame tooltipFrame = (DataToolTipLayerFrame)frame;
			// This container pool belongs to the view and is shared across frames. Its Count is
			// set from the number of tooltips prepared in individual mode, or set to zero when
			// there is no position.
			Infragistics.Pool<object> pool = DataTooltipView.ContainerPool;
			
			bool useInterpolation = this.UseInterpolation;
			// Always false here. It is passed unchanged to every PrepareIndividualSeries call.
			bool skipUnknowns = false;

			//clear the collection of values
			tooltipFrame.TooltipYCoords.Clear();
			// Every per-tooltip list is emptied before anything is appended, so no entries from an
			// earlier frame remain next to this frame's tooltips.
			tooltipFrame.TooltipContainers.Clear();
			tooltipFrame.TooltipXCoords.Clear();
			tooltipFrame.ActualTooltipYCoords.Clear();
			tooltipFrame.ActualTooltipXCoords.Clear();
			tooltipFrame.TooltipWidths.Clear();
			tooltipFrame.TooltipHeights.Clear();
			tooltipFrame.LeaderBrushes.Clear();

			// The early exit happens only when both coordinates are NaN. It leaves the frame with
			// empty lists and releases all pooled containers. A position with just one NaN
			// coordinate still goes on to preparation.
			if (double.IsNaN(this.CurrentPosition.X) && double.IsNaN(this.CurrentPosition.Y))
			{
				pool.Count = 0;
				return;
			}

			// In individual mode, i counts the tooltips prepared so far and is passed as each
			// one's index. It grows only for series that pass IsSeriesValid.
			if (this.ActualGroupingMode == DataToolTipLayerGroupingMode.Individual)
			{
				int i = 0;
				foreach (Series currentSeries in this.SeriesViewer.Series)
				{
					if (IsSeriesValid(currentSeries))
					{
						this.PrepareIndividualSeries(currentSeries, tooltipFrame, useInterpolation, skipUnknowns, i);
						i++;
					}
					// For a stacked series, the visit order is: the parent series, then each
					// fragment followed by that fragment's layers, then the parent's own layers.
					// For example, an invalid parent with two valid, unlayered fragments yields
					// indexes 0 and 1, leaving i at 2.
					if (currentSeries.IsStacked)
					{
						// The anonymous delegates capture i itself rather than a copy. Their
						// increments therefore carry over into the outer loop and the later pool
						// count.
						currentSeries.ForSubVisualSeries(delegate(Series s)
						{
							if (IsSeriesValid(s))
							{
								this.PrepareIndividualSeries(s, tooltipFrame, useInterpolation, skipUnknowns, i);
								i++;
							}
							if (s.HasLayers)
								s.ForLayers(delegate(Series s2)
								{
									if (IsSeriesValid(s2))
									{
										this.PrepareIndividualSeries(s2, tooltipFrame, useInterpolation, skipUnknowns, i);
										i++;
									}
									return true;
								});
							return true;
						});
					}
					if (currentSeries.HasLayers)
					{
						currentSeries.ForLayers(delegate(Series s)
						{
							if (IsSeriesValid(s))
							{
								this.PrepareIndividualSeries(s, tooltipFrame, useInterpolation, skipUnknowns, i);
								i++;
							}
							return true;
						});
					}
				}
				// Collision handling runs only after every tooltip has been added, so it can
				// compare all of their positions at once.
				AntiCollide(tooltipFrame);
			
				// After this line, the pool holds exactly as many containers as tooltips were
				// prepared.
				pool.Count = i;
			}
			else
			{
				// In grouped mode, a single axis decides which series take part.
				Axis targetAxis = this.GetAutoTargetAxis();
				List<Series> activeSeries = this.GetActiveSeries(targetAxis);

				// The series info is built from that axis and its valid series. A null axis gives
				// an empty series list, and the grouped preparation works from that.
				DataToolTipSeriesInfo si = this.GetSeriesInfo(targetAxis, activeSeries, useInterpolation);
				PrepareGroupedSeries(si, tooltipFrame, useInterpolation);
			}
		}

		/// <summary>
		/// Returns the valid series attached to the axis, in the axis's own order. A null axis
		/// yields an empty list, never null.
		/// </summary>
		private List<Series> GetActiveSeries(Axis targetAxis)
		{
			List<Series> result = new List<Series>();
			if (targetAxis == null)
				return result;

			foreach (Series series in targetAxis.Series)
			{
				if (IsSeriesValid(series))
					result.Add(series);
			}
			return result;
		}

		/// <summary>
		/// Picks the axis that grouped tooltips align to. An explicit TargetAxis wins. Otherwise
		/// the first category series with a valid category axis decides. Failing that, the first
		/// valid first-axis of a non-category series decides.
		/// </summary>
		private Axis GetAutoTargetAxis()
		{
			if (this.TargetAxis != null)
				return this.TargetAxis;

			// Without a viewer there are no series to search, so no axis can be chosen
			// automatically.
			if (this.SeriesViewer == null)
				return null;

			// Category axes are searched in a separate full pass first. A valid category axis
			// therefore wins even when a non-category series appears before it in the collection.
			foreach (Series currentSeries in this.SeriesViewer.Series)
			{
				if (currentSeries.IsCategory) 
				{
					CategoryAxisBase catAxis = currentSeries.GetCategoryAxisIfPresent();
					if (catAxis != null && catAxis.IsValid())
					{
						return catAxis;
					}
				}
			}

			foreach (Series currentSeries in this.SeriesViewer.Series)
			{
				if (!currentSeries.IsCategory)
				{
					// Only the first entry of GetAxes is considered. A null or empty axis array
					// gives null for that series, and the search moves on.
					Axis axis = (currentSeries.GetAxes() != null) && (currentSeries.GetAxes().Length > 0) ? currentSeries.GetAxes()[0] : null;
					if (axis != null && axis.IsValid())
					{
						return axis;
					}
				}
			}
			// Null here means no valid axis was found, and GetActiveSeries turns that into an
			// empty list.
			return null;
		}

		#endregion
	}
}
