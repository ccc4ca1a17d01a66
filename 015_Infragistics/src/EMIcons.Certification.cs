/*
 * Builds vector icons on demand and keeps them in a shared map. Each Get...Icon method first asks
 * CheckForIcon for its string key. Only when that returns null does it build a CPList of
 * PathIconPart pieces, wrap them in a PathIcon and store the result in the inherited _iconsByKey
 * under the same key. Each part carries a fill value, a stroke-or-fill flag (stroked parts also
 * give a cap and a join style) and SVG-style path data using the M, L, C and Z commands. The
 * methods never call one another, so they can be used in any order.
 */
namespace Infragistics
{
    /// <summary>
    /// Extends PathIconsBase, which supplies CheckForIcon and the _iconsByKey map; every method
    /// here uses both, and the class declares no fields of its own.
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        /// <summary>
        /// Builds a 24-unit outline icon from five stroked parts, all with fill 0 and round caps
        /// and joins: a closed rectangle, a bar above it, a bar below it, and a plus sign centred
        /// in the rectangle.
        /// </summary>
        public PathIcon GetNewGroupIcon()
        {
            // Uses the same key string as the store at the end of the method; keep the two
            // identical when renaming, or the icon stored is not the one looked up.
            PathIcon toReturn = CheckForIcon("NewGroup");
            if (toReturn == null)
            {
                CPList parts = new CPList();
                // M starts at the corner (3.45, 6.017), the L commands visit the other three
                // corners and Z closes the outline, giving a box 17.1 wide (20.55 − 3.45) and
                // about 12.3 tall (18.312 − 6.017).
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M3.450000, 6.016867L20.549999, 6.016867L20.549999, 18.312326L3.450000, 18.312326Z"));  //Path

                // Horizontal bar 2.7 units below the rectangle (y 21.012 against its bottom at
                // 18.312), spanning the same x range, 3.45 to 20.55.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M3.45, 21.012327L20.55, 21.012327"));  //Path

                // Matching bar 2.7 units above the rectangle, at y 3.317 against its top at 6.017.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M3.45, 3.31686688L20.55, 3.31686688"));  //Path

                // Horizontal arm of the plus, 6 units long from x 9 to 15; its y of 12.1646 is the
                // rectangle's vertical centre, (6.017 + 18.312) / 2.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M9, 12.164597L15, 12.164597"));  //Path

                // Vertical arm, also 6 units, running from y 15.1646 up to 9.1646 at x 12, so the
                // two arms cross at their midpoints, (12, 12.1646).
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M12, 15.164597L12, 9.16459696"));  //Path

                // The 24 matches the coordinate range of the paths above, which all lie between 0
                // and 24; GetEmptyNoTasksIcon passes 120 for its larger drawing.
                toReturn = new PathIcon(0, 24, parts);
                _iconsByKey["NewGroup"] = toReturn;
            }

            return toReturn;
        }

        /// <summary>
        /// Outline of a ring with two hanging ribbons. Every part is stroked with fill 0, using
        /// flat caps and bevel joins rather than the round ones in GetNewGroupIcon.
        /// </summary>
        public PathIcon GetCertifiedIcon()
        {
            PathIcon toReturn = CheckForIcon("Certified");
            if (toReturn == null)
            {
                CPList parts = new CPList();
                // Right ribbon: an open polyline that starts below the ring at (16.33, 13.89),
                // runs down to tail points near y 18.4 and 21.0, and ends at (12, 15.68), the
                // ring's lowest point; it has no Z.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Flat,   //StrokeStartLineCap
                CPStrokeJoin.Bevel,  //StrokeLineJoin
                "M16.3252522, 13.8912222L19.0259138, 18.586986L16.1346026, 18.4005166L14.8504342, 20.9977003L12, 15.6814886"));  //Path

