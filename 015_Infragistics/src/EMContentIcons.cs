/*
 * Builds a set of vector icons from path strings in the SVG path syntax (M, L, C and Z commands)
 * and caches each one under a string key. Every getter follows the same order. It asks
 * CheckForIcon for its key, and only when that returns null does it collect PathIconPart objects
 * in a CPList, wrap them in a PathIcon with the arguments 0 and 24, store the result in the shared
 * _iconsByKey table under that key, and return it. The key literal appears twice in each getter,
 * once for the lookup and once for the store, so renaming one without the other breaks the
 * pairing. The last getter builds nothing and returns another getter's icon.
 */
namespace Infragistics {
    
    
    public partial class EMContentIcons : Infragistics.PathIconsBase {
        
        /// <summary>
        /// Builds six parts: a baseline, a grid of dots and four rectangles. Five of them pass
        /// round stroke cap and join, while the dot part passes false and no cap or join.
        /// </summary>
        public PathIcon GetCrmCompaniesIcon() {
            // When CheckForIcon returns an icon, the build block is skipped entirely and that icon
            // is returned unchanged.
            PathIcon icon = CheckForIcon("CrmCompanies");
            if ((icon == null)) {
                // A fresh list is built on each cache miss and handed to the PathIcon constructor
                // below.
                Infragistics.CPList lstShapes = new Infragistics.CPList();
                // A single horizontal segment at y 22.517, running from x 4.291 to 24.5. Its right
                // end lies past 24, the size argument given to PathIcon below.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M 4.291 22.517 L 24.5 22.517"));
                // Six circles, each drawn with four cubic curves in its own M...Z subpath. The
                // first has centre 12.9045676,12.3590232 and radius 13.4879009 minus 12.9045676,
                // about 0.583. Columns sit at x 12.905 and 15.887, and rows at y 7.692, 10.026 and
                // 12.359, 2.3333 apart, so moving one circle means changing all four of its curve
                // commands.
                lstShapes.Add(new Infragistics.PathIconPart(0, false, "M12.9045676,11.7756899 C13.2267337,11.7756899 13.4879009,12.0368571 13.4879009,12.3590232 C13.4879009,12.6811893 13.2267337,12.9423566 12.9045676,12.9423566 C12.5824015,12.9423566 12.3212342,12.6811893 12.3212342,12.3590232 C12.3212342,12.0368571 12.5824015,11.7756899 12.9045676,11.7756899 Z M15.8868692,11.7756899 C16.2090353,11.7756899 16.4702025,12.0368571 16.4702025,12.3590232 C16.4702025,12.6811893 16.2090353,12.9423566 15.8868692,12.9423566 C15.5647031,12.9423566 15.3035358,12.6811893 15.3035358,12.3590232 C15.3035358,12.0368571 15.5647031,11.7756899 15.8868692,11.7756899 Z M12.9045676,9.44235657 C13.2267337,9.44235657 13.4879009,9.7035238 13.4879009,10.0256899 C13.4879009,10.347856 13.2267337,10.6090232 12.9045676,10.6090232 C12.5824015,10.6090232 12.3212342,10.347856 12.3212342,10.0256899 C12.3212342,9.7035238 12.5824015,9.44235657 12.9045676,9.44235657 Z M15.8868692,9.44235657 C16.2090353,9.44235657 16.4702025,9.7035238 16.4702025,10.0256899 C16.4702025,10.347856 16.2090353,10.6090232 15.8868692,10.6090232 C15.5647031,10.6090232 15.3035358,10.347856 15.3035358,10.0256899 C15.3035358,9.7035238 15.5647031,9.44235657 15.8868692,9.44235657 Z M12.9045676,7.10902324 C13.2267337,7.10902324 13.4879009,7.37019047 13.4879009,7.69235657 C13.4879009,8.01452268 13.2267337,8.27568991 12.9045676,8.27568991 C12.5824015,8.27568991 12.3212342,8.01452268 12.3212342,7.69235657 C12.3212342,7.37019047 12.5824015,7.10902324 12.9045676,7.10902324 Z M15.8868692,7.10902324 C16.2090353,7.10902324 16.4702025,7.37019047 16.4702025,7.69235657 C16.4702025,8.01452268 16.2090353,8.27568991 15.8868692,8.27568991 C15.5647031,8.27568991 15.3035358,8.01452268 15.3035358,7.69235657 C15.3035358,7.37019047 15.5647031,7.10902324 15.8868692,7.10902324 Z"));
                // Central rectangle from x 10.11 to 18.68 and y 3.5 to 22.17. The side rectangles
                // below share its x edges and its bottom at 22.17.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M10.114690, 3.500000L18.676746, 3.500000L18.676746, 22.166666L10.114690, 22.166666 Z"));
                // Smaller rectangle 3.5 wide, from x 12.65 to 16.15 and y 16.68 to 22.52, so its
                // bottom meets the baseline of the first part at y 22.517.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M12.645719, 22.516577L16.145718, 22.516577L16.145718, 16.683245L12.645719, 16.683245 Z"));
                // The left and right rectangles are both 3.5 wide and start at y 8.98. Each
                // touches the central rectangle, at x 10.11 and 18.68.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M6.614690, 8.983422L10.114690, 8.983422L10.114690, 22.166666L6.614690, 22.166666 Z"));
                lstShapes.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M18.676746, 8.983422L22.176746, 8.983422L22.176746, 22.166666L18.676746, 22.166666 Z"));
                // Every getter passes 0 and 24 to PathIcon, while the coordinates in the parts run
                // from about 2.4 up to 24.5.
                icon = new PathIcon(0, 24, lstShapes);
                _iconsByKey["CrmCompanies"] = icon;
            }
            return icon;
        }
        
