/*
 * Builds and caches the vector icons for the workspace controls, each assembled from a CPList of
 * PathIconPart entries that pair a colour, a flag and a path string, then wrapped in a PathIcon.
 * Every getter follows the same cache-then-build path: it asks the inherited CheckForIcon for a
 * key, and only on null does it build the parts list, construct the icon and store it in the
 * inherited _iconsByKey under that same key. Later calls with that key get the stored instance
 * back. The custom tabs and parent workspace getters resolve a theme from contextId and append the
 * theme's Name to the key, while the data preview and section getters take no context and use one
 * fixed key. The cache lives in the base class and is shared by every getter here.
 */
namespace Infragistics
{
    /// <summary>
    /// 	<para>
    /// 		This class serves as the registry for the Path Icons of the workspace controls.
    /// 	</para>
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        #region Public Methods

        #region CustomTabsWorkspaces
        /// <summary>
        /// Gets the icon illustrating the custom tabs of a workspace.
        /// </summary>
        /// <returns><see cref="PathIcon"/> instance.</returns>
        public PathIcon GetCustomTabsWorkspacesIcon(string contextId)
        {
            // ThemeManager resolves contextId to the theme whose colours fill every part below and
            // whose Name forms the cache key, so different contexts that resolve to themes with
            // the same Name look up the same key.
            var theme = ThemeManager.Theme(contextId);
            // The cache key includes the theme's name, so each theme gets its own cached instance
            // built from that theme's colours.
            var iconWorkingArea = CheckForIcon("CustomTabsWorkspaces" + theme.Name);
            // Only a null result triggers the build. For a theme whose Name is Dark, the first
            // call builds and stores under CustomTabsWorkspacesDark, and later calls with that
            // theme return it unchanged. Colours are read only at build time, so the stored icon
            // keeps the colours the theme had on that first call.
            if (iconWorkingArea == null)
            {
                // The first two entries use the main and item background colours, and the four
                // after them use the main background colour while also passing round cap and join
                // values, which only parts built with the flag true do here.
                var parts = new CPList();
                parts.Add(new PathIconPart(theme.MainBackgroundColor.Color, false, "R1, 0, 380, 248, 4, 0"));
                parts.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R1, 42, 380, 152, 4, 0"));
                parts.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M1.528,102.5, 380.472, 102.5"));
                parts.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M1.528,125.5, 380.472, 125.5"));
                parts.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M1.528,148.5, 380.472, 148.5"));
                parts.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M1.528,171.5, 380.472, 171.5"));
                // The next four parts share one rounded outline shifted down 23 units at a time
                // (tops at y 108, 131, 154 and 177, all spanning x 166 to 215), coloured error,
                // warning, success and success in that order.
                parts.Add(new PathIconPart(theme.ErrorColor.Color, false, "M169.846,108 L211.154,108 C212.491,108 212.976,108.139 213.465,108.401 C213.954,108.662 214.338,109.046 214.599,109.535 C214.861,110.024 215,110.509 215,111.846 L215,116.154 C215,117.491 214.861,117.976 214.599,118.465 C214.338,118.954 213.954,119.338 213.465,119.599 C212.976,119.861 212.491,120 211.154,120 L169.846,120 C168.509,120 168.024,119.861 167.535,119.599 C167.046,119.338 166.662,118.954 166.401,118.465 C166.139,117.976 166,117.491 166,116.154 L166,111.846 C166,110.509 166.139,110.024 166.401,109.535 C166.662,109.046 167.046,108.662 167.535,108.401 C168.024,108.139 168.509,108 169.846,108 Z"));
                parts.Add(new PathIconPart(theme.WarningColor.Color, false, "M169.846,131 L211.154,131 C212.491,131 212.976,131.139 213.465,131.401 C213.954,131.662 214.338,132.046 214.599,132.535 C214.861,133.024 215,133.509 215,134.846 L215,139.154 C215,140.491 214.861,140.976 214.599,141.465 C214.338,141.954 213.954,142.338 213.465,142.599 C212.976,142.861 212.491,143 211.154,143 L169.846,143 C168.509,143 168.024,142.861 167.535,142.599 C167.046,142.338 166.662,141.954 166.401,141.465 C166.139,140.976 166,140.491 166,139.154 L166,134.846 C166,133.509 166.139,133.024 166.401,132.535 C166.662,132.046 167.046,131.662 167.535,131.401 C168.024,131.139 168.509,131 169.846,131 Z"));
                parts.Add(new PathIconPart(theme.SuccessColor.Color, false, "M169.846,154 L211.154,154 C212.491,154 212.976,154.139 213.465,154.401 C213.954,154.662 214.338,155.046 214.599,155.535 C214.861,156.024 215,156.509 215,157.846 L215,162.154 C215,163.491 214.861,163.976 214.599,164.465 C214.338,164.954 213.954,165.338 213.465,165.599 C212.976,165.861 212.491,166 211.154,166 L169.846,166 C168.509,166 168.024,165.861 167.535,165.599 C167.046,165.338 166.662,164.954 166.401,164.465 C166.139,163.976 166,163.491 166,162.154 L166,157.846 C166,156.509 166.139,156.024 166.401,155.535 C166.662,155.046 167.046,154.662 167.535,154.401 C168.024,154.139 168.509,154 169.846,154 Z"));
                parts.Add(new PathIconPart(theme.SuccessColor.Color, false, "M169.846,177 L211.154,177 C212.491,177 212.976,177.139 213.465,177.401 C213.954,177.662 214.338,178.046 214.599,178.535 C214.861,179.024 215,179.509 215,180.846 L215,185.154 C215,186.491 214.861,186.976 214.599,187.465 C214.338,187.954 213.954,188.338 213.465,188.599 C212.976,188.861 212.491,189 211.154,189 L169.846,189 C168.509,189 168.024,188.861 167.535,188.599 C167.046,188.338 166.662,187.954 166.401,187.465 C166.139,186.976 166,186.491 166,185.154 L166,180.846 C166,179.509 166.139,179.024 166.401,178.535 C166.662,178.046 167.046,177.662 167.535,177.401 C168.024,177.139 168.509,177 169.846,177 Z"));
                // This divider-coloured shape, from x 11 to 93 starting at y 111.5, recurs below
                // at y 134.5, 157.5 and 180.5, each 23 units lower, matching the spacing of the
                // coloured shapes above.
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M13.5,111.5 L90.5,111.5 C91.8807,111.5 93,112.619 93,114 C93,115.381 91.8807,116.5 90.5,116.5 L13.5,116.5 C12.1193,116.5 11,115.381 11,114 C11,112.619 12.1193,111.5 13.5,111.5 Z"));
                // Five shorter divider-coloured shapes share the band from y 93.5 to 98.5, each
                // running 24 units between its rounded ends, starting at x 11, 166, 240, 291 and
                // 342.
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M13.5,93.5 L37.5,93.5 C38.8807,93.5 40,94.6193 40,96 C40,97.3807 38.8807,98.5 37.5,98.5 L13.5,98.5 C12.1193,98.5 11,97.3807 11,96 C11,94.6193 12.1193,93.5 13.5,93.5 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M168.5,93.5 L192.5,93.5 C193.881,93.5 195,94.6193 195,96 C195,97.3807 193.881,98.5 192.5,98.5 L168.5,98.5 C167.119,98.5 166,97.3807 166,96 C166,94.6193 167.119,93.5 168.5,93.5 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M242.5,93.5 L266.5,93.5 C267.881,93.5 269,94.6193 269,96 C269,97.3807 267.881,98.5 266.5,98.5 L242.5,98.5 C241.119,98.5 240,97.3807 240,96 C240,94.6193 241.119,93.5 242.5,93.5 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M293.5,93.5 L317.5,93.5 C318.881,93.5 320,94.6193 320,96 C320,97.3807 318.881,98.5 317.5,98.5 L293.5,98.5 C292.119,98.5 291,97.3807 291,96 C291,94.6193 292.119,93.5 293.5,93.5 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M344.5,93.5 L368.5,93.5 C369.881,93.5 371,94.6193 371,96 C371,97.3807 369.881,98.5 368.5,98.5 L344.5,98.5 C343.119,98.5 342,97.3807 342,96 C342,94.6193 343.119,93.5 344.5,93.5 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M13.5,134.5 L90.5,134.5 C91.8807,134.5 93,135.619 93,137 C93,138.381 91.8807,139.5 90.5,139.5 L13.5,139.5 C12.1193,139.5 11,138.381 11,137 C11,135.619 12.1193,134.5 13.5,134.5 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M13.5,157.5 L90.5,157.5 C91.8807,157.5 93,158.619 93,160 C93,161.381 91.8807,162.5 90.5,162.5 L13.5,162.5 C12.1193,162.5 11,161.381 11,160 C11,158.619 12.1193,157.5 13.5,157.5 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M13.5,180.5 L90.5,180.5 C91.8807,180.5 93,181.619 93,183 C93,184.381 91.8807,185.5 90.5,185.5 L13.5,185.5 C12.1193,185.5 11,184.381 11,183 C11,181.619 12.1193,180.5 13.5,180.5 Z"));
                // Three shapes on the band from y 66 to 78 use the success, warning and error
                // colours, starting at x 11, 65 and 111.
                parts.Add(new PathIconPart(theme.SuccessColor.Color, false, "M14.8458,66 L46.1542,66 C47.4915,66 47.9764,66.1392 48.4653,66.4007 C48.9542,66.6622 49.3378,67.0458 49.5993,67.5347 C49.8608,68.0236 50,68.5085 50,69.8458 L50,74.1542 C50,75.4915 49.8608,75.9764 49.5993,76.4653 C49.3378,76.9542 48.9542,77.3378 48.4653,77.5993 C47.9764,77.8608 47.4915,78 46.1542,78 L14.8458,78 C13.5085,78 13.0236,77.8608 12.5347,77.5993 C12.0458,77.3378 11.6622,76.9542 11.4007,76.4653 C11.1392,75.9764 11,75.4915 11,74.1542 L11,69.8458 C11,68.5085 11.1392,68.0236 11.4007,67.5347 C11.6622,67.0458 12.0458,66.6622 12.5347,66.4007 C13.0236,66.1392 13.5085,66 14.8458,66 Z"));
                parts.Add(new PathIconPart(theme.WarningColor.Color, false, "M68.8458,66 L92.1542,66 C93.4915,66 93.9764,66.1392 94.4653,66.4007 C94.9542,66.6622 95.3378,67.0458 95.5993,67.5347 C95.8608,68.0236 96,68.5085 96,69.8458 L96,74.1542 C96,75.4915 95.8608,75.9764 95.5993,76.4653 C95.3378,76.9542 94.9542,77.3378 94.4653,77.5993 C93.9764,77.8608 93.4915,78 92.1542,78 L68.8458,78 C67.5085,78 67.0236,77.8608 66.5347,77.5993 C66.0458,77.3378 65.6622,76.9542 65.4007,76.4653 C65.1392,75.9764 65,75.4915 65,74.1542 L65,69.8458 C65,68.5085 65.1392,68.0236 65.4007,67.5347 C65.6622,67.0458 66.0458,66.6622 66.5347,66.4007 C67.0236,66.1392 67.5085,66 68.8458,66 Z"));
                parts.Add(new PathIconPart(theme.ErrorColor.Color, false, "M114.846,66 L138.154,66 C139.491,66 139.976,66.1392 140.465,66.4007 C140.954,66.6622 141.338,67.0458 141.599,67.5347 C141.861,68.0236 142,68.5085 142,69.8458 L142,74.1542 C142,75.4915 141.861,75.9764 141.599,76.4653 C141.338,76.9542 140.954,77.3378 140.465,77.5993 C139.976,77.8608 139.491,78 138.154,78 L114.846,78 C113.509,78 113.024,77.8608 112.535,77.5993 C112.046,77.3378 111.662,76.9542 111.401,76.4653 C111.139,75.9764 111,75.4915 111,74.1542 L111,69.8458 C111,68.5085 111.139,68.0236 111.401,67.5347 C111.662,67.0458 112.046,66.6622 112.535,66.4007 C113.024,66.1392 113.509,66 114.846,66 Z"));
                // A second item-background part is added after the status shapes, and the divider
                // and accent parts that follow all sit within y 15 to 40.
                parts.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R1, 0, 380, 40, 4, 0"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M13.5,30 L37.5,30 C38.8807,30 40,31.1193 40,32.5 C40,33.8807 38.8807,35 37.5,35 L13.5,35 C12.1193,35 11,33.8807 11,32.5 C11,31.1193 12.1193,30 13.5,30 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M13.5,52 L37.5,52 C38.8807,52 40,53.1193 40,54.5 C40,55.8807 38.8807,57 37.5,57 L13.5,57 C12.1193,57 11,55.8807 11,54.5 C11,53.1193 12.1193,52 13.5,52 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M13.5,15 L48.5,15 C49.8807,15 51,16.1193 51,17.5 C51,18.8807 49.8807,20 48.5,20 L13.5,20 C12.1193,20 11,18.8807 11,17.5 C11,16.1193 12.1193,15 13.5,15 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M111.5,30 L135.5,30 C136.881,30 138,31.1193 138,32.5 C138,33.8807 136.881,35 135.5,35 L111.5,35 C110.119,35 109,33.8807 109,32.5 C109,31.1193 110.119,30 111.5,30 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M209.5,30 L233.5,30 C234.881,30 236,31.1193 236,32.5 C236,33.8807 234.881,35 233.5,35 L209.5,35 C208.119,35 207,33.8807 207,32.5 C207,31.1193 208.119,30 209.5,30 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M62.5,30 L86.5,30 C87.8807,30 89,31.1193 89,32.5 C89,33.8807 87.8807,35 86.5,35 L62.5,35 C61.1193,35 60,33.8807 60,32.5 C60,31.1193 61.1193,30 62.5,30 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M62.5,30 L86.5,30 C87.8807,30 89,31.1193 89,32.5 C89,33.8807 87.8807,35 86.5,35 L62.5,35 C61.1193,35 60,33.8807 60,32.5 C60,31.1193 61.1193,30 62.5,30 Z"));
                // The only part using AccentColor, spanning x 60 to 89 at y 37 to 40, the same
                // horizontal range as the divider shape just before it.
                parts.Add(new PathIconPart(theme.AccentColor.Color, false, "M 60.5 37 L 88.5 37 C 88.776 37 89 37.672 89 38.5 C 89 39.328 88.776 40 88.5 40 L 60.5 40 C 60.224 40 60 39.328 60 38.5 C 60 37.672 60.224 37 60.5 37 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M160.5,30 L184.5,30 C185.881,30 187,31.1193 187,32.5 C187,33.8807 185.881,35 184.5,35 L160.5,35 C159.119,35 158,33.8807 158,32.5 C158,31.1193 159.119,30 160.5,30 Z"));
                parts.Add(new PathIconPart(theme.DividerColor.Color, false, "M258.5,30 L282.5,30 C283.881,30 285,31.1193 285,32.5 C285,33.8807 283.881,35 282.5,35 L258.5,35 C257.119,35 256,33.8807 256,32.5 C256,31.1193 257.119,30 258.5,30 Z"));
                // The finished list goes to PathIcon with 0 and 382 and is stored under exactly
                // the key checked at the top. If the two key expressions ever diverged,
                // CheckForIcon would never find the stored icon and every call would rebuild it.
                iconWorkingArea = new PathIcon(0, 382, parts);
                _iconsByKey["CustomTabsWorkspaces" + theme.Name] = iconWorkingArea;
            }
            // On a cache hit this is the instance CheckForIcon returned, otherwise the one just
            // built and stored.
            return iconWorkingArea;
        }
        #endregion // CustomTabsWorkspaces

        #region DataPreview
        /// <summary>
        /// Gets the icon used to illustrate the ability to generate a data preview.
        /// </summary>
        public PathIcon GetDataPreviewIcon()
        {
            // This getter takes no context, so one key serves every theme, and each part carries 0
            // where the themed getters pass a theme colour.
            var icon = this.CheckForIcon("DataPreview");

            if (icon == null)
            {
                var parts = new CPList();

                // All four parts pass true with flat caps and miter joins. This first path string
                // contains three separate M segments, so one part carries several disconnected
                // pieces.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M16.4330346,11.1291193 L19.8940293,11.1291193 L19.8940293,19.6272813 L12.1854502,19.6272813 L12.1854502,16.1293211 M14.7549766,14.5121751 L14.7549766,19.6272813 M17.324503,13.6317198 L17.324503,19.6272813"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M15.5171917,13.6317198, 19.8940293, 13.6317198"));
                // The @ prefix changes nothing in these strings since they hold no backslashes.
                // The next string starts with O rather than M and, like the others, is handed
                // unchanged to PathIconPart.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, @"M5.91679138,15.6513376 L3.31938097,18.9516856 L5.91679138,15.6513376 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, @"O9.98883705,10.0303266, 6.44419759"));
                // PathIcon gets 0 and 24 here, as does the section icon, while the parent
                // workspace icons pass 40 and the custom tabs icon 382.
                icon = new PathIcon(0, 24, parts);

                // Stored under the same literal key checked above, so the next call takes the
                // early cache path.
                _iconsByKey["DataPreview"] = icon;
            }

            // Either the stored instance from CheckForIcon or the one just built.
            return icon;
        }
        #endregion // DataPreview

        #region Section
        /// <summary>
        /// Gets the icon illustrating a section.
        /// </summary>
        public PathIcon GetSectionIcon()
        {
            // Like the data preview icon, this has a single theme-independent key and uses 0 for
            // every part's colour.
            var icon = this.CheckForIcon("Section");

            if (icon == null)
            {
                var parts = new CPList();

                // Two wide rounded shapes span x 3 to 21 at y 3.35 to 8.65 and y 15.35 to 20.65,
                // with a narrower one from x 7.08 to 21 between them at y 10.5 to 13.5, each
                // followed or preceded by a three-point polyline.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M5.64705882,3.35294118 L18.3529412,3.35294118 C19.8148714,3.35294118 21,4.53806978 21,6 C21,7.46193022 19.8148714,8.64705882 18.3529412,8.64705882 L5.64705882,8.64705882 C4.1851286,8.64705882 3,7.46193022 3,6 C3,4.53806978 4.1851286,3.35294118 5.64705882,3.35294118 Z"));
                // Points run 5.08,5.5 to 6.08,6.5 to 7.08,5.5, so the middle point sits one unit
                // lower, while in the later polyline the middle point sits one unit further right.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, @"M5.07924, 5.5L6.07924, 6.5L7.07924, 5.5"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M8.57924093,10.5 L19.5,10.5 C20.3284271,10.5 21,11.1715729 21,12 C21,12.8284271 20.3284271,13.5 19.5,13.5 L8.57924093,13.5 C7.7508138,13.5 7.07924093,12.8284271 7.07924093,12 C7.07924093,11.1715729 7.7508138,10.5 8.57924093,10.5 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M5.64705882,15.3529412 L18.3529412,15.3529412 C19.8148714,15.3529412 21,16.5380698 21,18 C21,19.4619302 19.8148714,20.6470588 18.3529412,20.6470588 L5.64705882,20.6470588 C4.1851286,20.6470588 3,19.4619302 3,18 C3,16.5380698 4.1851286,15.3529412 5.64705882,15.3529412 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, @"M5.57924, 19L6.57924, 18L5.57924, 17"));
                icon = new PathIcon(0, 24, parts);

                _iconsByKey["Section"] = icon;
            }

            return icon;
        }
        #endregion // Section

        #region ParentWorkspace
        /// <summary>
        /// Gets the icon to display for the ParentWorkspace open state.
        /// </summary>
        /// <returns><see cref="PathIcon"/> instance.</returns>
        public PathIcon GetParentWorkspaceOpenIcon(string contextId)
        {
            // Returns early on a cache hit instead of nesting the build in an if block, with the
            // same effect as the other getters.
            var theme = ThemeManager.Theme(contextId);
            var iconWorkingArea = CheckForIcon("ParentWorkspaceOpen" + theme.Name);
            if (iconWorkingArea != null)
                return iconWorkingArea;

            var parts = new CPList();
            // These three ForegroundColor parts are identical to the first three of the close
            // icon, so only the last two parts tell the two states apart.
            parts.Add(new PathIconPart(theme.ForegroundColor.Color, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M19.9843, 10.7797L29.1889, 15.3353L19.9843, 19.8909L10.7797, 15.3353Z"));
            parts.Add(new PathIconPart(theme.ForegroundColor.Color, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M29.1889, 19.9843L19.9843, 24.5399L10.7797, 19.9843"));
            parts.Add(new PathIconPart(theme.ForegroundColor.Color, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M29.1889, 24.6334L19.9843, 29.1889L10.7797, 24.6334"));
            // The same closed three-point path is added twice, with the flag false and then true,
            // both with colour 0. Its middle point sits below the other two (y 22.5 against
            // 18.75), whereas in the close icon the middle point sits to the right (x 6.59 against
            // 2.84).
            parts.Add(new PathIconPart(0, false, "M7.21783, 18.75L4.08273, 22.5L0.967834, 18.75Z"));
            parts.Add(new PathIconPart(0, true, "M7.21783, 18.75L4.08273, 22.5L0.967834, 18.75Z"));
            iconWorkingArea = new PathIcon(0, 40, parts);
            // The ParentWorkspaceOpen prefix differs from the close icon's, so the two states
            // never share a cache entry for the same theme.
            _iconsByKey["ParentWorkspaceOpen" + theme.Name] = iconWorkingArea;

            return iconWorkingArea;
        }

        /// <summary>
        /// Gets the icon to display for the ParentWorkspace close state.
        /// </summary>
        /// <returns><see cref="PathIcon"/> instance.</returns>
        public PathIcon GetParentWorkspaceCloseIcon(string contextId)
        {
            // Same theme lookup and early-return cache pattern as the open icon, under its own
            // ParentWorkspaceClose prefix.
            var theme = ThemeManager.Theme(contextId);
            var iconWorkingArea = CheckForIcon("ParentWorkspaceClose" + theme.Name);
            if (iconWorkingArea != null)
                return iconWorkingArea;

            var parts = new CPList();
            parts.Add(new PathIconPart(theme.ForegroundColor.Color, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M19.9843, 10.7797L29.1889, 15.3353L19.9843, 19.8909L10.7797, 15.3353Z"));
            parts.Add(new PathIconPart(theme.ForegroundColor.Color, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M29.1889, 19.9843L19.9843, 24.5399L10.7797, 19.9843"));
            parts.Add(new PathIconPart(theme.ForegroundColor.Color, true, CPStrokeCap.Flat, CPStrokeJoin.Miter, "M29.1889, 24.6334L19.9843, 29.1889L10.7797, 24.6334"));
            // The same doubled part as in the open icon, flag false then true, with points
            // 2.84,16.875 to 6.59,20.0101 to 2.84,23.125.
            parts.Add(new PathIconPart(0, false, "M2.84283, 16.875L6.59283, 20.0101L2.84283, 23.125Z"));
            parts.Add(new PathIconPart(0, true, "M2.84283, 16.875L6.59283, 20.0101L2.84283, 23.125Z"));
            iconWorkingArea = new PathIcon(0, 40, parts);
            // Stored under the key checked above, including the theme's Name, so each theme keeps
            // its own close icon.
            _iconsByKey["ParentWorkspaceClose" + theme.Name] = iconWorkingArea;

            return iconWorkingArea;
        }
        #endregion // ParentWorkspace

        #endregion // Public Methods
    }

}
