/*
 * Draws a semi-transparent, optionally rotated text string over a view. The text is drawn once at
 * a corner or the center, or repeated across the view in a grid. The constructor takes its
 * defaults from the current theme: tile layout, 45 degrees and half opacity. It also turns off hit
 * testing. Draw measures the text once, picks positions from Location, and calls DrawWatermarkText
 * for each copy.
 */
using System.Windows.Media;
using System;

namespace Infragistics
{
    public class CPWatermark : DrawingViewBase
    {
        /// <summary>
        /// Scratch object, reused on each rotated draw, that receives the bounds computed by
        /// CalculateBoundsOfRect.
        /// </summary>
        private RectRotationBounds	_bounds;

        public CPWatermark(string contextId, string text) : base(contextId)
        {
            _bounds			= new RectRotationBounds();

            Text			= text;
            Location		= CPWatermarkLocation.Tile;
            Padding 		= CurrentTheme.Padding25;
            TextColor 		= CurrentTheme.AccentColorTextOnly.Native;
            Font 			= CurrentTheme.DrawingBoldFont;
            FontSize		= CurrentTheme.FontSizeH1;
            Degrees 		= 45;
            TextOpacity		= 0.5;

            IsHitTestVisible = false;
        }

        public String Text { get; set; }
        public CPWatermarkLocation Location { get; set; }
        /// <summary>
        /// In corner modes this is the gap from the view edge; in Tile mode it is extra space on
        /// both sides of each copy.
        /// </summary>
        public double Padding { get; set; }
        public Color TextColor { get; set; }
        public float FontSize { get; set; }
        public String Font { get; set; }
        /// <summary>
        /// Rotation in degrees about each copy's center; a value of 0 skips the transform entirely.
        /// </summary>
        public float Degrees { get; set; }
        /// <summary>
        /// Expected range is 0 to 1; Draw scales it to an 8-bit alpha.
        /// </summary>
        public double TextOpacity { get; set; }


        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
            base.Draw(canvas, w, h, info);

            // Clipping to the view bounds cuts off rotated or tiled copies that extend past the
            // edges.
            ClipCanvas(canvas, 0, 0, (float)w, (float)h);

            // MeasureText sets MeasuredTextWidth and MeasuredTextHeight, which the next lines
            // read.
            MeasureText(Text, Font, FontSize);

            var watermarkWidth      = MeasuredTextWidth;
            var watermarkHeight     = MeasuredTextHeight;
            var watermarkBaseline   = GetTextBaseline(Text, Font, FontSize );

            var width       = (float)w;
            var height      = (float)h;
            var padding     = (float)Padding;
            // Opacity becomes the color's alpha: TextOpacity 0.5 gives (int)127.5 = 127.
            var color       = ColorUtility.ApplyAlphaToColor((int)(255 * TextOpacity), ColorUtility.ConvertToInt(TextColor));

            switch (Location)
            {
                case CPWatermarkLocation.BottomRight:
                    // Right and bottom positions subtract the text size plus padding from the far
                    // edge. For example, w=500, a text width of 200 and padding 25 give x=275.
                    DrawWatermarkText(canvas, watermarkWidth, watermarkHeight, watermarkBaseline, width - (watermarkWidth + padding), height - (watermarkHeight + padding), color);
                    break;
                case CPWatermarkLocation.BottomLeft:
                    DrawWatermarkText(canvas, watermarkWidth, watermarkHeight, watermarkBaseline, padding, height - (watermarkHeight + padding), color);
                    break;
                case CPWatermarkLocation.TopRight:
                    DrawWatermarkText(canvas, watermarkWidth, watermarkHeight, watermarkBaseline, width - (watermarkWidth + padding), padding, color);
                    break;
                case CPWatermarkLocation.TopLeft:
                    DrawWatermarkText(canvas, watermarkWidth, watermarkHeight, watermarkBaseline, padding, padding, color);
                    break;
                case CPWatermarkLocation.Middle:
                    // The text box is centered, so its top-left sits half the text size before the
                    // view's midpoint.
                    DrawWatermarkText(canvas, watermarkWidth, watermarkHeight, watermarkBaseline, width / 2 - watermarkWidth / 2, height / 2 - watermarkHeight / 2, color);
                    break;
                case CPWatermarkLocation.Tile:
                    {
                        // Tiles are square, sized by the larger text dimension plus padding on
                        // both sides. For example, text 200x40 with padding 25 gives max(250, 90)
                        // = 250.
                        float tileWidth = Math.Max(watermarkWidth + padding * 2, watermarkHeight + padding * 2);
                        // Rounding up makes the grid cover the whole view. With a 500x300 view and
                        // 250-wide tiles this gives 2 rows and 2 columns, with copies starting at
                        // 25 and 275 on each axis.
                        int rows = (int)Math.Ceiling(height / tileWidth);
                        int cols = (int)Math.Ceiling(width / tileWidth);
                        float y = padding;

                        for (int i = 0; i < rows; ++i)
                        {
                            float x = padding;

                            for (int j = 0; j < cols; ++j)
                            {

                                DrawWatermarkText(canvas, watermarkWidth, watermarkHeight, watermarkBaseline, x, y, color);

                                x += tileWidth;
                            }

                            y += tileWidth;
                        }
                    }
                    break;
            }
        }

        /// <summary>
        /// Draws one copy with its unrotated top-left at (x, y); tb is the baseline offset and th
        /// the height passed to DrawText. Saving and restoring the canvas confines any rotation to
        /// this copy, so the next copy starts from an unrotated canvas.
        /// </summary>
        private void DrawWatermarkText( CanvasContext context, float tw, float th, float tb, float x, float y, int color )
        {
            SaveCanvas( context );

            if (Degrees != 0)
            {
                var rad = CPMathUtility.ConvertDegreesToRadians( Degrees );

                CPMathUtility.CalculateBoundsOfRect( _bounds, x, y, tw, th, rad );

                var centerX = x + tw / 2;
                var centerY = y + th / 2;

                // Translating to the text center, rotating, then translating back turns the text
                // about its own center rather than the canvas origin.
                TranslateCanvas( context, centerX, centerY );

                RotateCanvas( context, rad );

                TranslateCanvas( context, -centerX, -centerY );
            }

            DrawText( context, Text, x, y, tb, th, color, 0, 0, Font, FontSize );

            RestoreCanvas( context );
        }
    }
}