        /// <summary>
        /// Six parts, all passing 0 and true with no cap or join: a rounded block, a circle, three
        /// horizontal segments and an outer frame.
        /// </summary>
        public PathIcon GetCrmContactsIcon() {
            PathIcon icon = CheckForIcon("CrmContacts");
            if ((icon == null)) {
                Infragistics.CPList lstShapes = new Infragistics.CPList();
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M6.41666667,17.0968951 L6.41666667,15.7184904 C6.41666667,14.9587676 7.05439512,14.3400857 7.84107302,14.3400857 L10.6952998,14.3400857 C11.4820955,14.3400857 12.1197061,14.9572185 12.1197061,15.7184904 L12.1197061,17.0968951 L6.41666667,17.0968951 Z"));
                // Circle-like shape centred near 9.268,11.376. Its horizontal radius is 10.778
                // minus 9.268, about 1.51, and its vertical radius is 11.376 minus 9.917, about
                // 1.46.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M10.7778145,11.376154 C10.7778145,12.1822407 10.1019663,12.8356413 9.2681864,12.8356413 C8.43440647,12.8356413 7.7585583,12.1822407 7.7585583,11.376154 C7.7585583,10.5700672 8.43440647,9.91666667 9.2681864,9.91666667 C10.1019663,9.91666667 10.7778145,10.5700672 10.7778145,11.376154 Z"));
                // Each of these three parts runs to a point and back before Z, so it encloses no
                // area and forms only a line. The first two span x 14.45 to 21.33, and the third
                // starts at 17.68, so it is shorter.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M14.4530395,13.5067809 L21.3261787,13.5067809 L14.4530395,13.5067809 Z"));
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M14.4530395,10.7701063 L21.3261787,10.7701063 L14.4530395,10.7701063 Z"));
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M17.6750242,16.2434555 L21.3261787,16.2434555 L17.6750242,16.2434555 Z"));
                // Outer frame 20 wide and 17.5 high, from x 3.5 to 23.5 and y 5.25 to 22.75,
                // enclosing all the other parts.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M3.500000, 5.250000L23.500000, 5.250000L23.500000, 22.750000L3.500000, 22.750000 Z"));
                icon = new PathIcon(0, 24, lstShapes);
                _iconsByKey["CrmContacts"] = icon;
            }
            return icon;
        }
        
