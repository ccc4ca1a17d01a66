/*
 * Builds the icons for several chart and grid visualizations as lists of vector path parts, and
 * caches each finished icon. Every method follows the same steps. It forms a key from a fixed
 * name, the theme name where a theme is used, and the gray-scale flag. It returns whatever
 * CheckForIcon finds for that key. Otherwise it assembles a CPList of PathIconPart objects, wraps
 * it in a PathIcon and stores it in _iconsByKey under that key. Every color passes through
 * ResolveColor with the gray-scale flag, and the theme's accent color is the only color here that
 * depends on the theme.
 */
using Infragistics.Icons;

namespace Infragistics {

	public partial class VizIcons : PathIconsBase {

		#region icons by chart

		/// <summary>
		/// Draws a grid: three stacked background bands from x 3 to 21 (y 6–11, 11–16 and 16–21),
		/// an accent L-shape covering the left column and the top row, and nine short label
		/// strokes, three per band. Label strokes sit at y 8.5, 13.5 and 18.5, the vertical middle
		/// of each band (for the 6–11 band, (6+11)/2 = 8.5). They form three columns, x 7.50–10.07,
		/// 12.21–14.79 and 16.93–19.5, and each is 2.571664 long.
		/// </summary>
		public PathIcon GetPivotVisualizationIcon( string contextId, bool applyGrayScale )
		{
			// The theme supplies both the accent color used below and the name appended to the
			// key, so an icon built with one theme's accent is stored under a different key from
			// another theme's.
			var theme = ThemeManager.Theme( contextId );
			// Example: a theme whose Name is "Dark" gives the base string
			// "PivotVisualizationDark", which is then passed together with the gray-scale flag to
			// ResolveKey.
			var key = ResolveKey( "PivotVisualization" + theme.Name, applyGrayScale );

			// When CheckForIcon returns an icon, the whole build below is skipped and that
			// instance is returned unchanged.
			var icon = this.CheckForIcon( key );

			if ( icon == null )
			{
				// The bottom band's lower corners are quarter circles of radius 1. For example,
				// the corner from (21,20) to (20,21) has control points offset by 0.5522847, the
				// standard cubic Bezier approximation of a circular arc. The accent part is one
				// outline: down the left column x 3–6 to y 21 and across the top row y 3–6 to x
				// 21, with the same radius-1 rounding at (3,21), (3,3) and (21,3). The label
				// strokes use the constructor overload that also takes a round cap and a bevel
				// join.
				var iconParts = new CPList
				{
					new PathIconPart(
					ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale),
					false,
					// meta: top left background group
					"M3.000000, 11.000000" +
					"L21.000000, 11.000000" +
					"L21.000000, 16.000000" +
					"L3.000000, 16.000000"
					),
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
						false,
						// meta: bottom left background group
						"M3,16 L21,16 L21,20 " +
						"C21,20.5522847 20.5522847,21 20,21 L4,21 " +
						"C3.44771525,21 3,20.5522847 3,20 L3,16 Z"
						),
						
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
						false,
						// meta: middle row left background group
						"M3.000000, 6.000000" +
						"L21.000000, 6.000000" +
						"L21.000000, 11.000000" +	
						"L3.000000, 11.000000"
						),
						
					// accent color rectangle for left column
					new PathIconPart(
						ResolveColor(theme.AccentColor.Color, applyGrayScale),
						false,
						// meta: accent color left column
						"M6,6 L6,21 L4,21 C3.44771525,21 3,20.5522847 3,20 L3,4 " +
						"C3,3.44771525 3.44771525,3 4,3 L20,3 " +
						"C20.5522847,3 21,3.44771525 21,4 L21,6 L6,6 Z"
						),
										
