/*
 * Builds vector icons from path-data strings (SVG-style M, L, H, V, C and Z commands) and caches
 * each one under a string key. Every method follows the same lazy pattern: it asks CheckForIcon
 * for its key, and only when that returns null does it fill a new CPList with PathIconPart
 * objects, wrap the list in a PathIcon and store that icon in _iconsByKey under the same key
 * before returning it. The outline icons give each part a flag, a stroke cap and a stroke join,
 * while the reaction icons give each part a colour instead. No method calls another, so they can
 * run in any order and share only the cache.
 */
using Infragistics;

namespace Infragistics
{
    public partial class EMIcons : PathIconsBase
    {
        /// <summary>
        /// Draws a rounded frame from (4,4) to (19.84,20), four corner brackets inside it, two
        /// short side ticks and three text-like lines, all as round-capped strokes whose
        /// coordinates stay inside 0 to 24.
        /// </summary>
        public PathIcon GetCrmEmailTemplatesIcon()
        {
            // Any non-null value from CheckForIcon is returned unchanged; the parts below are
            // built only when it yields null.
            PathIcon result = this.CheckForIcon("CrmEmailTemplates");
            if (result == null)
            {
                // A new list is made on each build, and parts go into it in the order written,
                // which is the order PathIcon receives them.
                CPList cPList = new CPList();
                #region cPList.Add
                // Each corner of the frame is a cubic Bézier spanning 0.99 across and 1.33 down,
                // e.g. from (18.85,4) to (19.84,5.33), so the corners are elliptical rather than
                // circular.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.99,4 L18.85,4 C19.3967619,4 19.84,4.59695367 19.84,5.33333333 L19.84,18.6666667 C19.84,19.4030463 19.3967619,20 18.85,20 L4.99,20 C4.4432381,20 4,19.4030463 4,18.6666667 L4,5.33333333 C4,4.59695367 4.4432381,4 4.99,4 Z"));
                // Four open polylines form the corner brackets, each with legs of about 2.31
                // vertically and 2.39 horizontally, e.g. (6.83,8.55) up to (6.83,6.24) then across
                // to (9.22,6.24); the other three mirror it about x 11.997 and y 12.01.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.828205, 8.551769L6.828205, 6.237014L9.217389, 6.237014"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.165438, 15.468027L17.165438, 17.782784L14.776253, 17.782784"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.165438, 8.551769L17.165438, 6.237014L14.776253, 6.237014"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.828205, 15.468027L6.828205, 17.782784L9.217389, 17.782784"));
                // The two vertical ticks on x 6.828 and 17.165 fill the gap between the upper and
                // lower brackets, running from y 10.5 to 13.5.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 6.828 10.5 L 6.828 13.5"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 17.165 10.5 L 17.165 13.5"));
                // Three lines of equal length 5.367 (x 9.307 to 14.674) sit at y 8.552, 12 and
                // 15.448, spaced 3.448 apart; the top one shares its y with the upper brackets'
                // ends.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 9.307 8.552 L 14.674 8.552"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 9.307 12 L 14.674 12"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 9.307 15.448 L 14.674 15.448"));
                #endregion
                result = new PathIcon(0, 24, cPList);
                // The key here is the same literal as the one passed to CheckForIcon above; if the
                // two strings drifted apart, the icon would be written under a different key from
                // the one checked.
                _iconsByKey["CrmEmailTemplates"] = result;
            }
            // On a first build this is the new icon; otherwise it is whatever CheckForIcon
            // returned.
            return result;
        }
        public PathIcon GetCrmProgramsIcon()
        {
            PathIcon result = this.CheckForIcon("CrmPrograms");
            if (result == null)
            {
                CPList cPList = new CPList();
                #region cPList.Add
                // Holds two closed subpaths: a bust shape from y 12.55 to 16.58 with rounded top
                // corners, and a head made of four Béziers centred at (12, 9.04) with half-widths
                // of about 2.21 and 2.14.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.82845222,16.582688 L7.82845222,14.566191 C7.82845222,13.4547766 8.76139849,12.549694 9.91224604,12.549694 L14.087754,12.549694 C15.2387739,12.549694 16.1715478,13.4525105 16.1715478,14.566191 L16.1715478,16.582688 L7.82845222,16.582688 Z M14.2084665,9.03766164 C14.2084665,10.2169028 13.2197541,11.1727761 12,11.1727761 C10.7802459,11.1727761 9.79153353,10.2169028 9.79153353,9.03766164 C9.79153353,7.85842049 10.7802459,6.90254719 12,6.90254719 C13.2197541,6.90254719 14.2084665,7.85842049 14.2084665,9.03766164 Z"));
                // Four Béziers approximate a circle centred at (12.065, 12.065) with radius 9.065,
                // which is slightly off from the ticks below, all centred on 12.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.065,3 C7.05853874,3 3,7.05853874 3,12.065 C3,17.0714613 7.05853874,21.13 12.065,21.13 C17.0714613,21.13 21.13,17.0714613 21.13,12.065 C21.13,7.05853874 17.0714613,3 12.065,3 Z"));
                // Each tick is 2.71 long and straddles the circle, e.g. this one runs from y 1.579
                // to 4.289 across the circle's top at y 3.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 12 1.579 L 12 4.289"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 12 19.696 L 12 22.406"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 19.711 12 L 22.421 12"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 1.579 12 L 4.289 12"));
                #endregion
                result = new PathIcon(0, 24, cPList);
                _iconsByKey["CrmPrograms"] = result;
            }
            return result;
        }
        public PathIcon GetStickySidePanelRightIcon()
        {
            PathIcon result = this.CheckForIcon("StickySidePanelRight");
            if (result == null)
            {
                CPList cPList = new CPList();
                #region cPList.Add
                // An open polyline traces the top, left and bottom of a box from x 4.558 to
                // 16.135, leaving its right side open.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.134573, 19.442230L4.557770, 19.442230L4.557770, 4.557770L4.557770, 4.557770L16.134573, 4.557770"));
                // A closed rectangle from x 13.367 to 19.442 overlaps the open box's right end by
                // about 2.77 and is the only part here given a flat cap.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Round, "M13.367425, 4.557770L19.442230, 4.557770L19.442230, 19.442230L13.367425, 19.442230z"));
                // The chevron's tip at (12.633, 12.013) lies on the higher-x side, so it points
                // right; the shaft in the next part ends at x 12.326, just short of that tip.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.608602, 8.962598L12.632955, 12.013050L9.608602, 15.037402"));
                // The shaft goes from x 12.326 to 6.772 along y 12 and back over the same segment
                // before Z, so its stroke covers a single line.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.3259304,12 L6.7718356,12 L12.3259304,12 Z"));
                #endregion
                result = new PathIcon(0, 24, cPList);
                _iconsByKey["StickySidePanelRight"] = result;
            }
            return result;
        }
        public PathIcon GetStickySidePanelRightDockedIcon()
        {
            PathIcon result = this.CheckForIcon("StickySidePanelRightDocked");
            if (result == null)
            {
                CPList cPList = new CPList();
                #region cPList.Add
                // Here the chevron's tip at (7.081, 11.955) is on the lower-x side, so it points
                // the opposite way from the one in GetStickySidePanelRightIcon, while the shaft
                // below reuses that icon's path string.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.105464, 8.904828L7.081111, 11.955280L10.105464, 14.979632"));
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.3259304,12 L6.7718356,12 L12.3259304,12 Z"));
                // The open box spans x 4.5 to 13.5, narrower than in the undocked icon, and its
                // open right side meets the strip that starts at x 13.31.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.500000, 19.384460L4.500000, 19.384460L4.500000, 4.500000L4.500000, 4.500000L13.500000, 4.500000"));
                // This strip is an open three-sided path with no z; it is added twice with
                // identical data, once with true and once with false as the second argument, so
                // both parts share one outline.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Round, "M13.309655, 4.500000L19.384460, 4.500000L19.384460, 19.384460L13.309655, 19.384460"));
                cPList.Add(new PathIconPart(0, false, CPStrokeCap.Flat, CPStrokeJoin.Round, "M13.309655, 4.500000L19.384460, 4.500000L19.384460, 19.384460L13.309655, 19.384460"));
                #endregion
                result = new PathIcon(0, 24, cPList);
                _iconsByKey["StickySidePanelRightDocked"] = result;
            }
            return result;
        }
        public PathIcon GetTreemapLegendIcon()
        {
            PathIcon result = this.CheckForIcon("TreemapLegend");
            if (result == null)
            {
                CPList cPList = new CPList();
                #region cPList.Add
                // Six subpaths in one part: a vertical bar at x 4.833 from y 3.898 to 14.564, and
                // a horizontal bar at y 18.676 from x 8.944 to 19.611, each with end ticks 2.667
                // long; the bars span the height and width of the square in the next part.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.83333333,14.5644991 L4.83333333,3.8978324 M6.16666667,14.5644991 L3.5,14.5644991 M6.16666667,3.8978324 L3.5,3.8978324 M19.6111111,18.6756102 L8.94444444,18.6756102 M19.6111111,17.3422768 L19.6111111,20.0089435 M8.94444444,17.3422768 L8.94444444,20.0089435"));
                // A square of side 10.667 from (8.944, 3.898) to (19.611, 14.564) is split by a
                // line at y 9.606 and by vertical lines at x 14.819 above it and x 12.108 below
                // it, giving cells of unequal size.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Round, "M8.94444444,3.8978324 L19.6111111,3.8978324 L19.6111111,14.5644991 L8.94444444,14.5644991 L8.94444444,3.8978324 Z M19.3378523,9.60559075 L9.39633174,9.60559075 M14.8189793,9.60559075 L14.8189793,3.96966083 M12.1076555,9.60559075 L12.1076555,14.302199"));
                #endregion
                result = new PathIcon(0, 24, cPList);
                _iconsByKey["TreemapLegend"] = result;
            }
            return result;
        }
        /// <summary>
        /// Unlike the other outline icons, these paths use H and V commands with space-separated
        /// numbers and reach about 40.8 in x, and PathIcon below gets 48 instead of 24.
        /// </summary>
        public PathIcon GetLikeMonoIcon()
        {
            PathIcon result = this.CheckForIcon("LikeMono");
            if (result == null)
            {
                CPList cPList = new CPList();
                #region cPList.Add
                // A cuff rectangle 7.787 wide and 19.264 tall, from (7.99, 19.94) to (15.78,
                // 39.21), with corners rounded by a radius of 2.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.7778 39.206H9.99048C8.88591 39.206 7.99048 38.3106 7.99048 37.206V21.9418C7.99048 20.8373 8.88591 19.9418 9.99048 19.9418H13.7778C14.8824 19.9418 15.7778 20.8373 15.7778 21.9418V37.206C15.7778 38.3106 14.8824 39.206 13.7778 39.206Z"));
                // The hand outline starts at (17.853, 21.635), runs down to x 15.778 along the
                // cuff's right edge and closes back to its start with Z.
                cPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.8533 21.6349L22.0783 14.8895C22.0783 14.8895 21.1887 7.848 25.0432 8.88557C28.4742 9.80954 29.321 12.9651 29.4132 16.8364C29.4329 17.6511 30.1049 18.2992 30.9199 18.2992H37.7264C39.5103 18.2992 40.803 20.0003 40.3253 21.7195L36.4873 35.5261C36.1632 36.6909 35.1024 37.4973 33.8937 37.4973H21.0404C21.0404 37.4973 15.7778 36.1628 15.7778 33.6424V22.1537L17.8533 21.6349Z"));
                #endregion
                result = new PathIcon(0, 48, cPList);
                _iconsByKey["LikeMono"] = result;
            }
            return result;
        }
        public PathIcon GetLikeIcon()
        {
            PathIcon result = this.CheckForIcon("Like");
            if (result == null)
            {
                CPList cPList = new CPList();
                #region cPList.Add
                // The colour parts take no stroke cap or join and pass false as the flag. This
                // first part is one closed silhouette; the next traces the same contour as an
                // outer subpath 0.5 outside it plus an inner one, e.g. the bottom edge at y 36.59
                // here lies between 37.09 and 32.06 there.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 252, 221, 60), false, "M14.8519909,18.7459213 L19.6051078,11.1574144 L19.5657038,10.762886 L19.5296427,10.2343985 C19.4212067,8.18105562 19.5329678,3.48568909 22.9405298,4.40296385 C26.8005029,5.44241928 27.7531361,8.99248515 27.8568404,13.3476667 C27.878948,14.264124 28.6350252,14.9932702 29.5518843,14.9932702 L37.2091256,14.9932702 C39.2160865,14.9932702 40.6703595,16.9069776 40.1329457,18.8411847 L35.8151459,34.3735268 C35.4505728,35.6838998 34.2571687,36.5911121 32.8973552,36.5911121 L18.4374288,36.5911121 L18.060162,36.4851197 C16.7558968,36.0975971 12.5170347,34.6535966 12.5170347,32.2544204 L12.5170347,19.3295599 L14.8519909,18.7459213 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 254, 182, 0), false, "M19.442431,6.04602983 C20.0308649,4.28760081 21.2498549,3.43005573 23.0704973,3.92015079 C26.7915508,4.92219643 28.2292399,7.9829844 28.356695,13.3356088 C28.3711612,13.9352994 28.8352975,14.4240192 29.4239558,14.4865166 L29.5518843,14.4932702 L37.2091256,14.4932702 C39.4836558,14.4932702 41.1485871,16.603439 40.6603797,18.7925365 L40.6146786,18.9751005 L36.2968498,34.5075468 C35.8897789,35.9706684 34.5958367,37.0022271 33.0943257,37.0856502 L32.8973552,37.0911121 L18.4374288,37.0911121 L18.3021906,37.0724754 L17.9177552,36.9644111 C16.7826793,36.627158 15.5874274,36.1592742 14.5486019,35.5566337 C13.0423339,34.6828218 12.1132357,33.6605978 12.0240916,32.4475468 L12.0170347,32.2544204 L12.0170347,18.9391554 L14.535,18.309 L19.09,11.037 L19.0668637,10.7969242 L19.0303385,10.2607665 C18.9482147,8.70567135 19.0488376,7.22221293 19.442431,6.04602983 Z M22.6430056,4.84509039 C21.4923499,4.59718942 20.805704,5.12333292 20.390743,6.3633693 C20.0748819,7.30726349 19.9701918,8.54128626 20.013153,9.84364424 L20.0284828,10.2003604 L20.0632285,10.7131951 L20.1196285,11.2778937 L15.1687539,19.1821272 L13.017,19.719 L13.0163145,30.6552507 C14.1307252,31.1943894 15.3408013,31.5816535 16.1572821,31.8111125 L16.6866199,31.9531231 L17.126161,32.0591155 L33.9729445,32.0591155 C34.7678539,32.0591155 35.5139539,31.830722 36.1137574,31.4376054 L39.6511954,18.7073317 C40.0851162,17.1456062 38.9645646,15.5998547 37.3751733,15.4985399 L37.2091256,15.4932702 L29.5518843,15.4932702 C28.3626716,15.4932702 27.3856181,14.5466594 27.3569821,13.3595692 C27.241604,8.51413499 26.0484875,5.86706113 23.0292887,4.94844656 L22.810516,4.88576445 L22.6430056,4.84509039 Z"));
                // Two nested rounded rectangles: this one spans (2.815, 16.036) to (13.455,
                // 39.714), while the next is inset to (3.754, 16.906) to (12.515, 35.579), so its
                // lower edge stops 4.14 above this one's.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 77, 101, 192), false, "M10.7222568,16.0357849 L5.54747666,16.0357849 C4.03827131,16.0357849 2.81481864,17.3132404 2.81481864,18.8890617 L2.81481864,36.8611591 C2.81481864,38.4369803 4.03827131,39.7144359 5.54747666,39.7144359 L10.7222568,39.7144359 C12.2314621,39.7144359 13.4549148,38.4369803 13.4549148,36.8611591 L13.4549148,18.8890617 C13.4549148,17.3132404 12.2314621,16.0357849 10.7222568,16.0357849 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 131, 152, 231), false, "M10.2652569,16.9063415 L6.0044766,16.9063415 C4.76183592,16.9063415 3.7544766,17.9137008 3.7544766,19.1563415 L3.7544766,33.3285451 C3.7544766,34.5711857 4.76183592,35.5785451 6.0044766,35.5785451 L10.2652569,35.5785451 C11.5078975,35.5785451 12.5152569,34.5711857 12.5152569,33.3285451 L12.5152569,19.1563415 C12.5152569,17.9137008 11.5078975,16.9063415 10.2652569,16.9063415 Z"));
                #endregion
                result = new PathIcon(0, 44, cPList);
                _iconsByKey["Like"] = result;
            }
            return result;
        }
        public PathIcon GetSadIcon()
        {
            PathIcon result = this.CheckForIcon("Sad");
            if (result == null)
            {
                CPList cPList = new CPList();
                #region cPList.Add
                // The first three parts of GetSadIcon and GetCryIcon use identical strings and
                // colours: a disc of radius 18 centred at (22,22), a band of subpaths with radii
                // 18.5 and 17.5, and a lower crescent; editing one face alone makes the two
                // diverge.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 252, 221, 60), false, "M40,22 C40,31.9411765 31.9409739,40 21.9995475,40 C12.0581211,40 4,31.9411765 4,22 C4,12.0588235 12.0581211,4 21.9995475,4 C31.9409739,4 40,12.0588235 40,22 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 254, 182, 0), false, "M21.9995475,3.5 C11.7821464,3.5 3.5,11.7825135 3.5,22 C3.5,32.2174865 11.7821464,40.5 21.9995475,40.5 C32.2171134,40.5 40.5,32.2173217 40.5,22 C40.5,11.7826783 32.2171134,3.5 21.9995475,3.5 Z M21.9995475,4.5 C31.6648343,4.5 39.5,12.3349687 39.5,22 C39.5,31.6650313 31.6648343,39.5 21.9995475,39.5 C12.3344411,39.5 4.5,31.6652117 4.5,22 C4.5,12.3347883 12.3344411,4.5 21.9995475,4.5 Z"));
                // The crescent's upper edge sags to y 35.33 at x 22 and meets the circle near y
                // 23.15 on each side, down to the circle's bottom at y 40.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 254, 182, 0), false, "M21.9995475,40 C12.4432027,40 4.62708905,32.5534027 4.03591243,23.1463839 C6.87536924,30.2854532 13.8477321,35.3322886 21.9995142,35.3322886 C30.1512963,35.3322886 37.1242259,30.2854532 39.9640857,23.1459253 C39.3728422,32.5534027 31.5558923,40 21.9995475,40 Z"));
                // Each eye is four Béziers that return to their start point without Z, 3.83 wide
                // and 5.57 tall, centred at (16.508, 16.007) here and at x 27.308 in the next
                // part, 5.4 either side of x 21.908.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 0, 0, 0), false, "M18.4234086,16.0067 C18.4234086,17.5439 17.5657086,18.7895 16.5082086,18.7895 C15.4507086,18.7895 14.5930086,17.5439 14.5930086,16.0067 C14.5930086,14.4695 15.4507086,13.2239 16.5082086,13.2239 C17.5657086,13.2239 18.4234086,14.4695 18.4234086,16.0067"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 0, 0, 0), false, "M25.3930086,16.0067 C25.3930086,17.5439 26.2507086,18.7895 27.3082086,18.7895 C28.3657086,18.7895 29.2234086,17.5439 29.2234086,16.0067 C29.2234086,14.4695 28.3657086,13.2239 27.3082086,13.2239 C26.2507086,13.2239 25.3930086,14.4695 25.3930086,16.0067"));
                // The mouth is a band 1 unit thick whose middle is its highest point, y 24.5 to
                // 25.5, with rounded ends dropping to about y 29.4 near x 14.5 and 29.3, so it
                // bends down at both sides.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 0, 0, 0), false, "M21.9082086,24.5 C24.9289133,24.5 27.6896748,26.111353 29.3319595,28.7335434 C29.4785338,28.9675745 29.407636,29.2761162 29.1736049,29.4226905 C28.9395737,29.5692649 28.631032,29.4983671 28.4844577,29.2643359 C27.020655,26.9271227 24.5755387,25.5 21.9082086,25.5 C19.2408785,25.5 16.7957622,26.9271227 15.3319595,29.2643359 C15.1853852,29.4983671 14.8768435,29.5692649 14.6428123,29.4226905 C14.4087812,29.2761162 14.3378834,28.9675745 14.4844577,28.7335434 C16.1267424,26.111353 18.887504,24.5 21.9082086,24.5 Z"));
                #endregion
                result = new PathIcon(0, 44, cPList);
                _iconsByKey["Sad"] = result;
            }
            return result;
        }
        public PathIcon GetCryIcon()
        {
            PathIcon result = this.CheckForIcon("Cry");
            if (result == null)
            {
                CPList cPList = new CPList();
                #region cPList.Add
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 252, 221, 60), false, "M40,22 C40,31.9411765 31.9409739,40 21.9995475,40 C12.0581211,40 4,31.9411765 4,22 C4,12.0588235 12.0581211,4 21.9995475,4 C31.9409739,4 40,12.0588235 40,22 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 254, 182, 0), false, "M21.9995475,3.5 C11.7821464,3.5 3.5,11.7825135 3.5,22 C3.5,32.2174865 11.7821464,40.5 21.9995475,40.5 C32.2171134,40.5 40.5,32.2173217 40.5,22 C40.5,11.7826783 32.2171134,3.5 21.9995475,3.5 Z M21.9995475,4.5 C31.6648343,4.5 39.5,12.3349687 39.5,22 C39.5,31.6650313 31.6648343,39.5 21.9995475,39.5 C12.3344411,39.5 4.5,31.6652117 4.5,22 C4.5,12.3347883 12.3344411,4.5 21.9995475,4.5 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 254, 182, 0), false, "M21.9995475,40 C12.4432027,40 4.62708905,32.5534027 4.03591243,23.1463839 C6.87536924,30.2854532 13.8477321,35.3322886 21.9995142,35.3322886 C30.1512963,35.3322886 37.1242259,30.2854532 39.9640857,23.1459253 C39.3728422,32.5534027 31.5558923,40 21.9995475,40 Z"));
                // Each tear strip is 5.215 wide (x 10.886 to 16.101 here, 27.845 to 33.06 on the
                // other side) and runs from about y 18.4 to 39.02, with a darker piece over its
                // lower part starting near y 31.8.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 131, 152, 231), false, "M10.8855,36.1434001 C12.4345,37.3774001 14.1945,38.3504001 16.1005,39.0184001 L16.1005,18.427666 C15.8485,18.410666 15.5865,18.397666 15.3035,18.397666 C12.4745,18.397666 11.3545,19.426666 10.8855,19.376666 L10.8855,36.1434001 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 77, 101, 192), false, "M16.1005031,34.415458 L16.1005306,39.0111468 C15.3290582,38.7436609 14.5814229,38.4251748 13.8616574,38.0597223 L14.1118842,38.185378 C13.994694,38.1278109 13.8782268,38.0690084 13.7625009,38.0089826 L13.7627688,38.009127 C12.741674,37.479491 11.778522,36.8548198 10.8855,36.1434001 L10.8855,36.1434001 L10.8848087,31.8182708 C12.4653189,32.931349 14.2202426,33.8134431 16.1005031,34.415458 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 131, 152, 231), false, "M27.845,39.0184001 C29.75,38.3574001 31.509,37.3894001 33.06,36.1634001 L33.06,19.376466 C32.591,19.426466 31.471,18.398466 28.642,18.398466 C28.359,18.398466 28.097,18.410466 27.845,18.427466 L27.845,39.0184001 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 77, 101, 192), false, "M33.0610785,31.8557407 L33.06,36.1634001 C31.509,37.3894001 29.75,38.3574001 27.845,39.0184001 L27.845,39.0184001 L27.8451535,34.4324833 C29.72447,33.8368414 31.4793868,32.9616525 33.0610785,31.8557407 Z"));
                // Four black shapes sit around the eyes, a slanted stroke above each eye and a
                // curved lid below it, mirrored about x 21.97, e.g. the upper strokes start at x
                // 10.9422 and 33.0037.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 0, 0, 0), false, "M10.9422,14.432366 C9.1062,15.921366 8.1712,18.070366 8.9932,18.434366 C9.4882,18.654366 9.4962,17.418366 11.8292,15.526366 C14.2152,13.590366 15.4962,13.754366 15.3442,13.282366 C15.0592,12.391366 12.7452,12.969366 10.9422,14.432366"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 0, 0, 0), false, "M15.3035,16.124766 C12.5795,16.124766 10.1855,17.867766 10.6565,19.159766 C10.9395,19.938766 11.8435,18.397766 15.3035,18.397766 C18.8425,18.397766 19.8685,19.905766 20.0755,19.159766 C20.4665,17.752766 17.9765,16.124766 15.3035,16.124766"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 0, 0, 0), false, "M33.0037,14.432366 C34.8397,15.921366 35.7747,18.070366 34.9527,18.434366 C34.4577,18.654366 34.4487,17.418366 32.1167,15.526366 C29.7307,13.590366 28.4497,13.754366 28.6017,13.282366 C28.8867,12.391366 31.2007,12.969366 33.0037,14.432366"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 0, 0, 0), false, "M28.6424,16.124766 C31.3654,16.124766 33.7604,17.867766 33.2894,19.159766 C33.0064,19.938766 32.1024,18.397766 28.6424,18.397766 C25.1034,18.397766 24.0774,19.905766 23.8704,19.159766 C23.4794,17.752766 25.9694,16.124766 28.6424,16.124766"));
                // The open mouth is a rounded shape 8.626 wide and 10.729 tall, x 17.687 to 26.313
                // and y 23.538 to 34.267, and the white part added next covers its upper area down
                // to y 27.92.
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 0, 0, 0), false, "M22,23.538266 C19.6178576,23.538266 17.687,25.4691236 17.687,27.851266 L17.687,29.954266 C17.687,32.3364083 19.6178576,34.267266 22,34.267266 L22.2087833,34.2621451 C24.5086208,34.1456939 26.313,32.2535126 26.313,29.954266 L26.313,27.851266 C26.313,25.4694486 24.3814675,23.538266 22,23.538266 Z"));
                cPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, "M22,24.537766 C23.6379351,24.537766 25.0161027,25.7411706 25.2606592,27.3527806 C25.3148947,27.7620775 25.2243019,27.9217826 24.763,27.9217826 L19.237,27.9217826 C18.8734811,27.921636 18.7960946,27.8481293 18.7605317,27.6079235 L18.7496508,27.5033568 C18.74608,27.4465094 18.745,27.3782144 18.745,27.277766 C18.9839542,25.7407957 20.3614336,24.537766 22,24.537766 Z"));
                #endregion
                result = new PathIcon(0, 44, cPList);
                _iconsByKey["Cry"] = result;
            }
            return result;
        }
    }
}