        /// <summary>
        /// Five parts made only of straight segments, with two quadrilaterals meeting along the
        /// vertical edge at x 14.
        /// </summary>
        public PathIcon GetCrmProductsIcon() {
            PathIcon icon = CheckForIcon("CrmProducts");
            if ((icon == null)) {
                Infragistics.CPList lstShapes = new Infragistics.CPList();
                // Left face running from 14,23.74 to 4.67,19.68, up to 4.67,8.32 and back to
                // 14,12.38. The fourth part mirrors it around x 14, using 23.33 where this one
                // uses 4.67.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M14.000000, 23.738533L4.667148, 19.680897L4.667148, 8.319021L14.000000, 12.377069 Z"));
                // Two parallel segments, each started by its own M, both spanning x 8.87 to 11.78
                // and offset by 2.4335 in y.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M11.7790535,20.1604087 L8.86561958,18.8936092 M11.7790535,17.7269426 L8.86561958,16.4601431 Z"));
                // With no Z, this path stays open from 4.67,8.32 through the apex 14,4.26 to
                // 23.33,8.32.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M4.667148, 8.319062L14.000000, 4.261425L23.332851, 8.319062"));
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M23.332851, 8.319062L14.000000, 12.377110L14.000000, 23.738575L23.332851, 19.680939 Z"));
                // A single diagonal segment written with spaces instead of commas. The trailing Z
                // returns it to its start point.
                lstShapes.Add(new Infragistics.PathIconPart(0, true, "M 18.741 10.348 L 9.408 6.29 Z"));
                icon = new PathIcon(0, 24, lstShapes);
                _iconsByKey["CrmProducts"] = icon;
            }
            return icon;
        }
        
        /// <summary>
        /// A rounded frame plus nine short horizontal segments in three rows at y 8.749, 14 and
        /// 19.251, each 5.251 apart. Every row reuses the same x spans: 7.409 to 13.48, 15.962 to
        /// 18.037, and 20.37 to 20.541, which is only 0.171 long.
        /// </summary>
        public PathIcon GetCrmLineItemsIcon() {
            PathIcon icon = CheckForIcon("CrmLineItems");
            if ((icon == null)) {
                Infragistics.CPList lrgPaths = new Infragistics.CPList();
                // Frame from x 4.667 to 23.147 and y 4.667 to 23.333, with each corner a curve
                // 1.155 wide and 1.556 high. GetCrmQuotesIcon uses the identical string, so
                // editing one leaves the other unchanged.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M5.82166667,4.66666667 L21.9916667,4.66666667 C22.6295556,4.66666667 23.1466667,5.36311261 23.1466667,6.22222222 L23.1466667,21.7777778 C23.1466667,22.6368874 22.6295556,23.3333333 21.9916667,23.3333333 L5.82166667,23.3333333 C5.18377778,23.3333333 4.66666667,22.6368874 4.66666667,21.7777778 L4.66666667,6.22222222 C4.66666667,5.36311261 5.18377778,4.66666667 5.82166667,4.66666667 Z"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 7.409 14 L 13.48 14"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 20.37 14 L 20.541 14"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 15.962 14 L 18.037 14"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 7.409 8.749 L 13.48 8.749"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 20.37 8.749 L 20.541 8.749"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 15.962 8.749 L 18.037 8.749"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 7.409 19.251 L 13.48 19.251"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 20.37 19.251 L 20.541 19.251"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M 15.962 19.251 L 18.037 19.251"));
                icon = new PathIcon(0, 24, lrgPaths);
                _iconsByKey["CrmLineItems"] = icon;
            }
            return icon;
        }
        
        /// <summary>
        /// A single closed outline with round cap and join. Each corner is a cubic curve, and two
        /// opposite edges carry an inward notch, for example from 7.448,19.980 curving in to
        /// 4.020,16.552.
        /// </summary>
        public PathIcon GetCrmTicketsIcon() {
            PathIcon icon = CheckForIcon("CrmTickets");
            if ((icon == null)) {
                Infragistics.CPList lrgPaths = new Infragistics.CPList();
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M20.8075264,8.27500867 C21.588575,9.05605725 21.588575,10.3223872 20.8075264,11.1034358 L11.1034358,20.8075264 C10.3223872,21.588575 9.05605725,21.588575 8.27500867,20.8075264 L7.44775928,19.9802771 C8.39438538,19.033651 8.39438538,17.4988668 7.44775928,16.5522407 C6.50113318,15.6056146 4.96634904,15.6056146 4.01972294,16.5522407 L3.19247356,15.7249913 C2.41142497,14.9439428 2.41142497,13.6776128 3.19247356,12.8965642 L12.8965642,3.19247356 C13.6776128,2.41142497 14.9439428,2.41142497 15.7249913,3.19247356 L16.5522407,4.01972294 C15.6056146,4.96634904 15.6056146,6.50113318 16.5522407,7.44775928 C17.4988668,8.39438538 19.033651,8.39438538 19.9802771,7.44775928 L20.8075264,8.27500867 Z"));
                icon = new PathIcon(0, 24, lrgPaths);
                _iconsByKey["CrmTickets"] = icon;
            }
            return icon;
        }
        
