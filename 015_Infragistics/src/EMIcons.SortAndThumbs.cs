/*
 * Builds vector icons for sorting, an arrow, a rectangle and thumbs up or down from fixed path
 * data, and caches each one under a string key. Every getter follows the same steps. It asks the
 * base class's CheckForIcon for an icon under its key, and only on a miss does it assemble
 * PathIconPart objects into a CPList, wrap them in a PathIcon and store the result in _iconsByKey.
 * The key passed to CheckForIcon and the key written to _iconsByKey must stay identical, or the
 * icon is rebuilt on every call.
 */
namespace Infragistics
{
    /// <summary>
    /// Provides access to a list of Infragistics.PathIcon objects defined as path data.
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        #region Public Methods
        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        public PathIcon GetSortIcon()
        {
            // The lookup key "Sort" must match the key written after the build below.
            PathIcon icon = base.CheckForIcon("Sort");

            if (icon == null)
            {
                // Sort, SortAsc and SortDesc use these same four paths and differ only in which
                // pair is dimmed.
                CPList parts = new CPList();
                // This path is an upward chevron from (3.79, 7.80) to an apex at (7.98, 3.64) and
                // back down to (12.15, 7.80). With the vertical stem at x 7.97 on the next line,
                // it forms the left-hand up arrow.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M3.792172, 7.800278L7.983785, 3.635676L12.148387, 7.800278L12.148387, 7.800278"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M7.97027972,4.10930186 L7.97027972,13.8116223 L7.97027972,4.10930186 Z"));
                // This is a downward chevron with its tip at (16.04, 20.36). With the stem at x
                // 16.04 from y 10.19 to 19.89, it forms the right-hand down arrow.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M11.851613, 16.199722 L16.043224, 20.364325  L20.207829, 16.199722"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M16.043224,10.1883777 L16.043224,19.8906981 L16.043224,10.1883777 Z"));

                // Every icon here except ThumbsUpColor is built with these same two leading
                // arguments.
                icon = new PathIcon(0x0, 24, parts);
                _iconsByKey["Sort"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        public PathIcon GetSortAscIcon()
        {
            // "SortAsc" is kept distinct from "Sort" so that each variant gets its own cache
            // entry.
            PathIcon icon = base.CheckForIcon("SortAsc");

            if (icon == null)
            {
                CPList parts = new CPList();
                // The parts are held in locals rather than added inline because their opacity has
                // to be set before they go into the list.
                PathIconPart p0 = new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M3.792172, 7.800278L7.983785, 3.635676L12.148387, 7.800278L12.148387, 7.800278");
                PathIconPart p1 = new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M7.97027972,4.10930186 L7.97027972,13.8116223 L7.97027972,4.10930186 Z");
                PathIconPart p2 = new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M11.851613, 16.199722 L16.043224, 20.364325  L20.207829, 16.199722");
                PathIconPart p3 = new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M16.043224,10.1883777 L16.043224,19.8906981 L16.043224,10.1883777 Z");
                // The chained assignment sets both the right-hand chevron and its stem to 0.2.
                // Only the up arrow stays at full strength, and this line is the only difference
                // from GetSortIcon.
                p2.ColorAlpha = p3.ColorAlpha = 0.2;
                parts.Add(p0);
                parts.Add(p1);
                parts.Add(p2);
                parts.Add(p3);

                icon = new PathIcon(0x0, 24, parts);
                _iconsByKey["SortAsc"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        public PathIcon GetSortDescIcon()
        {
            PathIcon icon = base.CheckForIcon("SortDesc");

            if (icon == null)
            {
                CPList parts = new CPList();
                PathIconPart p0 = new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M3.792172, 7.800278L7.983785, 3.635676L12.148387, 7.800278L12.148387, 7.800278");
                PathIconPart p1 = new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M7.97027972,4.10930186 L7.97027972,13.8116223 L7.97027972,4.10930186 Z");
                PathIconPart p2 = new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M11.851613, 16.199722 L16.043224, 20.364325  L20.207829, 16.199722");
                PathIconPart p3 = new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M16.043224,10.1883777 L16.043224,19.8906981 L16.043224,10.1883777 Z");
                // This is the mirror of the ascending case: the left-hand up arrow is dimmed to
                // 0.2 and the right-hand down arrow is left unchanged.
                p0.ColorAlpha = p1.ColorAlpha = 0.2;
                parts.Add(p0);
                parts.Add(p1);
                parts.Add(p2);
                parts.Add(p3);

                icon = new PathIcon(0x0, 24, parts);
                _iconsByKey["SortDesc"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        public PathIcon GetArrowIcon()
        {
            // The cache key "Arrow" must match the key written below.
            PathIcon icon = base.CheckForIcon("Arrow");

            if (icon == null)
            {
                CPList parts = new CPList();
                // This part is a single diagonal stroke running from the upper right (18.91, 5.12)
                // down to the lower left (5.10, 18.97).
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M18.9109841,5.11820666 L5.09850228,18.9721805"));
                // This part is a corner that runs 6 units left-to-right along y 5.12 and then 6
                // units down along x 18.91. It meets the diagonal's upper-right end and forms the
                // arrowhead.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M12.910984, 5.118207L18.910984, 5.118207L18.910984, 11.118207"));

                icon = new PathIcon(0x0, 24, parts);
                _iconsByKey["Arrow"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        public PathIcon GetRectangleIcon()
        {
            PathIcon icon = base.CheckForIcon("Rectangle");

            if (icon == null)
            {
                CPList parts = new CPList();
                // This is one closed square path from (5, 5) to (19, 19), 14 units per side.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M5.000000,5.000000L19.000000, 5.000000L19.000000, 19.000000L5.000000, 19.000000Z"));

                icon = new PathIcon(0x0, 24, parts);
                _iconsByKey["Rectangle"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        public PathIcon GetThumbsDownIcon()
        {
            PathIcon icon = base.CheckForIcon("ThumbsDown");

            if (icon == null)
            {
                CPList parts = new CPList();
                // These parts use CPStrokeCap.NotSet and CPStrokeJoin.Round, unlike the Flat and
                // Miter of the sort icons. The first part is a rounded rectangle spanning x
                // 6.00–8.92 and y 7.05–14.27, and the second is the hand outline beside it.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.NotSet, CPStrokeJoin.Round, "M8.16635 7.04785C8.58057 7.04785 8.91635 7.38364 8.91635 7.79785V13.5219C8.91635 13.9361 8.58057 14.2719 8.16635 14.2719H6.74609C6.33188 14.2719 5.99609 13.9361 5.99609 13.5219V7.79785C5.99609 7.38364 6.33188 7.04785 6.74609 7.04785H8.16635Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.NotSet, CPStrokeJoin.Round, "M9.69482 12.8869L8.9165 12.6923V8.38404C8.9165 7.43891 10.89 6.93848 10.89 6.93848H15.7099C16.1632 6.93848 16.561 7.24088 16.6825 7.67767L18.1218 12.8551C18.3009 13.4999 17.8162 14.1378 17.1472 14.1378H14.5948C14.2892 14.1378 14.0371 14.3808 14.0298 14.6863C13.9952 16.138 13.6777 17.3214 12.391 17.6679C10.9456 18.057 11.2792 15.4164 11.2792 15.4164L9.69482 12.8869Z"));

                icon = new PathIcon(0x0, 24, parts);
                _iconsByKey["ThumbsDown"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        /// <param name="contextId">The contextual id for your environment; for more information regarding Theme context Ids see <see cref="ThemeManager"/>.</param>
        public PathIcon GetThumbsDownPressedIcon(string contextId)
        {
            // The theme is resolved before the cache lookup because its name becomes part of the
            // key.
            CPTheme theme = ThemeManager.Theme(contextId);

            // Appending the theme name gives each theme its own cache entry. For example, a theme
            // named "Dark" is cached under "ThumbsDownPressedDark", and two themes with the same
            // name would share one entry.
            PathIcon icon = base.CheckForIcon("ThumbsDownPressed" + theme.Name);

            if (icon == null)
            {
                CPList parts = new CPList();
                // This first part is identical to the first part of GetThumbsDownIcon.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.NotSet, CPStrokeJoin.Round, "M8.16635 7.04785C8.58057 7.04785 8.91635 7.38364 8.91635 7.79785V13.5219C8.91635 13.9361 8.58057 14.2719 8.16635 14.2719H6.74609C6.33188 14.2719 5.99609 13.9361 5.99609 13.5219V7.79785C5.99609 7.38364 6.33188 7.04785 6.74609 7.04785H8.16635Z"));
                // The hand path is the same as in GetThumbsDownIcon. The difference is that it
                // takes the theme's foreground color and false instead of 0 and true, so the hand
                // is the only part whose styling varies with the theme.
                parts.Add(new PathIconPart(theme.ForegroundColor.Color, false, CPStrokeCap.NotSet, CPStrokeJoin.Round, "M9.69482 12.8869L8.9165 12.6923V8.38404C8.9165 7.43891 10.89 6.93848 10.89 6.93848H15.7099C16.1632 6.93848 16.561 7.24088 16.6825 7.67767L18.1218 12.8551C18.3009 13.4999 17.8162 14.1378 17.1472 14.1378H14.5948C14.2892 14.1378 14.0371 14.3808 14.0298 14.6863C13.9952 16.138 13.6777 17.3214 12.391 17.6679C10.9456 18.057 11.2792 15.4164 11.2792 15.4164L9.69482 12.8869Z"));

                icon = new PathIcon(0x0, 24, parts);
                // This key must be built exactly as at the lookup above, including the theme name,
                // or a new icon is created on every call.
                _iconsByKey["ThumbsDownPressed" + theme.Name] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        public PathIcon GetThumbsUpIcon()
        {
            // The cache key "ThumbsUp" must match the key written below.
            PathIcon icon = base.CheckForIcon("ThumbsUp");

            if (icon == null)
            {
                CPList parts = new CPList();
                // Unlike the thumbs-down parts, these use Flat caps and Miter joins. The rectangle
                // is the thumbs-down one reflected vertically, now spanning y 10.48–17.70.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M8.16635 17.7023H6.74609C6.33188 17.7023 5.99609 17.3666 5.99609 16.9523V11.2283C5.99609 10.8141 6.33188 10.4783 6.74609 10.4783H8.16635C8.58057 10.4783 8.91635 10.8141 8.91635 11.2283V16.9523C8.91635 17.3666 8.58057 17.7023 8.16635 17.7023Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M9.69482 11.1131L11.2792 8.58359C11.2792 8.58359 10.9456 5.94301 12.391 6.3321C13.6777 6.67859 13.9952 7.86194 14.0298 9.31367C14.0371 9.61916 14.2892 9.8622 14.5948 9.8622H17.1472C17.8162 9.8622 18.3009 10.5001 18.1218 11.1448L16.6825 16.3223C16.561 16.7591 16.1632 17.0615 15.7099 17.0615H10.89C10.89 17.0615 8.9165 16.5611 8.9165 15.6159V11.3076L9.69482 11.1131Z"));

                icon = new PathIcon(0x0, 24, parts);
                _iconsByKey["ThumbsUp"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns an instance of a generated Infragistics.PathIcon that can be used to define the content of an element.
        /// </summary>
        public PathIcon GetThumbsUpColorIcon()
        {
            // This icon has a single cache entry with no theme in the key, because its colors are
            // fixed in the parts below.
            PathIcon icon = base.CheckForIcon("ThumbsUpColor");

            if (icon == null)
            {
                // These four parts use the overload without cap and join arguments and carry
                // explicit ARGB colors. Each hex literal is larger than int.MaxValue, so the cast
                // to int must be unchecked to compile.
                CPList parts = new CPList();

                //Part 0.1
                parts.Add(new PathIconPart(unchecked((int)0xFFFCDD3C), false, "M26.037,29.9624063 L30.79,22.3734063 L30.75,21.9794063 L30.715,21.4504063 C30.606,19.3974063 30.718,14.7024063 34.125,15.6194063 C37.985,16.6594063 38.938,20.2094063 39.042,24.5644063 C39.064,25.4804063 39.82,26.2094063 40.737,26.2094063 L48.394,26.2094063 C50.401,26.2094063 51.855,28.1234063 51.318,30.0574063 L47,45.5904063 C46.636,46.9004063 45.442,47.8074063 44.082,47.8074063 L29.622,47.8074063 L29.245,47.7014063 C27.941,47.3144063 23.702,45.8704063 23.702,43.4714063 L23.702,30.5464063 L26.037,29.9624063 L26.037,29.9624063 Z"));

                //Part 0.2
                parts.Add(new PathIconPart(unchecked((int)0xFFFEB600), false, "M30.627,17.2624063 C31.216,15.5044063 32.435,14.6464063 34.255,15.1364063 C37.977,16.1384063 39.415,19.1994063 39.542,24.5524063 C39.556,25.1524063 40.02,25.6404063 40.609,25.7024063 L40.737,25.7094063 L48.394,25.7094063 C50.669,25.7094063 52.334,27.8194063 51.845,30.0094063 L51.8,30.1914063 L47.482,45.7244063 C47.075,47.1874063 45.781,48.2184063 44.279,48.3024063 L44.082,48.3074063 L29.622,48.3074063 L29.487,48.2884063 L29.103,48.1804063 C27.968,47.8434063 26.773,47.3754063 25.733,46.7734063 C24.227,45.8994063 23.298,44.8774063 23.209,43.6634063 L23.202,43.4704063 L23.202,30.1564063 L25.72,29.5264063 L30.275,22.2544063 L30.252,22.0144063 L30.215,21.4784063 C30.133,19.9234063 30.234,18.4394063 30.627,17.2634063 L30.627,17.2624063 Z M33.828,16.0624063 C32.678,15.8134063 31.991,16.3394063 31.576,17.5794063 C31.26,18.5234063 31.156,19.7574063 31.198,21.0594063 L31.213,21.4164063 L31.248,21.9294063 L31.305,22.4944063 L26.354,30.3984063 L24.202,30.9354063 L24.202,41.8714063 C25.316,42.4114063 26.526,42.7984063 27.342,43.0274063 L27.872,43.1694063 L28.312,43.2754063 L45.158,43.2754063 C45.953,43.2754063 46.699,43.0474063 47.298,42.6544063 L50.836,29.9244063 C51.27,28.3624063 50.15,26.8164063 48.56,26.7144063 L48.394,26.7094063 L40.737,26.7094063 C39.547,26.7094063 38.571,25.7634063 38.542,24.5764063 C38.427,19.7304063 37.233,17.0834063 34.214,16.1644063 L33.996,16.1024063 L33.828,16.0624063 L33.828,16.0624063 Z"));

                //Part 0.3
                parts.Add(new PathIconPart(unchecked((int)0xFF4D65C0), false, "M21.907,27.2524063 L16.732,27.2524063 C15.223,27.2524063 14,28.5294063 14,30.1054063 L14,48.0774063 C14,49.6534063 15.223,50.9304063 16.732,50.9304063 L21.907,50.9304063 C23.417,50.9304063 24.64,49.6534063 24.64,48.0774063 L24.64,30.1064063 C24.64,28.5304063 23.416,27.2534063 21.907,27.2534063 L21.907,27.2524063 Z"));

                //Part 0.4
                parts.Add(new PathIconPart(unchecked((int)0xFF8398E7), false, "M21.45,28.1224063 L17.19,28.1224063 C15.947,28.1224063 14.94,29.1304063 14.94,30.3724063 L14.94,44.5464063 C14.94,45.7884063 15.947,46.7964063 17.19,46.7964063 L21.45,46.7964063 C22.693,46.7964063 23.7,45.7884063 23.7,44.5464063 L23.7,30.3724063 C23.7,29.1304063 22.693,28.1224063 21.45,28.1224063 Z"));
                
                // The second argument is 65 here rather than 24, and the path coordinates in this
                // icon run from 14 up to about 52.
                icon = new PathIcon(0x0, 65, parts);
                // This key must match the "ThumbsUpColor" lookup at the top of the method.
                _iconsByKey["ThumbsUpColor"] = icon;
            }

            return icon;
        }
        #endregion // Public Methods
    }
}
