/*
 * Builds two theme-coloured vector preview pictures, one with rows of task-like items and one with
 * stacked discussion-like cards, and caches each one per theme. Both methods follow the same path.
 * They resolve the theme from the context id through ThemeManager and form a key from a fixed
 * prefix plus the theme's Name, then ask CheckForIcon for that key. On a null result they assemble
 * a CPList of PathIconPart shapes, wrap it in a PathIcon and store it under the same key in the
 * inherited _iconsByKey. That inherited store is the only shared state, and the calls need no
 * particular order.
 */
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Effects;


namespace Infragistics
{
    /// <summary>
    /// Adds two icon factory methods to PathIconsBase and keeps no state of its own, relying on the
    /// base class's CheckForIcon lookup and _iconsByKey store. The two pictures open with the same
    /// four R parts. Both also share a row of six short pills at y 30 to 35, whose left ends sit at
    /// x 10, 59, 108, 157, 206 and 255 (a pitch of 49), and a column of divider pills on the left.
    /// They differ in what fills the right-hand area and in which pill has the thin accent bar at y
    /// 37 to 40 beneath it.
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        /// <summary>
        /// Returns the task-style preview for the theme that contextId resolves to. Besides the
        /// shared frame, the right-hand area holds five rows on a 23-unit pitch. Each row has a
        /// long pill from x 122 to 218, a short pill from x 334 to 365, an O part at x 322.5, and
        /// an accent or member-coloured rounded rectangle from x 249 to 294. Stroked lines sit
        /// between the rows. For example, in the bottom row the pills span y 174 to 179, the O part
        /// carries 176 and the rectangle spans y 170 to 182, so all are centred near 176.
        /// </summary>
        public PathIcon GetCustomTabsTasksIcon(string contextId)
        {
            // The lookup key must match the one written on a miss. If the two strings differ,
            // every call rebuilds the icon and overwrites the cache.
            // The theme is fetched first, and the cache key includes its name, so each theme gets
            // its own cached instance built from that theme's colours.
            var theme = ThemeManager.Theme(contextId);
            // The key is the literal prefix joined to theme.Name, so two themes that report the
            // same Name share one cached picture, and whichever is built first is kept even if
            // their colours differ. A null Name joins as an empty string under C# concatenation,
            // which leaves the bare prefix as the key. theme is dereferenced without a check, so
            // ThemeManager.Theme has to return a theme for every contextId passed here.
            var icon = this.CheckForIcon("CustomTabsTasks" + theme.Name);
            // Only a null from CheckForIcon counts as a miss, and only then are the 47 parts below
            // created, so the building cost is paid once per key rather than on every call.
            // Nothing here takes a lock. If two callers miss at the same moment, each builds a
            // full icon and the later store replaces the earlier one in _iconsByKey.
            if (icon == null)
            {
                // Parts are appended in the order written, so list position follows the Shape
                // numbering. Fill parts pass a theme colour, false and a geometry string, while
                // the six separator lines pass true with round caps and joins. Strings starting
                // with M use standard path markup: M moves, L draws a line, C draws a cubic Bézier
                // and Z closes. Tracing Shape11: it starts at 336.5,174, draws a line to
                // 362.5,174, curves through 365,176.5 to 362.5,179, draws a line back to 336.5,179
                // and curves through 334,176.5. The result is a bar from x 334 to 365 and y 174 to
                // 179 with ends of radius 2.5.
                CPList paths = new CPList();


                {
                    //Shape1
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, false, "R0, 0, 380, 248, 4, 0"));

                }

                {
                    //Shape2
                    paths.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R0, 0, 380, 40, 4, 0"));

                }

                {
                    //Shape3
                    paths.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R0, 42, 110, 206, 4, 0"));

                }

