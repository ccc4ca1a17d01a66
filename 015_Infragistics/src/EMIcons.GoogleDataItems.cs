/*
 * Builds vector icons for the EMIcons class on demand and keeps each one for reuse. Every public
 * getter follows the same path: it asks CheckForIcon for a PathIcon under a string key, and only
 * when that returns null does it assemble a CPList of PathIconPart entries from path strings, wrap
 * the list in a PathIcon and store it in _iconsByKey under the same key. The key stored at the end
 * of each method must match the one looked up at its start, or every call rebuilds the icon. Two
 * getters take a contextId and resolve a CPTheme through ThemeManager. They color some parts with
 * that theme's text color and append the theme name to their keys, so each theme gets its own
 * cached copy.
 */
using Infragistics.Controls;
using Infragistics.Theme;
using Infragistics.Collections;
using System.Windows.Media;
using Infragistics.Controls.Icons;
namespace Infragistics
{
    public partial class EMIcons : PathIconsBase
    {
        /// <summary>
        /// Returns the date-range icon for the theme that contextId resolves to. Because the theme
        /// name is in the key, a later call under any context with the same theme name finds the
        /// icon through CheckForIcon instead of rebuilding it.
        /// </summary>
        public PathIcon GetDateRangeIcon(string contextId)
        {
            // The theme is resolved before the cache lookup because its name is part of the key.
            CPTheme theme = ThemeManager.Theme(contextId);

            // The key is the fixed prefix plus theme.Name, so a theme named Dark gives
            // DateRangeDark. Without the suffix, whichever theme built the icon first would fix
            // IconColor for every other theme.
            PathIcon returnValue = this.CheckForIcon("DateRange" + theme.Name);

            // A null from CheckForIcon is the only trigger to build; any non-null icon is returned
            // unchanged.
            if (returnValue == null)
            {
                // A fresh list per build, so parts of one icon are never mixed into another.
                CPList list = new CPList();

                // The cast is explicit. If TextTypeColor holds anything other than a CPThemeColor,
                // it throws InvalidCastException before anything is cached. The int is passed as
                // the first PathIconPart argument, but only for the two parts that use it below.
                int IconColor = ((CPThemeColor)theme.TextTypeColor).Color;

                // Closed outline spanning 4.63 to 19.43 on both axes, with its corners rounded by
                // the C segments.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.62793231,18.5572537 L4.62793231,5.75181903 C4.62793231,5.19953428 5.07564756,4.75181903 5.62793231,4.75181903 L18.433367,4.75181903 C18.9856517,4.75181903 19.433367,5.19953428 19.433367,5.75181903 L19.433367,18.5572537 C19.433367,19.1095385 18.9856517,19.5572537 18.433367,19.5572537 L5.62793231,19.5572537 C5.07564756,19.5572537 4.62793231,19.1095385 4.62793231,18.5572537 Z"));
                // Goes from y 3.19 to 7.12 and back to its start, enclosing no area, so it shows
                // only through its stroke, and round caps round both ends. The next part repeats
                // the same stroke at x 16.39.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.67423749,3.19363667 L7.67423749,7.12171674 L7.67423749,3.19363667 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.3869959,3.19363667 L16.3869959,7.12171674 L16.3869959,3.19363667 Z"));
                // Out-and-back horizontal stroke at y 9.236 covering x 4.63 to 19.43, the same x
                // range as the outline's sides.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.63,9.23627498 L19.43,9.23627498 L4.63,9.23627498 Z"));
                // This is the first of the two parts given IconColor instead of 0. They are the
                // only theme-dependent parts, yet they are why the whole icon is cached per theme.
                list.Add(new PathIconPart(IconColor, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.5,12.5020653 L11.5,12.5020653 L16.5,12.5020653 Z"));
                // This overload passes no cap or join, so how this one-unit dash from x 7.005 to
                // 8.005 ends is left to PathIconPart.
                list.Add(new PathIconPart(0, true, "M7.00514959,12.5020653 L8.00514959,12.5020653 L7.00514959,12.5020653 Z"));
                list.Add(new PathIconPart(0, true, "M9.01842924,12.5020653 L10.0184292,12.5020653 L9.01842924,12.5020653 Z"));
                // The second IconColor part is an out-and-back stroke at y 15.497 between x 14.49
                // and 7.51.
                list.Add(new PathIconPart(IconColor, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M14.4851786,15.496958 L7.50514959,15.496958 L14.4851786,15.496958 Z"));
                list.Add(new PathIconPart(0, true, "M16,15.496958 L17,15.496958 L16,15.496958 Z"));
                // Every icon in this file is built with 0 and 24, and all path coordinates here
                // fall between 0 and 24.
                returnValue = new PathIcon(0, 24, list);

                // Stored under exactly the string used for the lookup; if the two differed,
                // CheckForIcon would keep returning null and the icon would be rebuilt on every
                // call.
                _iconsByKey["DateRange" + theme.Name] = returnValue;
            }
            
            // Returns either the icon found by CheckForIcon or the one just stored.
            return returnValue;
        }

        /// <summary>
        /// Takes no theme input, and every part uses 0 as its first argument, so one icon under the
        /// fixed key Discussions serves all callers.
        /// </summary>
        public PathIcon GetDiscussionsIcon()
        {
            PathIcon returnValue = this.CheckForIcon("Discussions");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Closed with lowercase z, which in SVG path syntax closes a subpath just as Z
                // does. Pairs here are separated by a comma and a space.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.486026, 16.107197L14.300840, 16.085247L14.831731, 17.719162L9.565731, 19.430189z"));
                // Starts and ends at 16.488,10.871, a point the next part's curve also passes
                // through.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.4882071,10.8713254 C17.4084597,13.7035717 18.7433647,15.8606377 19.6405554,16.065413 L3.54142241,16.1262986 L2.92524252,14.2298919 L15.9855024,4.81631648 C15.3800237,5.50933858 15.5679545,8.03907909 16.4882071,10.8713254 Z"));
                // Closed outline made only of C segments.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.6580785,9.84137175 C20.6821608,12.993173 20.8030013,15.7791886 19.9270783,16.0637932 C19.0521063,16.3480889 17.5122895,14.0231267 16.4882071,10.8713254 C15.4641248,7.7195241 15.3432843,4.93350856 16.2182563,4.64921293 C17.0941794,4.36460827 18.6339962,6.68957046 19.6580785,9.84137175 Z"));

                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["Discussions"] = returnValue;
            }
            
            return returnValue;
        }

        /// <summary>
        /// Theme-independent and cached under GoogleAnalyticsAccount.
        /// </summary>
        public PathIcon GetGoogleAnalyticsAccountIcon()
        {
            PathIcon returnValue = this.CheckForIcon("GoogleAnalyticsAccount");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Open stepped polyline with no Z. It ends at 19.894,8.408 without returning to
                // its start at 4.380,21.259.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.380050, 21.258776L4.380050, 7.559352L6.000000, 7.559352L6.000000, 6.569033L11.093397, 6.569033L11.093397, 1.741224L16.906174, 1.741224L16.906174, 2.891975L19.894432, 2.891975L19.894432, 8.407754"));
                // Each M/L/L/Z part in this group runs out and back along one line, so it is
                // visible only as a stroke. This one lies at y 21.259, the same y where the
                // polyline above starts.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M1.5,21.2587763 L8.48230818,21.2587763 L1.5,21.2587763 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.98230818,17.3572868 L9.98230818,17.3572868 L6.98230818,17.3572868 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.98230818,12.5269515 L9.98230818,12.5269515 L6.98230818,12.5269515 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.98230818,14.9421192 L9.98230818,14.9421192 L6.98230818,14.9421192 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.9939146,9.50799194 L17.9939146,9.50799194 L12.9939146,9.50799194 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.9939146,6.48903237 L17.9939146,6.48903237 L12.9939146,6.48903237 Z"));
                // This part and the next use the overload without cap or join. Both are closed
                // shapes whose corners are rounded by C segments.
                list.Add(new PathIconPart(0, true, "M20.8090819,11.6096391 L19.076251,11.6096391 C18.6540704,11.6096391 18.3075043,11.9562053 18.3075043,12.3783859 L18.3075043,21.1874678 L20.8090819,21.1874678 C21.2312625,21.1874678 21.5778287,20.8409016 21.5778287,20.418721 L21.5778287,12.3783859 C21.5778287,11.9562053 21.2312625,11.6096391 20.8090819,11.6096391 Z"));
                // Its right edge at x 18.301 and bottom at y 21.187 sit next to the previous
                // shape's left edge at 18.3075 and bottom at 21.1875, so the two nearly meet.
                list.Add(new PathIconPart(0, true, "M15.0245775,15.390361 L15.0245775,17.9108422 L12.7561444,17.9108422 C12.340265,17.9108422 12,18.2511072 12,18.6669866 L12,20.4313234 C12,20.8472028 12.340265,21.1874678 12.7561444,21.1874678 L18.3012031,21.1874678 L18.3012031,14.6342166 L15.7807218,14.6342166 C15.3648424,14.6342166 15.0245775,14.9744816 15.0245775,15.390361 Z"));

                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["GoogleAnalyticsAccount"] = returnValue;
            }

            return returnValue;
        }

        /// <summary>
        /// Cached under GoogleAnalyticsProperty. Like the other getters without a contextId, it
        /// never reads the theme.
        /// </summary>
        public PathIcon GetGoogleAnalyticsPropertyIcon()
        {
            PathIcon returnValue = this.CheckForIcon("GoogleAnalyticsProperty");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Uses a bevel join where most parts here use round. The path is open and ends at
                // 14.356,12.241 without Z.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M19.7830447,11.0170744 C19.7830447,9.67453616 19.7830447,8.00174322 19.7830447,5.31666667 C19.7830447,4.61601307 19.2078813,4.04084967 18.5072277,4.04084967 L15.6314107,4.04084967 C14.9307571,4.04084967 14.3555937,4.61601307 14.3555937,5.31666667 C14.3555937,8.16124382 14.3555937,10.8186531 14.3555937,12.2409417"));
                // Also open with bevel joins; it ends at 11.512,19.936 without closing.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M14.3451362,9.06045752 L10.1621296,9.06045752 C9.47193356,9.06045752 8.90722768,9.6251634 8.90722768,10.3153595 L8.90722768,14.498366 L5.1425218,14.498366 C4.45232572,14.498366 3.88761983,15.0630719 3.88761983,15.753268 L3.88761983,18.6813725 C3.88761983,19.3715686 4.45232572,19.9362745 5.1425218,19.9362745 C7.77487783,19.9362745 10.1953419,19.9362745 11.5115199,19.9362745"));
                // Closed six-vertex outline between x 13.68 and 21.90.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.916508, 12.240942L21.902395, 14.477416L21.902395, 19.509483L17.916508, 21.745956L13.681501, 19.509483L13.681501, 14.477416 Z"));
                // Out-and-back vertical stroke from y 16.993 to 21.746. Its lower end is the
                // outline's bottom vertex at 17.9165,21.746.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.9165075,16.9934493 L17.9165075,21.7459569 L17.9165075,16.9934493 Z"));
                // Open three-point path with no Z. Its middle point 17.9165,16.993 is where the
                // vertical stroke above starts.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M21.902395, 14.542357L17.916508, 16.993450L13.681501, 14.542357"));

                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["GoogleAnalyticsProperty"] = returnValue;
            }

            return returnValue;
        }

        /// <summary>
        /// Cached under GoogleAdsView; every part uses round caps and joins.
        /// </summary>
        public PathIcon GetGoogleAdsViewIcon()
        {
            PathIcon returnValue = this.CheckForIcon("GoogleAdsView");

            if (returnValue == null)
            {
                CPList list = new CPList();


                // Open path with no Z.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M2.878495, 6.998770L11.441395, 2.477053L19.500528, 6.998770L19.500528, 13.122996"));
                // Two out-and-back subpaths in one part, each starting with its own M and closed
                // with Z, so they share one set of stroke settings.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.7494538,20.9612956 L11.4413101,21.6952983 L12.7494538,20.9612956 Z M19.5003868,7.01509 L11.4412534,11.9708733 L19.5003868,7.01509 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.441310, 21.695299L2.878410, 17.173298L2.878410, 6.998798L11.441310, 11.971015L11.441310, 21.678865"));

                // Outer closed curve centered on 17.976,17.961. The next part is a smaller closed
                // curve on the same center, reaching 1.5 units in each direction, from 16.476 to
                // 19.476 in x.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M22.4760223,17.9612956 C22.4760223,18.2340229 20.887787,20.9612956 17.9760223,20.9612956 C15.0642576,20.9612956 13.4760223,18.2340229 13.4760223,17.9612956 C13.4760223,17.6885683 15.0642576,14.9612956 17.9760223,14.9612956 C20.887787,14.9612956 22.4760223,17.6885683 22.4760223,17.9612956 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.4760223,17.9612956 C19.4760223,18.7897956 18.8045223,19.4612956 17.9760223,19.4612956 C17.1475223,19.4612956 16.4760223,18.7897956 16.4760223,17.9612956 C16.4760223,17.1327956 17.1475223,16.4612956 17.9760223,16.4612956 C18.8045223,16.4612956 19.4760223,17.1327956 19.4760223,17.9612956 Z"));

                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["GoogleAdsView"] = returnValue;
            }

            return returnValue;
        }

        /// <summary>
        /// Theme-aware like the date-range getter: contextId picks the theme, and the key gets the
        /// theme name appended, so a theme named Dark gives GoogleAdsSegmentDark.
        /// </summary>
        public PathIcon GetGoogleAdsSegmentIcon(string contextId)
        {
            CPTheme theme = ThemeManager.Theme(contextId);

            PathIcon returnValue = this.CheckForIcon("GoogleAdsSegment" + theme.Name);

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Same cast and failure on a non-CPThemeColor as in the date-range getter; here
                // only the first part uses the color.
                int IconColor = ((CPThemeColor)theme.TextTypeColor).Color;

                // The only part here given IconColor and false. Its outline repeats most of the
                // next part's points, from 9.866,1.283 through 22.102,12.774, but this one is
                // closed with Z while the next is left open.
                list.Add(new PathIconPart(IconColor, false, "M9.86574291,1.28282137 C11.021889,1.3843779 12.1839336,1.63711901 13.3263781,2.05293482 C18.1564347,3.81093164 21.3812186,8.02705105 22.10219,12.7743682 C21.3250625,12.8916819 17.9576659,13.4319714 12,14.3952365 L11.6505505,11.4086387 L8.97557124,11.1869787 C9.44044657,6.05856124 9.73717047,2.75717547 9.86574291,1.28282137 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.18730916,9.06249445 C9.33807221,7.33367821 9.5642168,4.74045385 9.86574291,1.28282137 C11.021889,1.3843779 12.1839336,1.63711901 13.3263781,2.05293482 C18.1564347,3.81093164 21.3812186,8.02705105 22.10219,12.7743682 C20.3250914,13.0426357 18.9922675,13.2438362 18.1037182,13.37797"));
                // Closed curve centered near 9.981,13.123.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.268401,13.1229963 C12.268401,14.3796714 11.2445373,15.3983113 9.98141775,15.3983113 C8.7182982,15.3983113 7.69443447,14.3796714 7.69443447,13.1229963 C7.69443447,11.8663213 8.7182982,10.8476813 9.98141775,10.8476813 C11.2445373,10.8476813 12.268401,11.8663213 12.268401,13.1229963 Z"));
                // This curve and the next are the same size, reaching 1.517 units from centers at
                // 4.460,15.095 and 15.396,15.095.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M2.94360891,15.094936 C2.94360891,14.2571526 3.6227022,13.5780593 4.46048557,13.5780593 C5.29826894,13.5780593 5.97736223,14.2571526 5.97736223,15.094936 C5.97736223,15.9327194 5.29826894,16.6118126 4.46048557,16.6118126 C3.6227022,16.6118126 2.94360891,15.9327194 2.94360891,15.094936 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.9123773,15.094936 C16.9123773,15.9327194 16.233284,16.6118126 15.3955006,16.6118126 C14.5577172,16.6118126 13.8786239,15.9327194 13.8786239,15.094936 C13.8786239,14.2571526 14.5577172,13.5780593 15.3955006,13.5780593 C16.233284,13.5780593 16.9123773,14.2571526 16.9123773,15.094936 Z"));
                // This open part and the next mirror each other about x 9.92. The start points
                // 14.175 and 5.667 average to 9.921, and so do the far edges 17.816 and 2.027.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M14.1752477,22.2147408 L17.8157517,22.2147408 L17.8157517,19.9697634 C17.8157517,19.0649957 17.0792899,18.3315366 16.1773449,18.3315366 L14.0377832,18.3315366"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.66723537,22.2147408 L2.02673138,22.2147408 L2.02673138,19.9697634 C2.02673138,19.0649957 2.76319323,18.3315366 3.66513824,18.3315366 L5.80469986,18.3315366"));
                // Closed shape whose bottom lies at y 22.215, the same line where the two open
                // parts above begin.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.68073843,22.2147408 L14.1752477,22.2147408 L14.1752477,19.6577202 C14.1752477,18.2455166 13.0296404,17.1006995 11.6150954,17.1006995 L8.24089073,17.1006995 C6.82695766,17.1006995 5.68073843,18.2483902 5.68073843,19.6577202 L5.68073843,22.2147408 Z"));


                returnValue = new PathIcon(0, 24, list);

                // Written under the same theme-suffixed key that the lookup used.
                _iconsByKey["GoogleAdsSegment" + theme.Name] = returnValue;
            }

            return returnValue;
        }

