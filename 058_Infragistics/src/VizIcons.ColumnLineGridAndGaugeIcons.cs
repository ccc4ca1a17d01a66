/*
 * Builds vector icons for candlestick, column, grid, linear gauge, funnel, KPI, line, doughnut,
 * radial lines and spline area visualizations, and keeps each one in the instance's _iconsByKey
 * collection so it is built once per key. Every getter follows the same path: ResolveKey forms a
 * key, CheckForIcon looks it up, and only a null result leads to building a CPList of PathIconPart
 * entries from SVG-style path strings, wrapping it in a PathIcon and storing it under that same
 * key. Getters taking a contextId read the theme from ThemeManager, append its Name to the key and
 * paint at least one part with the theme's accent color, so each theme gets its own cached icon.
 * The candlestick and linear gauge getters use only fixed colors and take no context. Every color
 * passes through ResolveColor with the applyGrayScale flag before it reaches a part.
 */
namespace Infragistics
{
    /// <summary>
    /// The Icons class that defines the keys of the visualization icons.
    /// </summary>
    public partial class VizIcons : PathIconsBase
    {
        /// <summary>
        /// Gets visualization icon "Candle Stick Chart"
        /// </summary>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetCandleStickChartVisualizationIcon(bool applyGrayScale)
        {
            // The key has no theme name because every color below is fixed, so one cached icon
            // serves all contexts; applyGrayScale still reaches ResolveKey so the key can reflect
            // it.
            string key = this.ResolveKey("CandleStickChartVisualization", applyGrayScale);
            // A null result is treated as a cache miss and triggers the build below; any other
            // result is returned unchanged, so callers may receive the same instance on repeated
            // calls.
            PathIcon icon = this.CheckForIcon(key);

            // Everything inside this block runs only on a miss; it ends by storing the new icon
            // under key, so a later call with the same key finds it here.
            if (icon == null)
            {
                // Parts are appended in order, so the list order is the order in which the wick
                // and body of each candle are given to the icon.
                var surfaces = new CPList();
                // Left candle wick: a vertical segment at x = 6.5 from y = 3 to y = 21, built with
                // true plus round cap and join, unlike the body parts that pass false and no cap
                // or join.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M6.5,3 L6.5,21"));
                // Left candle body: a rectangle spanning x 4 to 9 and y 6 to 16 with corners
                // rounded by radius 1, in the same color as its wick so the two read as one
                // candle.
                surfaces.Add(
                        new PathIconPart(
                            this.ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale),
                            false,
                            "M4,15 L4,7 C4,6.44771525 4.44771525,6 5,6 L8,6 C8.55228475,6 9,6.44771525 9,7 L9,15 C9,15.5522847 8.55228475,16 8,16 L5,16 C4.44771525,16 4,15.5522847 4,15 Z"));
                // Right candle wick at x = 17.5, same length as the left one, but in a second
                // fixed color so the two candles are told apart by color.
                surfaces.Add(
                        new PathIconPart(
                            this.ResolveColor(ColorUtility.CreateColor(255, 255, 89, 89), applyGrayScale),
                            true,
                            CPStrokeCap.Round,
                            CPStrokeJoin.Round,
                            "M17.5,3 L17.5,21"));
                // Right candle body spans x 15 to 20 and y 12 to 18, lower and shorter than the
                // left body, again matching its wick's color.
                surfaces.Add(
                        new PathIconPart(
                            this.ResolveColor(ColorUtility.CreateColor(255, 255, 89, 89), applyGrayScale),
                            false,
                            "M15,17 L15,13 C15,12.4477153 15.4477153,12 16,12 L19,12 C19.5522847,12 20,12.4477153 20,13 L20,17 C20,17.5522847 19.5522847,18 19,18 L16,18 C15.4477153,18 15,17.5522847 15,17 Z"));

                // Every getter in this class part passes 0 and 24 here together with the part
                // list, and the path coordinates lie near that range.
                icon = new PathIcon(0, 24, surfaces);
                // Stored under the exact key given to CheckForIcon; if the two ever differed,
                // every call would rebuild the icon instead of reusing it.
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "Column Chart"
        /// </summary>
        /// <param name="contextId">The id of the context</param>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetColumnChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // The theme is read before the key is built because its Name becomes part of the key
            // and its accent color paints the tallest column.
            var theme = ThemeManager.Theme(contextId);
            // Appending theme.Name keeps icons for different themes apart; for a theme named Dark
            // the base string becomes ColumnChartVisualizationDark before ResolveKey adds the
            // grayscale handling.
            string key = this.ResolveKey("ColumnChartVisualization" + theme.Name, applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                // Three columns are added right to left: the shortest in the darker gray, the
                // middle one in the lighter gray, then the tallest in the accent color.
                var surfaces = new CPList();
                // Right column: x 16 to 21, y 9 to 21, the shortest of the three with its bottom
                // on y = 21 like the others.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale),
                        false,
                        "M16.9998075,9 L20.0001925,9 C20.5562834,9 21,9.44882258 21,10.0024733 L21,19.9975267 C21,20.544239 20.5523709,21 20.0001925,21 L16.9998075,21 C16.4437166,21 16,20.5511774 16,19.9975267 L16,10.0024733 C16,9.45576096 16.4476291,9 16.9998075,9 Z"));
                // Middle column: x 9.5 to 14.5, y 6 to 21, taller than the right one and shorter
                // than the accent column.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        false,
                        "M10.4998075,6 L13.5001925,6 C14.0562834,6 14.5,6.45106594 14.5,7.00748397 L14.5,19.992516 C14.5,20.5510798 14.0523709,21 13.5001925,21 L10.4998075,21 C9.94371665,21 9.5,20.5489341 9.5,19.992516 L9.5,7.00748397 C9.5,6.44892021 9.94762906,6 10.4998075,6 Z"));
                // Left column in the theme accent: x 3 to 8, y about 3 to 21; the only part here
                // that changes with the theme, which is why theme.Name is in the key.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(theme.AccentColor.Color, applyGrayScale),
                        false,
                        "M3.99980749,3.00195312 L7.00019251,3.00195312 C7.55628335,3.00195312 8,3.44666416 8,3.99524302 L8,20.0067101 C8,20.555102 7.55237094,21 7.00019251,21 L3.99980749,21 C3.44371665,21 3,20.555289 3,20.0067101 L3,3.99524302 C3,3.44685113 3.44762906,3.00195312 3.99980749,3.00195312 Z"));

                // Built only after all three parts are in the list; the list is handed over whole.
                icon = new PathIcon(0, 24, surfaces);
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "Grid"
        /// </summary>
        /// <param name="contextId">The id of the context</param>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetGridVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // Only the header band uses the theme, yet the whole icon is cached per theme name
            // because that band's color varies with it.
            var theme = ThemeManager.Theme(contextId);
            // With a theme named Light, the base string is GridVisualizationLight, so a theme
            // switch never returns a grid built with the other theme's header color.
            string key = this.ResolveKey("GridVisualization" + theme.Name, applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                var surfaces = new CPList();
                // Middle row band: a filled rectangle from x 3 to 21 and y 11 to 16, darker than
                // the two bands around it so rows alternate in shade.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale),
                        false,
                        "M3.000000, 11.000000L21.000000, 11.000000L21.000000, 16.000000L3.000000, 16.000000"));
                // Bottom row band from y 16 to 21 with its lower corners rounded by radius 1, in
                // the lighter gray.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        false,
                        "M3,16 L21,16 L21,20 C21,20.5522847 20.5522847,21 20,21 L4,21 C3.44771525,21 3,20.5522847 3,20 L3,16 Z"));
                // Top data row band from y 6 to 11 in the lighter gray; it meets the accent header
                // at y = 6 added last below.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        false,
                        "M3.000000, 6.000000L21.000000, 6.000000L21.000000, 11.000000L3.000000, 11.000000"));
                // Nine cell marks follow, one per cell of a three by three layout: rows at y 18.5,
                // 13.5 and 8.5, columns spanning x 16 to 19, 10.5 to 13.5 and 5 to 8, each a short
                // horizontal stroke with round cap and join in one dark color.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M16,18.5 L19,18.5"));
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M10.5,18.5 L13.5,18.5"));
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M5,18.5 L8,18.5"));
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M16,13.5 L19,13.5"));
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M10.5,13.5 L13.5,13.5"));
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M5,13.5 L8,13.5"));
                // Marks for the top data row at y = 8.5 start here, again in right, middle, left
                // order like the two rows above.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M16,8.5 L19,8.5"));
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M10.5,8.5 L13.5,8.5"));
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M5,8.5 L8,8.5"));
                // Header band from x 3 to 21 and y 3 to 6 with rounded top corners, in the theme
                // accent; it is the last part appended, after all bands and marks.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(theme.AccentColor.Color, applyGrayScale),
                        false,
                        "M4,3 L20,3 C20.5522847,3 21,3.44771525 21,4 L21,6 L3,6 L3,4 C3,3.44771525 3.44771525,3 4,3 Z"));

                // The finished grid holds thirteen parts: three row bands, nine cell marks and the
                // header.
                icon = new PathIcon(0, 24, surfaces);
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "Linear Gauge"
        /// </summary>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetLinearGaugeVisualizationIcon(bool applyGrayScale)
        {
            // No contextId and no theme name in the key, because all three bars use fixed colors.
            string key = this.ResolveKey("LinearGaugeVisualization", applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                var surfaces = new CPList();
                // Bottom bar spans the full width from x 3 to 21 at y 16 to 21 with corners
                // rounded by about 1.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale),
                        false,
                        "M21,16.9998075 L21,20.0001925 C21,20.5562834 20.5552407,21 20.0066023,21 L3.99339768,21 C3.44494629,21 3,20.5523709 3,20.0001925 L3,16.9998075 C3,16.4437166 3.44475929,16 3.99339768,16 L20.0066023,16 C20.5550537,16 21,16.4476291 21,16.9998075 Z"));
                // Top bar from x 3 to 11 at y 3 to 8, the shortest of the three bars.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 255, 89, 89), applyGrayScale),
                        false,
                        "M11,3.99980749 L11,7.00019251 C11,7.55628335 10.5536144,8 10.0029699,8 L3.99703014,8 C3.45303631,8 3,7.55237094 3,7.00019251 L3,3.99980749 C3,3.44371665 3.4463856,3 3.99703014,3 L10.0029699,3 C10.5469637,3 11,3.44762906 11,3.99980749 Z"));
                // Middle bar from x 3 to 18 at y 9.5 to 14.5; all three bars start at x = 3, so
                // only their lengths and colors differ.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 249, 207, 109), applyGrayScale),
                        false,
                        "M18,10.4998075 L18,13.5001925 C18,14.0562834 17.5489341,14.5 16.992516,14.5 L4.00748397,14.5 C3.44892021,14.5 3,14.0523709 3,13.5001925 L3,10.4998075 C3,9.94371665 3.45106594,9.5 4.00748397,9.5 L16.992516,9.5 C17.5510798,9.5 18,9.94762906 18,10.4998075 Z"));

                icon = new PathIcon(0, 24, surfaces);
                // Cached under the key without a theme name, so this icon is shared by every
                // context.
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "FunnelChartVisualization"
        /// </summary>
        /// <param name="contextId">The id of the context</param>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetFunnelChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // The theme supplies the color of the widest funnel band, so it is read before the key
            // is built.
            var theme = ThemeManager.Theme(contextId);
            // With a theme named Dark the base string is FunnelChartVisualizationDark.
            string key = this.ResolveKey("FunnelChartVisualization" + theme.Name, applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                var surfaces = new CPList();
                // Narrow bottom spout: it starts on the line y = 16 between x 9 and 15 and curves
                // to a rounded point near y = 20.7.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale),
                        false,
                        "M9,16 L15,16 L12.8944272,20.2111456 C12.6474379,20.7051241 12.0467649,20.9053485 11.5527864,20.6583592 C11.359259,20.5615955 11.2023365,20.404673 11.1055728,20.2111456 L9,16 Z"));
                // Middle band: a trapezoid from y = 10 (x 6 to 18) to y = 16 (x 9 to 15), sharing
                // its edges with the spout below and the top band above.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        false,
                        "M9.000000, 16.000000L6.000000, 10.000000L18.000000, 10.000000L15.000000, 16.000000"));
                // Widest top band in the theme accent, from y = 4 to y = 10, with rounded outer
                // corners at its upper edge.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(theme.AccentColor.Color, applyGrayScale),
                        false,
                        "M18,10 L6,10 L3.7236068,5.4472136 C3.47661755,4.9532351 3.6768419,4.35256206 4.17082039,4.10557281 C4.30967583,4.03614509 4.46278889,4 4.61803399,4 L19.381966,4 C19.9342508,4 20.381966,4.44771525 20.381966,5 C20.381966,5.1552451 20.3458209,5.30835816 20.2763932,5.4472136 L18,10 Z"));

                icon = new PathIcon(0, 24, surfaces);
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "KpiVisualization"
        /// </summary>
        /// <param name="contextId">The id of the context</param>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetKpiVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // The theme accent colors the first part, so the key below includes theme.Name.
            var theme = ThemeManager.Theme(contextId);
            string key = this.ResolveKey("KpiVisualization" + theme.Name, applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                var surfaces = new CPList();
                // One path with several subpaths, each starting with M and the closed ones ending
                // in Z, all drawn as one part in the theme accent and placed toward the right
                // side, with x from 18 to 22.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(theme.AccentColor.Color, applyGrayScale),
                        false,
                        "M19.7943368,10.9925484 C19.7943368,11.5886736 19.4485842,11.9940387 18.8941878,11.9940387 C18.3457526,11.9940387 18,11.5886736 18,10.9925484 C18,10.3964232 18.3457526,9.99105812 18.8941878,9.99105812 C19.4485842,9.99105812 19.7943368,10.3964232 19.7943368,10.9925484 Z M18.6080477,13.6453055 L21.0700447,10.1222057 C21.1117735,10.0566319 21.171386,10.0268256 21.2309985,10.0268256 C21.3502235,10.0268256 21.4336811,10.1102832 21.4336811,10.2116244 C21.4336811,10.2593145 21.4217586,10.3010432 21.3859911,10.3546945 L18.923994,13.8777943 C18.8822653,13.9433681 18.8226528,13.9731744 18.7630402,13.9731744 C18.6438152,13.9731744 18.5603577,13.8897168 18.5603577,13.7883756 C18.5603577,13.7406855 18.5722802,13.6989568 18.6080477,13.6453055 Z M18.4232489,10.9925484 C18.4232489,11.3740686 18.6020864,11.5886736 18.8941878,11.5886736 C19.1922504,11.5886736 19.3710879,11.3740686 19.3710879,10.9925484 C19.3710879,10.6169896 19.1922504,10.3964232 18.8941878,10.3964232 C18.6020864,10.3964232 18.4232489,10.6169896 18.4232489,10.9925484 Z M21.099851,12.0059613 C21.6542474,12.0059613 22,12.4113264 22,13.0074516 C22,13.6035768 21.6542474,14.0089419 21.099851,14.0089419 C20.5514158,14.0089419 20.2056632,13.6035768 20.2056632,13.0074516 C20.2056632,12.4113264 20.5514158,12.0059613 21.099851,12.0059613 Z M21.099851,13.6035768 C21.3979136,13.6035768 21.5767511,13.3889717 21.5767511,13.0074516 C21.5767511,12.6318927 21.3979136,12.4113264 21.099851,12.4113264 C20.8077496,12.4113264 20.6289121,12.6318927 20.6289121,13.0074516 C20.6289121,13.3889717 20.8077496,13.6035768 21.099851,13.6035768 Z"));
                // A second multi-subpath part in a fixed gray placed to the left, with x from 2 to
                // about 14.3 and y from 8 to about 15.4; these two parts are the whole icon.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale),
                        false,
                        "M4.32653061,12.4489796 L3.53061224,13.3061224 L3.53061224,15.4285714 L2,15.4285714 L2,8 L3.53061224,8 L3.53061224,11.3673469 L4.20408163,10.4438776 L6.09693878,8 L7.97959184,8 L5.34183673,11.3010204 L8.05612245,15.4285714 L6.23469388,15.4285714 L4.32653061,12.4489796 Z M10.1632653,12.8112245 L10.1632653,15.4285714 L8.63265306,15.4285714 L8.63265306,8 L11.5306122,8 C12.0884382,8 12.5790795,8.1020398 13.002551,8.30612245 C13.4260225,8.5102051 13.7516995,8.80016819 13.9795918,9.17602041 C14.2074841,9.55187263 14.3214286,9.97958944 14.3214286,10.4591837 C14.3214286,11.1870785 14.0722814,11.7610523 13.5739796,12.1811224 C13.0756778,12.6011926 12.3860588,12.8112245 11.505102,12.8112245 L10.1632653,12.8112245 Z M10.1632653,11.5714286 L11.5306122,11.5714286 C11.9353762,11.5714286 12.2440466,11.4761914 12.4566327,11.2857143 C12.6692188,11.0952371 12.7755102,10.823131 12.7755102,10.4693878 C12.7755102,10.1054404 12.6683684,9.81122561 12.4540816,9.58673469 C12.2397948,9.36224378 11.9438794,9.24659867 11.5663265,9.23979592 L10.1632653,9.23979592 L10.1632653,11.5714286 Z M17,15.4285714 L15.4693878,15.4285714 L15.4693878,8 L17,8 L17,15.4285714 Z"));

                // Built with two parts only, after both compound paths are in the list.
                icon = new PathIcon(0, 24, surfaces);
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "LineChartVisualization"
        /// </summary>
        /// <param name="contextId">The id of the context</param>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetLineChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // The whole line icon uses only the theme accent, so every part changes with the theme
            // and the key carries theme.Name.
            var theme = ThemeManager.Theme(contextId);
            string key = this.ResolveKey("LineChartVisualization" + theme.Name, applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                var surfaces = new CPList();
                // Resolved once and reused by all five parts, so ResolveColor runs a single time
                // per build here rather than once per part.
                int color = this.ResolveColor(theme.AccentColor.Color, applyGrayScale);
                // The polyline passes through (3,15.5), (8,11.5), (13,15.5) and (21,7.5); it is
                // built with true and round cap and join, the only part here built that way.
                surfaces.Add(
                    new PathIconPart(
                        color,
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M3.000000, 15.500000L8.000000, 11.500000L13.000000, 15.500000L21.000000, 7.500000"));
                // Dot centered on (8,11.5), the second point of the line, radius 1.5.
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M6.5,11.5 C6.5,10.67165 7.1715,10 8.00005,10 C8.8285,10 9.5,10.67165 9.5,11.5 C9.5,12.32835 8.8285,13 8.00005,13 C7.1715,13 6.5,12.32835 6.5,11.5 Z"));
                // Dot centered on (13,15.5), the third point of the line.
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M11.5,15.5 C11.5,14.67165 12.1715,14 13.00005,14 C13.8285,14 14.5,14.67165 14.5,15.5 C14.5,16.32835 13.8285,17 13.00005,17 C12.1715,17 11.5,16.32835 11.5,15.5 Z"));
                // Dot centered on (20.5,8), a little away from the line's end at (21,7.5).
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M19,8 C19,7.17165 19.6715,6.5 20.50005,6.5 C21.3285,6.5 22,7.17165 22,8 C22,8.82835 21.3285,9.5 20.50005,9.5 C19.6715,9.5 19,8.82835 19,8 Z"));
                // Dot centered on (3,15.5), the line's first point; it is added last, so the dots
                // are not in the same order as the points of the line.
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M1.5,15.5 C1.5,14.67165 2.1715,14 3.00005,14 C3.8285,14 4.5,14.67165 4.5,15.5 C4.5,16.32835 3.8285,17 3.00005,17 C2.1715,17 1.5,16.32835 1.5,15.5 Z"));

                icon = new PathIcon(0, 24, surfaces);
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "Doughnut Chart"
        /// </summary>
        /// <param name="contextId">The id of the context</param>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetDoughnutChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // The largest arc takes the theme accent, so the theme is read first for the key and
            // the color.
            var theme = ThemeManager.Theme(contextId);
            string key = this.ResolveKey("DoughnutChartVisualization" + theme.Name, applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                var surfaces = new CPList();
                // Main ring segment in the accent color, with an outer radius near 9 around
                // (12,12) and an inner cut-out near 5.4, leaving a gap on the right where the two
                // gray segments sit.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(theme.AccentColor.Color, applyGrayScale),
                        false,
                        "M15.91077,15.61188 C14.930175,16.697325 13.521585,17.380245 11.954055,17.380245 C8.99184,17.380245 6.590775,14.94894 6.590775,11.949465 C6.590775,8.950215 8.99184,6.51846 11.954055,6.51846 C12.95409,6.51846 13.88829,6.79962 14.69001,7.282695 L16.697145,4.43271 C15.309885,3.527355 13.66041,3 11.8875,3 C6.979125,3 3,7.028895 3,12.000225 C3,16.970745 6.979125,21 11.8875,21 C14.508165,21 16.862115,19.85061 18.48801,18.02469 L15.91077,15.61188 Z"));
                // Small upper-right segment in the darker gray, bounded by the accent segment's
                // gap edge near (16.7,4.4).
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale),
                        false,
                        "M16.003257,6.97418081 C16.6750243,7.52734881 17.2295459,8.21754629 17.6251196,9.00609053 L21.4795422,7.65344508 C20.7771099,6.07729373 19.7053437,4.70736341 18.3751894,3.65366296 L16.003257,6.97418081 Z"));
                // Right segment in the lighter gray, from about y 8.6 to 18.3, filling the rest of
                // the gap beside the accent segment.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        false,
                        "M17.9193043,9.92028928 C18.1023573,10.5119317 18.2032552,11.1409033 18.2032552,11.7939279 C18.2032552,13.1407943 17.7828995,14.3869192 17.0704712,15.4093819 L20.185601,18.3256836 C21.5070608,16.549767 22.2905029,14.3413121 22.2905029,11.9464721 C22.2905029,10.7679249 22.0966208,9.63633838 21.7459773,8.57737959 L17.9193043,9.92028928 Z"));

                icon = new PathIcon(0, 24, surfaces);
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "Radial Lines Chart"
        /// </summary>
        /// <param name="contextId">The id of the context</param>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetRadialLinesChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // The theme accent colors the data polyline and its dots, while the rings use a fixed
            // gray.
            var theme = ThemeManager.Theme(contextId);
            string key = this.ResolveKey("RadialLinesChartVisualization" + theme.Name, applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                var surfaces = new CPList();
                // Resolved once for the polyline and all five dots; the three rings call
                // ResolveColor separately with a fixed gray.
                int color = this.ResolveColor(theme.AccentColor.Color, applyGrayScale);
                // Outer ring: a circle of radius 9 centered on (12,12), built with true but with
                // no cap or join arguments, unlike the polyline further down.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        true,
                        "M12,21 C16.9705627,21 21,16.9705627 21,12 C21,7.02943725 16.9705627,3 12,3 C7.02943725,3 3,7.02943725 3,12 C3,16.9705627 7.02943725,21 12,21 Z"));
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        true,
                        "M12,17 C14.7614237,17 17,14.7614237 17,12 C17,9.23857625 14.7614237,7 12,7 C9.23857625,7 7,9.23857625 7,12 C7,14.7614237 9.23857625,17 12,17 Z"));
                // Center marker: a circle of radius 1 at (12,12); with the radius 5 circle before
                // it, this gives three concentric gray circles.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        true,
                        "M12,13 C12.5522847,13 13,12.5522847 13,12 C13,11.4477153 12.5522847,11 12,11 C11.4477153,11 11,11.4477153 11,12 C11,12.5522847 11.4477153,13 12,13 Z"));
                // Polyline through (8,9), (4,17), (16,20), (21,10) and (10,3); it stops without
                // returning to its first point.
                surfaces.Add(
                    new PathIconPart(
                        color,
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M8.000000, 9.000000L4.000000, 17.000000L16.000000, 20.000000L21.000000, 10.000000L10.000000, 3.000000"));

                // Dots of radius 1.5 follow, one per polyline vertex, in the order (10.17,3),
                // (4.17,16.68), (15.93,20), (21,10) and (7.68,9.43).
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M8.66943359,3 C8.66943359,2.17165 9.34093359,1.5 10.1694836,1.5 C10.9979336,1.5 11.6694336,2.17165 11.6694336,3 C11.6694336,3.82835 10.9979336,4.5 10.1694836,4.5 C9.34093359,4.5 8.66943359,3.82835 8.66943359,3 Z"));
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M2.67199707,16.684082 C2.67199707,15.855732 3.34349707,15.184082 4.17204707,15.184082 C5.00049707,15.184082 5.67199707,15.855732 5.67199707,16.684082 C5.67199707,17.512432 5.00049707,18.184082 4.17204707,18.184082 C3.34349707,18.184082 2.67199707,17.512432 2.67199707,16.684082 Z"));
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M14.4308268,20 C14.4308268,19.17165 15.1023268,18.5 15.9308768,18.5 C16.7593268,18.5 17.4308268,19.17165 17.4308268,20 C17.4308268,20.82835 16.7593268,21.5 15.9308768,21.5 C15.1023268,21.5 14.4308268,20.82835 14.4308268,20 Z"));
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M19.5,10 C19.5,9.17165 20.1715,8.5 21.00005,8.5 C21.8285,8.5 22.5,9.17165 22.5,10 C22.5,10.82835 21.8285,11.5 21.00005,11.5 C20.1715,11.5 19.5,10.82835 19.5,10 Z"));
                // The dot for the first vertex is added last; its center (7.68,9.43) is offset
                // from the vertex (8,9).
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M6.18237305,9.42651367 C6.18237305,8.59816367 6.85387305,7.92651367 7.68242305,7.92651367 C8.51087305,7.92651367 9.18237305,8.59816367 9.18237305,9.42651367 C9.18237305,10.2548637 8.51087305,10.9265137 7.68242305,10.9265137 C6.85387305,10.9265137 6.18237305,10.2548637 6.18237305,9.42651367 Z"));

                icon = new PathIcon(0, 24, surfaces);
                this._iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Gets visualization icon "Spline Area Chart"
        /// </summary>
        /// <param name="contextId">The id of the context</param>
        /// <param name="applyGrayScale">Apply grayscale to the colors of the icon</param>
        /// <returns></returns>
        public PathIcon GetSplineAreaChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // The accent colors the curve and its dots, so the theme name is part of the key.
            var theme = ThemeManager.Theme(contextId);
            string key = this.ResolveKey("SplineAreaChartVisualization" + theme.Name, applyGrayScale);
            PathIcon icon = this.CheckForIcon(key);

            if (icon == null)
            {
                var surfaces = new CPList();
                // Shared by the curve and all four dots; the filled area below uses its own fixed
                // gray.
                int color = this.ResolveColor(theme.AccentColor.Color, applyGrayScale);
                // Filled area under the curve: it follows a curve from (3,15.17) to (21,6), then
                // closes along x = 21, the bottom edge y = 21 and x = 3.
                surfaces.Add(
                    new PathIconPart(
                        this.ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
                        false,
                        "M3,15.1666667 C3,11.2777778 4.5,9.33333333 7.5,9.33333333 C12,9.33333333 10.875,16.8333333 15.375,16.8333333 C18.375,16.8333333 20.25,13.2222222 21,6 L21,21 L3,21 L3,15.1666667 Z"));
                // Stroked curve drawn over the area; its control points differ slightly from the
                // fill's (15.31 versus 15.17 at the start, 17 versus 16.83 at the dip), so the
                // line and the top of the area do not coincide exactly.
                surfaces.Add(
                    new PathIconPart(
                        color,
                        true,
                        CPStrokeCap.Round,
                        CPStrokeJoin.Round,
                        "M3,15.3076923 C3,11.3589744 4.5,9.38461538 7.5,9.38461538 C12,9.38461538 10.875,17 15.375,17 C18.375,17 20.25,13.3333333 21,6"));
                // Dot at (20.76,6.83), near the curve's end at (21,6).
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M19.262523,6.82571232 C19.262523,5.99736232 19.934023,5.32571232 20.762573,5.32571232 C21.591023,5.32571232 22.262523,5.99736232 22.262523,6.82571232 C22.262523,7.65406232 21.591023,8.32571232 20.762573,8.32571232 C19.934023,8.32571232 19.262523,7.65406232 19.262523,6.82571232 Z"));
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M14.2641314,17 C14.2641314,16.17165 14.9356314,15.5 15.7641814,15.5 C16.5926314,15.5 17.2641314,16.17165 17.2641314,17 C17.2641314,17.82835 16.5926314,18.5 15.7641814,18.5 C14.9356314,18.5 14.2641314,17.82835 14.2641314,17 Z"));
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M5.41233915,9.49620864 C5.41233915,8.66785864 6.08383915,7.99620864 6.91238915,7.99620864 C7.74083915,7.99620864 8.41233915,8.66785864 8.41233915,9.49620864 C8.41233915,10.3245586 7.74083915,10.9962086 6.91238915,10.9962086 C6.08383915,10.9962086 5.41233915,10.3245586 5.41233915,9.49620864 Z"));
                // Dot at (3,15), near the curve's start at (3,15.31); it is added last among the
                // dots.
                surfaces.Add(
                    new PathIconPart(
                        color,
                        false,
                        "M1.5,15 C1.5,14.17165 2.1715,13.5 3.00005,13.5 C3.8285,13.5 4.5,14.17165 4.5,15 C4.5,15.82835 3.8285,16.5 3.00005,16.5 C2.1715,16.5 1.5,15.82835 1.5,15 Z"));

                // Six parts in all: the gray area, the accent curve and four accent dots.
                icon = new PathIcon(0, 24, surfaces);
                this._iconsByKey[key] = icon;
            }

            return icon;
        }
    }
}