                {
                    //Shape4
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, false, "R112, 42, 268, 206, 4, 0"));

                }

                {
                    //Shape5
                    paths.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R112, 42, 268, 168, 4, 0"));

                }

                {
                    //Shape6
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "O322.5,176, 7.5"));

                }

                {
                    //Shape7
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "O322.5,153, 7.5"));

                }

                {
                    //Shape8
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "O322.5,130, 7.5"));

                }

                {
                    //Shape9
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "O322.5,107, 7.5"));

                }

                {
                    //Shape10
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "O322.5,84, 7.5"));

                }

                {
                    //Shape11
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M336.5,174 L362.5,174 C363.880712,174 365,175.119288 365,176.5 C365,177.880712 363.880712,179 362.5,179 L336.5,179 C335.119288,179 334,177.880712 334,176.5 C334,175.119288 335.119288,174 336.5,174 Z"));

                }

                {
                    //Shape12
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M124.5,174 L215.5,174 C216.880712,174 218,175.119288 218,176.5 C218,177.880712 216.880712,179 215.5,179 L124.5,179 C123.119288,179 122,177.880712 122,176.5 C122,175.119288 123.119288,174 124.5,174 Z"));

                }

                {
                    //Shape13
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M336.5,151 L362.5,151 C363.880712,151 365,152.119288 365,153.5 C365,154.880712 363.880712,156 362.5,156 L336.5,156 C335.119288,156 334,154.880712 334,153.5 C334,152.119288 335.119288,151 336.5,151 Z"));

                }

                {
                    //Shape14
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M124.5,151 L215.5,151 C216.880712,151 218,152.119288 218,153.5 C218,154.880712 216.880712,156 215.5,156 L124.5,156 C123.119288,156 122,154.880712 122,153.5 C122,152.119288 123.119288,151 124.5,151 Z"));

                }

                {
                    //Shape15
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M336.5,128 L362.5,128 C363.880712,128 365,129.119288 365,130.5 C365,131.880712 363.880712,133 362.5,133 L336.5,133 C335.119288,133 334,131.880712 334,130.5 C334,129.119288 335.119288,128 336.5,128 Z"));

                }

                {
                    //Shape16
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M124.5,128 L215.5,128 C216.880712,128 218,129.119288 218,130.5 C218,131.880712 216.880712,133 215.5,133 L124.5,133 C123.119288,133 122,131.880712 122,130.5 C122,129.119288 123.119288,128 124.5,128 Z"));

                }

                {
                    //Shape17
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M336.5,105 L362.5,105 C363.880712,105 365,106.119288 365,107.5 C365,108.880712 363.880712,110 362.5,110 L336.5,110 C335.119288,110 334,108.880712 334,107.5 C334,106.119288 335.119288,105 336.5,105 Z"));

                }

                {
                    //Shape18
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M124.5,105 L215.5,105 C216.880712,105 218,106.119288 218,107.5 C218,108.880712 216.880712,110 215.5,110 L124.5,110 C123.119288,110 122,108.880712 122,107.5 C122,106.119288 123.119288,105 124.5,105 Z"));

                }

                {
                    //Shape19
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M336.5,82 L362.5,82 C363.880712,82 365,83.1192881 365,84.5 C365,85.8807119 363.880712,87 362.5,87 L336.5,87 C335.119288,87 334,85.8807119 334,84.5 C334,83.1192881 335.119288,82 336.5,82 Z"));

                }

                {
                    //Shape20
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M124.5,82 L215.5,82 C216.880712,82 218,83.1192881 218,84.5 C218,85.8807119 216.880712,87 215.5,87 L124.5,87 C123.119288,87 122,85.8807119 122,84.5 C122,83.1192881 123.119288,82 124.5,82 Z"));

                }

                {
                    //Shape21
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M112.08,118.5, 379.08, 118.5"));

                }

                {
                    //Shape22
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M112.08,95.5, 379.08, 95.5"));

                }

                {
                    //Shape23
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M112.08,72.5, 379.08, 72.5"));

                }

                {
                    //Shape24
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M112.08,141.5, 379.08, 141.5"));

                }

                {
                    //Shape25
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M112.08,164.5, 379.08, 164.5"));

                }

                {
                    //Shape26
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M112.08,187.5, 379.08, 187.5"));

                }

                {
                    //Shape27
                    paths.Add(new PathIconPart(theme.AccentColor.Color, false, "M252.845828,124 L290.154172,124 C291.49145,124 291.97638,124.139238 292.465269,124.400699 C292.954157,124.66216 293.33784,125.045843 293.599301,125.534731 C293.860762,126.02362 294,126.50855 294,127.845828 L294,132.154172 C294,133.49145 293.860762,133.97638 293.599301,134.465269 C293.33784,134.954157 292.954157,135.33784 292.465269,135.599301 C291.97638,135.860762 291.49145,136 290.154172,136 L252.845828,136 C251.50855,136 251.02362,135.860762 250.534731,135.599301 C250.045843,135.33784 249.66216,134.954157 249.400699,134.465269 C249.139238,133.97638 249,133.49145 249,132.154172 L249,127.845828 C249,126.50855 249.139238,126.02362 249.400699,125.534731 C249.66216,125.045843 250.045843,124.66216 250.534731,124.400699 C251.02362,124.139238 251.50855,124 252.845828,124 Z"));

                }

                {
                    //Shape28
                    paths.Add(new PathIconPart(theme.AccentColor.Color, false, "M252.845828,78 L290.154172,78 C291.49145,78 291.97638,78.1392384 292.465269,78.4006991 C292.954157,78.6621597 293.33784,79.0458426 293.599301,79.5347314 C293.860762,80.0236203 294,80.5085497 294,81.8458278 L294,86.1541722 C294,87.4914503 293.860762,87.9763797 293.599301,88.4652686 C293.33784,88.9541574 292.954157,89.3378403 292.465269,89.5993009 C291.97638,89.8607616 291.49145,90 290.154172,90 L252.845828,90 C251.50855,90 251.02362,89.8607616 250.534731,89.5993009 C250.045843,89.3378403 249.66216,88.9541574 249.400699,88.4652686 C249.139238,87.9763797 249,87.4914503 249,86.1541722 L249,81.8458278 C249,80.5085497 249.139238,80.0236203 249.400699,79.5347314 C249.66216,79.0458426 250.045843,78.6621597 250.534731,78.4006991 C251.02362,78.1392384 251.50855,78 252.845828,78 Z"));

                }

                {
                    //Shape29
                    paths.Add(new PathIconPart(theme.MemberBackgroundColor.Color, false, "M252.845828,147 L290.154172,147 C291.49145,147 291.97638,147.139238 292.465269,147.400699 C292.954157,147.66216 293.33784,148.045843 293.599301,148.534731 C293.860762,149.02362 294,149.50855 294,150.845828 L294,155.154172 C294,156.49145 293.860762,156.97638 293.599301,157.465269 C293.33784,157.954157 292.954157,158.33784 292.465269,158.599301 C291.97638,158.860762 291.49145,159 290.154172,159 L252.845828,159 C251.50855,159 251.02362,158.860762 250.534731,158.599301 C250.045843,158.33784 249.66216,157.954157 249.400699,157.465269 C249.139238,156.97638 249,156.49145 249,155.154172 L249,150.845828 C249,149.50855 249.139238,149.02362 249.400699,148.534731 C249.66216,148.045843 250.045843,147.66216 250.534731,147.400699 C251.02362,147.139238 251.50855,147 252.845828,147 Z"));

                }

                {
                    //Shape30
                    paths.Add(new PathIconPart(theme.AccentColor.Color, false, "M252.845828,101 L290.154172,101 C291.49145,101 291.97638,101.139238 292.465269,101.400699 C292.954157,101.66216 293.33784,102.045843 293.599301,102.534731 C293.860762,103.02362 294,103.50855 294,104.845828 L294,109.154172 C294,110.49145 293.860762,110.97638 293.599301,111.465269 C293.33784,111.954157 292.954157,112.33784 292.465269,112.599301 C291.97638,112.860762 291.49145,113 290.154172,113 L252.845828,113 C251.50855,113 251.02362,112.860762 250.534731,112.599301 C250.045843,112.33784 249.66216,111.954157 249.400699,111.465269 C249.139238,110.97638 249,110.49145 249,109.154172 L249,104.845828 C249,103.50855 249.139238,103.02362 249.400699,102.534731 C249.66216,102.045843 250.045843,101.66216 250.534731,101.400699 C251.02362,101.139238 251.50855,101 252.845828,101 Z"));

                }

                {
                    //Shape31
                    paths.Add(new PathIconPart(theme.MemberBackgroundColor.Color, false, "M252.845828,170 L290.154172,170 C291.49145,170 291.97638,170.139238 292.465269,170.400699 C292.954157,170.66216 293.33784,171.045843 293.599301,171.534731 C293.860762,172.02362 294,172.50855 294,173.845828 L294,178.154172 C294,179.49145 293.860762,179.97638 293.599301,180.465269 C293.33784,180.954157 292.954157,181.33784 292.465269,181.599301 C291.97638,181.860762 291.49145,182 290.154172,182 L252.845828,182 C251.50855,182 251.02362,181.860762 250.534731,181.599301 C250.045843,181.33784 249.66216,180.954157 249.400699,180.465269 C249.139238,179.97638 249,179.49145 249,178.154172 L249,173.845828 C249,172.50855 249.139238,172.02362 249.400699,171.534731 C249.66216,171.045843 250.045843,170.66216 250.534731,170.400699 C251.02362,170.139238 251.50855,170 252.845828,170 Z"));

                }

                {
                    //Shape32
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,62 L89.5,62 C90.8807119,62 92,63.1192881 92,64.5 C92,65.8807119 90.8807119,67 89.5,67 L12.5,67 C11.1192881,67 10,65.8807119 10,64.5 C10,63.1192881 11.1192881,62 12.5,62 Z"));

                }

                {
                    //Shape33
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,30 L36.5,30 C37.8807119,30 39,31.1192881 39,32.5 C39,33.8807119 37.8807119,35 36.5,35 L12.5,35 C11.1192881,35 10,33.8807119 10,32.5 C10,31.1192881 11.1192881,30 12.5,30 Z"));

                }

                {
                    //Shape34
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M110.5,30 L134.5,30 C135.880712,30 137,31.1192881 137,32.5 C137,33.8807119 135.880712,35 134.5,35 L110.5,35 C109.119288,35 108,33.8807119 108,32.5 C108,31.1192881 109.119288,30 110.5,30 Z"));

                }

                {
                    //Shape35
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M110.5,30 L134.5,30 C135.880712,30 137,31.1192881 137,32.5 C137,33.8807119 135.880712,35 134.5,35 L110.5,35 C109.119288,35 108,33.8807119 108,32.5 C108,31.1192881 109.119288,30 110.5,30 Z"));

                }

                {
                    //Shape36
                    paths.Add(new PathIconPart(theme.AccentColor.Color, false, "M 108.5 37 L 136.5 37 C 136.776 37 137 37.672 137 38.5 C 137 39.328 136.776 40 136.5 40 L 108.5 40 C 108.224 40 108 39.328 108 38.5 C 108 37.672 108.224 37 108.5 37 Z"));

                }

                {
                    //Shape37
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M124.5,63 L148.5,63 C149.880712,63 151,64.1192881 151,65.5 C151,66.8807119 149.880712,68 148.5,68 L124.5,68 C123.119288,68 122,66.8807119 122,65.5 C122,64.1192881 123.119288,63 124.5,63 Z"));

                }

                {
                    //Shape38
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M251.5,63 L275.5,63 C276.880712,63 278,64.1192881 278,65.5 C278,66.8807119 276.880712,68 275.5,68 L251.5,68 C250.119288,68 249,66.8807119 249,65.5 C249,64.1192881 250.119288,63 251.5,63 Z"));

                }

                {
                    //Shape39
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M317.5,63 L341.5,63 C342.880712,63 344,64.1192881 344,65.5 C344,66.8807119 342.880712,68 341.5,68 L317.5,68 C316.119288,68 315,66.8807119 315,65.5 C315,64.1192881 316.119288,63 317.5,63 Z"));

                }

                {
                    //Shape40
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M208.5,30 L232.5,30 C233.880712,30 235,31.1192881 235,32.5 C235,33.8807119 233.880712,35 232.5,35 L208.5,35 C207.119288,35 206,33.8807119 206,32.5 C206,31.1192881 207.119288,30 208.5,30 Z"));

                }

                {
                    //Shape41
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M61.5,30 L85.5,30 C86.8807119,30 88,31.1192881 88,32.5 C88,33.8807119 86.8807119,35 85.5,35 L61.5,35 C60.1192881,35 59,33.8807119 59,32.5 C59,31.1192881 60.1192881,30 61.5,30 Z"));

                }

                {
                    //Shape42
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M159.5,30 L183.5,30 C184.880712,30 186,31.1192881 186,32.5 C186,33.8807119 184.880712,35 183.5,35 L159.5,35 C158.119288,35 157,33.8807119 157,32.5 C157,31.1192881 158.119288,30 159.5,30 Z"));

                }

                {
                    //Shape43
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M257.5,30 L281.5,30 C282.880712,30 284,31.1192881 284,32.5 C284,33.8807119 282.880712,35 281.5,35 L257.5,35 C256.119288,35 255,33.8807119 255,32.5 C255,31.1192881 256.119288,30 257.5,30 Z"));

                }

                {
                    //Shape44
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,82 L89.5,82 C90.8807119,82 92,83.1192881 92,84.5 C92,85.8807119 90.8807119,87 89.5,87 L12.5,87 C11.1192881,87 10,85.8807119 10,84.5 C10,83.1192881 11.1192881,82 12.5,82 Z"));

                }

                {
                    //Shape45
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,102 L89.5,102 C90.8807119,102 92,103.119288 92,104.5 C92,105.880712 90.8807119,107 89.5,107 L12.5,107 C11.1192881,107 10,105.880712 10,104.5 C10,103.119288 11.1192881,102 12.5,102 Z"));

                }

                {
                    //Shape46
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,122 L89.5,122 C90.8807119,122 92,123.119288 92,124.5 C92,125.880712 90.8807119,127 89.5,127 L12.5,127 C11.1192881,127 10,125.880712 10,124.5 C10,123.119288 11.1192881,122 12.5,122 Z"));

                }

                {
                    //Shape47
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,15 L47.5,15 C48.8807119,15 50,16.1192881 50,17.5 C50,18.8807119 48.8807119,20 47.5,20 L12.5,20 C11.1192881,20 10,18.8807119 10,17.5 C10,16.1192881 11.1192881,15 12.5,15 Z"));

                }

                // The parts list goes to the PathIcon constructor together with 0 and 380. The
                // value 380 also appears as the third field of the first R strings, and the
                // separator lines stop at 379.08, but nothing in this method links those numbers.
                // Editing the shapes or this argument alone changes one without the other. In the
                // pill paths, control offsets such as 1.380712 for a 2.5 radius equal 2.5 times
                // 0.5523, the usual factor for approximating a quarter circle with one cubic
                // Bézier.
                icon = new PathIcon(0, 380, paths);
                // Stores the icon under the same key that was looked up, for this theme.
                this._iconsByKey["CustomTabsTasks" + theme.Name] = icon;

            }
            // icon is non-null on both paths. On a hit it passed the null test above, and on a
            // miss it was just assigned a newly constructed PathIcon. Callers therefore never see
            // null from this method once theme resolves. Later calls for the same theme name get
            // whatever is stored under the key, which is the object built by the first miss.
            return icon;
        }
        /// <summary>
        /// Returns the discussion-style preview for the theme that contextId resolves to. It uses
        /// the same pattern and the same opening frame as the task preview. Its right-hand area
        /// holds three cards instead of rows, and each card starts at y 52, 99 or 146, a pitch of
        /// 47. Each card has an AppBackgroundColor R part, an ItemBackgroundColor R part, an accent
        /// O part at x 138 and three pills: two start at x 132 and one at x 148. The accent bar
        /// beneath the pill row moves from x 108 to 137 in the task preview to x 157 to 186 here.
        /// </summary>
        public PathIcon GetCustomTabsDiscussionsIcon(string contextId)
        {
            // This uses a different key from the task icon, so the two previews are cached
            // separately. Reusing one key would make either method return the other's picture.
            // As in the task method, the cache key includes the theme's name.
            var theme = ThemeManager.Theme(contextId);
            // This prefix differs from the task method's, so for one theme the two pictures occupy
            // separate entries. The same sharing rule applies as in the task method. Themes with
            // equal Name values share one cached discussion picture, and theme is used without a
            // null check.
            var icon = this.CheckForIcon("CustomTabsDiscussions" + theme.Name);
            // This uses the same miss test as the task method. Only a null from CheckForIcon leads
            // to building, here 35 parts.
            if (icon == null)
            {
                // Parts go into the list in Shape order, and none passes true, so this picture has
                // no stroked lines and every entry is a fill. The cards are not added one at a
                // time. The second and third cards' background parts, pills and O parts come
                // first. The first card's ItemBackgroundColor part (Shape30) is added only after
                // them, followed by that card's own pills and O part. Reordering these entries
                // changes their order inside the PathIcon.
                CPList paths = new CPList();


                {
                    //Shape1
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, false, "R0, 0, 380, 248, 4, 0"));

                }

                {
                    //Shape2
                    paths.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R0, 0, 380, 40, 4, 0"));

                }

                {
                    //Shape3
                    paths.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R0, 42, 110, 206, 4, 0"));

                }

                {
                    //Shape4
                    paths.Add(new PathIconPart(theme.MainBackgroundColor.Color, false, "R112, 42, 268, 206, 4, 0"));

                }

                {
                    //Shape5
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,62 L89.5,62 C90.8807119,62 92,63.1192881 92,64.5 C92,65.8807119 90.8807119,67 89.5,67 L12.5,67 C11.1192881,67 10,65.8807119 10,64.5 C10,63.1192881 11.1192881,62 12.5,62 Z"));

                }

                {
                    //Shape6
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,30 L36.5,30 C37.8807119,30 39,31.1192881 39,32.5 C39,33.8807119 37.8807119,35 36.5,35 L12.5,35 C11.1192881,35 10,33.8807119 10,32.5 C10,31.1192881 11.1192881,30 12.5,30 Z"));

                }

                {
                    //Shape7
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M110.5,30 L134.5,30 C135.880712,30 137,31.1192881 137,32.5 C137,33.8807119 135.880712,35 134.5,35 L110.5,35 C109.119288,35 108,33.8807119 108,32.5 C108,31.1192881 109.119288,30 110.5,30 Z"));

                }

                {
                    //Shape8
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M208.5,30 L232.5,30 C233.880712,30 235,31.1192881 235,32.5 C235,33.8807119 233.880712,35 232.5,35 L208.5,35 C207.119288,35 206,33.8807119 206,32.5 C206,31.1192881 207.119288,30 208.5,30 Z"));

                }

                {
                    //Shape9
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M61.5,30 L85.5,30 C86.8807119,30 88,31.1192881 88,32.5 C88,33.8807119 86.8807119,35 85.5,35 L61.5,35 C60.1192881,35 59,33.8807119 59,32.5 C59,31.1192881 60.1192881,30 61.5,30 Z"));

                }

                {
                    //Shape10
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M159.5,30 L183.5,30 C184.880712,30 186,31.1192881 186,32.5 C186,33.8807119 184.880712,35 183.5,35 L159.5,35 C158.119288,35 157,33.8807119 157,32.5 C157,31.1192881 158.119288,30 159.5,30 Z"));

                }

                {
                    //Shape11
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M159.5,30 L183.5,30 C184.880712,30 186,31.1192881 186,32.5 C186,33.8807119 184.880712,35 183.5,35 L159.5,35 C158.119288,35 157,33.8807119 157,32.5 C157,31.1192881 158.119288,30 159.5,30 Z"));

                }

                {
                    //Shape12
                    paths.Add(new PathIconPart(theme.AccentColor.Color, false, "M 157.5 37 L 185.5 37 C 185.776 37 186 37.672 186 38.5 C 186 39.328 185.776 40 185.5 40 L 157.5 40 C 157.224 40 157 39.328 157 38.5 C 157 37.672 157.224 37 157.5 37 Z"));

                }

                {
                    //Shape13
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M257.5,30 L281.5,30 C282.880712,30 284,31.1192881 284,32.5 C284,33.8807119 282.880712,35 281.5,35 L257.5,35 C256.119288,35 255,33.8807119 255,32.5 C255,31.1192881 256.119288,30 257.5,30 Z"));

                }

                {
                    //Shape14
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,82 L89.5,82 C90.8807119,82 92,83.1192881 92,84.5 C92,85.8807119 90.8807119,87 89.5,87 L12.5,87 C11.1192881,87 10,85.8807119 10,84.5 C10,83.1192881 11.1192881,82 12.5,82 Z"));

                }

                {
                    //Shape15
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,102 L89.5,102 C90.8807119,102 92,103.119288 92,104.5 C92,105.880712 90.8807119,107 89.5,107 L12.5,107 C11.1192881,107 10,105.880712 10,104.5 C10,103.119288 11.1192881,102 12.5,102 Z"));

                }

                {
                    //Shape16
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,122 L89.5,122 C90.8807119,122 92,123.119288 92,124.5 C92,125.880712 90.8807119,127 89.5,127 L12.5,127 C11.1192881,127 10,125.880712 10,124.5 C10,123.119288 11.1192881,122 12.5,122 Z"));

                }

                {
                    //Shape17
                    paths.Add(new PathIconPart(theme.AppBackgroundColor.Color, false, "R121, 146, 250, 43, 3, 0"));

                }

                {
                    //Shape18
                    paths.Add(new PathIconPart(theme.AppBackgroundColor.Color, false, "R121, 99, 250, 43, 3, 0"));

                }

                {
                    //Shape19
                    paths.Add(new PathIconPart(theme.AppBackgroundColor.Color, false, "R121, 52, 250, 43, 3, 0"));

                }

                {
                    //Shape20
                    paths.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R122, 99, 248, 42, 3, 0"));

                }

                {
                    //Shape21
                    paths.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R122, 146, 248, 42, 3, 0"));

                }

                {
                    //Shape22
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M134.5,114 L211.5,114 C212.880712,114 214,115.119288 214,116.5 C214,117.880712 212.880712,119 211.5,119 L134.5,119 C133.119288,119 132,117.880712 132,116.5 C132,115.119288 133.119288,114 134.5,114 Z"));

                }

                {
                    //Shape23
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M134.5,161 L211.5,161 C212.880712,161 214,162.119288 214,163.5 C214,164.880712 212.880712,166 211.5,166 L134.5,166 C133.119288,166 132,164.880712 132,163.5 C132,162.119288 133.119288,161 134.5,161 Z"));

                }

                {
                    //Shape24
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M134.5,105 L169.5,105 C170.880712,105 172,106.119288 172,107.5 C172,108.880712 170.880712,110 169.5,110 L134.5,110 C133.119288,110 132,108.880712 132,107.5 C132,106.119288 133.119288,105 134.5,105 Z"));

                }

                {
                    //Shape25
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M134.5,152 L169.5,152 C170.880712,152 172,153.119288 172,154.5 C172,155.880712 170.880712,157 169.5,157 L134.5,157 C133.119288,157 132,155.880712 132,154.5 C132,153.119288 133.119288,152 134.5,152 Z"));

                }

                {
                    //Shape26
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M150.5,127 L185.5,127 C186.880712,127 188,128.119288 188,129.5 C188,130.880712 186.880712,132 185.5,132 L150.5,132 C149.119288,132 148,130.880712 148,129.5 C148,128.119288 149.119288,127 150.5,127 Z"));

                }

                {
                    //Shape27
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M150.5,174 L185.5,174 C186.880712,174 188,175.119288 188,176.5 C188,177.880712 186.880712,179 185.5,179 L150.5,179 C149.119288,179 148,177.880712 148,176.5 C148,175.119288 149.119288,174 150.5,174 Z"));

                }

                {
                    //Shape28
                    paths.Add(new PathIconPart(theme.AccentColor.Color, false, "O138,129, 6"));

                }

                {
                    //Shape29
                    paths.Add(new PathIconPart(theme.AccentColor.Color, false, "O138,176, 6"));

                }

                {
                    //Shape30
                    paths.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, "R122, 52, 248, 42, 3, 0"));

                }

                {
                    //Shape31
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M134.5,67 L211.5,67 C212.880712,67 214,68.1192881 214,69.5 C214,70.8807119 212.880712,72 211.5,72 L134.5,72 C133.119288,72 132,70.8807119 132,69.5 C132,68.1192881 133.119288,67 134.5,67 Z"));

                }

                {
                    //Shape32
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M134.5,58 L169.5,58 C170.880712,58 172,59.1192881 172,60.5 C172,61.8807119 170.880712,63 169.5,63 L134.5,63 C133.119288,63 132,61.8807119 132,60.5 C132,59.1192881 133.119288,58 134.5,58 Z"));

                }

                {
                    //Shape33
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M150.5,80 L185.5,80 C186.880712,80 188,81.1192881 188,82.5 C188,83.8807119 186.880712,85 185.5,85 L150.5,85 C149.119288,85 148,83.8807119 148,82.5 C148,81.1192881 149.119288,80 150.5,80 Z"));

                }

                {
                    //Shape34
                    paths.Add(new PathIconPart(theme.AccentColor.Color, false, "O138,82, 6"));

                }

                {
                    //Shape35
                    paths.Add(new PathIconPart(theme.DividerColor.Color, false, "M12.5,15 L47.5,15 C48.8807119,15 50,16.1192881 50,17.5 C50,18.8807119 48.8807119,20 47.5,20 L12.5,20 C11.1192881,20 10,18.8807119 10,17.5 C10,16.1192881 11.1192881,15 12.5,15 Z"));

                }

                // Worked example for the middle card: its pills span y 105 to 110 (x 132 to 172),
                // y 114 to 119 (x 132 to 214) and y 127 to 132 (x 148 to 188). The O part's value
                // 129 matches the middle of that last pill. The constructor receives 0 and 380,
                // the same numbers the task preview passes, but each method writes them
                // separately, so changing one does not carry over to the other.
                icon = new PathIcon(0, 380, paths);
                // Stores the icon under the discussions key for this theme.
                this._iconsByKey["CustomTabsDiscussions" + theme.Name] = icon;

            }
            // As in the task method, icon is non-null here. A hit has passed the null test, and a
            // miss has just been replaced by the new PathIcon. The result for a theme name is the
            // object stored by the first miss under that name.
            return icon;
        }
    }
}
