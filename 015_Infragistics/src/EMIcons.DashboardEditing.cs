/*
 * Builds and hands out vector icons for dashboard editing, each made of path parts whose geometry
 * uses standard SVG path syntax (M moves, L draws lines, C draws cubic curves, Z closes a shape).
 * Each getter first asks CheckForIcon for its key. Only when that returns null does it assemble a
 * CPList of PathIconPart objects, wrap them in a PathIcon and store the result in _iconsByKey
 * under that key. Parts are added in a fixed order, and that list goes to PathIcon unchanged.
 * GetLinkIcon is the one getter that builds nothing and forwards to UIPathIcons instead.
 */
using System.Windows;
namespace Infragistics
{
	public partial class EMIcons : PathIconsBase
	{
		/// <summary>
		/// Builds a seven-part icon: a page with a folded corner, a fold flap, four rounded bars
		/// and a tilted outline. It is the only getter here that makes its colors through
		/// ColorUtility.CreateColor; the others pass plain integers.
		/// </summary>
		public PathIcon GetPowerBiIcon()
		{
			PathIcon __return = this.CheckForIcon("PowerBi");
			// A non-null result from CheckForIcon is returned as is, so the parts below are built
			// only when the key yields nothing.
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Outer page outline: it runs from the top-left corner at about (5.27, 1.39) to
				// (14.59, 1.39), cuts diagonally to (20.76, 7.0), then goes down to the bottom
				// edge at y 22.39. Z closes it back to the start.
				listSets.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 193, 8), false, "M20.7636645,6.99823643 L20.7711474,20.3848198 C20.7711474,21.4922621 19.8806833,22.3876941 18.7632381,22.3876941 L5.27906707,22.3876941 C4.16910479,22.3876941 3.27115777,21.4922621 3.27115777,20.3848198 L3.26367488,3.39156612 C3.26367488,2.28412378 4.1566333,1.3886918 5.27158418,1.3886918 L14.5927731,1.3886918 L20.7636645,6.99823643 Z"));
				// The flap triangle fills the cut corner, spanning x 14.63 to 20.77 and y 1.39 to
				// 6.94. It is added after the page, so it follows the page in the list.
				listSets.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, "M20.770898,6.93987122 L16.1664252,6.93987122 C15.3183641,6.93987122 14.6324324,6.31631135 14.6324324,5.55057982 L14.6299381,1.38769411 L20.770898,6.93987122 Z"));
				// First of four capsule-shaped bars; this one is centred on x 8.80 and runs from y
				// 13.97 to 17.62, with rounded ends of radius about 0.8.
				listSets.Add(new PathIconPart(ColorUtility.CreateColor(0, 0, 0, 0), false, "M9.59762921,17.6158038 L9.59762921,13.9690847 C9.59762921,13.5281072 9.24020225,13.1705341 8.79907865,13.1705341 C8.35810112,13.1705341 8.00067416,13.5281072 8.00067416,13.9690847 L8.00067416,17.6158038 C8.00067416,18.0567813 8.35810112,18.4143544 8.79907865,18.4143544 C9.24020225,18.4143544 9.59762921,18.0567813 9.59762921,17.6158038 Z"));
				listSets.Add(new PathIconPart(ColorUtility.CreateColor(0, 0, 0, 0), false, "M6.44111236,17.6927813 L6.44111236,17.6927813 C5.99998876,17.6927813 5.6425618,17.3353544 5.6425618,16.8943768 L5.6425618,14.7876465 C5.6425618,14.346669 5.99998876,13.9890959 6.44111236,13.9890959 C6.88208989,13.9890959 7.23951685,14.346669 7.23951685,14.7876465 L7.23951685,16.8943768 C7.23951685,17.3353544 6.88208989,17.6927813 6.44111236,17.6927813 L6.44111236,17.6927813 Z"));
				// Open outline of a slanted card from (6.08, 8.28) to (18.42, 18.10). The gap near
				// (15.09, 17.59) to (15.09, 18.25) is left by the path itself, where the bar of
				// the next part overlaps it.
				listSets.Add(new PathIconPart(ColorUtility.CreateColor(0, 0, 0, 0), false, "M17.8126067,10.5842645 L7.16210112,7.47419707 C7.08234831,7.45082628 7.00259551,7.43987122 6.92459551,7.43987122 C6.47558427,7.43987122 6.08426966,7.80401729 6.08426966,8.28224201 L6.08426966,13.3095903 L6.71557303,13.3095903 L6.71557303,8.28224201 C6.71557303,8.15180381 6.82410112,8.07117459 6.92474157,8.07117459 C6.94446067,8.07117459 6.96476404,8.07409594 6.98521348,8.08008471 L17.6357191,11.1901521 C17.7249663,11.2162982 17.7873371,11.2994105 17.7873371,11.3923094 L17.7873371,18.0989948 C17.7873371,18.229433 17.678809,18.3102083 17.5783146,18.3102083 C17.5581573,18.3102083 17.5382921,18.307287 17.5176966,18.3011521 L15.0885955,17.5918488 L15.0885955,18.2494443 L17.340809,18.9071858 C17.4205618,18.9304105 17.5001685,18.9413656 17.5783146,18.9413656 C18.0273258,18.9413656 18.4184944,18.5772195 18.4184944,18.0989948 L18.4184944,11.3923094 C18.4184944,11.0182308 18.1717865,10.6891409 17.8126067,10.5842645 Z"));
				listSets.Add(new PathIconPart(ColorUtility.CreateColor(0, 0, 0, 0), false, "M14.3137079,19.1708375 L14.3137079,12.3737364 C14.3137079,11.9327589 13.9562809,11.5751858 13.5153034,11.5751858 C13.0743258,11.5751858 12.7167528,11.9327589 12.7167528,12.3737364 L12.7167528,19.1708375 C12.7167528,19.6119611 13.0743258,19.9693881 13.5153034,19.9693881 C13.9562809,19.9693881 14.3137079,19.6119611 14.3137079,19.1708375 Z"));
				listSets.Add(new PathIconPart(ColorUtility.CreateColor(0, 0, 0, 0), false, "M11.9557416,18.4234105 L11.9557416,13.2073431 C11.9557416,12.7663656 11.5981685,12.4089386 11.157191,12.4089386 C10.7162135,12.4089386 10.3586404,12.7663656 10.3586404,13.2073431 L10.3586404,18.4234105 C10.3586404,18.8643881 10.7162135,19.221815 11.157191,19.221815 C11.5981685,19.221815 11.9557416,18.8643881 11.9557416,18.4234105 Z"));
				// Every getter in this file passes 0 and 24 here except GetDashboardColorIcon,
				// which passes 28.
				__return = new PathIcon(0, 24, listSets);
				// This key is the same literal passed to CheckForIcon above. Changing one without
				// the other makes the lookup and the store use different keys.
				this._iconsByKey["PowerBi"] = __return;
			}
			return __return;
		}
		public PathIcon GetLinkIcon()
		{
			// Nothing is built or stored in this class's _iconsByKey for this icon; the result is
			// whatever UIPathIcons returns for its own GetLinkIcon.
			return UIPathIcons.Icons().GetLinkIcon();
		}
		/// <summary>
		/// Five parts make up this icon: an upper body with a narrow neck, a small dot, a lower
		/// block and two short vertical strokes on that block.
		/// </summary>
		public PathIcon GetThemeIcon()
		{
			PathIcon __return = this.CheckForIcon("Theme");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// The neck runs between x 9.83 and 14.17 near the top and widens at y 11.48 to a
				// band from x 5.33 to 18.67. The band ends at y 15.7814128, the exact y where the
				// block on the next-but-one part begins, so the two shapes meet without a gap.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.2100858,10.426714 L9.83435813,3.43001831 C9.80474271,2.87852818 10.2278058,2.40744904 10.7792959,2.37783361 C10.7971543,2.3768746 10.8150352,2.37639484 10.8329194,2.37639484 L13.1670806,2.37639484 C13.7193654,2.37639484 14.1670806,2.82411009 14.1670806,3.37639484 C14.1670806,3.39427898 14.1666009,3.4121599 14.1656419,3.43001831 L13.7899142,10.426714 C13.7602987,10.9782042 14.1833618,11.4492833 14.7348519,11.4788987 C14.7527103,11.4798577 14.7705912,11.4803375 14.7884754,11.4803375 L17.6666667,11.4803375 C18.2189514,11.4803375 18.6666667,11.9280527 18.6666667,12.4803375 L18.6666667,15.7814128 L5.33333333,15.7814128 L5.33333333,12.4803375 C5.33333333,11.9280527 5.78104858,11.4803375 6.33333333,11.4803375 L9.21152462,11.4803375 C9.76380937,11.4803375 10.2115246,11.0326222 10.2115246,10.4803375 C10.2115246,10.4624534 10.2110449,10.4445724 10.2100858,10.426714 Z"));
				// A closed circle centred on (12, 5.10) with radius about 0.79, sitting inside the
				// neck.
				listSets.Add(new PathIconPart(0, false, "M12,5.89155539 C12.4387595,5.89155539 12.7944444,5.53587051 12.7944444,5.09711097 C12.7944444,4.65835144 12.4387595,4.30266656 12,4.30266656 C11.5612405,4.30266656 11.2055556,4.65835144 11.2055556,5.09711097 C11.2055556,5.53587051 11.5612405,5.89155539 12,5.89155539 Z"));
				// Block from x 5.89 to 18.11 and y 15.78 to 21.34, with corners rounded by 1 unit
				// at the bottom only.
				listSets.Add(new PathIconPart(0, true, "M5.88888889,15.7814128 L18.1111111,15.7814128 L18.1111111,20.3369683 C18.1111111,20.8892531 17.6633959,21.3369683 17.1111111,21.3369683 L6.88888889,21.3369683 C6.33660414,21.3369683 5.88888889,20.8892531 5.88888889,20.3369683 L5.88888889,15.7814128 Z"));
				// Vertical stroke at x 13.67 from y 21.28 up to 18.61; the next part repeats it at
				// x 15.89, 2.22 units to the right.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Miter, "M13.6666667,21.2777778 L13.6666667,18.6117893"));
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Miter, "M15.8888889,21.2777778 L15.8888889,18.6117893"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Theme"] = __return;
			}
			return __return;
		}
		/// <summary>
		/// Two stroked parts: a hooked line ending at the right and an arrowhead.
		/// </summary>
		public PathIcon GetRedoIcon()
		{
			PathIcon __return = this.CheckForIcon("Redo");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// The stroke starts at (16.95, 19.96), curves through the left side at x 4.48 and
				// ends at (19.34, 8.99). That end matches the arrowhead tip's x of 19.340006 on
				// the next part.
				listSets.Add(new PathIconPart(0, true, "M16.9455009,19.9642316 L8.28129071,19.9642316 C5.74900601,19.9642316 4.48286365,18.2227637 4.48286365,14.739828 C4.48286365,11.2568922 5.74900601,9.34121725 8.28129071,8.99280303 L19.3400065,8.99280303"));
				// Chevron from (15.45, 4.83) to the tip (19.34, 9.01) and back to (15.45, 13.15),
				// drawn with butt caps and round joins.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Butt, CPStrokeJoin.Round, "M15.452613, 4.832803L19.340006, 9.006249L15.452613, 13.152803"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Redo"] = __return;
			}
			return __return;
		}
		/// <summary>
		/// Mirror of GetRedoIcon: the arrowhead comes first here, and the tip sits on the left.
		/// </summary>
		public PathIcon GetUndoIcon()
		{
			PathIcon __return = this.CheckForIcon("Undo");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Chevron tip at (4.48, 8.46); the line on the next part starts at x 4.66, just
				// right of the tip, and runs along y 8.43.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Butt, CPStrokeJoin.Round, "M8.723636, 12.372766L4.483314, 8.460595L8.723636, 4.573633"));
				listSets.Add(new PathIconPart(0, true, "M4.65999349,8.42542614 L15.7187093,8.42542614 C18.250994,8.77719049 19.5171363,10.7112854 19.5171363,14.2277109 C19.5171363,17.7441365 18.250994,19.5023492 15.7187093,19.5023492 L7.0544991,19.5023492"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Undo"] = __return;
			}
			return __return;
		}
		/// <summary>
		/// Seven stroked parts, all with round caps and joins: a frame, three bars and a circle
		/// crossed by two radii.
		/// </summary>
		public PathIcon GetDashboardIcon()
		{
			PathIcon __return = this.CheckForIcon("Dashboard");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Closed rectangle from (2.5, 3.5) to (21.5, 20.5); GetWidgetIcon uses this
				// identical string.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 2.5 3.5 L 21.5 3.5 L 21.5 20.5 L 2.5 20.5 Z"));
				// Circle centred on (16.20, 12.17) with radius 3.25, since 19.45 minus 16.20 is
				// 3.25 and 15.42 minus 12.17 is 3.25.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.4512735,12.1724084 C19.4512735,13.9674099 17.996275,15.4224084 16.2012735,15.4224084 C14.4062719,15.4224084 12.9512735,13.9674099 12.9512735,12.1724084 C12.9512735,10.3774069 14.4062719,8.9224084 16.2012735,8.9224084 C17.996275,8.9224084 19.4512735,10.3774069 19.4512735,12.1724084 Z"));
				// Each bar path goes from its top down to y 17.47 and back, so the stroke covers
				// one vertical segment. Tops are at 8.84 here, 11.24 for x 6.05 and 7.57 for x
				// 10.05.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.05406454,8.83631546 L8.05406454,17.4735834 L8.05406454,8.83631546 Z"));
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.05406454,11.2434469 L6.05406454,17.4735834 L6.05406454,11.2434469 Z"));
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 10.054 7.567 L 10.054 17.474 L 10.054 7.567 Z"));
				// Horizontal radius from about the circle centre (16.369) to 19.143, just inside
				// the right edge at 19.45.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 16.369 12.172 L 19.143 12.172"));
				// Vertical diameter of the circle from y 8.922 to 15.422, drawn out and back like
				// the bars.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 16.201 8.922 L 16.201 15.422 L 16.201 8.922 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Dashboard"] = __return;
			}
			return __return;
		}
		/// <summary>
		/// The only multicolour icon with integer colours: fourteen filled parts, each with its own
		/// packed colour value, on a 3 to 25 coordinate span.
		/// </summary>
		public PathIcon GetDashboardColorIcon()
		{
			PathIcon __return = this.CheckForIcon("DashboardColor");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Background square from (3, 3) to (25, 25) with corners rounded by about 1.97
				// units.
				listSets.Add(new PathIconPart(-1183755, false, "M4.97436 3C3.88395 3 3 3.88395 3 4.97436V23.0256C3 24.116 3.88395 25 4.97436 25H23.0256C24.116 25 25 24.116 25 23.0256V4.97436C25 3.88395 24.116 3 23.0256 3H4.97436Z"));
				// Filled shape in the lower-right quarter, bounded by x 15 to 23 and y 15 to 23,
				// with a peak at (23, 15) and a notch at (17.22, 17.13).
				listSets.Add(new PathIconPart(-9860865, false, "M23 15V23H15V19.2667L17.2222 17.1333L19.4444 19.2667L23 15Z"));
				// Three pill lines of width 5 at y 7, 9 and 11 (from x 17 to 22 or 23), paired
				// with three dots of radius 0.5 at x 15.5 on the following parts.
				listSets.Add(new PathIconPart(-6051658, false, "M17 7.5C17 7.22386 17.2239 7 17.5 7H22.5C22.7761 7 23 7.22386 23 7.5C23 7.77614 22.7761 8 22.5 8H17.5C17.2239 8 17 7.77614 17 7.5Z"));
				listSets.Add(new PathIconPart(-6051658, false, "M17 9.5C17 9.22386 17.2239 9 17.5 9H22.5C22.7761 9 23 9.22386 23 9.5C23 9.77614 22.7761 10 22.5 10H17.5C17.2239 10 17 9.77614 17 9.5Z"));
				listSets.Add(new PathIconPart(-6051658, false, "M17 11.5C17 11.2239 17.2239 11 17.5 11H22.5C22.7761 11 23 11.2239 23 11.5C23 11.7761 22.7761 12 22.5 12H17.5C17.2239 12 17 11.7761 17 11.5Z"));
				listSets.Add(new PathIconPart(-6051658, false, "M15 7.5C15 7.22386 15.2239 7 15.5 7C15.7761 7 16 7.22386 16 7.5C16 7.77614 15.7761 8 15.5 8C15.2239 8 15 7.77614 15 7.5Z"));
				listSets.Add(new PathIconPart(-6051658, false, "M15 9.5C15 9.22386 15.2239 9 15.5 9C15.7761 9 16 9.22386 16 9.5C16 9.77614 15.7761 10 15.5 10C15.2239 10 15 9.77614 15 9.5Z"));
				listSets.Add(new PathIconPart(-6051658, false, "M15 11.5C15 11.2239 15.2239 11 15.5 11C15.7761 11 16 11.2239 16 11.5C16 11.7761 15.7761 12 15.5 12C15.2239 12 15 11.7761 15 11.5Z"));
				// Full circle centred on (9, 9) with radius 4; the next two parts draw slices of
				// the same circle.
				listSets.Add(new PathIconPart(-11243564, false, "M13 9C13 11.2091 11.2091 13 9 13C6.79086 13 5 11.2091 5 9C5 6.79086 6.79086 5 9 5C11.2091 5 13 6.79086 13 9Z"));
				// Slice running clockwise from about (12.51, 7.08) around to (12.38, 11.14), then
				// back to the centre (9, 9).
				listSets.Add(new PathIconPart(-6113537, false, "M12.5105 7.08257C12.0897 6.31228 11.4273 5.70176 10.6254 5.34512C9.82339 4.98847 8.92638 4.9055 8.0726 5.109C7.21882 5.31249 6.45567 5.79115 5.90078 6.4712C5.3459 7.15124 5.0301 7.99492 5.00204 8.87216C4.97399 9.74941 5.23526 10.6115 5.74556 11.3256C6.25586 12.0397 6.98687 12.5662 7.82591 12.8238C8.66495 13.0814 9.56543 13.0559 10.3885 12.7513C11.2117 12.4466 11.9117 11.8796 12.3808 11.1378L9 9L12.5105 7.08257Z"));
				// Slice from the centre leftwards to (5, 9) and around the top to (12.51, 7.08).
				// It starts at (9.00006, 8.99997), a hair off the exact centre.
				listSets.Add(new PathIconPart(-9860865, false, "M9.00006 8.99997H5C5 8.95742 5.00068 8.91481 5.00204 8.87216C5.0301 7.99491 5.3459 7.15124 5.90078 6.4712C6.45567 5.79115 7.21882 5.31249 8.0726 5.109C8.92638 4.9055 9.82339 4.98847 10.6254 5.34512C11.4273 5.70176 12.0897 6.31228 12.5105 7.08257L9.00006 8.99997Z"));
				// Three horizontal pills, stacked: width 8 at y 21 to 23, width 5 at y 18 to 20,
				// width 3 at y 15 to 17, all starting at x 5.
				listSets.Add(new PathIconPart(-215240, false, "M12.5 21C12.7761 21 13 21.2239 13 21.5V22.5C13 22.7761 12.7761 23 12.5 23L5.5 23C5.22386 23 5 22.7761 5 22.5L5 21.5C5 21.2239 5.22386 21 5.5 21L12.5 21Z"));
				listSets.Add(new PathIconPart(-1092527, false, "M10.5 18C10.7761 18 11 18.2239 11 18.5V19.5C11 19.7761 10.7761 20 10.5 20L5.5 20C5.22386 20 5 19.7761 5 19.5L5 18.5C5 18.2239 5.22386 18 5.5 18L10.5 18Z"));
				listSets.Add(new PathIconPart(-10044566, false, "M8.5 15C8.77614 15 9 15.2239 9 15.5V16.5C9 16.7761 8.77614 17 8.5 17L5.5 17C5.22386 17 5 16.7761 5 16.5L5 15.5C5 15.2239 5.22386 15 5.5 15L8.5 15Z"));
				__return = new PathIcon(0, 28, listSets);
				this._iconsByKey["DashboardColor"] = __return;
			}
			return __return;
		}
		/// <summary>
		/// A frame holding four vertical bars, each drawn as an out-and-back stroke ending at y
		/// 16.65.
		/// </summary>
		public PathIcon GetWidgetIcon()
		{
			PathIcon __return = this.CheckForIcon("Widget");
			if (null == __return)
			{
				CPList listSets = new CPList();
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 2.5 3.5 L 21.5 3.5 L 21.5 20.5 L 2.5 20.5 Z"));
				// Bars sit at x 10.5, 13.5, 16.5 and 7.5, 3 units apart. Their tops fall from 7.35
				// to 9.40 to 11.46, with the leftmost bar at 12.51.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.5,7.34545185 L10.5,16.6545481 L10.5,7.34545185 Z"));
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.5,9.39798699 L13.5,16.6545481 L13.5,9.39798699 Z"));
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.5,11.4607109 L16.5,16.6545481 L16.5,11.4607109 Z"));
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.5,12.5111677 L7.5,16.6545481 L7.5,12.5111677 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Widget"] = __return;
			}
			return __return;
		}
		/// <summary>
		/// Three stroked parts: an open frame, a plus sign and four bars.
		/// </summary>
		public PathIcon GetNewVisualizationIcon()
		{
			PathIcon __return = this.CheckForIcon("NewVisualization");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// The frame stops at (14.14, 5.07) on the top edge and at (19.82, 11.26) on the
				// right edge, leaving its top-right corner open for the plus sign.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.8196721, 11.2622951L19.8196721, 20.1147541L3, 20.1147541L3, 5.06557377L14.1398136, 5.06557377"));
				// Two subpaths form a plus centred on (17.30, 7.69). The horizontal arm spans
				// 13.80 to 20.80, and the vertical arm spans 4.19 to 11.19, each 3.5 units either
				// side.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.8034802,7.68585006 L20.8034802,7.68585006 M17.3034802,11.1858501 L17.3034802,4.18585006"));
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.41791166,9.136812 L9.41791166,17.3776513 L9.41791166,9.136812 Z M12.0731576,10.9538103 L12.0731576,17.3776513 L12.0731576,10.9538103 Z M14.7284035,12.7798282 L14.7284035,17.3776513 L14.7284035,12.7798282 Z M6.76266576,13.7097408 L6.76266576,17.3776513 L6.76266576,13.7097408 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["NewVisualization"] = __return;
			}
			return __return;
		}
		public PathIcon GetUploadIcon()
		{
			PathIcon __return = this.CheckForIcon("Upload");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Upward chevron with its tip at (11.98, 4.64). The last point repeats (16.15,
				// 8.80), so the final segment has zero length.
				listSets.Add(new PathIconPart(0, true, "M7.792172, 8.800278L11.983785, 4.635675L16.148388, 8.800278L16.148388, 8.800278"));
				// Vertical shaft at x 11.97 from y 5.11 to 14.81, drawn out and back.
				listSets.Add(new PathIconPart(0, true, "M11.9702797,5.10930186 L11.9702797,14.8116223 L11.9702797,5.10930186 Z"));
				// Base line at y 18 from x 20 to 4 and back.
				listSets.Add(new PathIconPart(0, true, "M20,18 L4,18 L20,18 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Upload"] = __return;
			}
			return __return;
		}
		public PathIcon GetSaveAsIcon()
		{
			PathIcon __return = this.CheckForIcon("SaveAs");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Body outline from (4, 5) to (20, 20), with its top-right corner cut by the
				// segment from (18, 5) to (20, 7).
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.000000, 5.000000L18.000000, 5.000000L20.000000, 7.000000L20.000000, 20.000000L4.000000, 20.000000 Z"));
				// Lower panel from (7, 13) to (17, 20) and, on the next part, upper tab from (8,
				// 5) to (16, 10). Both share edges with the body at y 20 and y 5.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.000000, 13.000000L17.000000, 13.000000L17.000000, 20.000000L7.000000, 20.000000 Z"));
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.000000, 5.000000L16.000000, 5.000000L16.000000, 10.000000L8.000000, 10.000000 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["SaveAs"] = __return;
			}
			return __return;
		}
		public PathIcon GetFilterIcon()
		{
			PathIcon __return = this.CheckForIcon("Filter");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Funnel traced from the top edge at y 5.5 down to a stem between x 10.33 and
				// 13.76 ending near y 19.58. It uses the same path string as GetFilterOutlineIcon;
				// only the boolean argument differs (false here, true there).
				listSets.Add(new PathIconPart(0, false, "M20.367693,5.50423689 C20.3701141,5.50181581 20.3695088,5.5 20.3658772,5.5 L3.80326841,5.5 C3.79963679,5.5 3.79903152,5.50181581 3.8014526,5.50423689 L10.3292897,11.9134411 C10.3317108,11.9158622 10.3335266,11.9207044 10.3335266,11.9237307 L10.3335266,19.5791859 C10.3335266,19.5828175 10.3359477,19.5840281 10.3389741,19.5822122 L13.755118,17.6532167 C13.7575391,17.6514009 13.7599602,17.6477693 13.7599602,17.6441376 L13.7599602,11.9981789 C13.7599602,11.9945473 13.7623813,11.9897051 13.7648024,11.9872841 L20.367693,5.50423689 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Filter"] = __return;
			}
			return __return;
		}
		public PathIcon GetDashboardFilterIcon()
		{
			PathIcon __return = this.CheckForIcon("DashboardFilter");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Three bar subpaths at x 8.5, 10.5 and 6.5, each reaching down to y 17.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.5,8 L8.5,17 L8.5,8 Z M10.5,12 L10.5,17 L10.5,12 Z M6.5,13 L6.5,17 L6.5,13 Z"));
				// Open frame from (11.99, 20) round to (21, 7.05). Its bottom-right part is left
				// open, where the funnel on the next part sits.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.9913014, 20L3, 20L3, 4L21, 4L21, 7.04557856"));
				// Funnel whose top spans x 12 to 22 at y 10, narrowing at y about 14.95 to a stem
				// from x 15.91 to 18.05 that ends at y 20.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M21.7822348,10 L12.2177652,10 C12.0406916,10 11.9378143,10.2128647 12.0413151,10.3660477 L15.9076303,14.9177719 C15.9076303,14.9190981 15.9088773,20 15.9088773,20 C15.9088773,20 18.0424898,20 18.0424898,20 C18.0424898,20 18.0435289,18.3247126 18.0456073,14.9741379 C18.0456073,14.9913793 19.3499665,13.4553492 21.9586849,10.3660477 C22.0621857,10.2135279 21.9593084,10 21.7822348,10 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["DashboardFilter"] = __return;
			}
			return __return;
		}
		public PathIcon GetFilterOutlineIcon()
		{
			PathIcon __return = this.CheckForIcon("FilterOutline");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Same funnel geometry as GetFilterIcon, with true as the second argument.
				listSets.Add(new PathIconPart(0, true, "M20.367693,5.50423689 C20.3701141,5.50181581 20.3695088,5.5 20.3658772,5.5 L3.80326841,5.5 C3.79963679,5.5 3.79903152,5.50181581 3.8014526,5.50423689 L10.3292897,11.9134411 C10.3317108,11.9158622 10.3335266,11.9207044 10.3335266,11.9237307 L10.3335266,19.5791859 C10.3335266,19.5828175 10.3359477,19.5840281 10.3389741,19.5822122 L13.755118,17.6532167 C13.7575391,17.6514009 13.7599602,17.6477693 13.7599602,17.6441376 L13.7599602,11.9981789 C13.7599602,11.9945473 13.7623813,11.9897051 13.7648024,11.9872841 L20.367693,5.50423689 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["FilterOutline"] = __return;
			}
			return __return;
		}
		public PathIcon GetDrawerIcon()
		{
			PathIcon __return = this.CheckForIcon("Drawer");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Three lines at y 6.5, 12 and 17.5, 5.5 apart. Each runs from x 4.55777 to
				// 19.44223, 7.44223 either side of x 12.
				listSets.Add(new PathIconPart(0, true, "M 4.557770,6.5 L19.442230,6.5"));
				listSets.Add(new PathIconPart(0, true, "M 4.557770,12 L19.442230,12"));
				listSets.Add(new PathIconPart(0, true, "M 4.557770,17.5 L19.442230,17.5"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Drawer"] = __return;
			}
			return __return;
		}
		public PathIcon GetOpenExternalIcon()
		{
			// The key sits in one local, so the lookup and the store below share one string
			// instead of repeating a literal.
			string key = "OpenExternal";
			PathIcon __return = this.CheckForIcon(key);
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Window frame from (4, 5) to (20, 19) with slightly rounded corners; the part
				// after the arrow adds a divider at y 9.
				listSets.Add(new PathIconPart(0, true, "M4,6.07786179 C4,5.48257516 4.44463086,5 5.00087166,5 L18.9991283,5 C19.5518945,5 20,5.47883324 20,6.07786179 L20,17.9221382 C20,18.5174248 19.5553691,19 18.9991283,19 L5.00087166,19 C4.4481055,19 4,18.5211668 4,17.9221382 L4,6.07786179 Z"));
				// Chevron with its tip at (9.91, 13.99), paired with the next part's shaft along y
				// 13.98 from x 2.78 to 9.57.
				listSets.Add(new PathIconPart(0, true, "M6.989805, 11.054521L9.905027, 13.988649L6.989805, 16.903872"));
				listSets.Add(new PathIconPart(0, true, "M9.5734887,13.9791958 L2.78186442,13.9791958 L9.5734887,13.9791958 Z"));
				listSets.Add(new PathIconPart(0, true, "M4,9 L20,9"));
				// Short stroke from x 17 to 17.5 at y 7; with round caps it draws a dot in the
				// frame's top strip.
				listSets.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17,7 L17.5,7"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey[key] = __return;
			}
			return __return;
		}
		public PathIcon GetChildIcon()
		{
			PathIcon __return = this.CheckForIcon("Child");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Single stroke: it goes left from (22, 12.61) and turns up through a rounded
				// corner of radius about 2.12 to end at (11.39, 2).
				listSets.Add(new PathIconPart(0, true, "M22,12.6117177 L13.5106258,12.6117177 C12.3384879,12.6117177 11.3882823,11.6615121 11.3882823,10.4893742 L11.3882823,2"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Child"] = __return;
			}
			return __return;
		}
		public PathIcon GetEyeIcon()
		{
			PathIcon __return = this.CheckForIcon("Eye");
			if (null == __return)
			{
				CPList listSets = new CPList();
				// Outer eye outline through (3, 12) and (21, 12), peaking at y 6 and y 18 around
				// the centre x 12.
				listSets.Add(new PathIconPart(0, true, "M21,12 C21,12.5454545 17.8235294,18 12,18 C6.17647059,18 3,12.5454545 3,12 C3,11.4545455 6.17647059,6 12,6 C17.8235294,6 21,11.4545455 21,12 Z"));
				// Pupil circle centred on (12, 12) with radius 3, since 15 minus 12 is 3 and 15
				// minus 12 is 3 vertically.
				listSets.Add(new PathIconPart(0, true, "M15,12 C15,13.657 13.657,15 12,15 C10.343,15 9,13.657 9,12 C9,10.343 10.343,9 12,9 C13.657,9 15,10.343 15,12 Z"));
				__return = new PathIcon(0, 24, listSets);
				this._iconsByKey["Eye"] = __return;
			}
			return __return;
		}
	}
}