        /// <summary>
        /// Three parts, all passing round stroke cap and join.
        /// </summary>
        public PathIcon GetCrmDealsIcon() {
            PathIcon icon = CheckForIcon("CrmDeals");
            if ((icon == null)) {
                Infragistics.CPList lrgPaths = new Infragistics.CPList();
                // Outline whose top edge runs from x 13.62 to 19.21 at y 4 and whose right edge
                // drops to y 10.59. Diagonal edges then lead back, with curved corners near 4,14
                // and 10.2,20.2.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M19.2071,4 C19.7593847,4 20.2071,4.44771525 20.2071,5 L20.2071,10.5857864 C20.2071,10.8510029 20.1017432,11.1053568 19.9142068,11.2928932 L11.6213136,19.5857864 C10.840265,20.366835 9.57393502,20.366835 8.79288644,19.5857864 L4.62131356,15.4142136 C3.84026498,14.633165 3.84026498,13.366835 4.62131356,12.5857864 L12.9142068,4.29289322 C13.1017432,4.10535684 13.3560971,4 13.6213136,4 L19.2071,4 Z"));
                // Circle of radius 1 centred at 17,7, traced through 18,7, 17,6, 16,7 and 17,8.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M18,7 C18,6.448 17.552,6 17,6 C16.448,6 16,6.448 16,7 C16,7.552 16.448,8 17,8 C17.552,8 18,7.552 18,7 Z"));
                // Closed ten-point polygon lying between x 9.147 and 14.227 and between y 10.034
                // and 15.114.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M12.028975, 11.108148L10.589932, 10.034271L10.612728, 11.829639L9.146735, 12.866550L10.861570, 13.399387L11.394513, 15.114329L12.431318, 13.648230L14.226686, 13.671025L13.152811, 12.231983L13.729429, 10.531528 Z"));
                icon = new PathIcon(0, 24, lrgPaths);
                _iconsByKey["CrmDeals"] = icon;
            }
            return icon;
        }
        
        /// <summary>
        /// Pairs a smaller, shifted notched outline of the same kind as in GetCrmTicketsIcon with
        /// an open polyline. The polyline narrows downward from a top edge at y 3.5.
        /// </summary>
        public PathIcon GetCrmTicketPipelineIcon() {
            PathIcon icon = CheckForIcon("CrmTicketPipeline");
            if ((icon == null)) {
                Infragistics.CPList lrgPaths = new Infragistics.CPList();
                // The notches sit on opposite edges, for example curving from 15.268,19.682 to
                // 13.268,17.683, and every corner is a curve.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M23.0609348,12.8542089 C23.5165465,13.3098205 23.5165465,14.048513 23.0609348,14.5041247 L17.4002153,20.1648442 C16.9446036,20.6204559 16.2059111,20.6204559 15.7502995,20.1648442 L15.2677373,19.6822821 C15.8199359,19.1300835 15.8199359,18.2347928 15.2677373,17.6825942 C14.7155388,17.1303957 13.820248,17.1303957 13.2680495,17.6825942 L12.7854873,17.2000321 C12.3298756,16.7444204 12.3298756,16.0057279 12.7854873,15.5501163 L18.4462069,9.88939671 C18.9018185,9.43378503 19.640511,9.43378503 20.0961227,9.88939671 L20.5786848,10.3719588 C20.0264863,10.9241574 20.0264863,11.8194482 20.5786848,12.3716467 C21.1308834,12.9238453 22.0261741,12.9238453 22.5783727,12.3716467 L23.0609348,12.8542089 Z"));
                // With no Z, the polyline stays open. The top edge runs from x 3.5 to 21.549, the
                // left side drops to 9.821,13.679 and then straight down to y 22.167, and the
                // right end stops at 19.113,7.512. GetCrmDealPipelineIcon repeats the identical
                // string, so changing one does not change the other.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M15.607603, 22.166666L15.607603, 23.858334L9.820579, 22.166666L9.820579, 13.679167L3.500000, 3.500000L21.548874, 3.500000L19.113148, 7.512421"));
                icon = new PathIcon(0, 24, lrgPaths);
                _iconsByKey["CrmTicketPipeline"] = icon;
            }
            return icon;
        }
        
