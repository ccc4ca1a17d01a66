/*
 * Draws scaled-down previews of a dashboard. The dashboard's items come from a subclass through
 * the flow-layout data-source methods and the three abstract Resolve methods. EnsureDef builds a
 * horizontal flow layout on a 60 by 60 block viewport and caches it in _def. DrawThumb then scales
 * each laid-out item into the target rectangle, paints its background and optional title, and
 * hands it to DrawItem. DrawItem picks a placeholder drawing for the item's visualization type.
 * LargeMode switches between detailed placeholders and plain icons, and ApplyGrayScale turns theme
 * colors to gray.
 */
using System;
using System.Collections.Generic;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public abstract class DynamicThumbnailBase : PathIconView, FlowLayoutDataSource
	{
		/// <summary>
		/// Cached layout. It is built lazily by EnsureDef and only cleared by ReloadDef, so changes
		/// in the subclass's item counts or spans only show after ReloadDef.
		/// </summary>
		private FlowLayoutDefinition _def;
		/// <summary>
		/// Theme used for backgrounds, margins, corner radius and the conditional-format colors; it
		/// starts as the default theme of this context.
		/// </summary>
		private DashboardTheme _theme;
		/// <summary>
		/// Gap used by the grid, tree map, funnel, bullet and sparkline drawings; UpdateSizes sets
		/// it to 2, and it is 0 until the first DrawThumb.
		/// </summary>
		private float _spacing;

		/// <summary>
		/// When true, the thin outer border that DrawThumb adds outside LargeMode is not drawn.
		/// </summary>
		public bool HideBorder = false;

		/// <summary>
		/// Set by UpdateSizes from the last DrawThumb call; _baseSize is the smaller side and is
		/// the base that ResolveSize(float) scales against.
		/// </summary>
		private float _baseSize, _baseWidth, _baseHeight;
		/// <summary>
		/// Shared results of CalculateItemSizing, read afterwards by the column, bar, line and
		/// financial series drawings and by the axis labels in DrawChartLayer.
		/// </summary>
		private float _itemSpacing, _itemSize;
		private int _numberOfItems;

		public DynamicThumbnailBase(string contextId)
			: base(contextId)
		{
			// A theme is loaded at construction so drawing works before SetTheme or SetModel is
			// called.
			_theme = DashboardThemeManager.Manager(ContextId).GetTheme(DashboardThemeManager.DefaultThemeId);
		}

		#region "API Methods"

		/// <summary>
		/// Only swaps the theme; nothing here triggers a redraw, so the caller must render again to
		/// see it.
		/// </summary>
		public void SetTheme(string themeId)
		{
			_theme = DashboardThemeManager.Manager(ContextId).GetTheme(themeId);
		}

		/// <summary>
		/// A null model leaves the current theme in place; subclasses override this to capture the
		/// widget or document and call it for the theme.
		/// </summary>
		public virtual void SetModel(string dbID, Widget widget, IDashboardDocument model)
		{
			if (model != null)
			{
				_theme = DashboardThemeManager.Manager(ContextId).GetTheme(model.ThemeId);
			}
		}

		#endregion //API methods

		#region FlowLayoutDataSource Members

		/// <summary>
		/// Settings for the item at a layout index; null makes DrawItem leave that item's area
		/// empty apart from its background.
		/// </summary>
		protected abstract Infragistics.ReportPlus.DashboardModel.VisualizationSettings ResolveSettings(int index);

		/// <summary>
		/// Title for the item at a layout index; null skips the title band so the item keeps its
		/// full height.
		/// </summary>
		protected abstract string ResolveTitle(int index);

		/// <summary>
		/// Values for the item at a layout index, read as percentages (value / 100 of the plot
		/// size); null skips drawing the item's content.
		/// </summary>
		protected abstract double[] ResolveData(int index);

		/// <summary>
		/// Splits widgets into full rows of div items plus a last row that shares the whole width.
		/// With 5 widgets and a divisor of 3, evenCount is 1 and remainingIndex is 3. Indexes 0 to
		/// 2 get a third of FlowLayoutMaxWidth. Indexes 3 and 4 get half of it, because
		/// flemainingItems is 2. When the count divides evenly, every index is below
		/// remainingIndex, so the second division is never reached with a zero divisor.
		/// </summary>
		protected static int GetAutoLayoutColSpan(int index, int widgetsCount)
		{
			DashboardFlowLayoutUtility fl = new DashboardFlowLayoutUtility();

			double div = fl.DivisorCountForWidgetsCount(widgetsCount);
			int evenCount = (int)Math.Floor((double)widgetsCount / div);
			int remainingIndex = (int)(evenCount * div);
			int flemainingItems = widgetsCount - remainingIndex;

			if (index < remainingIndex)
			{
				return (int)((fl.FlowLayoutMaxWidth / div));
			}

			return (int)(fl.FlowLayoutMaxWidth / flemainingItems);
		}

		/// <summary>
		/// One or two widgets take the full FlowLayoutMaxWidth as their row span; three or more
		/// take half of it, which gives two rows.
		/// </summary>
		protected static int GetAutoLayoutRowSpan(int index, int widgetsCount)
		{
			DashboardFlowLayoutUtility fl = new DashboardFlowLayoutUtility();

			if (widgetsCount <= 2)
			{
				return fl.FlowLayoutMaxWidth;
			}

			return fl.FlowLayoutMaxWidth / 2;
		}

		/// <summary>
		/// Lazily built layout; reading it can trigger a full layout build through this object's
		/// data-source methods.
		/// </summary>
		protected FlowLayoutDefinition Defintion
		{
			get
			{
				EnsureDef();
				return _def;
			}
		}

		/// <summary>
		/// Drops the cached layout and rebuilds it at once, calling the FlowLayoutDataSource
		/// methods again.
		/// </summary>
		protected void ReloadDef()
		{
			_def = null;
			EnsureDef();
		}

		protected void EnsureDef()
		{
			if (_def == null)
			{
				// This object is passed as its own data source, so the layout reads
				// NumberOfItemsInFlowLayout and the block spans implemented below and in
				// subclasses.
				_def = FlowLayoutManager.BuildFlowLayoutDefinition((FlowLayoutDataSource)this, false, FlowLayoutDirection.HORIZONTAL);
			}
		}

		/// <summary>
		/// Produces count random values bounded by 25 and 100, which fit the 0 to 100 percentage
		/// scale the drawing methods divide by 100.
		/// </summary>
		public double[] GenerateData(int count)
		{
			RandomNumberGenerator rng = new RandomNumberGenerator();
			double[] data = new double[count];

			for (int i = 0; i < count; i++)
			{
				data[i] = rng.Next(25, 100);
			}

			return data;
		}

		/// <summary>
		/// Re-renders only once a layout exists, so a resize before the first draw does not force
		/// the layout to be built.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			if (_def != null)
			{
				Render(false);
			}
		}

		/// <summary>
		/// The viewport is 60 blocks wide; item spans and columns from the layout are in these
		/// blocks, and DrawThumb divides the width by the block count to get pixels per block.
		/// </summary>
		public int NumberOfHorizontalBlocksInFlowLayoutViewport()
		{
			return 60;
		}

		public int NumberOfVerticalBlocksInFlowLayoutViewport()
		{
			return 60;
		}

		/// <summary>
		/// Returns zero items by default, so without an override the layout is empty and DrawThumb
		/// paints only the background and border.
		/// </summary>
		public virtual int NumberOfItemsInFlowLayout()
		{
			return 0;
		}

		public virtual int HorizontalBlocksForItemInFlowLayout(int index)
		{
			return 0;
		}

		public virtual int VerticalBlocksForItemInFlowLayout(int index)
		{
			return 0;
		}

		#endregion //FlowLayoutDataSource members

		#region ThumbnailView override
		public override object ResolveDrawingInfo()
		{
			return base.ResolveDrawingInfo();
		}

		/// <summary>
		/// Must run before ResolveSize(float) is used in a pass, since that scales against
		/// _baseSize; for a 300 by 200 target _baseSize is 200.
		/// </summary>
		protected void UpdateSizes(float w, float h)
		{
			_baseWidth = w;
			_baseHeight = h;
			_baseSize = Math.Min(_baseWidth, _baseHeight);
			_spacing = 2;
		}

		public override void Draw(CanvasContext canvas, double w, double h, object info)
		{
			base.Draw(canvas, w, h, info);
			DrawThumb(canvas, 0, 0, (float)w, (float)h);
		}

		/// <summary>
		/// When false, DrawThumb skips the dashboard background and each widget's background and
		/// insets items by zero.
		/// </summary>
		public virtual bool SupportsWidgetPadding
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// Builds the layout if needed, then for each item turns block coordinates into pixels.
		/// With w = 300 and 60 horizontal blocks, scaleX is 5, so an item at column 30 spanning 30
		/// blocks starts 150 px in and is 150 px wide. Every drawing size here comes from
		/// _baseSize. Items are visited in layout order, and the index passed to the Resolve
		/// methods is that position.
		/// </summary>
		public void DrawThumb(CanvasContext canvas, float x, float y, float w, float h)
		{
			EnsureDef();
			if (_def != null)
			{
				UpdateSizes(w, h);

				// For a base size of 200, padding is 4 and spacing is 6; spacing is truncated to a
				// whole number and serves both as the title font size and as the gate for drawing
				// titles.
				float padding = (float)(_baseSize * 0.02f);
				float spacing = (int)Dedensify(_baseSize * 0.03);

				float dw = (float)w;
				float dh = (float)h;

				float scaleX = dw / _def.NumberOfHorizontalBlocks;
				float scaleY = dh / _def.NumberOfVerticalBlocks;

				float totalPadding = 0;

				if (SupportsWidgetPadding)
				{
					// The theme margin becomes a per-side inset that grows with the thumbnail:
					// margin 10 on a base of 200 gives 10 × 0.004 × 200 = 8 px.
					totalPadding = (float)(_theme.WidgetMargin * .004 * _baseSize);
					DrawRect(canvas, x, y, dw, dh, _theme.DashboardBackgroundColor);
				}

				// _def.Items is cast to List<object> and each entry to FlowlayoutItemInfo, so the
				// layout must hold its items in that form.
				for (int i = 0, icount = ((List<object>)_def.Items).Count; i < icount; i++)
				{
					var info = (FlowlayoutItemInfo)((List<object>)_def.Items)[i];
					float sw = (float)(scaleX * info.Width);
					float sh = (float)(scaleY * info.Height);

					float ix = x + (float)(scaleX * info.Column);
					float iy = y + (float)(scaleY * info.Row);

					// The inset is taken off both sides of the size and then added to the origin,
					// which keeps the item centered in its cell.
					sw -= totalPadding * 2;
					sh -= totalPadding * 2;

					ix += totalPadding;
					iy += totalPadding;

					var vis = ResolveSettings(i);

					float itemCornerRadius = _theme.WidgetCornerRadius;
					// Rounded corners only appear in LargeMode; small thumbnails use square item
					// backgrounds.
					if (!LargeMode)
					{
						itemCornerRadius = 0;
					}

					if (SupportsWidgetPadding)
					{
						DrawRoundedRect(canvas, ix, iy, sw, sh, itemCornerRadius, _theme.WidgetBackgroundColor);
					}

					// Titles need SupportsWidgetTitles and a spacing of at least 2, which means a
					// base size of roughly 67 or more, so very small thumbnails never draw text.
					if (SupportsWidgetTitles && spacing > 1)
					{
						string title = ResolveTitle(i);

						if (title != null)
						{
							// The title band is 8% of the base size with a side margin of 1.6% of
							// the full width; the item's drawing area then moves down and shrinks
							// by the band height.
							float titleHeight = (float)(_baseSize * 0.08f);
							float titleMargin = (float)(w * 0.016f);
							float titleW = sw - titleMargin * 2;
							DrawTextCenteredInContainer(canvas, ix + titleMargin, iy, titleW, titleHeight, false, true, 0, title, CurrentTheme.DrawingBoldFont, spacing);
							iy += titleHeight;
							sh -= titleHeight;
						}
					}

					var data = ResolveData(i);

					if (data != null)
					{
						DrawItem(canvas, ix, iy, sw, sh, padding, vis, data, dw, dh);
					}
				}

				// The faint border is drawn last, over the items, and only for small thumbnails.
				if (!HideBorder && !LargeMode)
				{
					DrawRect(canvas, x, y, dw, dh, 0, ColorUtility.ApplyAlphaToColor(20, CurrentTheme.DividerColor.Color), 1);
				}
			}
		}

		/// <summary>
		/// Clips to the container so long text cannot spill into neighbours, and returns the
		/// measured height, or 0 for null text. MeasureText must run before MeasuredTextWidth and
		/// MeasuredTextHeight are read, since those hold the last measurement. A color of 0 selects
		/// RestTextColor.
		/// </summary>
		public float DrawTextCenteredInContainer(CanvasContext canvas, float x, float y, float w, float h, bool centerX, bool centerY, int color, string text, string font, float fontSize)
		{
			if (text == null)
			{
				return 0;
			}

			this.MeasureText(text, font, fontSize);
			float textWidth = this.MeasuredTextWidth;
			float textHeight = this.MeasuredTextHeight;

			this.SaveCanvas(canvas);

			if (color == 0)
				color = this.RestTextColor;

			// Centering uses the measured size; with a container 100 wide and text 40 wide, textX
			// is x + 30.
			float textX = centerX ? x + ((w - textWidth) / 2) : x;
			float textY = centerY ? y + ((h - textHeight) / 2) : y;

			this.ClipCanvas(canvas, x, y, w, h);
			this.DrawText(canvas, text, textX, textY, w, textHeight, color, font, fontSize);
			this.RestoreCanvas(canvas);

			return textHeight;
		}

		/// <summary>
		/// Clips every visualization to its item rectangle, between SaveCanvas and RestoreCanvas,
		/// so a drawing larger than the cell is cut off. It dispatches on the VisualizationType
		/// string. A null settings object or a type not listed here leaves the cell empty.
		/// </summary>
		private void DrawItem(CanvasContext canvas, float x, float y, float w, float h, float padding,
		VisualizationSettings visSettings, double[] data, float dw, float dh)
		{
			this.SaveCanvas(canvas);
			this.ClipCanvas(canvas, x, y, w, h);

			if (visSettings != null)
			{
				string vizType = visSettings.VisualizationType;

				if (vizType.Equals("CHART"))
				{
					ChartVisualizationSettings settings = (ChartVisualizationSettings)visSettings;
					// A negative brush offset is raised to 0 before brushes are resolved.
					int brushOffset = Math.Max(0, GetBrushOffset(settings));
					int seriesCount = GetSeriesCount(settings);
					int[] brushes = ResolveBrushes(brushOffset, seriesCount);
					DashboardChartType chartType = settings.ChartType;

					// Pyramid charts are previewed with the area-chart drawing.
					if (chartType == DashboardChartType.Pyramid)
						chartType = DashboardChartType.AreaChart;

					DrawChartLayer(canvas, x, y, w, h, padding, visSettings, data, dw, dh, chartType, seriesCount, brushOffset, brushes);
				}

				else if (vizType.Equals("GRID") || vizType.Equals("PIVOT"))
				{
					DrawGrid(canvas, x, y, w, h, dw, dh);
				}

				else if (vizType.Equals("SPARKLINE"))
				{
					// Settings that are not SparklineVisualizationSettings fall back to an area
					// sparkline; only a line sparkline is drawn unfilled.
					DashboardChartType chartType = visSettings is SparklineVisualizationSettings ?
					  ((SparklineVisualizationSettings)visSettings).ChartType : DashboardChartType.AreaChart;

					// Each sparkline row spans 6 periods, which uses 7 data values per row.
					DrawSparkline(canvas, x, y, w, h, dw, dh, padding, 6, chartType != DashboardChartType.LineChart, data);
				}

				else if (vizType.Equals("TREE_MAP"))
				{
					DrawTreeMap(canvas, x, y, w, h);
				}
				else if (vizType.Equals("IMAGE"))
				{
					DrawIconViz(canvas, VizIcons.Icons().GetResourceVisualizationIcon(ContextId, this.ApplyGrayScale), x, y, w, h);
				}

				else if (vizType.Equals("JS_EXTENSION"))
				{
					DrawIconViz(canvas, VizIcons.Icons().GetCustomVisualizationIcon(ContextId, this.ApplyGrayScale), x, y, w, h);
				}

				else if (vizType.Equals("R_SCRIPT"))
				{
					DrawIconViz(canvas, VizIcons.Icons().GetScriptRVisualizationIcon(this.ApplyGrayScale), x, y, w, h);
				}

				else if (vizType.Equals("PYTHON_SCRIPT"))
				{
					DrawIconViz(canvas, VizIcons.Icons().GetScriptPythonVisualizationIcon(this.ApplyGrayScale), x, y, w, h);
				}

				else if (vizType.Equals("TEXT_BOX"))
				{
					DrawIconViz(canvas, VizIcons.Icons().GetTextboxVisualizationIcon(this.ApplyGrayScale), x, y, w, h);
				}

				else if (vizType.Equals("GAUGE"))
				{
					// Gauge view types other than the four handled here draw nothing.
					var viewType = ((GaugeVisualizationSettings)visSettings).ViewType;
					switch (viewType)
					{
						case (DashboardGaugeViewType.Radial):
							DrawRadialGauge(canvas, x, y, w, h, data);
							break;

						case (DashboardGaugeViewType.Bullet):
						case (DashboardGaugeViewType.Liner):
							int[] brushes = new int[] { this.LowColor, this.HighColor, this.MidColor };
							// Bullet bars receive the full item height twice, as h and as the
							// container height, and the colors cycle low, high, mid.
							DrawBulletGraph(canvas, x, y, w, h, brushes, data, dw, h);
							break;

						case (DashboardGaugeViewType.Text):
							if (LargeMode)
							{
								DrawGaugeLabel(canvas, x, y, w, h);
							}
							else
							{
								DrawIconViz(canvas, VizIcons.Icons().GetTextGaugeVisualizationIcon(this.ApplyGrayScale), x, y, w, h);
							}
							break;
					}
				}
				else if (vizType.Equals("MAP"))
				{
					if (LargeMode)
					{
						DrawMapIconViz(canvas, VizIcons.Icons().GetComplexMapIcon(), x, y, w, h);
					}
					else
					{
						DrawIconViz(canvas, VizIcons.Icons().GetMapVisualizationIcon(ApplyGrayScale), x, y, w, h);
					}
				}

				else if (vizType.Equals("HEAT_MAP"))
				{
					DrawIconViz(canvas, VizIcons.Icons().GetHeatMapVisualizationIcon(this.ApplyGrayScale), x, y, w, h);
				}

				else if (vizType.Equals("CHOROPLETH_MAP"))
				{
					if (LargeMode)
					{
						DrawMapIconViz(canvas, VizIcons.Icons().GetComplexChoroplethMapIcon(), x, y, w, h);
					}
					else
					{
						DrawIconViz(canvas, VizIcons.Icons().GetChoroplethMapVisualizationIcon(ApplyGrayScale), x, y, w, h);
					}
				}

				else if (vizType.Equals("SCATTER_MAP"))
				{
					if (LargeMode)
					{
						DrawMapIconViz(canvas, VizIcons.Icons().GetComplexMapIcon(), x, y, w, h);
					}
					else
					{
						DrawIconViz(canvas, VizIcons.Icons().GetScatterMapVisualizationIcon(ApplyGrayScale), x, y, w, h);
					}
				}

				else if (vizType.Equals("SINGLE_ROW"))
				{
					DrawSingleRowViz(canvas, x, y, w, h, dw, dh);
				}

				else if (vizType.Equals("INDICATOR") || vizType.Equals("INDICATOR_TARGET"))
				{
					if (LargeMode)
					{
						DrawIndicatorViz(canvas, x, y, w, h, visSettings, data);
					}
					else
					{
						DrawIconViz(canvas, VizIcons.Icons().GetKpiVisualizationIcon(ContextId, ApplyGrayScale), x, y, w, h);
					}
				}
			}

			this.RestoreCanvas(canvas);
		}
		#endregion // ThumbnailView Override

		/// <summary>
		/// Draws a fixed placeholder number scaled to 150/480 of the height; for h = 96 the font
		/// size is 30.
		/// </summary>
		protected void DrawGaugeLabel(CanvasContext canvas, float x, float y, float w, float h)
		{
			string labelGauge = "100";

			float gaugeFontSize = this.ResolveFontSizeRelativeToBase(150, h);

			DrawTextCenteredInContainer(canvas, x, y, w, h, true, true, 0, labelGauge, this.CurrentTheme.DrawingBoldFont, gaugeFontSize);
		}

		/// <summary>
		/// Builds a placeholder KPI. A centered value sits on top. Below it is a row with an up
		/// caret in the high color and a pill to the caret's left, and below that a wider secondary
		/// pill. The pills and caret are right-aligned to the value text's right edge. All sizes
		/// are fractions of 480: with h = 480 the value band is 18, the label gap 35, the row gap
		/// 15 and the caret 40.
		/// </summary>
		protected void DrawIndicatorViz(CanvasContext canvas, float x, float y, float w, float h, VisualizationSettings visSettings, double[] data)
		{
			if (visSettings != null)
			{
				ReportPlus.DashboardModel.IndicatorVisualizationSettings indicatorViz = (ReportPlus.DashboardModel.IndicatorVisualizationSettings)visSettings;
			}

			this.SaveCanvas(canvas);
			string primaryValue = "100";

			float primaryValueFontSize = this.ResolveFontSizeRelativeToBase(150, h);
			this.MeasureText(primaryValue, this.CurrentTheme.DrawingBoldFont, primaryValueFontSize);

			// The caret height is 65% of the text height; half the difference is used to offset
			// the layout, since measured text height includes blank space above and below the
			// glyphs.
			float caretHeight = (float)(this.MeasuredTextHeight * 0.65f);

			float caretYOffset = (this.MeasuredTextHeight - caretHeight) / 2;

			float actualValueWidth = this.MeasuredTextWidth;

			float primaryValueHeight = this.ResolveSizeRelativeToBase(18, h);

			float fakePrimaryValueWidth = this.ResolveSizeRelativeToBase(70, w);
			float fakeSecondaryValueWidth = this.ResolveSizeRelativeToBase(130, w);
			float fakeLabelHeight = this.ResolveSizeRelativeToBase(35, h);

			float caretWidth = this.ResolveSizeRelativeToBase(40, h);

			float yOffset = this.ResolveSizeRelativeToBase(15, h);

			//total up the height of the text, caret, and other elements to center them.
			float animatedElementsHeightWhole = caretHeight + fakeLabelHeight + primaryValueHeight + yOffset + primaryValueHeight;

			float yStart = y + ((h / 2) - (animatedElementsHeightWhole / 2));

			yStart -= caretYOffset;//subtract this to adjust for the fact that the text height has itself built in blank space.

			//position to center around.
			float contentStart = (w / 2) - (actualValueWidth / 2) + actualValueWidth;

			DrawTextCenteredInContainer(canvas, x, yStart, w, h, true, false, 0, primaryValue, this.CurrentTheme.DrawingBoldFont, primaryValueFontSize);

			yStart += caretHeight + fakeLabelHeight + caretYOffset;

			float caretX = contentStart - caretWidth;

			// The caret is vertically centered in the value band, which is (primaryValueHeight −
			// caretWidth) / 2 below yStart.
			this.DrawIcon(canvas, UIPathIcons.Icons().GetCFUpTriangleIcon(), this.HighColor, x + caretX, (yStart + (primaryValueHeight - caretWidth) / 2), caretWidth, caretWidth, false, 0, 0);

			// A gap of 7/480 of the width plus the pill width moves left from the caret to where
			// the primary pill starts.
			caretX -= this.ResolveSizeRelativeToBase(7, w);
			caretX -= fakePrimaryValueWidth;

			this.DrawFakeTextCenteredInContainer(canvas, x + caretX, yStart, w, h, fakePrimaryValueWidth, primaryValueHeight, false, false, this.HighColor);

			yStart += primaryValueHeight + yOffset;

			// The secondary pill ends at the same right edge, contentStart, as the caret.
			this.DrawFakeTextCenteredInContainer(canvas, x + contentStart - fakeSecondaryValueWidth, yStart, w, h, fakeSecondaryValueWidth, primaryValueHeight, false, false, 0);

			this.RestoreCanvas(canvas);
		}

		/// <summary>
		/// Fills the larger side with the icon and clips the overflow. In this file it is only
		/// called in LargeMode, where ResolveSize gives a fixed 10-unit inset on each side of the
		/// clip.
		/// </summary>
		protected void DrawMapIconViz(CanvasContext canvas, PathIcon icon, float x, float y, float w, float h)
		{
			float maxSize = Math.Max(w, h);
			float clipAllowance = this.ResolveSize(10, maxSize);
			this.SaveCanvas(canvas);
			this.ClipCanvas(canvas, x + clipAllowance, y + clipAllowance, w - (clipAllowance * 2), h - (clipAllowance * 2));
			this.DrawIcon(canvas, icon, 0, x + ((w / 2) - (maxSize / 2)), y + ((h / 2) - (maxSize / 2)), maxSize, maxSize, false, 0, 0);
			this.RestoreCanvas(canvas);
		}

		/// <summary>
		/// Centers a square icon sized to the smaller side; a 200 by 100 area gets a 100 by 100
		/// icon starting 50 px in.
		/// </summary>
		protected void DrawIconViz(CanvasContext canvas, PathIcon icon, float x, float y, float w, float h)
		{
			float size = Math.Min(w, h);
			this.DrawIcon(canvas, icon, 0, x + ((w / 2) - (size / 2)), y + ((h / 2) - (size / 2)), size, size, false, 0, 0);
		}

		/// <summary>
		/// Only in LargeMode, draws one connected line from the top-left down the left edge and
		/// along the bottom, inset by padding.
		/// </summary>
		private void DrawAxis(CanvasContext canvas, float x, float y, float w, float h, float padding)
		{
			if (LargeMode)
			{
				// Y Start
				this.DrawComplexLine(canvas, x + padding, y + padding, x + padding, y + (h - padding), x + (w - padding), y + (h - padding), DisabledTextColor, 1);
			}
		}

		/// <summary>
		/// Draws three concentric guide circles at 100%, 50% and 10% of the radius, using the
		/// foreground color at 20% opacity; the radius is half the smaller side less padding.
		/// </summary>
		private void DrawRadialAxis(CanvasContext canvas, float x, float y, float w, float h, float padding)
		{
			float useSpace = Math.Min(w, h) - padding * 2;

			float cx = x + w / 2;
			float cy = y + h / 2;
			float cs = useSpace / 2;

			this.DrawCircle(canvas, cx, cy, cs, 0, ColorUtility.TransitionAlpha(_theme.ForegroundColor, DashboardTheme.OPACITY_20), 1);

			this.DrawCircle(canvas, cx, cy, (float)(cs * 0.5f), 0, ColorUtility.TransitionAlpha(_theme.ForegroundColor, DashboardTheme.OPACITY_20), 1);

			this.DrawCircle(canvas, cx, cy, (float)(cs * 0.1f), 0, ColorUtility.TransitionAlpha(_theme.ForegroundColor, DashboardTheme.OPACITY_20), 1);
		}

		/// <summary>
		/// Gives each of numberOfPoints an equal share of the space minus the 2 px _spacing; 120
		/// over 6 points gives 18.
		/// </summary>
		private float CalculateItemSize(int numberOfPoints, float availSpace)
		{
			return (float)(availSpace / numberOfPoints) - _spacing;
		}

		public bool LargeMode { get; set; }

		public virtual bool SupportsWidgetTitles
		{
			get
			{
				return this.LargeMode;
			}
		}

		/// <summary>
		/// Picks the first value in LargeMode and the second otherwise; unlike the one-argument
		/// overload, it does not scale.
		/// </summary>
		public float ResolveSize(double large, double small)
		{
			if (this.LargeMode)
				return (float)large;

			return (float)small;
		}

		public bool ApplyGrayScale
		{
			get;
			set;
		}

		/// <summary>
		/// The low, high, mid and none colors all come from the theme's conditional-format colors
		/// and are converted to gray when ApplyGrayScale is set.
		/// </summary>
		private int LowColor
		{
			get
			{
				int lc = _theme.CFLowColor;

				if (this.ApplyGrayScale)
				{
					lc = ColorUtility.ConvertColorToGrayScale(lc);
				}

				return lc;
			}
		}

		private int HighColor
		{
			get
			{
				int lc = _theme.CFHiColor;

				if (this.ApplyGrayScale)
				{
					lc = ColorUtility.ConvertColorToGrayScale(lc);
				}

				return lc;
			}
		}

		private int MidColor
		{
			get
			{
				int lc = _theme.CFMidColor;

				if (this.ApplyGrayScale)
				{
					lc = ColorUtility.ConvertColorToGrayScale(lc);
				}

				return lc;
			}
		}

		private int NoneColor
		{
			get
			{
				int lc = _theme.CFNoneColor;

				if (this.ApplyGrayScale)
				{
					lc = ColorUtility.ConvertColorToGrayScale(lc);
				}

				return lc;
			}
		}

		/// <summary>
		/// create a set of color brushes.
		/// </summary>
		protected int[] ResolveBrushes(int start, int seriesCount)
		{
			// At least one brush is always returned, so callers can index brushes[0] even for a
			// series count of 0.
			seriesCount = Math.Max(1, seriesCount);

			int[] brushes = new int[seriesCount];

			for (int i = 0; i < seriesCount; i++)
			{
				// The brush index is handed to VisualizationHelper together with the start offset,
				// so the same offset gives the same color order as the full visualization.
				int brush = VisualizationHelper.ResolveBrushForIndex(_theme, start, i);
				if (this.ApplyGrayScale)
				{
					brush = ColorUtility.ConvertColorToGrayScale(brush);
				}

				brushes[i] = brush;
			}

			return brushes;
		}

		/// <summary>
		/// A null-wrapped offset counts as 0.
		/// </summary>
		private int GetBrushOffset(ChartVisualizationSettings settings)
		{
			if (!NativeDataLayerUtility.IsNullInt(settings.BrushOffsetIndex))
			{
				return NativeDataLayerUtility.UnwrapInt(settings.BrushOffsetIndex);
			}

			return 0;
		}

		/// <summary>
		/// Counts left-axis fields, falls back to the series list when there are none, and never
		/// returns less than 1.
		/// </summary>
		private int GetSeriesCount(ChartVisualizationSettings settings)
		{
			int seriesCount = 1;

			if (settings.LeftAxisFields != null)
			{
				seriesCount = settings.LeftAxisFields.Count;
			}

			if (seriesCount == 0 && settings.Series != null)
			{
				seriesCount = settings.Series.Count;
			}

			return Math.Max(seriesCount, 1);
		}

		public int FakeTextColor
		{
			get
			{
				return CurrentTheme.DividerColor.Color;
			}
		}

		/// <summary>
		/// Foreground color with alpha 255 × RestOpacity; an opacity of 0.5 gives alpha 127.
		/// </summary>
		public int RestTextColor
		{
			get
			{
				return ColorUtility.ApplyAlphaToColor(
				  (int)(255 * CurrentTheme.RestOpacity), CurrentTheme.ForegroundColor.Color);
			}
		}

		public int DisabledTextColor
		{
			get
			{
				return ColorUtility.ApplyAlphaToColor(
				  (int)(255 * CurrentTheme.DisabledOpacity), CurrentTheme.ForegroundColor.Color);
			}
		}

		/// <summary>
		/// Draws a pill-shaped placeholder for text, with a corner radius of half its height; a
		/// color of 0 uses FakeTextColor.
		/// </summary>
		public void DrawFakeTextCenteredInContainer(CanvasContext canvas, float x, float y, float w, float h, float textWidth, float textHeight,
		bool centerX, bool centerY, int color)
		{
			if (color == 0)
				color = this.FakeTextColor;

			float textX = centerX ? x + ((w - textWidth) / 2) : x;
			float textY = centerY ? y + ((h - textHeight) / 2) : y;

			this.DrawRoundedRect(canvas, textX, textY, textWidth, textHeight, textHeight / 2, color);
		}

		/// <summary>
		/// Scales a size designed for a 480 reference to the current base size: 20 on a base of 240
		/// becomes 10.
		/// </summary>
		protected float ResolveSize(float size)
		{
			return (float)(_baseSize * (size / 480));
		}

		protected float ResolveSizeRelativeToBase(float size, float baseSize)
		{
			return (float)(baseSize * (size / 480f));
		}

		/// <summary>
		/// Dedensify returns its input unchanged here, so this equals ResolveSizeRelativeToBase.
		/// </summary>
		protected float ResolveFontSizeRelativeToBase(float size, float baseSize)
		{
			return (float)this.Dedensify(baseSize * (size / 480f));
		}

		private double Densify(double val)
		{
			return val;
		}

		private double Dedensify(double val)
		{
			return val;
		}

		/// <summary>
		/// Chooses how many slots fit along a side and how wide each is, storing the result in the
		/// shared fields. For a size of 480 with 50 values: spacing is 5, the ceiling slot is 40,
		/// ceil(475 / 40) = 12 is capped at 7, and the slot size is (475 − 35) / 7 ≈ 62.9. The
		/// count is never below 3, even when fewer values are available, so callers read at least
		/// three values.
		/// </summary>
		private void CalculateItemSizing(int availItems, float size)
		{
			_itemSpacing = ResolveSizeRelativeToBase(5, size);
			float itemCeil = ResolveSizeRelativeToBase(40, size);

			int max = Math.Min(availItems, 7);
			int min = 3;

			float totalSpace = size - _itemSpacing;

			_numberOfItems = (int)Math.Ceiling((double)(totalSpace / itemCeil));
			_numberOfItems = Math.Min(_numberOfItems, max);
			_numberOfItems = Math.Max(_numberOfItems, min);

			totalSpace -= (_numberOfItems * _itemSpacing);
			_itemSize = totalSpace / _numberOfItems;
		}

		private void DrawColumnSeries(CanvasContext canvas, bool isStack, float x, float y, float w, float h, int seriesCount, int[] brushes, double[] data)
		{
			// Slot sizing runs across the width, so column count and column width follow the
			// item's width.
			CalculateItemSizing(data.Length, w);
			float x1 = x + _itemSpacing;

			int b = 0;

			for (int i = 0; i < _numberOfItems; i++)
			{
				//get height
				double v = data[i];
				// Values are percentages of the plot height: with h = 200, y = 0 and v = 75, the
				// top is at 50 and the bar height is 150 minus the spacing.
				double vp = v / 100;

				float y1 = (float)(y + (h * (1 - vp)));
				float hVal = (float)((y + h) - y1) - _itemSpacing;

				if (isStack == true)
				{
					// Stacked columns split a bar's height equally among series. Drawing starts
					// with the last series at the top and steps down, so series 0 ends up at the
					// bottom.
					hVal = hVal / seriesCount;

					//maxe sure to step through series backwards so the order is
					//is correct
					for (int j = (seriesCount - 1); j >= 0; j--)
					{
						this.DrawRect(canvas, x1, y1, _itemSize, hVal, brushes[j]);
						y1 += hVal;//step the running y start position
					}
				}
				else
				{
					// Unstacked columns rotate through the brushes, one per column, wrapping after
					// seriesCount.
					this.DrawRect(canvas, x1, y1, _itemSize, hVal, brushes[b]);
					b++;//incret to the next brush
					if (b >= seriesCount)
					{
						//reset because we have looped over all of the brushes
						b = 0;
					}
				}

				x1 += _itemSpacing + _itemSize;// step x             
			}
		}

		/// <summary>
		/// Sizes its slots with no call to CalculateItemSizing of its own, so it uses whatever
		/// _itemSpacing, _itemSize and _numberOfItems the most recent sizing call left.
		/// </summary>
		private void DrawFinancialSeries(CanvasContext canvas, bool isCandle, float x, float y, float w, float h, int[] brushes, double[] data)
		{
			float x1 = x + _itemSpacing;

			double prev = 0;

			for (int i = 0; i < _numberOfItems; i++)
			{
				double v = data[i];
				double vp = v / 100;

				// A value at least as large as the previous one uses brushes[1], a lower one
				// brushes[0]; the first comparison is against 0.
				int brush = v >= prev ? brushes[1] : brushes[0];
				float y1 = (float)(y + (h * (1 - vp)));
				float h1 = (float)(h * vp);

				// The wick runs from the value's top down to 80% of its height. A candle body
				// fills 20% to 50%. OHLC draws a left tick at 20% and a right tick at 50%.
				float ySPoint = (float)(y1 + (h1 * .8f));
				float yKPoint = (float)(y1 + (h1 * 0.2f));
				float yMPoint = (float)(y1 + (h1 * 0.5f));

				float vMid = x1 + (_itemSize / 2);
				this.DrawLine(canvas, vMid, y1, vMid, ySPoint, brush);

				if (isCandle)
				{
					this.DrawRect(canvas, x1, yKPoint, _itemSize, (yMPoint - yKPoint), brush);
				}
				else
				{
					this.DrawLine(canvas, x1, yKPoint, vMid, yKPoint, brush);
					this.DrawLine(canvas, vMid, yMPoint, x1 + _itemSize, yMPoint, brush);
				}

				x1 += _itemSpacing + _itemSize;

				prev = v;
			}
		}

		/// <summary>
		/// Only adds segments to the current path and never strokes it. It returns the first
		/// point's x in X and the last point's x in Y, which the area fill uses to close the shape.
		/// A step line draws a flat segment of itemSize at each value and joins neighbours with
		/// vertical risers.
		/// </summary>
		private NativePoint DrawLineSeries(CanvasContext canvas, int series, bool isStep, bool isStack,
		float x, float y, float h, float itemSize, int numberOfPoints, int seriesCount, double[] data)
		{
			float y0 = y + h - _itemSpacing;
			float lx = 0;
			float rx = 0;
			float x1 = x + _itemSpacing;

			float prevY1 = 0;

			for (int i = 0; i < numberOfPoints; i++) //run this for each point
			{
				//get height

				double vp = data[i] / 100;

				if (isStack == false) //offset the series a bit so they can overlap
				{
					// Unstacked series are raised by 0.1 per series index so overlapping lines
					// stay apart, unless that would push the value to 100% or above.
					double seriesOffset = 0.1 * series;

					if ((vp + seriesOffset) < 1)
					{
						vp += seriesOffset;
					}
				}

				float y1 = (float)(y + (h * (1 - vp)));

				if (isStack == true) //calculat vertical placement based on series height
				{
					// Stacked series divide the span between the baseline and the value into
					// seriesCount slices; series i sits i + 1 slices up, so the last series
					// reaches the value itself.
					float ySeriesOffset = (y0 - y1) / seriesCount;
					y1 = y0 - (ySeriesOffset * (series + 1));
				}

				if (i == 0)
				{
					if (isStep == true)
					{
						lx = x1;
						this.MoveTo(canvas, lx, y1);
						this.LineTo(canvas, lx + itemSize, y1);
					}
					else
					{
						lx = x1 + (itemSize / 2);
						this.MoveTo(canvas, lx, y1);
					}
				}
				else
				{
					if (isStep == true)
					{
						this.LineTo(canvas, x1, prevY1);
						this.LineTo(canvas, x1, y1);

						rx = x1 + itemSize;
						this.LineTo(canvas, rx, y1);
					}
					else
					{
						rx = x1 + (itemSize / 2);
						this.LineTo(canvas, rx, y1);
					}
				}

				x1 += _itemSpacing + itemSize;// step x       
				prevY1 = y1;
			}

			return new NativePoint(lx, rx);
		}

		/// <param name="isArea">Whether to draw an area series rather than a line series</param>
		private void DrawLineTypeSeries(CanvasContext canvas, bool isArea, bool isStep, bool isStack, float x, float y, float w, float h, int seriesCount, int[] brushes, double[] data)
		{
			CalculateItemSizing(data.Length, w);
			float y0 = y + h - _itemSpacing;

			//step through the series backwards so that the last series is rendererd at the top
			for (int i = (seriesCount - 1); i >= 0; i--)
			{
				this.SaveCanvas(canvas);
				this.ResetPath(canvas);

				DrawLineSeries(canvas, i, isStep, isStack, x, y, h, _itemSize, _numberOfItems, seriesCount, data);

				float strokeThickness = 1;

				if (LargeMode)
				{
					strokeThickness = Math.Max(2, this.ResolveSize(4));
				}

				this.FillShape(canvas, 0, brushes[i], strokeThickness);

				if (isArea) //AreaSeries have a fill as well
				{
					this.ResetPath(canvas);

					NativePoint points = DrawLineSeries(canvas, i, isStep, isStack, x, y, h, _itemSize, _numberOfItems, seriesCount, data);

					// points.Y holds the last x and points.X the first, so the outline runs down
					// the right, back along the baseline, and closes on the left.
					this.LineTo(canvas, points.Y, y0);
					this.LineTo(canvas, points.X, y0);
					this.ClosePath(canvas);

					this.FillShape(canvas, ColorUtility.ApplyAlphaToColor(100, brushes[i]), 0, 0);
				}

				this.ResetPath(canvas);
				this.RestoreCanvas(canvas);
			}
		}

		/// <summary>
		/// Stacks horizontal bars from the top. Each bar shows a background in the none color and a
		/// value bar of width w × value / 100, cycling through three brushes. The row count adds
		/// one so the last row overflows the clipped cell, and data must hold that many values. In
		/// LargeMode, bars grow to 50/480 of the height with no gap. Each bar gets a label pill
		/// above it and two separators at x-coordinates 0.3·w and 0.6·w.
		/// </summary>
		private void DrawBulletGraph(CanvasContext canvas, float x, float y, float w, float h, int[] brushes, double[] data, float dw, float dh)
		{
			// Small bars are 5% of the smaller dashboard side, kept between the densified sizes
			// for 3 and 8.
			float itemSize = LargeMode ? this.ResolveSizeRelativeToBase(50, h) : Math.Max(Math.Min((int)(Math.Min(dw, dh) * 0.05), (float)NativeUIUtility.Utility().Densify(8)), (float)NativeUIUtility.Utility().Densify(3));
			float itemGap = (itemSize * 0.5f);
			int numberOfItem = (int)(h / (itemSize + itemGap)) + 1;

			float labelHeight = 0;
			float labelWidth = this.ResolveSizeRelativeToBase(68, w);
			float labelYOffset = this.ResolveSizeRelativeToBase(40, h);

			float gradientLineWidth = 2;

			if (LargeMode)
			{
				labelHeight = this.ResolveSizeRelativeToBase(12, h);
				itemGap = 0;
				gradientLineWidth = 4;
			}

			float LineOffsetLow = (float)(w * 0.3f);
			float LineOffsetHigh = (float)(w * 0.6f);
			int lineColor = _theme.WidgetBackgroundColor;

			int noneColor = this.NoneColor;

			float y1 = y;

			int brushIndex = 0;

			for (int i = 0; i < numberOfItem; i++)
			{
				int brush = brushes[brushIndex];

				double v = data[i] / 100;
				float w1 = (float)(w * v);

				float x1 = x + _spacing;

				if (labelHeight > 0)
				{
					DrawFakeTextCenteredInContainer(canvas, x1, y1, w, labelYOffset, labelWidth, labelHeight, false, true, 0);
					y1 += labelYOffset;
				}

				this.DrawRect(canvas, x1, y1, w, itemSize, noneColor);

				this.DrawRect(canvas, x1, y1, w1, itemSize, brush);

				if (LargeMode)
				{
					this.DrawRect(canvas, LineOffsetLow, y1, gradientLineWidth, itemSize, lineColor);
					this.DrawRect(canvas, LineOffsetHigh, y1, gradientLineWidth, itemSize, lineColor);
				}

				y1 += itemSize + itemGap;

				brushIndex++;
				if (brushIndex == 3)
				{
					brushIndex = 0;
				}
			}
		}

		/// <summary>
		/// The horizontal counterpart of DrawColumnSeries: slots run down the height and values set
		/// the bar width. Stacked bars place series 0 leftmost, each segment taking an equal share
		/// of the width.
		/// </summary>
		private void DrawBarSeries(CanvasContext canvas, bool isStack, float x, float y, float w, float h, int seriesCount, int[] brushes, double[] data)
		{
			CalculateItemSizing(data.Length, h);
			float y1 = y + _itemSpacing;

			int b = 0;

			for (int i = 0; i < _numberOfItems; i++)
			{
				//get Width
				double v = data[i] / 100;
				float ws = (float)(w * v);

				float x1 = x + _itemSpacing;

				if (isStack == true)
				{
					ws = ws / seriesCount;

					for (int j = 0; j < seriesCount; j++)
					{
						this.DrawRect(canvas, x1, y1, ws, _itemSize, brushes[j]);
						x1 += ws;
					}
				}
				else
				{
					this.DrawRect(canvas, x1, y1, ws, _itemSize, brushes[b]);
					b++;
					if (b >= seriesCount)
					{
						//reset because we have looped over all of the brushes
						b = 0;
					}
				}

				y1 += _itemSpacing + _itemSize;// step y              
			}
		}

		/// <summary>
		/// Plots a fixed 10 points, pairing data[i] as x and data[i + 1] as y, so it reads data[0]
		/// through data[10]. The x axis is mirrored, using 1 − px. Bubbles have a radius of px
		/// times a densified 60 in LargeMode, or 5 otherwise; plain scatter points use radius 2.
		/// </summary>
		private void DrawScatter(CanvasContext canvas, bool bubble, float x, float y, float w, float h, int brush, double[] data)
		{
			int maxPints = 10;//data.Length can be much higher.

			float r = LargeMode ? (float)NativeUIUtility.Utility().Densify(60) : (float)NativeUIUtility.Utility().Densify(5);

			for (int i = 0; i < maxPints; i++)
			{
				double xVal = data[i];
				double yVal = data[i + 1];
				double px = xVal / 100;
				double py = yVal / 100;

				//pin radius to allow variance between series.
				float ir = (float)(bubble ? px * r : 2);

				//translate point to chart coordinate
				float y1 = (float)(y + (h * (1 - py)));
				float x1 = (float)(x + (w * (1 - px))) + ir;

				int isp = 0;
				float it = 0;

				if (bubble == true)
				{
					if (LargeMode)
					{
						// LargeMode bubbles are outlined in the full brush color and then filled
						// with alpha 125.
						isp = brush;
						it = 1;

						brush = ColorUtility.ApplyAlphaToColor(125, brush);
					}
				}

				this.DrawCircle(canvas, x1, y1, ir, brush, isp, it);
			}
		}

		/// <summary>
		/// Draws a half-ring from 180 to 360 degrees in the none color, then overlays the value arc
		/// in the high color. With data[0] = 50 the arc spans 180 to 270 degrees. Small mode halves
		/// the gauge height, and LargeMode adds the placeholder label above the meter.
		/// </summary>
		private void DrawRadialGauge(CanvasContext canvas, float x, float y, float w, float h, double[] data)
		{
			//maintain a square image
			float s = Math.Min(w, h);
			float bs = s;
			float gs = LargeMode ? s : (s / 2);

			float sx = x + ((w / 2) - (bs / 2));
			float sy = y + ((h / 2) - (gs / 4));

			this.DrawSlice(canvas, sx, sy, bs, gs, 180, 360, .80f, .95f, NoneColor, 0, 0);
			this.DrawSlice(canvas, sx, sy, bs, gs, 180, 180 + ((float)(180 * data[0] / 100)), .80f, .95f, HighColor, 0, 0);

			if (LargeMode)
			{
				//offset label above meter.
				DrawGaugeLabel(canvas, x, sy - (gs / 6), w, gs);
			}
		}

		/// <summary>
		/// Draws a donught chart with equal size segments.
		/// </summary>
		protected void DrawPie(CanvasContext canvas, bool doughnut, float x, float y, float w, float h, int numberOfItems, int[] brushes)
		{
			// Slices are equal whatever the data: 6 items give 60 degrees each; the doughnut hole
			// is half the radius and the outer edge is at 0.8.
			float gapRot = (float)(360f / numberOfItems);
			float innerRadius = doughnut ? 0.5f : 0;
			float outerRadius = 0.8f;
			float rot = 0;

			// The drawing area is squared to the smaller side and centered on the longer one.
			if (w < h)
			{
				y += (h - w) / 2;
				h = w;
			}
			else
			{
				x += (w - h) / 2;
				w = h;
			}

			for (int i = 0; i < numberOfItems; i++)
			{
				this.DrawSlice(canvas, x, y, w, h, rot, rot + gapRot, innerRadius, outerRadius, brushes[i], 0, 0);
				rot += gapRot;
			}
		}

		/// <summary>
		/// Stacks numberOfItems trapezoids, each narrowing by lastSegWidth, so the last one ends in
		/// a point. With w = 100 and 5 items, (100 − 55) / 5 = 9. The top is 45 wide and the
		/// segments run 45→36, 36→27, 27→18, 18→9, 9→0. Each segment's bottom becomes the next
		/// one's top.
		/// </summary>
		private void DrawFunnel(CanvasContext canvas, float x, float y, float w, float h, int numberOfItems, int[] brushes)
		{
			float y1 = y + (_spacing);
			h -= (_spacing * 2);
			w -= (_spacing * 2);
			x += (_spacing);

			float stemY = h / numberOfItems;

			float gapW = 0;
			float lastSegWidth = (w - ((int)(w * .55)) - gapW) / numberOfItems;
			float initialTopSeg = (lastSegWidth * numberOfItems);

			float initialTopSegXStart = x + (w / 2) - (initialTopSeg / 2);

			this.ResetPath(canvas);

			for (int i = 0; i < numberOfItems; i++)
			{
				float thisSegW = lastSegWidth * (numberOfItems - (i + 1));
				float thisBotSegXStart = x + (w / 2) - (thisSegW / 2);

				float ySegStop = (float)y1 + (float)stemY;

				this.MoveTo(canvas, initialTopSegXStart, y1);

				this.LineTo(canvas, initialTopSegXStart + initialTopSeg, y1);

				//bottom right corner flairs riught.
				this.LineTo(canvas, thisBotSegXStart + thisSegW, ySegStop);

				//leftt
				this.LineTo(canvas, thisBotSegXStart, ySegStop);

				//back to the start
				this.LineTo(canvas, initialTopSegXStart, y1);

				this.FillShape(canvas, brushes[i], 0, 0);
				this.ResetPath(canvas);

				y1 = ySegStop;
				initialTopSegXStart = thisBotSegXStart;

				initialTopSeg = thisSegW;
			}
		}

		/// <summary>
		/// Builds one closed outline per series and strokes it with width 1. Each series reads the
		/// first maxPoints values, and the radius is 60% of value × half the smaller side.
		/// Non-polar points are evenly spaced, 36 degrees apart for 10 points. Polar points take
		/// their angle from the value itself (360 × v), so points appear in value order, not around
		/// the circle.
		/// </summary>
		private void DrawRadialChart(CanvasContext canvas, bool isPolar, float x, float y, float w, float h, int seriesCount, int[] brushes, double[] data)
		{
			int maxPoints = isPolar ? 20 : 10;//data.Length can be much higher.

			float cx = x + (w / 2);
			float cy = y + (h / 2);

			float cw = (float)Math.Min((w / 2), (h / 2));

			float rotFrag = (float)(360 / maxPoints);

			float sx = 0, sy = 0;

			this.ResetPath(canvas);

			for (int i = 0; i < seriesCount; i++)
			{
				float rot = 0;

				for (int j = 0; j < maxPoints; j++)
				{
					//v are not in radians so we have to find the xy at the same angle.
					double v = data[j] / 100;

					if (isPolar == true)
					{
						rot = (float)(360 * v);
					}

					float vp = (float)(.6 * v);

					//rot is in degrees need in radians
					float rotr = CPMathUtility.ConvertDegreesToRadians(rot);

					//returns a value for how a scrolled point at vp at an angle in radians.
					float x2 = CPMathUtility.TranslateX(cx, cw * vp, rotr);
					float y2 = CPMathUtility.TranslateY(cy, cw * vp, rotr);

					if (j == 0)
					{
						sx = (float)x2;
						sy = (float)y2;

						this.MoveTo(canvas, x2, y2);
					}
					else
					{
						this.LineTo(canvas, x2, y2);
					}

					rot += rotFrag;
				}

				this.LineTo(canvas, sx, sy);
				this.FillShape(canvas, 0, brushes[i], 1);
				this.ResetPath(canvas);
			}
		}

		/// <summary>
		/// Paints a fixed six-tile pattern with brushes from offset 0. The left half has two
		/// stacked halves. The right half has two thirds on top, and its bottom third is split into
		/// two quarter-width tiles.
		/// </summary>
		private void DrawTreeMap(CanvasContext canvas, float x, float y, float w, float h)
		{
			int seriesCount = 6;
			int[] brushes = ResolveBrushes(0, seriesCount);

			float origY = y + _spacing;
			float y1 = origY;
			float x1 = x + _spacing;

			w -= (_spacing * 2);
			h -= (_spacing * 2);

			//draw the tree map based on it's size
			//2 on lefft
			this.DrawRect(canvas, x1, y1, (w / 2), (h / 2), brushes[0]);
			y1 += (h / 2);
			this.DrawRect(canvas, x1, y1, (w / 2), (h / 2), brushes[1]);

			//3 middle
			x1 += w / 2;
			y1 = origY;
			this.DrawRect(canvas, x1, y1, (w / 2), (h / 3), brushes[2]);
			y1 += h / 3;
			this.DrawRect(canvas, x1, y1, (w / 2), (h / 3), brushes[3]);
			y1 += h / 3;
			this.DrawRect(canvas, x1, y1, (w / 4), (h / 3), brushes[4]);

			//1 right
			x1 += w / 4;
			this.DrawRect(canvas, x1, y1, (w / 4), (h / 3), brushes[5]);
		}

		/// <summary>
		/// Draws a placeholder table. The row height is 70/480 of h and the number of columns is
		/// kept between 2 and 5. With h = 480 and w = 600, rows are 70 high, 7 rows fit plus one
		/// more, and 600 / 245 gives 2 columns of 300.
		/// </summary>
		private void DrawGrid(CanvasContext canvas, float x, float y, float w, float h, float dw, float dh)
		{
			float cellHeight = (float)ResolveSizeRelativeToBase(70, h);
			int vertical = (int)(h / cellHeight) + 1;
			float cellWidth = (float)(cellHeight * 3.5);
			int horizontal = Math.Max(2, Math.Min(5, (int)(w / cellWidth)));
			cellWidth = (int)(w / horizontal); //mod to tile within the container.

			//border     
			float borderW = 1;

			float fakeTextWidth = ResolveSizeRelativeToBase(15, w);
			float fakeTextContainer = ResolveSizeRelativeToBase(75, w);
			float fakeTextHeight = (float)(cellHeight / 8);

			//draw header
			float y1 = y;
			float x1 = x;

			for (int i = 0; i < horizontal; i++)
			{
				// Each header pass outlines a rectangle of the full width from the current
				// column's left edge and adds a text pill to that column.
				this.DrawRect(canvas, x1, y1, w, cellHeight, 0, CurrentTheme.DividerColor.Color, borderW);
				DrawFakeTextCenteredInContainer(canvas, x1 + fakeTextWidth, y1, cellWidth, cellHeight, fakeTextContainer, fakeTextHeight, false, true, 0);
				x1 += cellWidth;
			}

			y1 += cellHeight;//now draw grid

			for (int i = 0; i < vertical; i++)
			{
				//calculate alternate rows
				bool even = (i % 2) == 0;
				int b1 = !even ? _theme.WidgetBackgroundColor : _theme.GridAltRowColor;
				int b2 = even ? _theme.WidgetBackgroundColor : _theme.GridAltRowColor;

				x1 = x;

				//entire row color
				this.DrawRect(canvas, x1, y1, w, h, b1);

				for (int j = 0; j < horizontal; j++)
				{
					float borderX = (x1 + cellWidth) - borderW;

					//vertical border
					this.DrawRect(canvas, borderX, y1, borderW, cellHeight, b2);

					x1 += cellWidth;
				}

				y1 += cellHeight;
			}
		}

		/// <summary>
		/// A grid like DrawGrid, but each row ends with a small sparkline about two cells wide.
		/// Each row reads numberOfPeriods + 1 consecutive values and carries on where the previous
		/// row stopped. The read position wraps back to 0 after index 49, so data needs at least 50
		/// values. With 6 periods, row 0 uses values 0 to 6 and row 1 values 7 to 13.
		/// </summary>
		private void DrawSparkline(CanvasContext canvas, float x, float y, float w, float h, float dw,
		float dh, float padding, int numberOfPeriods, bool isArea, double[] data)
		{
			float cellHeight = (float)ResolveSizeRelativeToBase(70, h);
			int vertical = (int)(h / cellHeight) + 1;
			float cellWidth = (float)(cellHeight * 3.5);
			int horizontal = Math.Max(3, Math.Min(5, (int)(w / cellWidth)));
			cellWidth = (int)(w / horizontal); //mod to tile within the container.

			int totalCellWidth = (int)(cellWidth * 2);

			// One column is given up to the sparkline, so the header and separator loops stop
			// short of the last column.
			horizontal--;
			 
			//border     
			float borderW = 1;

			float fakeTextWidth = ResolveSizeRelativeToBase(15, w);
			float fakeTextContainer = ResolveSizeRelativeToBase(75, w);
			float fakeTextHeight = (float)(cellHeight / 8);

			//draw header
			float y1 = y;
			float x1 = x;

			for (int i = 0; i < horizontal; i++)
			{
				this.DrawRect(canvas, x1, y1, w, cellHeight, 0, CurrentTheme.DividerColor.Color, borderW);
				DrawFakeTextCenteredInContainer(canvas, x1 + fakeTextWidth, y1, cellWidth, cellHeight, fakeTextContainer, fakeTextHeight, false, true, 0);
				x1 += cellWidth;
			}

			y1 += cellHeight;//now draw grid

			int offset = 0;

			for (int i = 0; i < vertical; i++)
			{
				//calculate alternate rows
				bool even = (i % 2) == 0;
				int b1 = !even ? _theme.WidgetBackgroundColor : _theme.GridAltRowColor;
				int b2 = even ? _theme.WidgetBackgroundColor : _theme.GridAltRowColor;

				x1 = x;

				//entire row color
				this.DrawRect(canvas, x1, y1, w, h, b1);

				for (int j = 0; j < horizontal - 1; j++)
				{
					float borderX = (x1 + cellWidth) - borderW;

					//vertical border
					this.DrawRect(canvas, borderX, y1, borderW, cellHeight, b2);

					x1 += cellWidth;
				}

				this.ResetPath(canvas);

				double[] sparkData = new double[numberOfPeriods + 1];

				for (int j = 0; j < numberOfPeriods + 1; j++)
				{
					sparkData[j] = data[offset];
					offset++;
					if (offset == 50)
						offset = 0;
				}

				float yMax = y1 + cellHeight - _spacing;

				x1 += padding + _spacing;
				float xOriginal = x1;

				// The horizontal step per period: two cell widths shared among the periods, less
				// the 2 px spacing.
				float itemGap = CalculateItemSize(numberOfPeriods, totalCellWidth);

				double v = sparkData[0];
				float yPrevPoint = (float)(y1 + (cellHeight * (1 - (v / 100))));

				for (int j = 1; j < numberOfPeriods + 1; j++)
				{
					double vp = sparkData[j];
					double vpp = vp / 100;

					x1 = xOriginal;

					this.MoveTo(canvas, x1, yPrevPoint); //line start

					float yPoint = (float)(y1 + (cellHeight * (1 - (vpp))));
					yPrevPoint = yPoint;

					xOriginal = x1 + itemGap;
					this.LineTo(canvas, xOriginal, yPoint); //line end

					int brush = NoneColor;

					// Only the final segment is colored: the high color if it rose, the low color
					// if it fell, the none color if unchanged. Earlier segments stay in the none
					// color.
					if (j > numberOfPeriods - 1)//last series, final point
					{
						//calculate color removed, decrease set color
						double dif = vp - v;

						if (dif > 0)
						{
							brush = this.HighColor;
						}
						else if (dif < 0)
						{
							brush = this.LowColor;
						}
					}

					// Area sparklines fill each segment down to the row's bottom in a lightened
					// brush; line sparklines stroke each segment 2 px wide.
					if (isArea)
					{
						//slightly lighten line.
						brush = ColorUtility.LightenOrDarkenColor(brush, .2);

						//draw more points to make an area
						this.LineTo(canvas, xOriginal, yMax);
						this.LineTo(canvas, x1, yMax);

						this.ClosePath(canvas);
						this.FillShape(canvas, brush, 0, 0);
					}
					else
					{
						this.ClosePath(canvas);
						this.FillShape(canvas, 0, brush, 2);
					}

					v = vp;
					this.ResetPath(canvas);
				}

				y1 += cellHeight;
			}
		}

		/// <summary>
		/// Stacks as many whole rows as fit, each a narrow side bar plus a body. The side bar is
		/// 7.5% of the available width but never more than 5, so a width of 40 gives 3.
		/// </summary>
		private void DrawSingleRowViz(CanvasContext canvas, float x, float y, float w, float h, float dw, float dh)
		{
			//similar to a basic grid
			float cellHeight = (float)ResolveSizeRelativeToBase(70, h);
			int vertical = (int)(h / cellHeight);
			float cellSpacing = _spacing;

			float x1 = x + cellSpacing;
			float availWidth = w - (cellSpacing * 2);
			float sideBarWidth = (float)Math.Min(availWidth * 0.075, 5);
			float cellWidth = availWidth - sideBarWidth;

			float y1 = y;

			for (int i = 0; i < vertical; i++)
			{
				this.DrawRect(canvas, x1, y1, sideBarWidth, cellHeight, _theme.SingleRowSideBarColor);
				this.DrawRect(canvas, x1 + sideBarWidth, y1, cellWidth, cellHeight, _theme.SingleRowBackgroundColor);

				y1 += cellHeight + cellSpacing;
			}
		}

		protected void DrawNonCategorySeries(CanvasContext canvas, float x, float y, float w, float h, float padding,
		VisualizationSettings visSettings, double[] data, float dw, float dh, DashboardChartType chartType, int seriesCount,
		int startBrush, int[] brushes)
		{
		}

		/// <summary>
		/// Insets the chart by 20/480 and 10/480 of the base size. Funnel, pie and doughnut ignore
		/// the given series count and use fixed counts of 5, 6 and 6, with new brushes. Radar types
		/// are drawn polar, and the radial bar and column types non-polar. Every other type goes
		/// through the inner switch; chart types matched by neither switch draw only the LargeMode
		/// axes.
		/// </summary>
		protected void DrawChartLayer(CanvasContext canvas, float x, float y, float w, float h, float padding,
		VisualizationSettings visSettings, double[] data, float dw, float dh, DashboardChartType chartType, int seriesCount,
		int startBrush, int[] brushes)
		{
			//draw border and values along X and Y axis.
			float xPadding = (float)ResolveSize(20);
			float yPadding = (float)ResolveSize(10);

			float cw = w - (xPadding * 2);
			float ch = h - (yPadding * 2);

			float cx = x + xPadding;
			float cy = y + yPadding;

			switch (chartType)
			{
				case (DashboardChartType.Funnel):
					seriesCount = 5;
					brushes = ResolveBrushes(startBrush, seriesCount);
					DrawFunnel(canvas, cx, cy, cw, ch, seriesCount, brushes);
					break;

				case (DashboardChartType.Pie):
					seriesCount = 6;
					brushes = ResolveBrushes(startBrush, seriesCount);
					DrawPie(canvas, false, cx, cy, cw, ch, seriesCount, brushes);
					break;

				case (DashboardChartType.Doughnut):
					seriesCount = 6;
					brushes = ResolveBrushes(startBrush, seriesCount);
					DrawPie(canvas, true, cx, cy, cw, ch, seriesCount, brushes);
					break;

				//radial polar charts.
				case (DashboardChartType.RadarPolygon):
				case (DashboardChartType.RadarPolyline):
				case (DashboardChartType.RadarArea):
					DrawRadialAxis(canvas, cx, cy, cw, ch, padding);
					DrawRadialChart(canvas, true, cx, cy, cw, ch, seriesCount, brushes, data);
					break;

				//radial charts.
				case (DashboardChartType.RadialBar):
				case (DashboardChartType.RadialStackedBar):
				case (DashboardChartType.RadialColumn):
					DrawRadialAxis(canvas, cx, cy, cw, ch, padding);
					DrawRadialChart(canvas, false, cx, cy, cw, ch, seriesCount, brushes, data);
					break;

				default:
					// LargeMode draws placeholder axis labels: a column of pills on the left sized
					// by slotting the height, and a row under the plot sized by slotting the
					// width. The plot area shrinks to make room, and the two axis lines are drawn
					// after.
					if (LargeMode)
					{
						float fakeTextWidth = ResolveSizeRelativeToBase(14, cw);
						float fakeTextHeight = ResolveSizeRelativeToBase(4, cw);

						float leftAxisXGap = ResolveSizeRelativeToBase(5, cw);
						float leftTextDifference = fakeTextWidth + leftAxisXGap;
						float botTextDifference = fakeTextHeight + leftAxisXGap;

						cx += leftTextDifference;
						cw -= leftTextDifference;
						ch -= botTextDifference;

						//hardcoded axes to match NativeUI
						CalculateItemSizing(data.Length, ch);
						float x1 = cy + _itemSpacing;

						for (int i = 0; i < _numberOfItems; i++)
						{
							DrawFakeTextCenteredInContainer(canvas, cx - leftTextDifference, x1, fakeTextWidth, _itemSize, fakeTextWidth, fakeTextHeight, false, true, 0);
							x1 += _itemSize + _itemSpacing;
						}

						// This second sizing call leaves the width-based slots in the shared
						// fields, which DrawFinancialSeries then uses.
						CalculateItemSizing(data.Length, cw);
						x1 = cx + _itemSpacing;

						for (int i = 0; i < _numberOfItems; i++)
						{
							DrawFakeTextCenteredInContainer(canvas, x1, cy + ch + leftAxisXGap, _itemSize, fakeTextHeight, (float)(_itemSize * 0.55f), fakeTextHeight, true, false, 0);
							x1 += _itemSize + _itemSpacing;
						}

						this.DrawLine(canvas, cx, cy, cx, cy + ch, DisabledTextColor);
						this.DrawLine(canvas, cx, cy + ch, cx + cw, cy + ch, DisabledTextColor);
					}

					switch (chartType)
					{
						case (DashboardChartType.ColumnChart):
							DrawColumnSeries(canvas, false, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.LineChart):
							DrawLineTypeSeries(canvas, false, false, false, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.AreaChart):
							DrawLineTypeSeries(canvas, true, false, false, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.StepAreaChart):
							DrawLineTypeSeries(canvas, true, false, false, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.StepLineChart):
							DrawLineTypeSeries(canvas, false, false, false, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.BarChart):
							DrawBarSeries(canvas, false, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.BubbleChart):
							DrawScatter(canvas, true, cx, cy, cw, ch, brushes[0], data);
							break;

						case (DashboardChartType.ScatterChart):
							DrawScatter(canvas, false, cx, cy, cw, ch, brushes[0], data);
							break;

						case (DashboardChartType.CandleChart):
							brushes = new int[] { LowColor, HighColor, };
							DrawFinancialSeries(canvas, true, cx, cy, cw, ch, brushes, data);
							break;

						case (DashboardChartType.OHLCChart):
							brushes = new int[] { LowColor, HighColor, };
							DrawFinancialSeries(canvas, false, cx, cy, cw, ch, brushes, data);
							break;

						//special types
						//one bar and one line.
						case (DashboardChartType.ParetoChart)://always 1 for bar and one for line
							// The data is halved: with 50 values, the first 25 are drawn as
							// columns and the last 25 as a single line. The line's brush comes
							// from one index past the column series, so it differs from the column
							// colors.
							ChartVisualizationSettings settings = (ChartVisualizationSettings)visSettings;

							//split in half currently asummed same but may not be
							int i = data.Length / 2;

							double[] barData = new double[i];
							double[] lineData = new double[i];

							for (int j = 0; j < data.Length; j++)
							{
								if (j < i)
								{
									barData[j] = data[j];
								}
								else
								{
									lineData[j - i] = data[j];
								}
							}

							DrawColumnSeries(canvas, false, cx, cy, cw, ch, seriesCount, brushes, barData);

							seriesCount += 1;//add for line brush
							brushes = ResolveBrushes(startBrush, seriesCount);

							int[] lineBrush = new int[1];
							lineBrush[0] = brushes[brushes.Length - 1];

							DrawLineTypeSeries(canvas, false, false, false, cx, cy, cw, ch, 1, lineBrush, lineData);

							break;

						//stacked charts prob need to resolve from pas in data

						case (DashboardChartType.StackedColumnChart):
							// The stacked types need at least two series to show a stack, so a
							// single series is raised to two and new brushes are resolved.
							if (seriesCount == 1)//ensure greater than 1 series
							{
								seriesCount = 2;
								brushes = ResolveBrushes(startBrush, seriesCount);
							}
							DrawColumnSeries(canvas, true, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.StackedBarChart):
							if (seriesCount == 1)//ensure greater than 1 series
							{
								seriesCount = 2;
								brushes = ResolveBrushes(startBrush, seriesCount);
							}
							DrawBarSeries(canvas, true, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.StackedAreaChart):
							if (seriesCount == 1)//ensure greater than 1 series
							{
								seriesCount = 2;
								brushes = ResolveBrushes(startBrush, seriesCount);
							}
							DrawLineTypeSeries(canvas, true, false, true, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						// These two types are the ones that pass isStep as true, so they draw the
						// stair-shaped line and area.
						case (DashboardChartType.StepLine)://looks similar to step line chart
							DrawLineTypeSeries(canvas, false, true, false, cx, cy, cw, ch, seriesCount, brushes, data);
							break;

						case (DashboardChartType.StepArea):
							DrawLineTypeSeries(canvas, true, true, false, cx, cy, cw, ch, seriesCount, brushes, data);
							break;
					}
					break;
			}
		}
	}
}
