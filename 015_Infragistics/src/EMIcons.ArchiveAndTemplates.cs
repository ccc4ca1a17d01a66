/*
 * Builds vector icons from path strings on first request and keeps each one under a fixed string
 * key. Every getter follows the same steps. It asks CheckForIcon for its key, and only on null
 * does it build a CPList of PathIconPart entries. It then wraps that list in a PathIcon with a
 * size value, writes the icon into the inherited _iconsByKey under the same key, and returns it.
 * Parts built with CPStrokeCap.Round and CPStrokeJoin.Round pass 0 and true; the other parts pass
 * a nonzero integer and false. The getters share only that keyed store, so they can be called in
 * any order.
 */
using Infragistics;
namespace Infragistics
{
	/// <summary>
	/// Adds ten getters to PathIconsBase, each bound to its own key string. A new getter needs a
	/// key that no other getter writes to _iconsByKey.
	/// </summary>
	public class EMIcons : PathIconsBase
	{
		/// <summary>
		/// Assembles 44 parts: one background quadrilateral and six panels. Each panel is a pair of
		/// nearly equal quadrilaterals followed by the shapes that sit inside it.
		/// </summary>
		public PathIcon GetEmptyNoWorkspacesIcon()
		{
			// A null result is the only path into the build below; a non-null icon is returned as
			// it is and none of the parts are created.
			PathIcon ret = CheckForIcon("EmptyNoWorkspaces");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				// Spans x 3.29 to 116.71 and y 16.14 to 103.86, the area that holds every panel
				// added after it.
				pathParts.Add(new PathIconPart(-9532938, false, "M3.29094, 17.6677L6.51188, 103.858L114.618, 103.153L116.709, 16.1416Z"));
				// The first panel pair. The second quadrilateral has the same shape moved 0.506
				// toward larger x and 1.1385 toward smaller y (52.7568 becomes 53.2628, 59.5038
				// becomes 58.3653), and it passes -1 as its first argument. The later pairs follow
				// the same scheme with shifts that vary.
				pathParts.Add(new PathIconPart(-11239986, false, "M52.7568, 59.5038L11.659, 60.1052L10.647, 27.1598L52.7568, 26.6252Z"));
				pathParts.Add(new PathIconPart(-1, false, "M53.2628, 58.3653L12.165, 58.9667L11.153, 26.0213L53.2628, 25.4867Z"));
				// A closed curve of cubic segments that starts and ends at (31.5859, 30.0675). The
				// next part is a wedge whose point is at (31.29, 40.64), inside the same panel.
				pathParts.Add(new PathIconPart(-1283967, false, "M31.5858989,30.0675067 C39.1994279,29.4926907 43.1444569,34.8776692 43.2264289,39.4764502 C43.3084009,44.0752312 37.8979959,51.5866747 31.5858989,51.5866747 C25.2738019,51.5866747 19.6994529,49.3405407 19.3715649,40.8206392 C19.0436769,32.3006112 24.8639419,30.5750247 31.5858989,30.0675067"));
				pathParts.Add(new PathIconPart(-940652, false, "M31.2928364,40.6402376 L31.8333709,54.0227991 C31.8333709,54.0227991 38.5740499,53.9381706 42.9308364,49.6241411 C47.2876229,45.3102381 45.8380594,39.8120421 45.8380594,39.8120421 L31.2928364,40.6402376 Z"));
				pathParts.Add(new PathIconPart(-11239986, false, "M89.1891, 95.9448L56.8764, 96.5483L56.8764, 63.4818L89.1891, 62.9452Z"));
				pathParts.Add(new PathIconPart(-1, false, "M89.6951, 95.0752L57.3824, 95.6788L57.3824, 62.6123L89.6951, 62.0757Z"));
				// Three rectangles with bottoms near y 92.8 and heights of about 11.2, 27.1 and
				// 15.7. Changing a top y changes only that rectangle's height.
				pathParts.Add(new PathIconPart(-1283967, false, "M62.5097, 81.6388L62.5097, 92.8114L67.1843, 92.8114L66.1617, 81.6388Z"));
				pathParts.Add(new PathIconPart(-940652, false, "M70.8363, 65.7603L70.8363, 92.4441L75.5108, 92.8113L75.5108, 65.7603Z"));
				pathParts.Add(new PathIconPart(-1283967, false, "M80.3314, 92.8113L84.5678, 92.8113L84.5678, 77.0765L80.3314, 77.0765Z"));
				// The bottom-left panel pair; the frames, strips and polylines after it all fall
				// inside x 11.6 to 53.3.
				pathParts.Add(new PathIconPart(-11239986, false, "M52.7568, 96.5629L11.659, 97.1643L11.659, 64.2189L52.7568, 63.6843Z"));
				pathParts.Add(new PathIconPart(-1, false, "M53.2628, 95.5154L12.165, 96.1167L12.165, 63.1713L53.2628, 62.6367Z"));
				// Each of these three parts holds two closed subpaths, a smaller quadrilateral
				// inside a larger one. The set is repeated at y 68 to 75, 77 to 84 and 86 to 93.
				pathParts.Add(new PathIconPart(-940652, false, "M23.4084582,73.4261534 L17.8341092,73.9039439 L18.1069697,68.8756954 L23.4084582,68.8756954 L23.4084582,73.4261534 Z M17.2837077,68.0559754 L16.8623362,74.7554154 L24.3890862,74.1463179 L24.3890862,68.0559754 L17.2837077,68.0559754 Z"));
				pathParts.Add(new PathIconPart(-940652, false, "M18.7754716,83.0732458 L18.2976811,78.8413148 L23.8493866,78.3407543 L24.3042806,82.6182253 L18.7754716,83.0732458 Z M24.4636706,77.4533568 L17.1829631,78.1131808 L17.8654306,84.1880903 L25.3282981,83.4373128 L24.4636706,77.4533568 Z"));
				pathParts.Add(new PathIconPart(-940652, false, "M19.4267695,91.6509705 L18.948979,87.7375665 L23.840734,87.4418095 L24.477788,91.19595 L19.4267695,91.6509705 Z M24.682718,86.258655 L17.834008,86.7819855 L18.5622685,92.811355 L25.4562655,92.0150375 L24.682718,86.258655 Z"));
				// Three thin strips about one unit high, starting near x 30, one level with each
				// frame above.
				pathParts.Add(new PathIconPart(-940652, false, "M29.9401, 71.0329L29.9401, 71.8342L48.9838, 71.4336L48.9838, 70.4782Z"));
				pathParts.Add(new PathIconPart(-940652, false, "M29.9943, 79.9077L29.9943, 80.8207L50.2901, 79.9077L50.2901, 78.86Z"));
				pathParts.Add(new PathIconPart(-940652, false, "M30.3467, 88.1187L30.3467, 89.029L49.9451, 88.5738L49.9451, 87.4418Z"));
				// Six-point polygons of the same shape, repeated about 9.6 and then 8.7 units
				// lower, so each overlaps one of the frames.
				pathParts.Add(new PathIconPart(-1283967, false, "M19.4814, 70.5624L19.0779, 71.3853L21.0036, 72.8661L23.4333, 67.5201L22.5436, 67.1419L20.6973, 71.2504Z"));
				pathParts.Add(new PathIconPart(-1283967, false, "M19.871, 80.1207L19.4674, 80.9436L21.3931, 82.4244L23.8228, 77.0784L22.9331, 76.7003L21.0869, 80.8087Z"));
				pathParts.Add(new PathIconPart(-1283967, false, "M20.3524, 88.7937L19.9489, 89.6165L21.8746, 91.0973L24.3043, 85.7513L23.4146, 85.3732L21.5684, 89.4817Z"));
				// A small panel pair at x 92.4 to 110 and y 62 to 76. It holds a polygon with
				// curved corners and a circle of radius about 1.53 centred near (98.76, 66.17).
				pathParts.Add(new PathIconPart(-11239986, false, "M108.946, 62.7065L92.4267, 62.682L92.7031, 76.4924L109.651, 76.3499Z"));
				pathParts.Add(new PathIconPart(-1, false, "M109.325, 61.9905L92.8062, 61.966L93.0826, 75.7763L110.03, 75.6339Z"));
				pathParts.Add(new PathIconPart(-940652, false, "M106.025001,72.7890741 L97.416676,72.8109589 C97.3459625,72.8112116 97.2601955,72.6677606 97.3603835,72.4677641 L99.1227815,69.4769246 C99.169966,69.3938141 99.2467515,69.3883746 99.298237,69.4642746 L99.980325,70.4709616 C100.029281,70.5433196 100.102271,70.5420546 100.150088,70.4676726 L102.668197,66.5656536 C102.721201,66.4836816 102.803299,66.4917776 102.850863,66.5843756 L106.079017,72.4424641 C106.194258,72.6732001 106.095841,72.7889476 106.025001,72.7890741"));
				pathParts.Add(new PathIconPart(-1283967, false, "M100.292894,66.0870788 C100.340964,66.9561338 99.6935369,67.6988153 98.8472519,67.7454938 C98.0005874,67.7922988 97.2753629,67.1253908 97.2272929,66.2564623 C97.1793494,65.3871543 97.8267764,64.6444728 98.6733144,64.5976678 C99.5195994,64.5508628 100.244824,65.2177708 100.292894,66.0870788"));
				pathParts.Add(new PathIconPart(-11239986, false, "M109.217, 79.304L92.6783, 79.4911L92.7752, 95.25L109.745, 94.8667Z"));
				pathParts.Add(new PathIconPart(-1, false, "M109.606, 78.4818L93.0676, 78.6689L93.1645, 94.4278L110.134, 94.0445Z"));
				// Five thin strips, each under one unit tall, starting at x about 95. Their right
				// ends vary between 104.3 and 108.15.
				pathParts.Add(new PathIconPart(-4605511, false, "M95.0347, 81.7612L95.0347, 82.5625L106.832, 82.1619L106.832, 81.2065Z"));
				pathParts.Add(new PathIconPart(-4605511, false, "M95.0191, 84.0926L95.0191, 84.8938L104.297, 84.4932L104.297, 83.5379Z"));
				pathParts.Add(new PathIconPart(-4605511, false, "M108.113, 86.6704L108.113, 85.8691L95.0191, 86.2698L95.0191, 87.2251Z"));
				pathParts.Add(new PathIconPart(-4605511, false, "M95.0537, 88.9057L95.0537, 89.7069L108.148, 89.3063L108.148, 88.351Z"));
				pathParts.Add(new PathIconPart(-4605511, false, "M104.757, 91.6454L104.757, 90.8441L95.0538, 91.2448L95.0538, 92.2001Z"));
				// The widest panel pair, across x 56.6 to 109.5. The parts after it form two rows,
				// each with a rounded bar, a circle of radius about 2.72 (centres 64.54, 33.90 and
				// 102.57, 43.90) and three strips.
				pathParts.Add(new PathIconPart(-11239986, false, "M109.001, 58.9978L56.6341, 59.5992L56.6341, 26.6538L109.001, 26.1192Z"));
				pathParts.Add(new PathIconPart(-1, false, "M109.507, 57.9438L57.1401, 58.5452L57.1401, 25.5998L109.507, 25.0652Z"));
				pathParts.Add(new PathIconPart(-2434342, false, "M93.1714119,39.2499773 L66.8214619,39.9442093 C66.0579079,39.9442093 65.4331244,39.3194258 65.4331244,38.5557453 L65.4331244,33.2939778 C65.4331244,32.5302973 66.0579079,31.9055138 66.8214619,31.9055138 L93.1714119,31.3270293 C93.9350924,31.3270293 94.5598759,31.9518128 94.5598759,32.7154933 L94.5598759,37.8615133 C94.5598759,38.6251938 93.9350924,39.2499773 93.1714119,39.2499773"));
				pathParts.Add(new PathIconPart(-1215356, false, "M67.2628837,33.8987237 C67.2628837,35.4002787 66.0455742,36.6175882 64.5440192,36.6175882 C63.0424642,36.6175882 61.8251547,35.4002787 61.8251547,33.8987237 C61.8251547,32.3971687 63.0424642,31.1798592 64.5440192,31.1798592 C66.0455742,31.1798592 67.2628837,32.3971687 67.2628837,33.8987237"));
				pathParts.Add(new PathIconPart(-4605511, false, "M69.1761, 33.3287L69.1761, 34.0615L89.8416, 33.695L89.8416, 32.8214Z"));
				pathParts.Add(new PathIconPart(-4605511, false, "M69.1487, 35.461L69.1487, 36.1938L85.4016, 35.8274L85.4016, 34.9537Z"));
				pathParts.Add(new PathIconPart(-4605511, false, "M69.1487, 37.5933L69.1487, 38.3262L92.0858, 37.9597L92.0858, 37.0861Z"));
				pathParts.Add(new PathIconPart(-2434342, false, "M73.9380736,50.4318815 L100.288024,49.7376495 C101.051578,49.7376495 101.676361,49.112866 101.676361,48.3491855 L101.676361,43.434534 C101.676361,42.67098 101.051578,42.0461965 100.288024,42.0461965 L73.9380736,42.3933125 C73.1743931,42.3933125 72.5496096,43.018096 72.5496096,43.78165 L72.5496096,49.0434175 C72.5496096,49.807098 73.1743931,50.4318815 73.9380736,50.4318815"));
				pathParts.Add(new PathIconPart(-940652, false, "M99.8466145,43.9039629 C99.8466145,45.4055179 101.063924,46.6228274 102.565479,46.6228274 C104.067034,46.6228274 105.284344,45.4055179 105.284344,43.9039629 C105.284344,42.4024079 104.067034,41.1850984 102.565479,41.1850984 C101.063924,41.1850984 99.8466145,42.4024079 99.8466145,43.9039629"));
				pathParts.Add(new PathIconPart(-4605511, false, "M75.2529, 43.7912L75.2529, 44.524L95.9184, 44.1576L95.9184, 43.2839Z"));
				pathParts.Add(new PathIconPart(-4605511, false, "M75.2255, 45.9236L75.2255, 46.6564L97.2491, 46.2899L97.2491, 45.4163Z"));
				pathParts.Add(new PathIconPart(-4605511, false, "M75.2255, 48.0559L75.2255, 48.7887L88.9522, 48.4222L88.9522, 47.5485Z"));
				// The second argument, 120, is larger than every coordinate in the parts above;
				// the largest is x 116.709 in the background quadrilateral.
				ret = new PathIcon(0, 120, pathParts);
				// Stored under the same string passed to CheckForIcon at the start of the method;
				// both strings must change together.
				_iconsByKey["EmptyNoWorkspaces"] = ret;
			}
			// On the building call, this is the object just written to _iconsByKey.
			return ret;
		}

		
		/// <summary>
		/// Two parts. The first is a plus sign of 7-unit strokes centred at (16.656, 7.36). The
		/// second is three 6 by 6 squares with corner radius 1, at top-left, bottom-left and
		/// bottom-right, which leaves the top-right cell to the plus.
		/// </summary>
		public PathIcon GetNewWidgetIcon()
		{
			PathIcon ret = CheckForIcon("NewWidget");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 13.156 7.36 L 20.156 7.36 M 16.656 10.86 L 16.656 3.86"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 4.844 4.11 L 8.844 4.11 C 9.396 4.11 9.844 4.558 9.844 5.11 L 9.844 9.11 C 9.844 9.662 9.396 10.11 8.844 10.11 L 4.844 10.11 C 4.292 10.11 3.844 9.662 3.844 9.11 L 3.844 5.11 C 3.844 4.558 4.292 4.11 4.844 4.11 Z M 4.844 14.11 L 8.844 14.11 C 9.396 14.11 9.844 14.558 9.844 15.11 L 9.844 19.11 C 9.844 19.662 9.396 20.11 8.844 20.11 L 4.844 20.11 C 4.292 20.11 3.844 19.662 3.844 19.11 L 3.844 15.11 C 3.844 14.558 4.292 14.11 4.844 14.11 Z M 14.844 14.14 L 18.844 14.14 C 19.396 14.14 19.844 14.588 19.844 15.14 L 19.844 19.14 C 19.844 19.693 19.396 20.14 18.844 20.14 L 14.844 20.14 C 14.292 20.14 13.844 19.693 13.844 19.14 L 13.844 15.14 C 13.844 14.588 14.292 14.14 14.844 14.14 Z"));
				// Size 24. All coordinates in this icon fall between 3.844 and 20.156.
				ret = new PathIcon(0, 24, pathParts);
				_iconsByKey["NewWidget"] = ret;
			}
			return ret;
		}

		
		/// <summary>
		/// Three parts: a closed vertical strip from x 4.558 to 7.865, an open three-sided path
		/// that extends it to a square reaching 19.442, and a horizontal line at y 9.5.
		/// </summary>
		public PathIcon GetTemplatesIcon()
		{
			PathIcon ret = CheckForIcon("Templates");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				// Runs from x 8.05 to 19.442, which is the right edge of the square built by the
				// third part.
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 8.05 9.5 L 19.442 9.5"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 7.865 4.558 L 7.865 19.442 L 4.558 19.442 L 4.558 4.558 L 7.865 4.558 Z"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 7.865 4.558 L 19.442 4.558 L 19.442 19.442 L 7.865 19.442"));
				ret = new PathIcon(0, 24, pathParts);
				_iconsByKey["Templates"] = ret;
			}
			return ret;
		}

		
		/// <summary>
		/// The body from y 9 to 20 is left open at the top because the lid above it, closed with
		/// rounded corners, spans y 4 to 9.
		/// </summary>
		public PathIcon GetArchiveIcon()
		{
			PathIcon ret = CheckForIcon("Archive");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19,9 L19,19.2825168 C19,19.6787704 18.6608134,20 18.2424089,20 L18.2424089,20 L5.75721914,20 C5.33918657,20 5,19.6787704 5,19.2825168 L5,9"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M20,7.96273056 L20,5.03726944 C20,4.46444191 19.6564396,4 19.2327033,4 L4.7672967,4 C4.34356044,4 4,4.46444191 4,5.03726944 L4,7.96273056 C4,8.53555809 4.34356044,9 4.7672967,9 L19.2327033,9 C19.6564396,9 20,8.53555809 20,7.96273056 Z"));
				// Under SVG path rules, the pair after the move-to is an implicit line-to, so this
				// is one segment from (8, 12) to (16, 12).
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8,12, 16, 12"));
				ret = new PathIcon(0, 24, pathParts);
				_iconsByKey["Archive"] = ret;
			}
			return ret;
		}

		
		/// <summary>
		/// Repeats the three Archive shapes scaled by about 0.9 toward (12, 12), so x 5 becomes
		/// 5.72 and x 19 becomes 18.28. It then adds a diagonal.
		/// </summary>
		public PathIcon GetUnarchiveIcon()
		{
			PathIcon ret = CheckForIcon("Unarchive");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M18.2773428,9.30971022 L18.2773428,18.5306935 C18.2773428,18.8860392 17.9731728,19.1741061 17.597963,19.1741061 L17.597963,19.1741061 L6.40170348,19.1741061 C6.02682724,19.1741061 5.72265718,18.8860392 5.72265718,18.5306935 L5.72265718,9.30971022"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.1741061,8.37952509 L19.1741061,5.75607905 C19.1741061,5.24238836 18.8660137,4.82589392 18.4860226,4.82589392 L5.51397742,4.82589392 C5.1339863,4.82589392 4.82589392,5.24238836 4.82589392,5.75607905 L4.82589392,8.37952509 C4.82589392,8.89321578 5.1339863,9.30971022 5.51397742,9.30971022 L18.4860226,9.30971022 C18.8660137,9.30971022 19.1741061,8.89321578 19.1741061,8.37952509 Z"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.41294696,11.9741908, 15.587053, 11.9741908"));
				// A diagonal from (5.42, 2.68) to (18.58, 21.32), reaching past the scaled box at
				// both ends.
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.42331682,2.68303216, 18.5766832, 21.3169678"));
				ret = new PathIcon(0, 24, pathParts);
				_iconsByKey["Unarchive"] = ret;
			}
			return ret;
		}

		
		/// <summary>
		/// The lid spans y 2.554 to 7.554 and the body hangs below it. The body is left open at the
		/// lower right, where a circle and a short segment are drawn.
		/// </summary>
		public PathIcon GetSearchArchiveIcon()
		{
			PathIcon ret = CheckForIcon("SearchArchive");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				// Ends at (18.815, 11.564) without Z, so the outline stops above the circle.
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.3508,18.5548 L5.57136,18.554 C5.15333,18.554 4.81414,18.2328 4.81414,17.8365 L4.81414,7.55399 L18.8141,7.55399 L18.815,11.564 "));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.8141,6.51672 L19.8141,3.59126 C19.8141,3.01843 19.4706,2.55399 19.0468,2.55399 L4.58144,2.55399 C4.1577,2.55399 3.81414,3.01843 3.81414,3.59126 L3.81414,6.51672 C3.81414,7.08955 4.1577,7.55399 4.58144,7.55399 L19.0468,7.55399 C19.4706,7.55399 19.8141,7.08955 19.8141,6.51672 Z"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.81414,10.554, 15.8141, 10.554"));
				// A circle of four cubic segments, centred near (15.95, 16.16) with radius about
				// 3.09. The offset to (18.1426, 18.3463) is 2.188 on each axis.
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M18.1426,18.3463 C19.351,17.1379 19.351,15.1788 18.1426,13.9704 C16.9342,12.762 14.9751,12.762 13.7667,13.9704 C12.5584,15.1788 12.5584,17.1379 13.7667,18.3463 C14.9751,19.5547 16.9342,19.5547 18.1426,18.3463 Z"));
				// Goes from (17.82, 18.80) to (20.19, 21.45) and back, then closes with Z, so the
				// shape is a single segment.
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.8208,18.7967 L20.1859,21.446 L17.8208,18.7967 Z"));
				ret = new PathIcon(0, 24, pathParts);
				_iconsByKey["SearchArchive"] = ret;
			}
			return ret;
		}

		
		/// <summary>
		/// Uses the SearchArchive layout shifted about 1.2 toward smaller x and 0.2 toward larger
		/// y. The body outline stops at y 12.78 to make room for the shape at the lower right.
		/// </summary>
		public PathIcon GetShowArchivedItemsIcon()
		{
			PathIcon ret = CheckForIcon("ShowArchivedItems");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.93824,18.7512 L4.37245,18.75 C3.95441,18.75 3.61523,18.4288 3.61523,18.0325 L3.61523,7.75 L17.6152,7.75 L17.6158,12.7776 "));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M18.6152,6.71273 L18.6152,3.78727 C18.6152,3.21444 18.2717,2.75 17.8479,2.75 L3.38252,2.75 C2.95879,2.75 2.61523,3.21444 2.61523,3.78727 L2.61523,6.71273 C2.61523,7.28556 2.95879,7.75 3.38252,7.75 L17.8479,7.75 C18.2717,7.75 18.6152,7.28556 18.6152,6.71273 Z"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.61523,10.75, 14.6152, 10.75"));
				// Pointed at both ends at y 18.25, 9 units wide (12.38 to 21.38) and 6 tall (15.25
				// to 21.25).
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M21.3848,18.25 C21.3848,18.5227 19.7965,21.25 16.8848,21.25 C13.973,21.25 12.3848,18.5227 12.3848,18.25 C12.3848,17.9773 13.973,15.25 16.8848,15.25 C19.7965,15.25 21.3848,17.9773 21.3848,18.25 Z"));
				// A circle of radius 1.5 centred at (16.8848, 18.25), the same centre as the
				// outline before it.
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M18.3848,18.25 C18.3848,19.0785 17.7133,19.75 16.8848,19.75 C16.0563,19.75 15.3848,19.0785 15.3848,18.25 C15.3848,17.4215 16.0563,16.75 16.8848,16.75 C17.7133,16.75 18.3848,17.4215 18.3848,18.25 Z"));
				ret = new PathIcon(0, 24, pathParts);
				_iconsByKey["ShowArchivedItems"] = ret;
			}
			return ret;
		}

		
		/// <summary>
		/// Three parts, each passing a different nonzero integer and false: a tall bar at x 2.37 to
		/// 8.74, a strip at y 2.26 to 8.07, and a block at y 9.43 to 25.20. The last two share x
		/// 10.01 to 25.29.
		/// </summary>
		public PathIcon GetTemplatesColorIcon()
		{
			PathIcon ret = CheckForIcon("TemplatesColor");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				pathParts.Add(new PathIconPart(-11243564, false, "M7.73936 2.23505C8.29165 2.23505 8.73936 2.68276 8.73936 3.23505V24.2263C8.73936 24.7786 8.29165 25.2263 7.73936 25.2263H3.36572C2.81344 25.2263 2.36572 24.7786 2.36572 24.2263V3.23505C2.36572 2.68276 2.81344 2.23505 3.36572 2.23505H7.73936Z"));
				pathParts.Add(new PathIconPart(-9860865, false, "M10.0137 3.26809C10.0137 3.2588 10.0137 3.25416 10.0137 3.25023C10.018 2.70409 10.4597 2.26241 11.0058 2.25812C11.0097 2.25809 11.0144 2.25809 11.0237 2.25809H24.2816C24.2909 2.25809 24.2955 2.25809 24.2994 2.25812C24.8456 2.26241 25.2873 2.70409 25.2916 3.25023C25.2916 3.25416 25.2916 3.2588 25.2916 3.26809V7.05913C25.2916 7.06842 25.2916 7.07306 25.2916 7.07699C25.2873 7.62313 24.8456 8.06481 24.2994 8.0691C24.2955 8.06913 24.2909 8.06913 24.2816 8.06913H11.0237C11.0144 8.06913 11.0097 8.06913 11.0058 8.0691C10.4597 8.06481 10.018 7.62313 10.0137 7.07699C10.0137 7.07306 10.0137 7.06842 10.0137 7.05913V3.26809Z"));
				pathParts.Add(new PathIconPart(-6113537, false, "M10.0142 10.4443C10.0142 10.435 10.0142 10.4304 10.0142 10.4264C10.0185 9.8803 10.4602 9.43862 11.0063 9.43433C11.0102 9.4343 11.0149 9.4343 11.0242 9.4343H24.2821C24.2914 9.4343 24.296 9.4343 24.2999 9.43433C24.8461 9.43862 25.2878 9.8803 25.292 10.4264C25.2921 10.4304 25.2921 10.435 25.2921 10.4443V24.1932C25.2921 24.2025 25.2921 24.2071 25.292 24.211C25.2878 24.7572 24.8461 25.1988 24.2999 25.2031C24.296 25.2032 24.2914 25.2032 24.2821 25.2032H11.0242C11.0149 25.2032 11.0102 25.2032 11.0063 25.2031C10.4602 25.1988 10.0185 24.7572 10.0142 24.211C10.0142 24.2071 10.0142 24.2025 10.0142 24.1932V10.4443Z"));
				// Size 28, while coordinates reach 25.29.
				ret = new PathIcon(0, 28, pathParts);
				_iconsByKey["TemplatesColor"] = ret;
			}
			return ret;
		}

		
		/// <summary>
		/// Two 6-unit strokes crossing at (12, 12), inside a 15-unit square from 4.5 to 19.5 that
		/// has the same centre.
		/// </summary>
		public PathIcon GetCreateIcon()
		{
			PathIcon ret = CheckForIcon("Create");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 12 15 L 12 9"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 9 12 L 15 12"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 4.5 4.5 L 4.5 19.5 L 19.5 19.5 L 19.5 4.5 Z"));
				ret = new PathIcon(0, 24, pathParts);
				_iconsByKey["Create"] = ret;
			}
			return ret;
		}

		
		/// <summary>
		/// The key is "Shortcut", so CheckForIcon and _iconsByKey use that string and not the
		/// method name. The parts are a corner polyline and a curve that both end at x 15.606.
		/// </summary>
		public PathIcon GetShorcutIcon()
		{
			PathIcon ret = CheckForIcon("Shortcut");
			if(ret == null )
			{
				CPList pathParts = new CPList();
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.169, 4.808L15.606, 4.808L15.606, 11.34"));
				pathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 15.606 5.094 C 13.108 6.962 9.796 9.733 8.668 13.055 C 7.539 16.376 9.917 19.858 15.606 19.083"));
				ret = new PathIcon(0, 24, pathParts);
				_iconsByKey["Shortcut"] = ret;
			}
			return ret;
		}

	}
}
