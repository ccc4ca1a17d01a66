/*
 * Draws a fixed preview of a dashboard theme: a rounded background, a sample column chart, a
 * text-gauge icon and a pie, placed on the flow layout's block grid and colored with brushes for
 * theme index 0. SetModel stores the document and renders at once only when a positive size is
 * already known; otherwise drawing waits for Draw. The flow-layout overrides report three items of
 * 60 by 60 blocks, but settings, titles and data resolve to null for every index, so Draw paints
 * its own sample values rather than item content.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.UI.Core;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	/// <summary>
	/// Thumbnails for a dashbaord 
	/// </summary>
	public class DashboardThemeThumbnail : DynamicThumbnailBase
	{
        private IDashboardDocument _model;

		public DashboardThemeThumbnail(string contextId)
			: base(contextId)
		{
		}

        /// <summary>
        /// Convenience overload for theme previews, which have no widget, so null is passed on as
        /// the widget.
        /// </summary>
        public void SetModel(string dbID, IDashboardDocument model)
		{
            this.SetModel(dbID, null, model);
		}

        public override void SetModel(string dbID, Widget widget, IDashboardDocument model)
		{
            base.SetModel(dbID, widget, model);

            _model = model;
			// Skips rendering while either dimension is zero, since the block sizes in Draw divide
			// the current size.
			if (CurrentHeight > 0 && CurrentWidth > 0)
			{
				this.Render(false);
			}
		}

		public override int NumberOfItemsInFlowLayout()
		{
			return 3;
		}

		public override int HorizontalBlocksForItemInFlowLayout(int index)
		{
			return 60;
		}

		public override int VerticalBlocksForItemInFlowLayout(int index)
		{
			return 60;
		}

		protected override VisualizationSettings ResolveSettings(int index)
		{
			switch (index)
			{
				case 0:
					return null;
				case 1:
					return null;
				case 2:
					return null;
			}
			return null;
		}

		protected override string ResolveTitle(int index)
		{ 
			switch (index)
			{
				case 0:
					return null;
				case 1:
					return null;
				case 2:
					return null;
			}
			return null;
		}

		protected override double[] ResolveData(int index)
		{
			switch (index)
			{
				case 0:
					break;
				case 1:
					break;
				case 2:
					break;
			}
			return null;
		}

		/// <summary>
		///  Draw Method
		/// </summary>
		/// <param name="canvas"></param>
		/// <param name="w"></param>
		/// <param name="h"></param>
		/// <param name="info"></param>
		public override void Draw(CanvasContext canvas, double w, double h, object info)
		{
			FlowLayoutDefinition fl = this.Defintion;
			if (fl != null)
			{
                this.UpdateSizes((float)w, (float)h);

                float ww = (float)w;
                float hh = (float)h;

                // Theme corner radius after Dedensify, shared by the background fill and the
                // border so the two outlines match.
                float r = (float)NativeUIUtility.Utility().Dedensify(this.CurrentTheme.ItemCornerRadius);

                this.DrawRoundedRect(canvas, 0, 0, ww, hh, r, this.CurrentTheme.ItemBackgroundColor.Color, 0, 0);

				// One block's width and height, the unit for all placement; for example, a width
				// of 120 over 60 horizontal blocks gives x10 = 2, so the padding p is 2 and cw =
				// 60 - 4 = 56.
				float x10 = ww / fl.NumberOfHorizontalBlocks;
				float x10y6 = hh / fl.NumberOfVerticalBlocks;

				float p = x10;
				float bh = x10y6;

                // Each visual takes a half-width column of 30 blocks minus padding on both sides;
                // the chart fills the full 60-block height minus one block.
                float cw = (float)(x10 * 30) - p * 2;
                float ch = (float)(x10y6 * 60) - bh * 2;

				float x = p;
				float y = 0;

				int themeIndex = 0;
				int size = 5;

                int[] brushes = this.ResolveBrushes(themeIndex, size);

                double[] testData = new double[] { 80,70,90,65,75};
                // The left column holds a five-bar column chart with fixed sample values, offset
                // by one extra padding from x.
                this.DrawChartLayer(canvas, x + p, y, cw, ch - bh, 0, null, testData,ww, hh, DashboardChartType.Column, size, themeIndex, brushes);

                // The right column starts at block 30 plus padding: the gauge icon takes the top
                // 30 blocks, and the pie below it starts at block 20 with a height of 40 blocks.
                ch = (float)(x10y6 * 30) - bh;
                x = (float)(x10 * 30) + p;

				this.DrawIconViz(canvas, VizIcons.Icons().GetTextGaugeVisualizationIcon(this.ApplyGrayScale),
					x, y, cw, ch);

                ch = (float)(x10y6 * 40) - bh;
                y = (float)(x10y6 * 20);

                // Brushes are resolved again because the pie has six slices, not five bars.
                size = 6;
                brushes = this.ResolveBrushes(themeIndex, size);

				this.DrawPie(canvas, false, x, y, cw, ch, size, brushes);

				// Border to distinguish from white background
				if (!this.HideBorder)
				{
					this.DrawRoundedRect(canvas, 0, 0, ww, hh, r, 0, ColorUtility.ApplyAlphaToColor(20, this.CurrentTheme.DividerColor.Color), 1.0f);
				}
			}
		}
	}
}