                // Left ribbon: mirrors the right one about x = 12 except at its first point (for
                // example, 24 − 19.0259138 = 4.9740862), and ends at the same bottom point of the
                // ring.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Flat,   //StrokeStartLineCap
                CPStrokeJoin.Bevel,  //StrokeLineJoin
                "M7.63059007, 13.8912222L4.97408617, 18.586986L7.86539742, 18.4005166L9.1495658, 20.9977003L12, 15.6814886"));  //Path

                // Two subpaths, each made of four cubic Bézier curves and both centred on (12,
                // 9.3419). The outer one has radius 6.3396 (18.3396 − 12) and reaches down to y
                // 15.6815, where both ribbons end; the inner one has radius 2.7116 (14.7116 − 12).
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Flat,   //StrokeStartLineCap
                CPStrokeJoin.Bevel,  //StrokeLineJoin
                "M12,3.00229974 C15.5012613,3.00229974 18.3395945,5.84063285 18.3395945,9.34189419 C18.3395945,12.8431555 15.5012613,15.6814886 12,15.6814886 C8.49873867,15.6814886 5.66040555,12.8431555 5.66040555,9.34189419 C5.66040555,5.84063285 8.49873867,3.00229974 12,3.00229974 Z M12,6.63031519 C10.5024363,6.63031519 9.288421,7.84433046 9.288421,9.34189419 C9.288421,10.8394579 10.5024363,12.0534732 12,12.0534732 C13.4975637,12.0534732 14.711579,10.8394579 14.711579,9.34189419 C14.711579,7.84433046 13.4975637,6.63031519 12,6.63031519 Z"));  //Path

                toReturn = new PathIcon(0, 24, parts);
                _iconsByKey["Certified"] = toReturn;
            }

            return toReturn;
        }

        /// <summary>
        /// Filled form of the Certified design built from two fill values. Each of the three shapes
        /// (right ribbon, left ribbon, ring) is given as a larger part in the first value, followed
        /// by a smaller part in the second value.
        /// </summary>
        public PathIcon GetCertifiedGoldIcon()
        {
            // Same key rule as the other methods: this string must equal the one stored below.
            PathIcon toReturn = CheckForIcon("CertifiedGold");
            if (toReturn == null)
            {
                // These parts use the three-argument PathIconPart constructor with the flag false,
                // so no cap or join is passed.
                CPList parts = new CPList();
                // Outer right ribbon, closed with Z. Its last point, (11.64, 15.43), lies past x =
                // 12, so this ribbon overlaps the left one, whose last point is (12.36, 15.43).
                parts.Add(new PathIconPart(
                -7119321, //fill
                false, //true = stroke, false = fill
                "M16.1538904, 13.5520873L19.0259138, 18.586986L16.1346026, 18.4005166L14.8504342, 20.9977003L11.6361485, 15.4303941Z"));  //Path

                // Smaller right ribbon inside the outer one; for example, its lowest tail point
                // (14.84, 19.02) sits above the outer tail point at (14.85, 21.00).
                parts.Add(new PathIconPart(
                -614847, //fill
                false, //true = stroke, false = fill
                "M15.4173627, 14.443326L17.3134748, 17.5825522L15.595273, 17.3942199L14.8369623, 19.0227597L12.7586292, 15.2945841Z"));  //Path

                // Exact mirror of the outer right ribbon about x = 12: 24 − 16.1538904 =
                // 7.8461096.
                parts.Add(new PathIconPart(
                -7119321, //fill
                false, //true = stroke, false = fill
                "M7.84610958, 13.5520873L4.97408617, 18.586986L7.86539742, 18.4005166L9.1495658, 20.9977003L12.3638515, 15.4303941Z"));  //Path

                // Smaller left ribbon, close to, but not exactly, a mirror of the inner right one
                // (8.5609 against 24 − 15.4174 = 8.5826).
                parts.Add(new PathIconPart(
                -614847, //fill
                false, //true = stroke, false = fill
                "M8.56089377, 14.443326L6.66478173, 17.5825522L8.38298348, 17.3942199L9.1412942, 19.0227597L11.2196273, 15.2945841Z"));  //Path

                // Same outer curves as the Certified ring (radius 6.3396 about (12, 9.3419)). The
                // second subpath has radius 2.2116 (14.2116 − 12), half a unit smaller than in
                // GetCertifiedIcon.
                parts.Add(new PathIconPart(
                -7119321, //fill
                false, //true = stroke, false = fill
                "M12,3.00229974 C15.5012613,3.00229974 18.3395945,5.84063285 18.3395945,9.34189419 C18.3395945,12.8431555 15.5012613,15.6814886 12,15.6814886 C8.49873867,15.6814886 5.66040555,12.8431555 5.66040555,9.34189419 C5.66040555,5.84063285 8.49873867,3.00229974 12,3.00229974 Z M12,7.13031513 C10.7785786,7.13031513 9.78842094,8.1204728 9.78842094,9.34189419 C9.78842094,10.5633156 10.7785786,11.5534732 12,11.5534732 C13.2214214,11.5534732 14.2115791,10.5633156 14.2115791,9.34189419 C14.2115791,8.1204728 13.2214214,7.13031513 12,7.13031513 Z"));  //Path

                // Narrower band about the same centre, with outer radius 5.3510 (17.3510 − 12) and
                // inner radius 3.1685 (15.1685 − 12). Both fall between the previous part's radii
                // of 2.2116 and 6.3396, so this band lies within that ring.
                parts.Add(new PathIconPart(
                -614847, //fill
                false, //true = stroke, false = fill
                "M12,3.99088558 C14.9552805,3.99088558 17.3510086,6.38661374 17.3510086,9.34189419 C17.3510086,12.2971746 14.9552805,14.6929028 12,14.6929028 C9.04471955,14.6929028 6.64899139,12.2971746 6.64899139,9.34189419 C6.64899139,6.38661374 9.04471955,3.99088558 12,3.99088558 Z M12,6.17340962 C10.2500943,6.17340962 8.83151543,7.59198848 8.83151543,9.34189419 C8.83151543,11.0917999 10.2500943,12.5103788 12,12.5103788 C13.7499057,12.5103788 15.1684846,11.0917999 15.1684846,9.34189419 C15.1684846,7.59198848 13.7499057,6.17340962 12,6.17340962 Z"));  //Path

                toReturn = new PathIcon(0, 24, parts);
                _iconsByKey["CertifiedGold"] = toReturn;
            }

            return toReturn;
        }

        /// <summary>
        /// Uses the same six path strings, in the same order, as GetCertifiedGoldIcon; only the two
        /// fill values differ.
        /// </summary>
        public PathIcon GetCertifiedSilverIcon()
        {
            PathIcon toReturn = CheckForIcon("CertifiedSilver");
            if (toReturn == null)
            {
                CPList parts = new CPList();
                // As in the gold icon, this first value goes on the outer ribbons and the outer
                // ring, alternating with the value used for the inner parts.
                parts.Add(new PathIconPart(
                -10193530, //fill
                false, //true = stroke, false = fill
                "M16.1538904, 13.5520873L19.0259138, 18.586986L16.1346026, 18.4005166L14.8504342, 20.9977003L11.6361485, 15.4303941Z"));  //Path

                parts.Add(new PathIconPart(
                -5782560, //fill
                false, //true = stroke, false = fill
                "M15.4173627, 14.443326L17.3134748, 17.5825522L15.595273, 17.3942199L14.8369623, 19.0227597L12.7586292, 15.2945841Z"));  //Path

                parts.Add(new PathIconPart(
                -10193530, //fill
                false, //true = stroke, false = fill
                "M7.84610958, 13.5520873L4.97408617, 18.586986L7.86539742, 18.4005166L9.1495658, 20.9977003L12.3638515, 15.4303941Z"));  //Path

                parts.Add(new PathIconPart(
                -5782560, //fill
                false, //true = stroke, false = fill
                "M8.56089377, 14.443326L6.66478173, 17.5825522L8.38298348, 17.3942199L9.1412942, 19.0227597L11.2196273, 15.2945841Z"));  //Path

                parts.Add(new PathIconPart(
                -10193530, //fill
                false, //true = stroke, false = fill
                "M12,3.00229974 C15.5012613,3.00229974 18.3395945,5.84063285 18.3395945,9.34189419 C18.3395945,12.8431555 15.5012613,15.6814886 12,15.6814886 C8.49873867,15.6814886 5.66040555,12.8431555 5.66040555,9.34189419 C5.66040555,5.84063285 8.49873867,3.00229974 12,3.00229974 Z M12,7.13031513 C10.7785786,7.13031513 9.78842094,8.1204728 9.78842094,9.34189419 C9.78842094,10.5633156 10.7785786,11.5534732 12,11.5534732 C13.2214214,11.5534732 14.2115791,10.5633156 14.2115791,9.34189419 C14.2115791,8.1204728 13.2214214,7.13031513 12,7.13031513 Z"));  //Path

                parts.Add(new PathIconPart(
                -5782560, //fill
                false, //true = stroke, false = fill
                "M12,3.99088558 C14.9552805,3.99088558 17.3510086,6.38661374 17.3510086,9.34189419 C17.3510086,12.2971746 14.9552805,14.6929028 12,14.6929028 C9.04471955,14.6929028 6.64899139,12.2971746 6.64899139,9.34189419 C6.64899139,6.38661374 9.04471955,3.99088558 12,3.99088558 Z M12,6.17340962 C10.2500943,6.17340962 8.83151543,7.59198848 8.83151543,9.34189419 C8.83151543,11.0917999 10.2500943,12.5103788 12,12.5103788 C13.7499057,12.5103788 15.1684846,11.0917999 15.1684846,9.34189419 C15.1684846,7.59198848 13.7499057,6.17340962 12,6.17340962 Z"));  //Path

                toReturn = new PathIcon(0, 24, parts);
                _iconsByKey["CertifiedSilver"] = toReturn;
            }

            return toReturn;
        }

        /// <summary>
        /// Third variant sharing the gold icon's six paths and order; again only the two fill
        /// values change.
        /// </summary>
        public PathIcon GetCertifiedBronzeIcon()
        {
            PathIcon toReturn = CheckForIcon("CertifiedBronze");
            if (toReturn == null)
            {
                CPList parts = new CPList();
                // The first value is for the outer shapes and the one in the next part for the
                // inner shapes, following the same alternation as the gold and silver icons.
                parts.Add(new PathIconPart(
                -9027026, //fill
                false, //true = stroke, false = fill
                "M16.1538904, 13.5520873L19.0259138, 18.586986L16.1346026, 18.4005166L14.8504342, 20.9977003L11.6361485, 15.4303941Z"));  //Path

                parts.Add(new PathIconPart(
                -3838387, //fill
                false, //true = stroke, false = fill
                "M15.4173627, 14.443326L17.3134748, 17.5825522L15.595273, 17.3942199L14.8369623, 19.0227597L12.7586292, 15.2945841Z"));  //Path

                parts.Add(new PathIconPart(
                -9027026, //fill
                false, //true = stroke, false = fill
                "M7.84610958, 13.5520873L4.97408617, 18.586986L7.86539742, 18.4005166L9.1495658, 20.9977003L12.3638515, 15.4303941Z"));  //Path

                parts.Add(new PathIconPart(
                -3838387, //fill
                false, //true = stroke, false = fill
                "M8.56089377, 14.443326L6.66478173, 17.5825522L8.38298348, 17.3942199L9.1412942, 19.0227597L11.2196273, 15.2945841Z"));  //Path

                parts.Add(new PathIconPart(
                -9027026, //fill
                false, //true = stroke, false = fill
                "M12,3.00229974 C15.5012613,3.00229974 18.3395945,5.84063285 18.3395945,9.34189419 C18.3395945,12.8431555 15.5012613,15.6814886 12,15.6814886 C8.49873867,15.6814886 5.66040555,12.8431555 5.66040555,9.34189419 C5.66040555,5.84063285 8.49873867,3.00229974 12,3.00229974 Z M12,7.13031513 C10.7785786,7.13031513 9.78842094,8.1204728 9.78842094,9.34189419 C9.78842094,10.5633156 10.7785786,11.5534732 12,11.5534732 C13.2214214,11.5534732 14.2115791,10.5633156 14.2115791,9.34189419 C14.2115791,8.1204728 13.2214214,7.13031513 12,7.13031513 Z"));  //Path

                parts.Add(new PathIconPart(
                -3838387, //fill
                false, //true = stroke, false = fill
                "M12,3.99088558 C14.9552805,3.99088558 17.3510086,6.38661374 17.3510086,9.34189419 C17.3510086,12.2971746 14.9552805,14.6929028 12,14.6929028 C9.04471955,14.6929028 6.64899139,12.2971746 6.64899139,9.34189419 C6.64899139,6.38661374 9.04471955,3.99088558 12,3.99088558 Z M12,6.17340962 C10.2500943,6.17340962 8.83151543,7.59198848 8.83151543,9.34189419 C8.83151543,11.0917999 10.2500943,12.5103788 12,12.5103788 C13.7499057,12.5103788 15.1684846,11.0917999 15.1684846,9.34189419 C15.1684846,7.59198848 13.7499057,6.17340962 12,6.17340962 Z"));  //Path

                toReturn = new PathIcon(0, 24, parts);
                _iconsByKey["CertifiedBronze"] = toReturn;
            }

            return toReturn;
        }

        /// <summary>
        /// Stroked outline related to the Certified design, but with round caps and joins. Its
        /// rings are broken into open arcs, and a diagonal line is laid across the whole drawing.
        /// </summary>
        public PathIcon GetNotCertifiedIcon()
        {
            PathIcon toReturn = CheckForIcon("NotCertified");
            if (toReturn == null)
            {
                CPList parts = new CPList();
                // Two open subpaths of an outer circle (centre about (11.77, 9.07), radius about
                // 5.88), with no Z. They leave openings between (6.09, 7.53) and (7.73, 4.80), and
                // between (15.82, 13.33) and (17.48, 10.51). Each pair of endpoints lies on
                // opposite sides of the diagonal added last, so that line passes through both
                // openings.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M6.09461336,7.53464544 C5.96244326,8.0243506 5.89193662,8.53936664 5.89193662,9.07085039 C5.89193662,12.3186469 8.52479593,14.9515062 11.7725925,14.9515062 C13.3431147,14.9515062 14.7698428,14.3358501 15.8246005,13.332714 M17.4769988,10.5055205 C17.5921188,10.0463341 17.6532483,9.56573101 17.6532483,9.07085039 C17.6532483,5.82305384 15.020389,3.19019453 11.7725925,3.19019453 C10.2060187,3.19019453 8.78251694,3.80275892 7.72854678,4.80142819"));  //Path

                // Inner circle as two open arcs of radius about 2.72, whose centres differ
                // slightly: (11.73, 9.28) for the first arc and (11.84, 8.80) for the second.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M9.01644994,9.2844137 C9.01644994,10.7841906 10.2322593,12 11.7320362,12 C12.0962722,12 12.4437594,11.9282903 12.7611502,11.7982188 M14.5506536,8.80050633 C14.5506536,7.30072943 13.3348442,6.08492003 11.8350673,6.08492003 C11.3162934,6.08492003 10.8314954,6.23038836 10.4192387,6.48275972"));  //Path

                // Left ribbon, closed with Z. The final two C curves bend from (11.39, 15.21) back
                // toward the start (7.04, 12.88) instead of joining them with a straight edge.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M7.03907193,12.884654 L4,18.3691207 L6.89131124,18.1826513 L8.17547963,20.779835 L11.3897653,15.2125288 C10.2040326,14.8252948 9.29687828,14.4473216 8.66830224,14.0786093 C8.03972619,13.7098969 7.49664942,13.3119119 7.03907193,12.884654 Z"));  //Path

                // Right ribbon left open, like those in GetCertifiedIcon, ending at (11.59, 15.78)
                // without returning to its start.
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M15.8299437, 13.3395088L18.9844432, 18.9363852L16.093132, 18.7499158L14.8089636, 21.3470995L11.5946779, 15.7797933"));  //Path

                // Under SVG path rules the coordinate pair after the M point is an implicit
                // line-to, so this is one straight segment from (2.89, 3.75) to (21.89, 15.26).
                parts.Add(new PathIconPart(
                0, //fill
                true,    //true = stroke, false = fill
                CPStrokeCap.Round,   //StrokeStartLineCap
                CPStrokeJoin.Round,  //StrokeLineJoin
                "M2.89346991,3.75187715, 21.8898576, 15.2552655"));  //Path

                toReturn = new PathIcon(0, 24, parts);
                _iconsByKey["NotCertified"] = toReturn;
            }

            return toReturn;
        }

        /// <summary>
        /// Larger drawing on a 120-unit scale built from 20 filled parts, with colours from
        /// ColorUtility.CreateColor rather than single integer values. It holds five tile shapes,
        /// five white six-point outlines shaped like check marks, and five circles, each followed
        /// by a companion shape in a second colour.
        /// </summary>
        public PathIcon GetEmptyNoTasksIcon() {
            PathIcon toReturn = CheckForIcon("EmptyNoTasks");
            if (toReturn == null)
            {
                CPList parts = new CPList();
                // First tile: four corner points with no Z, spanning roughly x 7.2 to 49.8 and y
                // 14.0 to 54.7.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 105, 136, 255), //fill
                false, //true = stroke, false = fill
                "M9.785936, 13.981879L49.823219, 15.641612L48.270561, 54.705109L7.235200, 52.049347"));  //Path

                // Second tile, in the other tile colour; its first corner (43.67, 43.20) lies
                // within the first tile's x and y range, so the two overlap.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 149, 203, 255), //fill
                false, //true = stroke, false = fill
                "M43.665241, 43.202633L72.025467, 47.736145L67.520775, 75.790909L39.160553, 71.257393"));  //Path

                // Third tile, upper right. Its last two edges are C curves whose first control
                // point repeats the current point, which gives curved sides rather than straight
                // ones.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 149, 203, 255), //fill
                false, //true = stroke, false = fill
                "M79.1963767,20.8153785 L111.86088,20.2550622 L112.2352,52.6604687 C112.2352,52.6604687 83.2209076,53.2207849 81.6298509,52.00674 C81.6298509,52.00674 77.8860201,26.3252871 79.1963767,20.8153785 Z"));  //Path

                // Small tile near the lower left, spanning about x 19.3 to 35.3 and y 72.7 to
                // 88.0; it ends without Z, like the first two tiles.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 105, 136, 255), //fill
                false, //true = stroke, false = fill
                "M21.0492282,87.4826289 C21.0492282,87.4826289 19.3096496,75.5487947 19.9184942,72.9885024 L35.0970832,72.7282142 L35.2711521,87.7862985 C35.2711521,87.7862985 21.7886642,88.046745 21.0492282,87.4826289"));  //Path

                // Circle made of four C curves, radius about 2.81 (56.4024 − 53.5887), around
                // (53.59, 49.08).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 106, 132), //fill
                false, //true = stroke, false = fill
                "M50.7753468,49.0795585 C50.7753468,47.5290704 52.0349267,46.2724357 53.5886943,46.2724357 C55.1426205,46.2724357 56.4023592,47.5290704 56.4023592,49.0795585 C56.4023592,50.6298882 55.1426205,51.8866812 53.5886943,51.8866812 C52.0349267,51.8866812 50.7753468,50.6298882 50.7753468,49.0795585"));  //Path

                // Companion shape for the circle above, drawn in the second circle colour within
                // about the same x range (51.05 to 56.43).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 225, 94, 110), //fill
                false, //true = stroke, false = fill
                "M53.0995558,47.0078765 C54.6533234,47.0078765 55.913062,48.2646696 55.913062,49.8151576 C55.913062,50.2231641 55.8238854,50.6099549 55.6671123,50.9596974 C56.1385424,50.4574868 56.4295564,49.7844423 56.4295564,49.0422093 C56.4295564,47.4917212 55.1699765,46.2347699 53.6160502,46.2347699 C52.4711939,46.2347699 51.4880297,46.9184222 51.0488111,47.8975112 C51.562132,47.3512859 52.2898259,47.0078765 53.0995558,47.0078765"));  //Path

                // Same circle pattern around (23.73, 19.55), radius again about 2.81, inside the
                // first tile's range.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 106, 132), //fill
                false, //true = stroke, false = fill
                "M20.9125595,19.5477243 C20.9125595,17.9973946 22.1721395,16.7406015 23.725907,16.7406015 C25.2796746,16.7406015 26.5394132,17.9973946 26.5394132,19.5477243 C26.5394132,21.098054 25.2796746,22.3548471 23.725907,22.3548471 C22.1721395,22.3548471 20.9125595,21.098054 20.9125595,19.5477243"));  //Path

                // Its companion equals the first companion moved by the same offset as its circle:
                // 53.5887 − 23.7259 = 29.8628 in x, and 29.5318 in y.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 225, 94, 110), //fill
                false, //true = stroke, false = fill
                "M23.2367844,17.4760265 C24.790552,17.4760265 26.0501319,18.7329779 26.0501319,20.2833076 C26.0501319,20.6914725 25.961114,21.0781049 25.8041822,21.4278474 C26.275771,20.9257952 26.566785,20.2525924 26.566785,19.5103593 C26.566785,17.9600296 25.3070464,16.7029199 23.7532789,16.7029199 C22.6084226,16.7029199 21.6252584,17.3865722 21.1858811,18.3658195 C21.6993606,17.819436 22.4268958,17.4760265 23.2367844,17.4760265"));  //Path

                // Third circle, around (95.58, 24.54), inside the third tile's range (x 79 to
                // 112).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 106, 132), //fill
                false, //true = stroke, false = fill
                "M92.7631382,24.5352991 C92.7631382,22.984811 94.0227181,21.728018 95.5766443,21.728018 C97.1304119,21.728018 98.3901505,22.984811 98.3901505,24.5352991 C98.3901505,26.0856288 97.1304119,27.3424219 95.5766443,27.3424219 C94.0227181,27.3424219 92.7631382,26.0856288 92.7631382,24.5352991"));  //Path

                // Companion, again the first companion shifted by its circle's offset, (+41.99,
                // −24.54).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 225, 94, 110), //fill
                false, //true = stroke, false = fill
                "M95.0873472,22.4636013 C96.6412734,22.4636013 97.9008534,23.7203944 97.9008534,25.2708824 C97.9008534,25.6788889 97.8118354,26.0656797 97.6549037,26.4154222 C98.1264924,25.9132117 98.4173478,25.2401672 98.4173478,24.4977758 C98.4173478,22.9474461 97.1577679,21.6904947 95.6040003,21.6904947 C94.459144,21.6904947 93.4759798,22.374147 93.0366025,23.353236 C93.5499234,22.8070108 94.2776172,22.4636013 95.0873472,22.4636013"));  //Path

                // White outline: from (50.29, 62.15) and (48.58, 64.57) it drops to the low vertex
                // (53.98, 70.28), rises to (64.50, 54.45), then returns through (61.85, 52.79) and
                // (53.83, 64.97), tracing a check-mark shape.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 255, 255), //fill
                false, //true = stroke, false = fill
                "M50.291256, 62.147655L48.577698, 64.569412L53.982403, 70.284828L64.502228, 54.452374L61.847878, 52.789631L53.830868, 64.967285"));  //Path

                // Second check mark, inside the third tile's range, with its low vertex at (96.09,
                // 47.02).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 255, 255), //fill
                false, //true = stroke, false = fill
                "M91.297546, 39.779148L90.026543, 42.365562L96.092453, 47.019878L103.746254, 30.216881L100.943535, 29.028484L95.127861, 41.941566"));  //Path

                // Third check mark, on the first tile, with its low vertex at (27.59, 47.18).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 255, 255), //fill
                false, //true = stroke, false = fill
                "M21.906626, 38.601738L20.400461, 41.666458L27.588381, 47.181908L36.657894, 27.270811L33.336781, 25.862658L26.445271, 41.164249"));  //Path

                // Smallest check mark, inside the small lower-left tile. It is about 5.2 units
                // wide (24.95 to 30.11), against 13.7 to 16.3 for the three before it.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 255, 255), //fill
                false, //true = stroke, false = fill
                "M25.424786, 82.145157L24.946056, 83.119492L27.231009, 84.872955L30.114332, 78.543076L29.058495, 78.095490L26.867638, 82.959900"));  //Path

                // Circle around (27.38, 73.98), radius about 2.81, near the small tile's top edge
                // at about y 72.7.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 106, 132), //fill
                false, //true = stroke, false = fill
                "M24.5663252,73.9845481 C24.5663252,72.4342184 25.8259051,71.1774253 27.3796727,71.1774253 C28.9335989,71.1774253 30.1931789,72.4342184 30.1931789,73.9845481 C30.1931789,75.5350362 28.9335989,76.7916709 27.3796727,76.7916709 C25.8259051,76.7916709 24.5663252,75.5350362 24.5663252,73.9845481"));  //Path

                // Companion shifted by its circle's offset from the first pair, (−26.21, +24.91).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 225, 94, 110), //fill
                false, //true = stroke, false = fill
                "M26.8905342,71.9130087 C28.4443018,71.9130087 29.7040404,73.1698017 29.7040404,74.7201315 C29.7040404,75.1282963 29.6148638,75.5149288 29.457932,75.8646713 C29.9295208,75.362619 30.2205348,74.6894162 30.2205348,73.9471832 C30.2205348,72.3968534 28.9609549,71.1397437 27.4070286,71.1397437 C26.2621723,71.1397437 25.2790081,71.8233961 24.8396309,72.8026434 C25.3531104,72.2562598 26.0808043,71.9130087 26.8905342,71.9130087"));  //Path

                // Fifth tile, in the same colour as the first and fourth, spanning about x 58.6 to
                // 87.1 and y 78.1 to 105.6. It follows the same curve-line-line-curve layout as
                // the small lower-left tile.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 105, 136, 255), //fill
                false, //true = stroke, false = fill
                "M61.6833123,104.542431 C61.6833123,104.542431 58.5754599,83.1516169 59.6631923,78.5620582 L86.7792289,78.095471 L87.0900777,105.086914 C87.0900777,105.086914 63.0041417,105.55366 61.6833123,104.542431"));  //Path

                // Check mark for the fifth tile, with its low vertex at (73.68, 101.03).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 255, 255), //fill
                false, //true = stroke, false = fill
                "M69.417290, 94.590141L68.286713, 96.890625L73.682373, 101.031013L80.490578, 86.084229L77.997444, 85.027405L72.824409, 96.513489"));  //Path

                // Circle around (72.98, 82.22), radius about 2.81, near the fifth tile's top edge.
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 255, 106, 132), //fill
                false, //true = stroke, false = fill
                "M70.1692919,82.2201366 C70.1692919,80.6696485 71.4287132,79.4128555 72.9826394,79.4128555 C74.536407,79.4128555 75.7961456,80.6696485 75.7961456,82.2201366 C75.7961456,83.7704663 74.536407,85.0272594 72.9826394,85.0272594 C71.4287132,85.0272594 70.1692919,83.7704663 70.1692919,82.2201366"));  //Path

                // Last companion, shifted by its circle's offset, (+19.39, +33.14).
                parts.Add(new PathIconPart(
                ColorUtility.CreateColor(255, 225, 94, 110), //fill
                false, //true = stroke, false = fill
                "M72.4933581,80.1484388 C74.0472844,80.1484388 75.3068643,81.4052318 75.3068643,82.9557199 C75.3068643,83.3637264 75.2178464,83.7505172 75.0609146,84.1002597 C75.5325034,83.5980491 75.8235174,82.9250046 75.8235174,82.1826133 C75.8235174,80.6322835 74.5637788,79.3753322 73.0100112,79.3753322 C71.8651549,79.3753322 70.8819907,80.0589845 70.4426135,81.0380735 C70.956093,80.4916899 71.6836282,80.1484388 72.4933581,80.1484388"));  //Path

                // Passes 120 rather than 24, matching coordinates that here reach about 112.2 in x
                // and 105.6 in y.
                toReturn = new PathIcon(0, 120, parts);
                // Stored under the same key passed to CheckForIcon on entry; keep the two strings
                // in step.
                _iconsByKey["EmptyNoTasks"] = toReturn;
            }

            return toReturn;
        }

    }
}