        public PathIcon GetCrmQuotesIcon() {
            PathIcon icon = CheckForIcon("CrmQuotes");
            if ((icon == null)) {
                Infragistics.CPList lrgPaths = new Infragistics.CPList();
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M5.82166667,4.66666667 L21.9916667,4.66666667 C22.6295556,4.66666667 23.1466667,5.36311261 23.1466667,6.22222222 L23.1466667,21.7777778 C23.1466667,22.6368874 22.6295556,23.3333333 21.9916667,23.3333333 L5.82166667,23.3333333 C5.18377778,23.3333333 4.66666667,22.6368874 4.66666667,21.7777778 L4.66666667,6.22222222 C4.66666667,5.36311261 5.18377778,4.66666667 5.82166667,4.66666667 Z"));
                // A single part of many cubic curves spanning x 11.81 to 16.28 and y 6.80 to
                // 15.92. It passes false where the frame passes true and takes no cap or join.
                lrgPaths.Add(new Infragistics.PathIconPart(0, false, "M14.4285028,15.9196432 L14.4285028,15.0025022 C15.0143207,14.9416796 15.46969,14.746407 15.7946108,14.4166843 C16.1195316,14.0869617 16.2819921,13.6515998 16.2819921,13.1105987 C16.2819921,12.7712725 16.217168,12.4751624 16.0875197,12.2222683 C15.9578715,11.9693743 15.7561965,11.7476919 15.4824948,11.557221 C15.208793,11.3667502 14.8278513,11.1922853 14.3396698,11.0338264 C13.8514883,10.8753675 13.5009579,10.699302 13.2880788,10.50563 C13.0751996,10.311958 12.96876,10.0518613 12.96876,9.72533983 C12.96876,9.37320889 13.0695975,9.09870682 13.2712725,8.90183361 C13.4729475,8.7049604 13.7642558,8.60652379 14.1451975,8.60652379 C14.5101332,8.60652379 14.7998409,8.73937319 15.0143207,9.005072 C15.2288004,9.2707708 15.3360403,9.62930412 15.3360403,10.080672 L15.3360403,10.080672 L16.2195688,10.080672 C16.2195688,9.42442794 16.0699132,8.90743569 15.7706019,8.52969522 C15.4712906,8.15195476 15.052735,7.92627084 14.514935,7.85264346 L14.514935,7.85264346 L14.514935,6.79625063 L13.7994689,6.79625063 L13.7994689,7.84784167 C13.2648701,7.91186548 12.8447139,8.11193988 12.5390002,8.44806487 C12.2332865,8.78418986 12.0804297,9.21474997 12.0804297,9.73974519 C12.0804297,10.2551368 12.2364877,10.6800949 12.5486038,11.0146193 C12.8607198,11.3491437 13.3577046,11.6204445 14.0395582,11.8285219 C14.5293403,11.9917826 14.8774698,12.1742505 15.0839466,12.3759255 C15.2904233,12.5776005 15.3936617,12.8256927 15.3936617,13.1202022 C15.3936617,13.469132 15.2736171,13.7444344 15.0335278,13.9461094 C14.7934385,14.1477844 14.4637159,14.2486218 14.04436,14.2486218 C13.6154005,14.2486218 13.2840773,14.1285772 13.0503904,13.8884879 C12.8167035,13.6483987 12.69986,13.3058713 12.69986,12.8609058 L12.69986,12.8609058 L11.8115297,12.8609058 C11.8115297,13.4947415 11.9803925,13.9965281 12.3181181,14.3662656 C12.6558437,14.7360031 13.1224172,14.9480819 13.7178386,15.0025022 L13.7178386,15.0025022 L13.7178386,15.9196432 L14.4285028,15.9196432 Z"));
                // Capsule from x 7.896 to 20.104 and y 17.704 to 21.204. At 3.5 high, each end is
                // a half circle of radius 1.75. It is the only part in this icon to pass a colour
                // from ColorUtility.CreateColor instead of 0.
                lrgPaths.Add(new Infragistics.PathIconPart(ColorUtility.CreateColor(255, 105, 136, 255), false, "M9.64617473,17.7037494 L18.3538253,17.7037494 C19.3203236,17.7037494 20.1038253,18.4872511 20.1038253,19.4537494 C20.1038253,20.4202477 19.3203236,21.2037494 18.3538253,21.2037494 L9.64617473,21.2037494 C8.67967641,21.2037494 7.89617473,20.4202477 7.89617473,19.4537494 C7.89617473,18.4872511 8.67967641,17.7037494 9.64617473,17.7037494 Z"));
                icon = new PathIcon(0, 24, lrgPaths);
                _iconsByKey["CrmQuotes"] = icon;
            }
            return icon;
        }
        