					// Measure labels
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M16.928336,18.5 L19.5,18.5"
						),	
						
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M12.2136187,18.5 L14.7852827,18.5"
						),						
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M16.928336,13.5 L19.5,13.5"
						),	
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M12.2136187,13.5 L14.7852827,13.5"
						),
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M16.928336,8.5 L19.5,8.5"
						),
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M12.2136187,8.5 L14.7852827,8.5"
						),
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M7.49890137,18.5 L10.0705654,18.5"
						),	
						
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M7.49890137,13.5 L10.0705654,13.5"
						),						
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						   
						"M7.49890137,8.5 L10.0705654,8.5"
						),						
				};

				// Every method in this file constructs its PathIcon with the same leading
				// arguments, 0 and 24. Only the part list differs.
				icon = new PathIcon(0, 24, iconParts);
				// The icon is stored under the very key that was looked up, which lets a later
				// call with the same theme name and flag get this instance back instead of
				// rebuilding the parts.
				_iconsByKey[key] = icon;
			}

			// The instance just stored in the cache is the one returned, so a caller that alters
			// it also alters what later callers with the same key receive.
			return icon;
		}

		/// <summary>
		/// Draws a pie of radius 9 centred at (12,12): one large accent sector and two smaller
		/// sectors. The smaller sectors' apexes sit just right of the centre, at (13.73,12.25) and
		/// (13.47,11.37), so they stand apart from the accent sector rather than sharing its centre
		/// point.
		/// </summary>
		public PathIcon GetPieChartVisualizationIcon( string contextId, bool applyGrayScale )
		{
			// The theme is read for the accent sector's color and for the key suffix.
			var theme = ThemeManager.Theme( contextId );
			var key = ResolveKey( "PieChartVisualization" + theme.Name, applyGrayScale );
			var icon = this.CheckForIcon(key);

			if ( icon == null )
			{
				// The two smaller sectors come first in the list and the accent sector last. The
				// accent outline starts at the centre and runs out to (16.87,4.43). It then
				// follows four cubic arcs through (12,3), (3,12) and (12,21) to (18.95,17.72), and
				// closes straight back to the centre.
				var iconParts = new CPList
				{
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
						false,
						// meta: light blue top right sector
						"M20.5966115,17.9092071 C21.8642132,16.3719618 22.624908,14.402408 22.624908,12.2542381 " +
						"C22.624908,11.0882661 22.3977693,9.97592668 21.9905817,8.95499674 L13.7285807,12.2542381 L20.5966115,17.9092071 Z"
						),
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale),
						false,
						// meta: dark blue top right sector
						"M21.8049003,8.0409289 C21.1077698,6.29868111 19.8819828,4.82623275 18.3233452,3.82165527 " +
						"L13.4657503,11.37146 L21.8049003,8.0409289 Z"
						),
						
					// accent color sector
					new PathIconPart(
						ResolveColor(theme.AccentColor.Color, applyGrayScale),
						false,
						// meta: accent color pie section, clockwise from top
						"M11.999483,11.9999754 L16.8697404,4.43252714 " +
						"C15.4651331,3.52702936 13.7945736,3 11.999483,3 " +
						"C7.02921649,3 3,7.02872408 3,11.9999754 " +
						"C3,16.9707835 7.02921649,21 11.999483,21 " +
						"C14.79816,21 17.2976963,19.7227798 18.9480669,17.7204327 L11.999483,11.9999754 Z"
						)
				};

				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Takes no context id. Nothing in this icon reads a theme, so the key is built from the
		/// fixed name and the gray-scale flag alone, and all six strokes use fixed colors.
		/// </summary>
		public PathIcon GetOhlcChartVisualizationIcon( bool applyGrayScale)
		{
			var key = ResolveKey( "OhlcChartVisualization", applyGrayScale );
			var icon = this.CheckForIcon(key);

			if (icon == null)
			{
				// Two bars of three strokes each. The left bar is a vertical at x 7 from y 3 to
				// 15, with a tick to its left at y 13 and one to its right at y 6. The right bar
				// is a vertical at x 18 from y 7 to 21, with a right tick at y 18 and a left tick
				// at y 12. The first three strokes share one color and the last three another, and
				// each stroke passes its color through ResolveColor separately.
				var iconParts = new CPList
				{
					// meta: left data point on line graph
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale),				
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						// left data point measure
						"M7,3 L7,15"
						),
					
					// green close
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale),				
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
									
						"M4,13 L7,13"
						),
					
					// green open
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,

						"M7,6 L10,6"
						),
					
					// meta: right data point on line graph
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 255, 89, 89), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						"M18,7 L18,21"
						),
					
					// red close
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 255, 89, 89), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						
						"M18,18 L21,18"
						),
					
					//red open
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 255, 89, 89), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						
						"M15,12 L18,12"
						)
				};

				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Draws three concentric rings as a polar grid, a five-vertex accent polyline over them,
		/// and a round accent marker near each vertex.
		/// </summary>
		public PathIcon GetPolarLinesChartVisualizationIcon(string contextId, bool applyGrayScale)
		{
			var theme = ThemeManager.Theme( contextId );
			var key = ResolveKey( "PolarLinesChartVisualization" + theme.Name, applyGrayScale );
			var icon = this.CheckForIcon( key );

			if (icon == null)
			{
				// The rings are circles of radius 9, 5 and 1 around (12,12), each built from four
				// cubic arcs. For radius 9 the control offset is 9 × 0.5522847 ≈ 4.9705627, which
				// gives the 16.9705627 and 7.02943725 coordinates. The ring parts pass true
				// without a cap or join, the polyline passes true with round caps and bevel joins,
				// and the markers pass false. The markers are circles of radius 1.5 (offset
				// 0.82835 ≈ 1.5 × 0.5522847) centred near (8,9), (4,16), (13,19), (16,6) and
				// (20,9), the polyline's vertices in order.
				var iconParts = new CPList
						{
							// outer circle - meta:light gray big circle
							new PathIconPart(
								ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
								true,
								"M12,21 C16.9705627,21 21,16.9705627 21,12 C21,7.02943725 16.9705627,3 12,3 " +
								"C7.02943725,3 3,7.02943725 3,12 C3,16.9705627 7.02943725,21 12,21 Z"
								),
													
							// middle ring - meta:light gray medium circle
							new PathIconPart(
									ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
								true,
								"M12,17 C14.7614237,17 17,14.7614237 17,12 C17,9.23857625 14.7614237,7 12,7 " +
								"C9.23857625,7 7,9.23857625 7,12 C7,14.7614237 9.23857625,17 12,17 Z"
								),

							// center ring - meta:light gray small circle
							new PathIconPart(
									ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
								true,
								"M12,13 C12.5522847,13 13,12.5522847 13,12 C13,11.4477153 12.5522847,11 12,11 " +
								"C11.4477153,11 11,11.4477153 11,12 C11,12.5522847 11.4477153,13 12,13 Z"
								),
							
							// meta: accent color line from clockwise left data point
							new PathIconPart(
									ResolveColor(theme.AccentColor.Color, applyGrayScale),
									true,
									CPStrokeCap.Round,
									CPStrokeJoin.Bevel,
								"M8.000000, 9.000000" +
								"L4.000000, 16.000000" +
								"L13.000000, 19.000000" +
								"L16.000000, 6.000000" +
								"L20.000000, 9.000000"
								),
							
							// meta: solid accent color data points
							new PathIconPart(
									ResolveColor(theme.AccentColor.Color, applyGrayScale),
								false,
								// data point 1
								"M6.421875,9 C6.421875,8.17165 7.093375,7.5 7.921925,7.5 C8.750375,7.5 9.421875,8.17165 9.421875,9 " +
								"C9.421875,9.82835 8.750375,10.5 7.921925,10.5 C7.093375,10.5 6.421875,9.82835 6.421875,9 Z"
								),
							
							new PathIconPart(
									ResolveColor(theme.AccentColor.Color, applyGrayScale),
								false,
								// data point 2
								"M2.5,15.8880615 C2.5,15.0597115 3.1715,14.3880615 4.00005,14.3880615 " +
								"C4.8285,14.3880615 5.5,15.0597115 5.5,15.8880615 C5.5,16.7164115 4.8285,17.3880615 4.00005,17.3880615 " +
								"C3.1715,17.3880615 2.5,16.7164115 2.5,15.8880615 Z"
								),
							
							new PathIconPart(
									ResolveColor(theme.AccentColor.Color, applyGrayScale),
								false,
								// data point 3
								"M11.5,18.8880615 C11.5,18.0597115 12.1715,17.3880615 13.00005,17.3880615 " +
								"C13.8285,17.3880615 14.5,18.0597115 14.5,18.8880615 C14.5,19.7164115 13.8285,20.3880615 13.00005,20.3880615 " +
								"C12.1715,20.3880615 11.5,19.7164115 11.5,18.8880615 Z"
								),
							
							new PathIconPart(
									ResolveColor(theme.AccentColor.Color, applyGrayScale),
								false,
								// data point 4
								"M14.5,6 C14.5,5.17165 15.1715,4.5 16.00005,4.5 C16.8285,4.5 17.5,5.17165 17.5,6 C17.5,6.82835 16.8285,7.5 16.00005,7.5 " +
								"C15.1715,7.5 14.5,6.82835 14.5,6 Z"
								),
							
							new PathIconPart(
									ResolveColor(theme.AccentColor.Color, applyGrayScale),
								false,
								// data point 5
								"M18.9399414,9 C18.9399414,8.17165 19.6114414,7.5 20.4399914,7.5 C21.2684414,7.5 21.9399414,8.17165 21.9399414,9 " +
								"C21.9399414,9.82835 21.2684414,10.5 20.4399914,10.5 C19.6114414,10.5 18.9399414,9.82835 18.9399414,9 Z"
								)
						};

				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Draws two stacked panels, y 3–12 and y 12–21, each holding the same small line shape.
		/// The accent column at x 3–6 is listed last, after both panels and both lines.
		/// </summary>
		public PathIcon GetSparklinesVisualizationIcon( string contextId, bool applyGrayScale )
		{
			var theme = ThemeManager.Theme( contextId );
			var key = ResolveKey( "SparklinesVisualization" + theme.Name, applyGrayScale );
			var icon = this.CheckForIcon( key );

			if ( icon == null )
			{
				// The second line is the first shifted down by 9, matching the panel height. Its
				// points (8.5,18), (12.14,15), (14.86,18) and (18.5,15) are the first line's
				// (8.5,9), (12.14,6), (14.86,9) and (18.5,6) plus 9 in y. In each line, the first
				// curve repeats its end point as its second control point, and the second curve
				// repeats its start point as its first control point.
				var iconParts = new CPList
				{
					new PathIconPart(
					ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale),
					false,
					// meta: top right background group
					"M4,3 L20,3 C20.5522847,3 21,3.44771525 21,4 L21,12 L3,12 L3,4 C3,3.44771525 3.44771525,3 4,3 Z"
					),
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
						false,
						// meta: bottom right background group
						"M3,12 L21,12 L21,20 " +
						"C21,20.5522847 20.5522847,21 20,21 L4,21 " +
						"C3.44771525,21 3,20.5522847 3,20 L3,12 Z"
						),
					
					// Line charts
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,

						"M8.5,9 " +
						"C10.9242424,7 12.1363636,6 12.1363636,6 " +
						"C12.1363636,6 13.0454545,7 14.8636364,9 " +
						"L18.5,6"
						),
					
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale),
						true,
						CPStrokeCap.Round,
						CPStrokeJoin.Bevel,
						"M8.5,18 " +
						"C10.9242424,16 12.1363636,15 12.1363636,15 " +
						"C12.1363636,15 13.0454545,16 14.8636364,18 " +
						"L18.5,15"
						),
					
					new PathIconPart(
						ResolveColor(theme.AccentColor.Color, applyGrayScale),
						false,
						// meta: accent color left column
						"M3,20 L3,4 C3,3.44771525 3.44771525,3 4,3" +
						" L6,3 L6,21 L4,21 C3.44771525,21 3,20.5522847 3,20 Z"
						)
				};
				
				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Draws seven filled dots of radius 1.5, all in the theme's accent color, scattered over
		/// three columns.
		/// </summary>
		public PathIcon GetScatterChartVisualizationIcon(string contextId, bool applyGrayScale)
		{
			var theme = ThemeManager.Theme( contextId );
			var key = ResolveKey( "ScatterChartVisualization" + theme.Name, applyGrayScale );

			var icon = this.CheckForIcon(key);

			if (icon == null)
			{
				// The accent is resolved once here and the same value is shared by all seven dots,
				// so every dot follows the theme and the gray-scale flag together.
				var darkBlue = ResolveColor(theme.AccentColor.Color, applyGrayScale);

				// Dot centres in list order are (12,19.5), (12,14.5), (12,4.5), (4.5,11.5),
				// (4.5,17.5), (19.5,13.5) and (19.5,9.5). Each dot spans 3 units; the first runs
				// from x 10.5 to 13.5 and from y 18 to 21.
				var iconParts = new CPList
				{
					// dots
					new PathIconPart(
							darkBlue,																				
							false,
							"M10.5,19.5 C10.5,18.67165 11.1715,18 12.00005,18" +
							" C12.8285,18 13.5,18.67165 13.5,19.5 C13.5,20.32835 12.8285,21 12.00005,21 C11.1715,21 10.5,20.32835 10.5,19.5 Z"
							),
					
					new PathIconPart(
							darkBlue,
							false,
							"M10.5,14.5 C10.5,13.67165 11.1715,13 12.00005,13" +
							" C12.8285,13 13.5,13.67165 13.5,14.5 C13.5,15.32835 12.8285,16 12.00005,16 C11.1715,16 10.5,15.32835 10.5,14.5 Z"
							),
					
					new PathIconPart(
							darkBlue,						
							false,
							"M10.5,4.5 C10.5,3.67165 11.1715,3 12.00005,3" +
							" C12.8285,3 13.5,3.67165 13.5,4.5 C13.5,5.32835 12.8285,6 12.00005,6 C11.1715,6 10.5,5.32835 10.5,4.5 Z"
							),
					
					new PathIconPart(
							darkBlue,
							false,
							"M3,11.5 C3,10.67165 3.6715,10 4.50005,10" +
							" C5.3285,10 6,10.67165 6,11.5 C6,12.32835 5.3285,13 4.50005,13 C3.6715,13 3,12.32835 3,11.5 Z"
							),
					
					new PathIconPart(
							darkBlue,
							false,
							"M3,17.5 C3,16.67165 3.6715,16 4.50005,16" +
							" C5.3285,16 6,16.67165 6,17.5 C6,18.32835 5.3285,19 4.50005,19 C3.6715,19 3,18.32835 3,17.5 Z"
							),
					
					new PathIconPart(
							darkBlue,
							false,
							"M18,13.5 C18,12.67165 18.6715,12 19.50005,12" +
							" C20.3285,12 21,12.67165 21,13.5 C21,14.32835 20.3285,15 19.50005,15 C18.6715,15 18,14.32835 18,13.5 Z"
							),
					
					new PathIconPart(
							darkBlue,
							false,
							"M18,9.5 C18,8.67165 18.6715,8 19.50005,8" +
							" C20.3285,8 21,8.67165 21,9.5 C21,10.32835 20.3285,11 19.50005,11 C18.6715,11 18,10.32835 18,9.5 Z"
							)
				};

				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Draws three filled layers that all share the bottom edge at y 21, with rounded bottom
		/// corners. The accent layer's ridge climbs from about y 13 on the left to about 3.6 at the
		/// right. The two fixed-color layers have ridges from y 15.9 to 11 and from 18.5 to 16.
		/// </summary>
		public PathIcon GetStackedAreaChartVisualizationIcon( string contextId, bool applyGrayScale)
		{
			var theme = ThemeManager.Theme(contextId);
			var key = ResolveKey("StackedAreaChartVisualization" + theme.Name, applyGrayScale );
			var icon = this.CheckForIcon(key);

			if (icon == null)
			{
				// The list order is accent first, then the 221 layer, then the 187 layer. Each
				// later layer's top edge lies lower than the one before, so all three ridges
				// remain visible if parts are painted in list order. The inline notes about
				// covering or staying under a neighbouring stroke rely on that placement.
				var iconParts = new CPList
				{
				// purple bottom mountain range			
				new PathIconPart( 
					ResolveColor(theme.AccentColor.Color, applyGrayScale),
					false,
					// mountain top purple line followed by background color trough	
					"M3,12.9975446 " +
					"C3,12.446616 3.3698416,11.7474253 3.81800639,11.4413616 L6.03916284,9.92447472 " +
					"C6.4909353,9.61594727 7.28864815,9.49212632 7.81150349,9.64516133 L10.402835,10.4036205 " +
					"C10.9298992,10.5578874 11.6807981,10.3829944 12.0901872,10.0035577 L15.1241512,7.19156957 " +
					"C15.5289859,6.81635408 16.2270289,6.25959436 16.683454,5.94788905 L20.1737153,3.56429277 " +
					"C20.6300597,3.25264248 21,3.44494629 21,3.99339768 L21,20.0066023 C21,20.5552407 20.5550537,21 20.0066023,21 " +
					"L3.99339768,21 C3.44475929,21 3,20.5536886 3,20.0024554 L3,12.9975446 Z"
				),
				
				// gray top mountain range
				new PathIconPart(
					ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false,
					// top mountain range, body first, vertices are just a little off (by pixel or two) to cover purple mountain range's stroke
					"M3,15.89368 " +
					"L5.92345615,14.7647984 C6.43913165,14.5656722 7.28864815,14.5062535 7.83360221,14.6350848 " +
					"L10.3807363,15.2372467 C10.9200053,15.364734 11.7408367,15.2503974 12.2248145,14.9757977 " +
					"L14.989524,13.4071551 C15.4687112,13.1352736 16.2780287,12.7581681 16.8004437,12.5636533 L21,11 " +
					"L21,20.0046024 C21,20.5543453 20.5550537,21 20.0066023,21 L3.99339768,21 C3.44475929,21 3,20.5468482 3,19.9911555 " +
					"L3,15.89368 Z"
				),
				
				// bottom gray mountain range (towards front)
				new PathIconPart(
					ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale), false,
					// gray mountain range body first, vertices follow off by a pixel or two to keep under solid top layers
					"M3,18.5000444 " +
					"L5.87386244,17.9677851 C6.41692779,17.8672057 7.28864815,17.8884158 7.83360221,18.0181828 " +
					"L10.3807363,18.6247187 C10.9200053,18.753132 11.7565142,18.6670673 12.2678114,18.4235925 " +
					"L14.9465271,17.1480136 C15.4494609,16.9085213 16.2956441,16.6534673 16.8487587,16.5766359 L21,16 " +
					"L21,20.0001925 C21,20.5523709 20.5550537,21 20.0066023,21 L3.99339768,21 C3.44475929,21 3,20.553058 3,19.997577 " +
					"L3,18.5000444 Z"
				)
				};

				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		}	

		/// <summary>
		/// Draws one stroked stepped polyline with round caps and bevel joins. It runs from (3,18)
		/// to (9,18), up to y 5, across to x 15, down to y 12 and out to (20,12).
		/// </summary>
		public PathIcon GetStepLineChartVisualizationIcon(string contextId, bool applyGrayScale)
		{
			var theme = ThemeManager.Theme( contextId );
			var key = ResolveKey("StepLineChartVisualization" + theme.Name, applyGrayScale );
			var icon = this.CheckForIcon(key);

			if ( icon == null )
			{
				var iconParts = new CPList
				{
					new PathIconPart(
						ResolveColor(theme.AccentColor.Color, applyGrayScale), 
						true, CPStrokeCap.Round, CPStrokeJoin.Bevel,
						// meta: the dark blue stair steps
						"M3.000000, 18.000000" +
						"L9.000000, 18.000000" +
						"L9.000000, 5.000000" +
						"L15.000000, 5.000000" + 
						"L15.000000, 12.000000" +
						"L20.000000, 12.000000"
						)
				};

				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Draws a rounded square background from 3 to 21 on both axes, the accent column at x 3–6,
		/// and a filled text outline in a fixed dark color.
		/// </summary>
		public PathIcon GetSingleRowVisualizationIcon(string contextId, bool applyGrayScale )
		{
			var theme = ThemeManager.Theme( contextId );
			var key = ResolveKey( "SingleRowVisualization" + theme.Name, applyGrayScale );
			var icon = this.CheckForIcon(key);

			if (icon == null)
			{
				// The text color is resolved once, outside the list, and used by the single text
				// part. It does not come from the theme, so only the accent part differs between
				// themes.
				var darkText = ResolveColor(ColorUtility.CreateColor( 255, 74, 74, 74 ), applyGrayScale);
				// The text part is one filled path made of several closed subpaths, each ending in
				// Z before the next M. All of its points lie between x 8 and 19 and between y 9
				// and 14.36.
				var iconParts = new CPList
				{
					// gray background
					new PathIconPart(
							ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale),
							false,
							"M4,3 L20,3 C20.5522847,3 21,3.44771525 21,4 L21,20" +
							" C21,20.5522847 20.5522847,21 20,21 L4,21 C3.44771525,21 3,20.5522847 3,20 L3,4" +
							" C3,3.44771525 3.44771525,3 4,3 Z"
							),
					
					//accent color
					new PathIconPart(
						ResolveColor(theme.AccentColor.Color, applyGrayScale),
						false,
						"M3,20 L3,4 C3,3.44771525 3.44771525,3 4,3" +
						" L6,3 L6,21 L4,21 C3.44771525,21 3,20.5522847 3,20 Z"
						),
					
					// single row 123
					new PathIconPart(
						darkText,
						false,
							"M10.3052862,14.2849546 C10.2594096,14.1954953 10.2261496,14.0842463 10.2055052,13.9512043" +
							" C9.96465316,14.2195822 9.65155025,14.3537692 9.26618705,14.3537692 C8.9014683,14.3537692 8.59926092,14.2482546" +
							" 8.35955583,14.0372224 C8.11985075,13.8261902 8,13.56011 8,13.238974 C8,12.8444355 8.14622938,12.5416547" +
							" 8.43869252,12.3306225 C8.73115567,12.1195902 9.15378725,12.0129288 9.70659994,12.010635" +
							" L10.1642165,12.010635 L10.1642165,11.79731 C10.1642165,11.6252728 10.1200609,11.4876452 10.0317485,11.3844229" +
							" C9.94343611,11.2812006 9.80408812,11.2295902 9.61370034,11.2295902 C9.44625086,11.2295902 9.31493114,11.2697316" +
							" 9.21973725,11.3500156 C9.12454337,11.4302996 9.07694714,11.5404018 9.07694714,11.6803253 L8.08257742,11.6803253" +
							" C8.08257742,11.4647054 8.14909745,11.2651453 8.28213951,11.081639 C8.41518156,10.8981327 8.60327269,10.7541972" +
							" 8.84641852,10.649828 C9.08956435,10.5454588 9.36252586,10.4932749 9.66531123,10.4932749 C10.1240769,10.4932749" +
							" 10.4882168,10.6085381 10.7577416,10.8390679 C11.0272665,11.0695976 11.1620269,11.3935961 11.1620269,11.8110729" +
							" L11.1620269,13.4247732 C11.1643207,13.7780228 11.2136373,14.0452498 11.3099781,14.2264623" +
							" L11.3099781,14.2849546 L10.3052862,14.2849546 Z M9.48295277,13.5933688 C9.6297578,13.5933688 9.76509165,13.5606822" +
							" 9.8889584,13.4953081 C10.0128251,13.429934 10.1045769,13.3421964 10.1642165,13.2320926 L10.1642165,12.5921176" +
							" L9.79261808,12.5921176 C9.29485728,12.5921176 9.02992405,12.7641522 8.99781045,13.1082265" +
							" L8.99436972,13.1667188 C8.99436972,13.2905855 9.03795181,13.3926594 9.1251173,13.4729434" +
							" C9.21228278,13.5532274 9.33156008,13.5933688 9.48295277,13.5933688 Z M15.2805755,12.4579293 C15.2805755,13.0543247" +
							" 15.15327,13.5193915 14.898655,13.8531436 C14.64404,14.1868956 14.2885019,14.3537692 13.83203,14.3537692" +
							" C13.4283162,14.3537692 13.1060381,14.1989381 12.8651861,13.8892712 L12.8204567,14.2849546 L11.925868,14.2849546" +
							" L11.925868,9 L12.9202377,9 L12.9202377,10.8958398 C13.1496206,10.6274619 13.4512545,10.4932749 13.8251486,10.4932749" +
							" C14.2793266,10.4932749 14.6354382,10.6601485 14.8934939,10.9939005 C15.1515496,11.3276526" +
							" 15.2805755,11.797307 15.2805755,12.4028777 L15.2805755,12.4579293 Z M14.2862058,12.3856741" +
							" C14.2862058,12.0094862 14.2265672,11.7348043 14.1072881,11.5616203 C13.988009,11.3884362" +
							" 13.8102399,11.3018455 13.5739756,11.3018455 C13.2574273,11.3018455 13.0395168,11.4314449" +
							" 12.9202377,11.6906475 L12.9202377,13.1598373 C13.0418106,13.4213338 13.2620149,13.5520801" +
							" 13.5808571,13.5520801 C13.9019931,13.5520801 14.1130221,13.3938083 14.2139506,13.0772599" +
							" C14.262121,12.9258672 14.2862058,12.6953409 14.2862058,12.3856741 Z M17.4413513,13.5520801" +
							" C17.6248576,13.5520801 17.7739542,13.5016166 17.8886456,13.4006881" +
							" C18.003337,13.2997597 18.0629757,13.1655727 18.0675633,12.9981232 L19,12.9981232" +
							" C18.9977062,13.2504444 18.9288923,13.4815441 18.7935565,13.6914295" +
							" C18.6582206,13.9013148 18.4729967,14.0641742 18.2378793,14.1800125 C18.0027618,14.2958509" +
							" 17.7429896,14.3537692 17.4585549,14.3537692 C16.9263867,14.3537692 16.5066223,14.1846018" +
							" 16.1992493,13.8462621 C15.8918763,13.5079224 15.7381921,13.0405618 15.7381921,12.4441664" +
							" L15.7381921,12.3787926 C15.7381921,11.8053355 15.8907294,11.3477235 16.1958086,11.0059431" +
							" C16.5008878,10.6641626 16.9195052,10.4932749 17.4516734,10.4932749" +
							" C17.9173206,10.4932749 18.2906357,10.6257416 18.5716297,10.8906788" +
							" C18.8526237,11.155616 18.9954123,11.5082868 19,11.9487019 L18.0675633,11.9487019" +
							" C18.0629757,11.7560203 18.003337,11.5994689 17.8886456,11.4790429" +
							" C17.7739542,11.3586169 17.6225638,11.2984048 17.4344698,11.2984048" +
							" C17.2027931,11.2984048 17.0278913,11.3827017 16.9097591,11.5512981" +
							" C16.791627,11.7198945 16.7325618,11.9934294 16.7325618,12.3719112" +
							" L16.7325618,12.4751329 C16.7325618,12.8582023 16.7910535,13.1334576 16.9080388,13.3009071" +
							" C17.025024,13.4683566 17.2027931,13.5520801 17.4413513,13.5520801 Z"
							)
				};

				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Draws a filled stepped silhouette in a fixed color, with an accent stroke along its
		/// stepped top edge.
		/// </summary>
		public PathIcon GetStepAreaChartVisualizationIcon( string contextId, bool applyGrayScale)
		{
			var theme = ThemeManager.Theme(contextId);
			var key = ResolveKey("StepAreaChartVisualization" + theme.Name, applyGrayScale );
			var icon = this.CheckForIcon(key);

			if (icon == null)
			{
				// Both parts share the same first six vertices: (3,16), (9,16), (9,3), (15,3),
				// (15,10) and (21,10). The fill then continues down to (21,21) and across to
				// (3,21), so the stroke traces only the stepped top and not the fill's right side
				// or bottom. Compared with the step-line icon, the levels here are 16, 3 and 10
				// rather than 18, 5 and 12, and the last step reaches x 21 instead of 20.
				var iconParts = new CPList
				{
					new PathIconPart(
						ResolveColor(ColorUtility.CreateColor(255, 216, 216, 216), applyGrayScale), false,
						// meta: the gray squared squigly polygon background layer to the area graph
						"M3.000000, 16.000000" +
								"L9.000000, 16.000000" +
								"L9.000000, 3.000000" +
								"L15.000000, 3.000000" +
								"L15.000000, 10.000000" +
								"L21.000000, 10.000000" +
								"L21.000000, 21.000000" +
								"L3.000000, 21.000000"
						),
					
					new PathIconPart(
						ResolveColor(theme.AccentColor.Color, applyGrayScale), 
						true, CPStrokeCap.Round, CPStrokeJoin.Bevel,
						// meta:the dark blue stair steps
						"M3.000000, 16.000000" +
						"L9.000000, 16.000000" +
						"L9.000000, 3.000000" +
						"L15.000000, 3.000000" + 
						"L15.000000, 10.000000" +
						"L21.000000, 10.000000"
						)
				};

				icon = new PathIcon(0, 24, iconParts);
				_iconsByKey[key] = icon;
			}

			return icon;
		} 
		#endregion
	}
}