        /// <summary>
        /// The key carries an Icon suffix, GoogleAdsAccountIcon. The key string, not the method
        /// name, is what CheckForIcon and _iconsByKey match on.
        /// </summary>
        public PathIcon GetGoogleAdsAccountIcon()
        {
            PathIcon returnValue = this.CheckForIcon("GoogleAdsAccountIcon");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Written with spaces, as in M 4.605 21.759 L, which SVG path syntax accepts just
                // like comma pairs. It is the analytics-account polyline shifted by 0.225 in x and
                // 0.5 in y: 4.380 becomes 4.605 and 21.259 becomes 21.759.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 4.605 21.759 L 4.605 8.059 L 6.225 8.059 L 6.225 7.069 L 11.319 7.069 L 11.319 2.241 L 17.131 2.241 L 17.131 3.392 L 20.12 3.392 L 20.12 8.908"));

                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M1.72516873,21.7587763 L8.70747691,21.7587763 L1.72516873,21.7587763 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.20747691,17.8572868 L10.2074769,17.8572868 L7.20747691,17.8572868 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.20747691,13.0269515 L10.2074769,13.0269515 L7.20747691,13.0269515 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.20747691,15.4421192 L10.2074769,15.4421192 L7.20747691,15.4421192 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.2190833,10.0079919 L18.2190833,10.0079919 L13.2190833,10.0079919 Z"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.2190833,6.98903237 L18.2190833,6.98903237 L13.2190833,6.98903237 Z"));
                // Single closed part mixing L and C segments.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M18.8443401,14.2852087 L21.8163615,19.4329007 C22.2498755,20.183769 21.992609,21.1439006 21.2417407,21.5774146 C20.4908724,22.0109286 19.5307408,21.7536622 19.0972268,21.0027939 L17.4008313,18.064 L15.7045538,21.0027939 C15.2965406,21.7094934 14.4220427,21.978954 13.6945686,21.6467865 L13.56004,21.5774146 C12.8533404,21.1694014 12.5838798,20.2949035 12.9160473,19.5674294 L12.9854192,19.4329007 L15.9574406,14.2852087 C16.2374593,13.8002021 16.7371946,13.5211373 17.25833,13.5011531 L17.4008395,13.5021662 C17.9719232,13.4721073 18.5388689,13.7561172 18.8443401,14.2852087 Z"));
                // Closed curve around 14.345,20.219, spanning x 12.776 to 15.915.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 15.915 20.219 C 15.915 20.652 15.739 21.045 15.455 21.329 C 15.171 21.613 14.778 21.788 14.345 21.788 C 13.912 21.788 13.519 21.612 13.236 21.328 C 12.952 21.045 12.776 20.652 12.776 20.219 C 12.776 19.786 12.951 19.393 13.235 19.109 C 13.519 18.825 13.912 18.649 14.345 18.649 C 14.779 18.649 15.171 18.824 15.455 19.109 C 15.74 19.393 15.915 19.785 15.915 20.219 Z"));


                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["GoogleAdsAccountIcon"] = returnValue;
            }
            
            return returnValue;
        }

        /// <summary>
        /// Cached under BigQueryProject; the whole icon is one part.
        /// </summary>
        public PathIcon GetBigQueryProjectIcon()
        {
            PathIcon returnValue = this.CheckForIcon("BigQueryProject");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Three closed subpaths in one part, each starting with M and ending with Z, so
                // all three share one set of stroke settings.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.52422136,12.998831 C9.79365398,12.998831 10.0426244,13.1425717 10.1773407,13.3759068 L11.8989628,16.3578325 C12.0336791,16.5911676 12.0336791,16.878649 11.8989628,17.1119841 L10.1773407,20.0939097 C10.0426244,20.3272448 9.79365398,20.4709855 9.52422136,20.4709855 L6.08097716,20.4709855 C5.81154454,20.4709855 5.56258072,20.3272514 5.42785785,20.0939162 L3.70623575,17.1119841 C3.57151944,16.878649 3.57151944,16.5911676 3.70623575,16.3578325 L5.42785785,13.3759068 C5.56257416,13.1425717 5.81154454,12.998831 6.08097716,12.998831 L9.52422136,12.998831 Z M17.9190228,8.23489044 C18.1884555,8.23489044 18.4374258,8.37863113 18.5721422,8.61196626 L20.2937643,11.5938919 C20.4284806,11.827227 20.4284806,12.1147084 20.2937643,12.3480435 L18.5721422,15.3299691 C18.4374258,15.5633042 18.1884555,15.7070449 17.9190228,15.7070449 L14.4757786,15.7070449 C14.206346,15.7070449 13.9573822,15.5633108 13.8226593,15.3299757 L12.1010372,12.3480435 C11.9663209,12.1147084 11.9663209,11.827227 12.1010372,11.5938919 L13.8226593,8.61196626 C13.9573756,8.37863113 14.206346,8.23489044 14.4757786,8.23489044 L17.9190228,8.23489044 Z M9.52422136,3.5290145 C9.79365398,3.5290145 10.0426244,3.67275518 10.1773407,3.90609031 L11.8989628,6.88801592 C12.0336791,7.12135105 12.0336791,7.40883241 11.8989628,7.64216754 L10.1773407,10.6240932 C10.0426244,10.8574283 9.79365398,11.001169 9.52422136,11.001169 L6.08097716,11.001169 C5.81154454,11.001169 5.56258072,10.8574348 5.42785785,10.6240997 L3.70623575,7.64216754 C3.57151944,7.40883241 3.57151944,7.12135105 3.70623575,6.88801592 L5.42785785,3.90609031 C5.56257416,3.67275518 5.81154454,3.5290145 6.08097716,3.5290145 L9.52422136,3.5290145 Z"));

                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["BigQueryProject"] = returnValue;
            }

            return returnValue;
        }

        /// <summary>
        /// Cached under BigQueryDataset.
        /// </summary>
        public PathIcon GetBigQueryDatasetIcon()
        {
            PathIcon returnValue = this.CheckForIcon("BigQueryDataset");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Closed square from 4.5 to 19.5 on both axes, with pairs separated by a comma and
                // a space.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.500000, 4.500000L19.500000, 4.500000L19.500000, 19.500000L4.500000, 19.500000 Z"));
                // Passed false, unlike the square above. It holds four closed squares, each 2.571
                // units a side (10.2857 minus 7.7143), placed at 7.714 and 13.714 in both x and y.
                list.Add(new PathIconPart(0, false, "M10.2857143,13.7142857 L10.2857143,16.2857143 L7.71428571,16.2857143 L7.71428571,13.7142857 L10.2857143,13.7142857 Z M16.2857143,13.7142857 L16.2857143,16.2857143 L13.7142857,16.2857143 L13.7142857,13.7142857 L16.2857143,13.7142857 Z M10.2857143,7.71428571 L10.2857143,10.2857143 L7.71428571,10.2857143 L7.71428571,7.71428571 L10.2857143,7.71428571 Z M16.2857143,7.71428571 L16.2857143,10.2857143 L13.7142857,10.2857143 L13.7142857,7.71428571 L16.2857143,7.71428571 Z"));

                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["BigQueryDataset"] = returnValue;
            }
            
            return returnValue;
        }

        /// <summary>
        /// The key is GoogleSearchSiteIcon, including the Icon suffix.
        /// </summary>
        public PathIcon GetGoogleSearchSiteIcon()
        {
            PathIcon returnValue = this.CheckForIcon("GoogleSearchSiteIcon");

            if (returnValue == null)
            {
                CPList list = new CPList();

                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M22.751182,17.5398266 C22.751182,17.8125539 21.1629467,20.5398266 18.251182,20.5398266 C15.3394173,20.5398266 13.751182,17.8125539 13.751182,17.5398266 C13.751182,17.2670994 15.3394173,14.5398266 18.251182,14.5398266 C21.1629467,14.5398266 22.751182,17.2670994 22.751182,17.5398266 Z"));
                // Four closed curves in one part, each reaching 1.5 units from its center. The
                // first is centered on 18.251,17.540, the same center as the curve in the part
                // before.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.751182,17.5398266 C19.751182,18.3683266 19.079682,19.0398266 18.251182,19.0398266 C17.422682,19.0398266 16.751182,18.3683266 16.751182,17.5398266 C16.751182,16.7113266 17.422682,16.0398266 18.251182,16.0398266 C19.079682,16.0398266 19.751182,16.7113266 19.751182,17.5398266 Z M10.0608842,10.3588368 C10.0608842,9.53033684 9.38938421,8.85883684 8.56088421,8.85883684 C7.73238421,8.85883684 7.06088421,9.53033684 7.06088421,10.3588368 C7.06088421,11.1873368 7.73238421,11.8588368 8.56088421,11.8588368 C9.38938421,11.8588368 10.0608842,11.1873368 10.0608842,10.3588368 Z M16.5001098,8.92180526 C16.5001098,8.09330526 15.8286098,7.42180526 15.0001098,7.42180526 C14.1716098,7.42180526 13.5001098,8.09330526 13.5001098,8.92180526 C13.5001098,9.75030526 14.1716098,10.4218053 15.0001098,10.4218053 C15.8286098,10.4218053 16.5001098,9.75030526 16.5001098,8.92180526 Z M12.5001329,15.6552598 C12.5001329,14.8267598 11.8286329,14.1552598 11.0001329,14.1552598 C10.1716329,14.1552598 9.50013295,14.8267598 9.50013295,15.6552598 C9.50013295,16.4837598 10.1716329,17.1552598 11.0001329,17.1552598 C11.8286329,17.1552598 12.5001329,16.4837598 12.5001329,15.6552598 Z"));
                // Every M after the first starts a separate open subpath, and none ends with Z, so
                // nothing in this part is closed.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.9904263,20.1237763 C7.49809437,20.1237763 3.85705526,16.4827372 3.85705526,11.9904053 C3.85705526,7.49807332 7.49809437,3.85703421 11.9904263,3.85703421 C16.4827583,3.85703421 20.1237974,7.49807332 20.1237974,11.9904053 M8.1746463,18.7442224 L9.95297592,16.779888 M14.0171894,10.1462278 L11.9904263,14.3186909 M19.4225766,8.79304737 L16.6649316,8.79304737 M4.38477607,14.5398266 L7.26039434,11.7943756 M9.95297592,8.83947033 L13.751182,4.40481817 M8.99999796,11.7943756 L10.0608842,14.1552598"));



                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["GoogleSearchSiteIcon"] = returnValue;
            }

            return returnValue;
        }

        /// <summary>
        /// Cached under Rightpointerarrow.
        /// </summary>
        public PathIcon GetRightpointerarrowIcon()
        {
            PathIcon returnValue = this.CheckForIcon("Rightpointerarrow");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Open three-point head whose tip is at 18.955,11.974. The next part's line at y
                // 12 ends at 18.727, just short of the tip.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.906253, 18.074804 L18.954956, 11.973900L12.906253, 5.925195"));
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.97727273,12 L18.7272727,12"));

                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["Rightpointerarrow"] = returnValue;
            }
            
            return returnValue;
        }

        /// <summary>
        /// Cached under Leftpointerarrow.
        /// </summary>
        public PathIcon GetLeftpointerarrowIcon()
        {
            PathIcon returnValue = this.CheckForIcon("Leftpointerarrow");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Pairs after the first follow M with no L. SVG path syntax treats such extra
                // pairs as line-to, so this draws two segments meeting at 5.045,11.974. It mirrors
                // the right arrow's head about x 12: 12.906 plus 11.094 is 24.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.093747,18.074804 5.045043,11.973900 11.093747,5.925195"));
                // Also uses implicit line-to. It spans x 5.045 to 18.409 at y 12, where the right
                // arrow's shaft spans 5.977 to 18.727.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.045043,12 18.4090909,12"));
                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["Leftpointerarrow"] = returnValue;
            }
            
            return returnValue;
        }

        /// <summary>
        /// Cached under Description; the whole icon is one part.
        /// </summary>
        public PathIcon GetDescriptionIcon()
        {
            PathIcon returnValue = this.CheckForIcon("Description");

            if (returnValue == null)
            {
                CPList list = new CPList();

                // Four open M/L subpaths at y 6.5, 10.5, 14.5 and 18.5. The last stops at x
                // 15.663, while the others reach 19.
                list.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5,10.5 L19,10.5 M5,6.5 L19,6.5 M5,14.5 L19,14.5 M5,18.5 L15.6631338,18.5"));
                returnValue = new PathIcon(0, 24, list);

                _iconsByKey["Description"] = returnValue;
            }
            
            return returnValue;
        }
    }
}