        public PathIcon GetCrmCalendarEventsIcon() {
            PathIcon icon = CheckForIcon("CrmCalendarEvents");
            if ((icon == null)) {
                Infragistics.CPList lrgPaths = new Infragistics.CPList();
                // Frame from x 5.399 to 22.672 and y 5.544 to 22.817, with corners of radius
                // 1.1667, for example 6.5659 minus 5.3993.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M5.39925436,21.6501293 L5.39925436,6.71045554 C5.39925436,6.06612333 5.92158882,5.54378887 6.56592102,5.54378887 L21.5055948,5.54378887 C22.149927,5.54378887 22.6722615,6.06612333 22.6722615,6.71045554 L22.6722615,21.6501293 C22.6722615,22.2944616 22.149927,22.816796 21.5055948,22.816796 L6.56592102,22.816796 C5.92158882,22.816796 5.39925436,22.2944616 5.39925436,21.6501293 Z"));
                // Two vertical segments at x 8.953 and 19.118, running from y 3.726 to 8.309. They
                // are drawn out and back, so they enclose no area, and they start above the
                // frame's top edge at 5.544.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M8.95327707,3.72590944 L8.95327707,8.30866953 L8.95327707,3.72590944 Z"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M19.1181619,3.72590944 L19.1181619,8.30866953 L19.1181619,3.72590944 Z"));
                // Horizontal divider at y 10.776 spanning x 5.402 to 22.668, nearly the frame's
                // full width.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M5.40166667,10.7756541 L22.6683333,10.7756541 L5.40166667,10.7756541 Z"));
                // The two lowest segments, at y 15.095 and 18.624 and both spanning x 8.953 to
                // 19.500, pass a colour from ColorUtility.CreateColor instead of 0. They use the
                // same arguments as the capsule in GetCrmQuotesIcon.
                lrgPaths.Add(new Infragistics.PathIconPart(ColorUtility.CreateColor(255, 105, 136, 255), true, "M8.95327707,15.0948239 L19.4997559,15.0948239 L8.95327707,15.0948239 Z"));
                lrgPaths.Add(new Infragistics.PathIconPart(ColorUtility.CreateColor(255, 105, 136, 255), true, "M8.95327707,18.6238469 L19.4997559,18.6238469 L8.95327707,18.6238469 Z"));
                icon = new PathIcon(0, 24, lrgPaths);
                _iconsByKey["CrmCalendarEvents"] = icon;
            }
            return icon;
        }
        
