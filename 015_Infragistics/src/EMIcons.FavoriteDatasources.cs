/*
 * Builds four vector icons on demand and keeps each one after its first build. Every getter takes
 * the same path: it asks CheckForIcon for its own key, and only when that returns null does it
 * fill a new CPList with PathIconPart objects made from path strings, wrap the list in a PathIcon
 * and write it into the inherited _iconsByKey under that same key. If the lookup reads what was
 * written, later calls return the stored PathIcon instead of building a new one. The first getter
 * gives each part an explicit color, while the three datasource getters build theirs with round
 * stroke caps and joins and reuse five identical path strings.
 */
using Infragistics.Controls;

namespace Infragistics
{
    /// <summary>
    /// Each of the four getters below uses its own distinct key string, so their stored icons never
    /// share an entry in _iconsByKey.
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        /// <summary>
        /// Returns the empty-state icon, built from 33 colored parts on a first call and taken from
        /// the store afterwards. All of its parts use the three-argument PathIconPart overload with
        /// false as the second argument, unlike the datasource icons further down.
        /// </summary>
        public PathIcon GetEmptyStateRevealFavoritesIcon()
        {
            // A null result is the only case that triggers a build; any non-null icon found under
            // this key is returned untouched at the end of the method.
            PathIcon icon = CheckForIcon("EmptyStateRevealFavorites");
            // Everything inside this block runs only on a cache miss, so the cost of creating the
            // parts is paid once per key while the store keeps the icon.
            if (icon == null)
            {
                // A fresh list is created for each build and handed to the PathIcon constructor
                // below, so no part list is shared between icons.
                CPList iconParts = new CPList();
                // Every ColorUtility.CreateColor call in this method passes 255 as its first
                // value, so parts differ only in the last three values. The path strings are
                // passed exactly as written, and several of them mix a comma and a space between
                // coordinates.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 253, 104, 128), false,
                    "M264.464816,87.8043193 C279.998324,94.8421298 285.402979,123.972814 281.872153,153.759468 L242.880994,148.618683 C242.880994,148.618683 249.572778,92.6631922 250.196528,90.571889 C254.744815,87.5159637 260.387564,86.6753828 264.464816,87.8043193"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M259.414017,89.6952878 L244.924711,47.0624718 L224.314855,50.8175387 C224.314855,50.8175387 234.128289,86.4077115 240.351938,86.1470638 C245.816841,85.9179902 249.878628,81.9193514 249.878628,81.9193514 L255.060653,92.9036067 L259.414017,89.6952878 Z"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 118, 175, 216), false,
                    "M235.96497,63.8212822 L242.660298,74.2974516 L236.439871,77.1284918 C236.439871,77.1284918 233.352371,69.6892387 234.189408,65.1531952"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 107, 139, 252), false,
                    "M243.437054,31.3221206 L253.485683,69.4478899 C253.485683,69.4478899 243.878769,56.6371674 240.540288,53.6566334 C236.122164,59.0670872 227.559129,67.2070928 217.171561,65.2604506 C201.894834,62.397192 204.887933,46.242833 204.887933,46.242833 C204.887933,46.242833 229.394295,44.3432299 243.437054,31.3221206"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M252.521317, 88.365471L258.901550, 85.560204L260.402283, 85.739342L257.273224, 101.146553"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 168, 151), false,
                    "M252.171295, 87.695000L253.188110, 87.295815L253.406876, 88.605171L253.191650, 88.664459L256.420593, 97.241669L259.543854, 85.897530L258.868866, 85.820854L258.794464, 84.683540L261.144165, 85.032463L260.821960, 85.684891L258.102722, 103.408287L256.030121, 107.605392L255.030045, 103.059364L251.811737, 88.431519L251.691559, 87.883804"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M246.99446,69.0268262 C246.99446,69.0268262 252.756418,60.0021004 254.370242,66.1687225 C255.983745,72.3353446 248.652746,73.4713691 248.652746,73.4713691"));
                // This part and the next use the same outline of roughly the same four corners;
                // the next one differs by holding two subpaths, each opened with M and closed with
                // Z.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false,
                    "M62.943569, 103.379967L294.089111, 107.061577L287.524933, 314.998535L67.204788, 319.401520"));
                // Two closed subpaths in one string make this single part, so both share the same
                // color and the same false flag.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 211, 211, 211), false,
                    "M63.3680161,103.800002 L67.6076493,318.979994 L287.135207,314.5928 L293.237392,107.468079 L63.3680161,103.800002 Z M66.8018644,319.82283 L66.7915545,319.411722 L62.5193806,102.960066 L62.950142,102.966832 L294.527743,106.654884 L294.501646,107.085968 L287.914895,315.404062 L287.533427,315.411795 L66.8018644,319.82283 Z"));
                // This part and the one at the next step start a group whose colors alternate
                // between (255, 106, 132) and (255, 168, 151) down to the parts that end near y
                // 303.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 106, 132), false,
                    "M119.915264,121.388342 C141.851556,119.731989 153.217923,135.247455 153.454084,148.497638 C153.690246,161.747821 138.101644,183.389636 119.915264,183.389636 C101.728562,183.389636 85.6676362,176.918226 84.7229896,152.370302 C83.7780208,127.822378 100.547753,122.85074 119.915264,121.388342"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 168, 151), false,
                    "M119.070785,151.850714 L120.627905,190.408856 C120.627905,190.408856 140.049543,190.164962 152.602517,177.735384 C165.155491,165.306129 160.979006,149.46429 160.979006,149.46429 L119.070785,151.850714 Z"));
                // The eight parts from here on are four-point paths without a closing Z, and each
                // one reaches down to a y value close to 303.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 106, 132), false,
                    "M88.672432, 266.428101L88.672432, 303.281555L102.195503, 303.281555L99.237198, 266.428101"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 168, 151), false,
                    "M104.958366, 214.051468L104.958366, 302.069855L118.805885, 303.281586L118.805885, 214.051468"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 168, 151), false,
                    "M153.715759, 233.119705L153.233459, 302.328918L167.080963, 303.281616L167.080963, 233.119705"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 106, 132), false,
                    "M135.197495, 251.378998L134.232880, 303.281708L148.375519, 302.925049L147.893204, 251.378998"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 168, 151), false,
                    "M201.026001, 251.378998L200.543686, 303.647064L214.391525, 302.925049L215.356140, 251.378998"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 106, 132), false,
                    "M182.507889, 242.572266L182.507889, 303.281586L195.685593, 302.568268L198.097458, 242.572266"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 168, 151), false,
                    "M248.336395, 236.130585L248.818710, 303.083557L262.666534, 303.281677L262.666534, 236.843903"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 106, 132), false,
                    "M231.747635, 260.140289L230.782684, 303.281525L244.443008, 302.568207L245.890274, 260.140289"));
                // The five parts from here share the color (219, 219, 219) and are four-point
                // paths with no Z, all starting near x 195.7.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 219, 219, 219), false,
                    "M195.797256, 134.131638L195.616180, 126.659515L260.972382, 125.076302L261.153137, 132.548416"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 219, 219, 219), false,
                    "M195.706619, 152.166718L245.567993, 152.166718L245.567993, 144.692657L195.706619, 144.692657"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 219, 219, 219), false,
                    "M195.706955, 170.201340L255.341476, 170.201340L255.341476, 162.726974L195.706955, 162.726974"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 219, 219, 219), false,
                    "M261.002289, 207.852249L195.646408, 206.796768L195.767227, 199.323685L261.123108, 200.379166"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 219, 219, 219), false,
                    "M236.888123, 188.762787L195.659073, 188.235046L195.754761, 180.761307L236.983810, 181.289047"));
                // This single part is a ten-point path with no Z, using its own color; it is the
                // only part here in that color.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 240, 208, 24), false,
                    "M228.562576, 126.091179L190.531845, 136.294144L222.934326, 163.368958L222.387573, 201.707687L255.830704, 180.908707L289.832184, 192.109161L280.347687, 154.957672L304.223877, 123.646118L265.658966, 122.508484L242.001236, 91.368652"));
                // This part reuses the color of the very first part, and its string is closed with
                // Z.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 253, 104, 128), false,
                    "M263.398383,137.203086 L258.969628,129.86661 L279.313037,117.585882 C275.996141,111.093209 269.441931,100.522961 262.37158,97.2315186 L265.988429,89.462348 C279.204138,95.614794 288.397367,116.661211 288.782378,117.553986 C289.630047,119.520926 288.895465,121.811661 287.06191,122.918367 L263.398383,137.203086 Z"));
                // The six parts from here to the one built with (255, 253, 104, 128) all reuse the
                // color (151, 204, 253) that also appears earlier in this method.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M256.087553,130.606637 C256.087553,130.606637 245.84078,132.968253 245.88653,134.068515 C245.977708,136.256474 256.10334,133.852974 256.735467,133.034624 C257.367917,132.216273 256.087553,130.606637 256.087553,130.606637"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M257.036163,133.147002 C257.036163,133.147002 246.286458,138.599984 246.602844,139.880025 C246.952737,141.298284 257.206921,136.659463 257.825194,135.587876 C258.443145,134.516288 257.036163,133.147002 257.036163,133.147002"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M258.352128,135.393791 C258.352128,135.393791 249.394416,141.978932 250.370315,143.432309 C251.075578,144.482632 259.111196,138.812497 259.467532,137.677117 C259.823547,136.541737 258.352128,135.393791 258.352128,135.393791"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M259.746738,137.607557 C259.746738,137.607557 253.876848,145.534921 254.745459,146.217309 C255.648866,146.92676 261.448197,140.557484 261.443687,139.473653 C261.439176,138.3895 259.746738,137.607557 259.746738,137.607557"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M265.637795,133.16746 C266.069201,136.377068 260.972555,140.406637 260.972555,140.406637 C260.972555,140.406637 254.82172,136.364503 254.48246,134.241625 C254.143521,132.11907 254.277228,131.091944 254.277228,131.091944 L263.141183,128.275402 C263.141183,128.275402 265.454794,131.806551 265.637795,133.16746"));
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 151, 204, 253), false,
                    "M263.254592,127.865068 C263.254592,127.865068 259.298482,127.586055 257.723319,126.470973 C256.325358,125.48122 252.154028,124.4992 252.471058,125.7496 C253.035204,127.977188 255.492188,129.577481 256.942665,129.39448 C258.393142,129.211479 256.69426,132.597644 256.69426,132.597644 C256.69426,132.597644 264.652553,131.032791 263.254592,127.865068"));
                // The final part again uses the color of the first part and closes the list; no
                // more parts are added after it.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 253, 104, 128), false,
                    "M264.002158,126.68049 L267.944415,134.923272 C268.08682,135.221294 267.983399,135.578919 267.704065,135.755154 L265.269312,137.287789 C264.937461,137.496887 264.498968,137.369301 264.333364,137.013609 C263.279175,134.747681 259.990954,127.43988 261.099593,126.77489 C262.009121,126.229108 262.981476,126.250051 263.49375,126.314488 C263.715413,126.342518 263.905825,126.479124 264.002158,126.68049"));

                // The list is passed together with 0 and 360, whereas the datasource icons pass 0
                // and 24; every coordinate in this method's paths lies between 0 and 360.
                icon = new PathIcon(0, 360, iconParts);
                // This key must match the literal passed to CheckForIcon above; if the two drift
                // apart, the icon is stored under one key and checked under another, and it would
                // be rebuilt on every call.
                _iconsByKey["EmptyStateRevealFavorites"] = icon;
            }
            // Returns either the icon found by CheckForIcon or the one just built and stored,
            // never null on the paths shown here.
            return icon;
        }

        /// <summary>
        /// Builds a six-part stroked icon. Its first part exists only in this method, while the
        /// other five repeat, string for string and in the same order, the opening five parts of
        /// GetRecentDatasourcesIcon and GetSharedDatasourcesIcon, so a change to that shared
        /// geometry has to be copied to all three methods.
        /// </summary>
        public PathIcon GetFavoriteDatasourcesIcon()
        {
            // Same miss-then-build pattern as the empty-state getter, keyed by its own string.
            PathIcon icon = CheckForIcon("FavoriteDatasources");
            if (icon == null)
            {
                // Every part in this method uses the overload taking 0, true, a round cap and a
                // round join before the path string, where the empty-state parts pass a created
                // color and false.
                CPList iconParts = new CPList();
                //Favorite Datasources Part 1
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M15.455, 15.375L12, 15.877L14.5, 18.314L13.91, 21.756L17, 20.131L20.091, 21.756L19.5, 18.314L22, 15.877L18.545, 15.375L17, 12.244L15.455, 15.375L15.455, 15.375Z"));
                //Favorite Datasources Part 2 
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 11.088 8.304 C 14.939 8.304 18.06 7.165 18.06 5.761 C 18.06 4.357 14.939 3.218 11.088 3.218 C 7.237 3.218 4.116 4.357 4.116 5.761 C 4.116 7.165 7.237 8.304 11.088 8.304 Z"));
                //Favorite Datasources Part 3
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 4.116 11.355 C 4.116 12.461 6.052 13.402 8.755 13.751"));
                //Favorite Datasources Part 4 
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 9.834 19.925 C 6.55 19.65 4.116 18.649 4.116 17.457"));
                //Favorite Datasources Part 5
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 4.116 17.533 L 4.116 5.837"));
                //Favorite Datasources Part 6
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 18.06 9.919 L 18.06 5.837"));
                // All coordinates in the paths above stay below 24 (the largest is 21.756),
                // matching the 0 and 24 passed here and in the other two datasource getters.
                icon = new PathIcon(0, 24, iconParts);
                // As in the other getters, this key has to stay identical to the one given to
                // CheckForIcon at the top of the method.
                _iconsByKey["FavoriteDatasources"] = icon;
            }
            // On a hit, the stored icon is returned without creating a new list or new parts.
            return icon;
        }

        /// <summary>
        /// Builds a seven-part stroked icon: the first five parts are the path strings also used by
        /// the favorite and shared icons, and the last two are added only here.
        /// </summary>
        public PathIcon GetRecentDatasourcesIcon()
        {
            // Keyed separately from the favorite and shared icons even though five of its path
            // strings are the same.
            PathIcon icon = CheckForIcon("RecentDatasources");
            if (icon == null)
            {
                // The parts are added in the same order as the matching parts of the other two
                // datasource getters, with this method's own two parts appended after them.
                CPList iconParts = new CPList();
                //Recent Datasources Part 1 
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 11.088 8.304 C 14.939 8.304 18.06 7.165 18.06 5.761 C 18.06 4.357 14.939 3.218 11.088 3.218 C 7.237 3.218 4.116 4.357 4.116 5.761 C 4.116 7.165 7.237 8.304 11.088 8.304 Z"));
                //Recent Datasources Part 2
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 4.116 11.355 C 4.116 12.461 6.052 13.402 8.755 13.751"));
                //Recent Datasources Part 3
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 9.834 19.925 C 6.55 19.65 4.116 18.649 4.116 17.457"));
                //Recent Datasources Part 4
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 4.116 17.533 L 4.116 5.837"));
                //Recent Datasources Part 5
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 18.06 9.919 L 18.06 5.837"));
                //Recent Datasources Part 6
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 17 21.667 C 19.577 21.667 21.667 19.577 21.667 17 C 21.667 14.423 19.577 12.333 17 12.333 C 14.423 12.333 12.333 14.423 12.333 17 C 12.333 19.577 14.423 21.667 17 21.667 Z"));
                //Recent Datasources Part 7
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 17.583 14.083 L 17.583 17.583 L 15.25 17.583"));
                // Uses the same 0 and 24 as the other datasource icons; its own two parts stay
                // within that range, with coordinates between 12.333 and 21.667.
                icon = new PathIcon(0, 24, iconParts);
                // Key must match the CheckForIcon literal above for a later call to skip the
                // build.
                _iconsByKey["RecentDatasources"] = icon;
            }
            // Returns the stored icon on a hit or the newly built one on a miss.
            return icon;
        }

        /// <summary>
        /// Builds a seven-part stroked icon from the same five shared path strings followed by two
        /// parts found only in this method, both closed with Z.
        /// </summary>
        public PathIcon GetSharedDatasourcesIcon()
        {
            // Looked up under its own key, separate from the recent and favorite icons.
            PathIcon icon = CheckForIcon("SharedDatasources");
            if (icon == null)
            {
                // Every part here uses the same stroke overload as the favorite and recent icons,
                // so the three datasource icons differ only in their own extra parts.
                CPList iconParts = new CPList();
                //Shared Datasources Part 1
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 11.088 8.304 C 14.939 8.304 18.06 7.165 18.06 5.761 C 18.06 4.357 14.939 3.218 11.088 3.218 C 7.237 3.218 4.116 4.357 4.116 5.761 C 4.116 7.165 7.237 8.304 11.088 8.304 Z"));
                //Shared Datasources Part 2
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 4.116 11.355 C 4.116 12.461 6.052 13.402 8.755 13.751"));
                //Shared Datasources Part 3
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 9.834 19.925 C 6.55 19.65 4.116 18.649 4.116 17.457"));
                //Shared Datasources Part 4
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 4.116 17.533 L 4.116 5.837"));
                //Shared Datasources Part 5
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 18.06 9.919 L 18.06 5.837"));
                //Shared Datasources Part 6
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 13.198 21.071 L 13.198 19.233 C 13.198 18.22 14.048 17.395 15.097 17.395 L 18.903 17.395 C 19.952 17.395 20.802 18.218 20.802 19.233 L 20.802 21.071 L 13.198 21.071 Z"));
                //Shared Datasources Part 7
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M 19.013 14.569 C 19.013 15.644 18.112 16.515 17 16.515 C 15.888 16.515 14.987 15.644 14.987 14.569 C 14.987 13.494 15.888 12.623 17 12.623 C 18.112 12.623 19.013 13.494 19.013 14.569 Z"));
                // The last two paths reach at most 21.071 in either coordinate, which keeps this
                // icon inside the same 0 to 24 range as the others.
                icon = new PathIcon(0, 24, iconParts);
                // As in every getter, the stored key repeats the literal passed to CheckForIcon;
                // changing one without the other means the icon would be built again on each call.
                _iconsByKey["SharedDatasources"] = icon;
            }
            // Hands back the cached or freshly created icon; callers get the same object a
            // previous call stored, as long as the store still holds it.
            return icon;
        }
    }
}
