/*
 * Configures a chart callout layer that labels data points with their values and restyles each
 * callout as it is drawn. SetupNativeElement turns on automatic and custom-styled callouts and
 * makes background, leader and text transparent until the setters supply colors. It also
 * subscribes two handlers: RenderStyleUpdating tints each callout's background from its series
 * brush, and FormatLabel formats or blanks label text using per-series specs looked up by chart
 * index. Until SetFormattingSpec supplies those specs, FormatLabel leaves the labels as the
 * library produces them.
 */
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	public class RVDataChartCalloutLayer : IRVDataVisualizationNativeElement
	{
		private Reveal.Controls.Charts.CalloutLayer _calloutLayer;
		private int _textColor;
		/// <summary>
		/// Maps a series' chart index, written as a string key, to its NumberFormattingSpec; it
		/// stays null until SetFormattingSpec is called.
		/// </summary>
		private CPDictionary _formattingSpecs;

		public RVDataChartCalloutLayer()
		{
			_calloutLayer = new Reveal.Controls.Charts.CalloutLayer();
			SetupNativeElement(_calloutLayer);
		}

		public object GetNativeElement()
		{
			return _calloutLayer;
		}

		public void SetupNativeElement(object nativeElement)
		{
			_calloutLayer.IsAutoCalloutBehaviorEnabled = true;
			_calloutLayer.IsCustomCalloutRenderStyleEnabled = true;
			// Dedicated is the starting mode; UseDedicatedLanesMode(false) later switches it to
			// Full.
			_calloutLayer.AutoCalloutVisibilityMode = Reveal.Controls.Charts.AutoCalloutVisibilityMode.Dedicated;
			_calloutLayer.CalloutCornerRadius = 5.0;
			_calloutLayer.CalloutCollisionMode = Reveal.Controls.Charts.CalloutCollisionMode.Chart;
			_calloutLayer.CalloutBackground = new SolidColorBrush(Colors.Transparent);
			_calloutLayer.CalloutLeaderBrush = new SolidColorBrush(Colors.Transparent);
			_calloutLayer.CalloutTextColor = new SolidColorBrush(Colors.Transparent);
			// Each callout takes its text from the data item's Value member, which FormatLabel may
			// then replace.
			_calloutLayer.LabelMemberPath = "Value";
			_calloutLayer.CalloutRenderStyleUpdating += RenderStyleUpdating;
			_calloutLayer.CalloutLabelUpdating += FormatLabel;
		}

		private void RenderStyleUpdating(object sender, Reveal.Controls.Charts.CalloutRenderStyleUpdatingEventArgs args)
		{
			// Takes the color of the series' actual brush, which must be a SolidColorBrush or the
			// cast throws. It then derives the callout background by passing that color through
			// ColorUtility.TransitionAlpha with 0.3.
			int backgroundColor = NativeColorUtility.ConvertNativeColorToInt(((SolidColorBrush)args.Series.ActualBrush).Color);
			backgroundColor = ColorUtility.TransitionAlpha(backgroundColor, 0.3);
			args.Background = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(backgroundColor));
		}

		private void FormatLabel(object sender, Reveal.Controls.Charts.CalloutLabelUpdatingEventArgs args)
		{
			// Without specs or without an item, the label is left exactly as the library produced
			// it.
			if (_formattingSpecs == null || args.Item == null)
			{
				return;
			}
			DataVisualizationItemData item = (DataVisualizationItemData)args.Item;
			int index = item.ChartIndex;
			// The key is the item's chart index as text, so an item with ChartIndex 2 reads the
			// spec stored under "2".
			ReportPlus.DashboardModel.NumberFormattingSpec spec = (ReportPlus.DashboardModel.NumberFormattingSpec)_formattingSpecs[index.ToString()];
			if (spec.ShowDataLabelsInChart)
			{
				// A zero value gets a null label instead of formatted text. When
				// ShowDataLabelsInChart is false, the label is not touched at all.
				if(item.Value == 0)
				{
					args.Label = null;
					return;
				}
				args.Label = BaseVisualization.GetFormattedNumberValueWithPrecision(item.Value, spec, true);
			}
		}

		public void SetBackgroundColor(int color)
		{
			_calloutLayer.CalloutBackground = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
		}

		public void SetFont(System.Windows.Media.FontFamily fontFamily, int size)
		{
			_calloutLayer.FontFamily = fontFamily;
			_calloutLayer.FontSize = size;
		}

		public void SetFormattingSpec(CPDictionary formatting)
		{
			_formattingSpecs = formatting;
		}

		public void SetTextColor(int color)
		{
			_textColor = color;
			_calloutLayer.CalloutTextColor = new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color));
		}

		/// <summary>
		/// Only bar and column charts restrict callout placement. For any other type, the new
		/// collection is discarded and AllowedPositions keeps its previous value.
		/// </summary>
		public void SetVisualizationForLabelPosition(VisualizationType vizType)
		{
			Reveal.Controls.Charts.CalloutPlacementPositionsCollection positions = new Reveal.Controls.Charts.CalloutPlacementPositionsCollection();
			switch (vizType)
			{
				case VisualizationType.BarChart:
					positions.Add(Reveal.Controls.Charts.CalloutPlacementPositions.Right);
					positions.Add(Reveal.Controls.Charts.CalloutPlacementPositions.Left);
					_calloutLayer.AllowedPositions = positions;
					break;
				case VisualizationType.ColumnChart:
					positions.Add(Reveal.Controls.Charts.CalloutPlacementPositions.Top);
					positions.Add(Reveal.Controls.Charts.CalloutPlacementPositions.Bottom);
					_calloutLayer.AllowedPositions = positions;
					break;
			}
		}

		public void UseDedicatedLanesMode(bool dedicatedLanes)
		{
			_calloutLayer.AutoCalloutVisibilityMode = dedicatedLanes
				? Reveal.Controls.Charts.AutoCalloutVisibilityMode.Dedicated
				: Reveal.Controls.Charts.AutoCalloutVisibilityMode.Full;
		}
	}
}