        public PathIcon GetCrmOwnersIcon() {
            PathIcon icon = CheckForIcon("CrmOwners");
            if ((icon == null)) {
                Infragistics.CPList lrgPaths = new Infragistics.CPList();
                // This part and the next four repeat the first five parts of GetCrmContactsIcon
                // shifted down by 2.064184, with x unchanged. For example, y 17.0968951 there
                // becomes 19.1610791 here.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M6.41666667,19.1610791 L6.41666667,17.7826744 C6.41666667,17.0229516 7.05439512,16.4042697 7.84107302,16.4042697 L10.6952998,16.4042697 C11.4820955,16.4042697 12.1197061,17.0214025 12.1197061,17.7826744 L12.1197061,19.1610791 L6.41666667,19.1610791 Z"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M10.7778145,13.440338 C10.7778145,14.2464247 10.1019663,14.8998252 9.2681864,14.8998252 C8.43440647,14.8998252 7.7585583,14.2464247 7.7585583,13.440338 C7.7585583,12.6342512 8.43440647,11.9808507 9.2681864,11.9808507 C10.1019663,11.9808507 10.7778145,12.6342512 10.7778145,13.440338 Z"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M14.4530395,15.5709649 L21.3261787,15.5709649 L14.4530395,15.5709649 Z"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M14.4530395,12.8342903 L21.3261787,12.8342903 L14.4530395,12.8342903 Z"));
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M17.6750242,18.3076395 L21.3261787,18.3076395 L17.6750242,18.3076395 Z"));
                // Open outline with no Z. It starts at 3.5,19.03 and goes up the left side to a
                // tab whose top runs from x 5.09 to 11.80 at y 2.917. It then steps to y 4.999 at
                // x 13.545 and runs down the right side at x 23.5.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M3.5,19.0327925 L3.5,4.46910675 C3.5,3.61320799 4.21408723,2.91666667 5.09126276,2.91666667 L11.8003042,2.91666667 L13.544827,4.99897786 L22.9090444,4.99897786 C23.786527,4.99897786 23.5,5.69521449 23.5,6.55141795 L23.5,19.0327925"));
                // Closed copy of the outline above, moved down by 3.0296 (4.469 becomes 7.499) and
                // extended to y 23.615 with curved bottom corners.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M5.09126276,23.6148028 C4.21408723,23.6148028 3.5,22.9182615 3.5,22.0623627 L3.5,7.49867699 C3.5,6.64277823 4.21408723,5.94623691 5.09126276,5.94623691 L11.8003042,5.94623691 L13.544827,8.0285481 L22.9090444,8.0285481 C23.786527,8.0285481 23.5,8.72478473 23.5,9.58098819 L23.5,22.0623627 C23.5,22.9182615 23.786527,23.6148028 22.9090444,23.6148028 L5.09126276,23.6148028 Z"));
                icon = new PathIcon(0, 24, lrgPaths);
                _iconsByKey["CrmOwners"] = icon;
            }
            return icon;
        }
        
        public PathIcon GetCrmDealPipelineIcon() {
            PathIcon icon = CheckForIcon("CrmDealPipeline");
            if ((icon == null)) {
                Infragistics.CPList lrgPaths = new Infragistics.CPList();
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M15.607603, 22.166666L15.607603, 23.858334L9.820579, 22.166666L9.820579, 13.679167L3.500000, 3.500000L21.548874, 3.500000L19.113148, 7.512421"));
                // Ten-point polyline between x 12.833 and 23.333 and between y 9.837 and 19.170.
                // It is symmetric around x 18.083: for example, 14.839 and 21.328 are both about
                // 3.245 from it, and 12.833 and 23.333 are both 5.25 from it.
                lrgPaths.Add(new Infragistics.PathIconPart(0, true, "M16.460970, 12.909168L12.833333, 13.401848L15.458026, 15.793389L14.838606, 19.170290L18.083334, 17.575546L21.328369, 19.170290L20.708641, 15.793389L23.333334, 13.401848L19.705698, 12.909168L18.083334, 9.836958"));
                icon = new PathIcon(0, 24, lrgPaths);
                _iconsByKey["CrmDealPipeline"] = icon;
            }
            return icon;
        }
        
        /// <summary>
        /// Builds no parts and stores nothing under a key of its own. It returns whatever
        /// GetDataTableIcon returns, so both methods give the same result.
        /// </summary>
        public PathIcon GetInstagramPageIcon() {
            return this.GetDataTableIcon();
        }
    }
}
