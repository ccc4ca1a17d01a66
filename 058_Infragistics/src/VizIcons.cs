/*
 * Builds and caches vector icons for visualization types from lists of colored path parts. Callers
 * reach the one shared VizIcons object through Icons() and then call a getter per visualization
 * type. Each getter forms a cache key with ResolveKey and asks CheckForIcon for it. Only when that
 * returns null does it assemble the parts, wrap them in a PathIcon and store the result in
 * _iconsByKey under the same key. Every part color passes through ResolveColor, so the grayscale
 * flag changes the key and all colors together; themed getters also put the theme's Name in the
 * key and use its accent color.
 */
using Infragistics.Reveal.Client.Controllers.Project.Visualization;
using Infragistics.Reveal.Data;
using Infragistics.Reveal.Client;
using Infragistics.Reveal.Applet;

namespace Infragistics
{
    /// <summary>
    /// Gets _iconsByKey and CheckForIcon from PathIconsBase. Each getter here writes under its own
    /// key prefix, so the prefix is what keeps one icon type's entries apart from another's in that
    /// shared store.
    /// </summary>
    public class VizIcons : PathIconsBase
    {
        /// <summary>
        /// Holds the single shared instance; it stays null until Icons() is first called.
        /// </summary>
        private static VizIcons _icons;

        /// <summary>
        /// Creates the instance lazily on the first call and returns that same object on every
        /// later call, so all callers work with one VizIcons instance.
        /// </summary>
        public static VizIcons Icons()
        {
            if (_icons == null)
            {
                _icons = new VizIcons();
            }
            return _icons;
        }

        /// <summary>
        /// Themed icon: the first three parts take the theme's accent color and the other four a
        /// fixed color. The theme name in the key gives each theme its own cached icon, so
        /// switching themes does not reuse another theme's accent.
        /// </summary>
        public PathIcon GetCompositeChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            // The theme found for contextId supplies two things: its accent color for the parts
            // and its Name for the cache key.
            CPTheme searchedTheme = ThemeManager.Theme(contextId);
            // Key example: for a theme named Dark with grayscale requested, the key is
            // CompositeChartVisualizationDark_gs; without grayscale it is
            // CompositeChartVisualizationDark. Two themes with the same Name resolve to the same
            // key and so share one cached icon.
            string key = ResolveKey("CompositeChartVisualization" + searchedTheme.Name, applyGrayScale);
            // A null result from CheckForIcon is the only case in which the parts below are built;
            // any other result is returned as it is.
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                // A fresh list is filled on each build, so each cached PathIcon gets its own parts
                // list, filled in the order added here.
                CPList parts = new CPList();
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), false, @"M13.5001925,3 C14.0523709,3 14.5,3.44489801 14.5,3.99328989 L14.5,20.004757 C14.5,20.5533358 14.0562834,20.9980469 13.5001925,20.9980469 L10.4998075,20.9980469 C9.94762906,20.9980469 9.5,20.5531489 9.5,20.004757 L9.5,3.99328989 C9.5,3.44471103 9.94371665,3 10.4998075,3 L13.5001925,3 Z"));
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), false, @"M20.0001925,10 C20.5523709,10 21,10.444837 21,10.9955775 L21,20.0044225 C21,20.5542648 20.5562834,21 20.0001925,21 L16.9998075,21 C16.4476291,21 16,20.555163 16,20.0044225 L16,10.9955775 C16,10.4457352 16.4437166,10 16.9998075,10 L20.0001925,10 Z"));
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), false, @"M7.00019251,6 C7.55237094,6 8,6.44892021 8,7.00748397 L8,19.992516 C8,20.5489341 7.55628335,21 7.00019251,21 L3.99980749,21 C3.44762906,21 3,20.5510798 3,19.992516 L3,7.00748397 C3,6.45106594 3.44371665,6 3.99980749,6 L7.00019251,6 Z"));
                // This part uses the longer PathIconPart overload, which also takes a stroke cap
                // and join and is passed true. Parts built with the shorter overload pass false.
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5.500000, 14.000000L12.000000, 10.000000L18.500000, 18.000000L18.500000, 18.000000"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M10.5,10.189209 C10.5,9.36085898 11.1715,8.68920898 12.00005,8.68920898 C12.8285,8.68920898 13.5,9.36085898 13.5,10.189209 C13.5,11.017559 12.8285,11.689209 12.00005,11.689209 C11.1715,11.689209 10.5,11.017559 10.5,10.189209 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M4,14 C4,13.17165 4.6715,12.5 5.50005,12.5 C6.3285,12.5 7,13.17165 7,14 C7,14.82835 6.3285,15.5 5.50005,15.5 C4.6715,15.5 4,14.82835 4,14 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M17,18 C17,17.17165 17.6715,16.5 18.50005,16.5 C19.3285,16.5 20,17.17165 20,18 C20,18.82835 19.3285,19.5 18.50005,19.5 C17.6715,19.5 17,18.82835 17,18 Z"));

                // Every getter in this class constructs its PathIcon with the same two leading
                // arguments and differs only in the parts list.
                icon = new PathIcon(0, 24, parts);
                // Stored under exactly the key passed to CheckForIcon above. If the lookup key and
                // the stored key ever differ, the stored icon is not the one looked up and the
                // parts are rebuilt on later calls.
                _iconsByKey[key] = icon;
            }

            // On a cache hit this returns the object stored earlier, so repeated calls with the
            // same theme name and flag hand back one shared icon instance.
            return icon;
        }

        /// <summary>
        /// Themed icon: the first part uses a fixed color and the next two the theme accent. The
        /// key pattern matches the composite chart getter: prefix, theme Name, then _gs when
        /// grayscale is requested.
        /// </summary>
        public PathIcon GetResourceVisualizationIcon(string contextId, bool applyGrayScale)
        {
            CPTheme searchedTheme = ThemeManager.Theme(contextId);
            // For a theme named Light without grayscale the key is ResourceVisualizationLight;
            // with grayscale it is ResourceVisualizationLight_gs.
            string key = ResolveKey("ResourceVisualization" + searchedTheme.Name, applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                // Fixed colors still go through ResolveColor, so the grayscale variant converts
                // this part as well and does not mix colored and gray parts.
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M4,3 L20,3 C20.5522847,3 21,3.44771525 21,4 L21,20 C21,20.5522847 20.5522847,21 20,21 L4,21 C3.44771525,21 3,20.5522847 3,20 L3,4 C3,3.44771525 3.44771525,3 4,3 Z"));
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), false, @"M10.5278447,7.3777016 C10.9542719,8.69010958 10.235372,10.1013206 8.92459302,10.5272185 C7.61004127,10.9543423 6.19898928,10.2351945 5.77256208,8.92278657 C5.34627859,7.61082088 6.0649563,6.19905969 7.37950805,5.77193594 C8.69028698,5.34603805 10.1015612,6.06573591 10.5278447,7.3777016 Z"));
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), false, @"M3,18 L7,14 L10,16 L15,10 L21,16 L21,20 C21,20.5522847 20.5522847,21 20,21 L4,21 C3.44771525,21 3,20.5522847 3,20 L3,18 Z"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Themed icon with five parts: the second uses the accent color and the rest fixed colors.
        /// The key prefix is WebView, without the Visualization suffix every other getter here
        /// uses, so changing it moves this icon to a different cache entry.
        /// </summary>
        public PathIcon GetWebViewVisualizationIcon(string contextId, bool applyGrayScale)
        {
            CPTheme searchedTheme = ThemeManager.Theme(contextId);
            // Example: a theme named Dark with grayscale gives WebViewDark_gs.
            string key = ResolveKey("WebView" + searchedTheme.Name, applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M4,5 L20,5 C20.5522847,5 21,5.34822297 21,5.77777778 L21,18.2222222 C21,18.651777 20.5522847,19 20,19 L4,19 C3.44771525,19 3,18.651777 3,18.2222222 L3,5.77777778 C3,5.34822297 3.44771525,5 4,5 Z"));
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), false, @"M4,5 L20,5 C20.5522847,5 21,5.44771525 21,6 L21,8 L3,8 L3,6 C3,5.44771525 3.44771525,5 4,5 Z"));
                // This part and the next two share one fixed color; each still calls ResolveColor
                // separately, which gives the same value each time for the same input and flag.
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale), false, @"M18.9754229,6.34559374 C19.0606908,6.60801972 18.9169404,6.89020212 18.6548386,6.97536365 C18.3919823,7.0607703 18.10983,6.91697123 18.0245622,6.65454526 C17.939323,6.39220772 18.083029,6.10991532 18.3458852,6.02450867 C18.607987,5.93934714 18.8901837,6.08325621 18.9754229,6.34559374 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale), false, @"M16.9754229,6.34559374 C17.0606908,6.60801972 16.9169404,6.89020212 16.6548386,6.97536365 C16.3919823,7.0607703 16.10983,6.91697123 16.0245622,6.65454526 C15.939323,6.39220772 16.083029,6.10991532 16.3458852,6.02450867 C16.607987,5.93934714 16.8901837,6.08325621 16.9754229,6.34559374 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 99, 93, 99), applyGrayScale), false, @"M14.9754229,6.34559374 C15.0606908,6.60801972 14.9169404,6.89020212 14.6548386,6.97536365 C14.3919823,7.0607703 14.10983,6.91697123 14.0245622,6.65454526 C13.939323,6.39220772 14.083029,6.10991532 14.3458852,6.02450867 C14.607987,5.93934714 14.8901837,6.08325621 14.9754229,6.34559374 Z"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Themed icon: only the first of its three parts follows the accent color; the other two
        /// use two different fixed colors, which grayscale still converts through ResolveColor.
        /// </summary>
        public PathIcon GetBarChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            CPTheme searchedTheme = ThemeManager.Theme(contextId);
            // Example: a theme named Dark without grayscale gives BarChartVisualizationDark.
            string key = ResolveKey("BarChartVisualization" + searchedTheme.Name, applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), false, @"M20.9980469,20.0001925 C20.9980469,20.5523709 20.5531489,21 20.004757,21 L3.99328989,21 C3.44471103,21 3,20.5562834 3,20.0001925 L3,16.9998075 C3,16.4476291 3.44489801,16 3.99328989,16 L20.004757,16 C20.5533358,16 20.9980469,16.4437166 20.9980469,16.9998075 L20.9980469,20.0001925 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M18,13.5001925 C18,14.0523709 17.5510798,14.5 16.992516,14.5 L4.00748397,14.5 C3.45106594,14.5 3,14.0562834 3,13.5001925 L3,10.4998075 C3,9.94762906 3.44892021,9.5 4.00748397,9.5 L16.992516,9.5 C17.5489341,9.5 18,9.94371665 18,10.4998075 L18,13.5001925 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale), false, @"M15,7.00019251 C15,7.55237094 14.544239,8 13.9975267,8 L4.00247329,8 C3.44882258,8 3,7.55628335 3,7.00019251 L3,3.99980749 C3,3.44762906 3.45576096,3 4.00247329,3 L13.9975267,3 C14.5511774,3 15,3.44371665 15,3.99980749 L15,7.00019251 Z"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Themed icon with six parts, all but the first in the accent color. The key carries the
        /// theme name, so each theme caches its own accented version.
        /// </summary>
        public PathIcon GetAreaChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            CPTheme searchedTheme = ThemeManager.Theme(contextId);
            string key = ResolveKey("AreaChartVisualization" + searchedTheme.Name, applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                // Resolves the accent color once and reuses it for five parts. This gives the same
                // result as calling ResolveColor per part, because the input color and flag do not
                // change inside this block.
                int accentColor = ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale);

                CPList parts = new CPList();
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M21.000000, 6.000000L21.000000, 21.000000L3.000000, 21.000000L3.000000, 14.000000L8.000000, 10.000000L13.000000, 14.000000"));
                // The only part here built with the cap-and-join overload and true; it uses round
                // caps and joins like the other round-capped parts in this class.
                parts.Add(new PathIconPart(accentColor, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M3.000000, 14.000000L8.000000, 10.000000L13.000000, 14.000000L21.000000, 6.000000"));
                parts.Add(new PathIconPart(accentColor, false, @"M19,6.5 C19,5.67165 19.6715,5 20.50005,5 C21.3285,5 22,5.67165 22,6.5 C22,7.32835 21.3285,8 20.50005,8 C19.6715,8 19,7.32835 19,6.5 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M11.5,14 C11.5,13.17165 12.1715,12.5 13.00005,12.5 C13.8285,12.5 14.5,13.17165 14.5,14 C14.5,14.82835 13.8285,15.5 13.00005,15.5 C12.1715,15.5 11.5,14.82835 11.5,14 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M6.5,10 C6.5,9.17165 7.1715,8.5 8.00005,8.5 C8.8285,8.5 9.5,9.17165 9.5,10 C9.5,10.82835 8.8285,11.5 8.00005,11.5 C7.1715,11.5 6.5,10.82835 6.5,10 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M1.5,14 C1.5,13.17165 2.1715,12.5 3.00005,12.5 C3.8285,12.5 4.5,13.17165 4.5,14 C4.5,14.82835 3.8285,15.5 3.00005,15.5 C2.1715,15.5 1.5,14.82835 1.5,14 Z"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Themed icon whose seven parts all take the accent color, so in grayscale mode every part
        /// gets the same converted value and no part keeps a fixed color.
        /// </summary>
        public PathIcon GetBubbleChartVisualizationIcon(string contextId, bool applyGrayScale)
        {
            CPTheme searchedTheme = ThemeManager.Theme(contextId);
            string key = ResolveKey("BubbleChartVisualization" + searchedTheme.Name, applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                // Computed once before the parts are added. All seven constructors below read this
                // one value, so changing the accent handling here affects the whole icon.
                int accentColor = ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale);
                parts.Add(new PathIconPart(accentColor, false, @"M8.60613333,15.8678667 C8.60613333,17.4436889 7.34333333,18.7356889 5.80311111,18.7356889 C4.2628,18.7356889 3,17.4436889 3,15.8678667 C3,14.292 4.2628,13 5.80311111,13 C7.34333333,13 8.60613333,14.292 8.60613333,15.8678667 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M9.01871111,8.90891884 C9.01871111,10.0210299 8.09646836,10.9646321 7.00932597,10.9646321 C5.92212442,10.9646321 5,10.0210299 5,8.90891884 C5,7.79651196 5.92212442,7 7.00932597,7 C8.09646836,7 9.01871111,7.79651196 9.01871111,8.90891884 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M12.7249333,16.8823556 C12.7249333,17.3689333 12.338,17.7648444 11.8624889,17.7648444 C11.3869333,17.7648444 11,17.3689333 11,16.8823556 C11,16.3959111 11.3869333,16 11.8624889,16 C12.338,16 12.7249333,16.3959111 12.7249333,16.8823556 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M14.8515111,11.4266222 C14.8515111,12.7968444 13.7111556,13.9635111 12.3718667,13.9635111 C11.0325778,13.9635111 10,12.7968444 10,11.4266222 C10,10.0564 11.0325778,9 12.3718667,9 C13.7111556,9 14.8515111,10.0564 14.8515111,11.4266222 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M12,5.0232654 C12,5.58709711 11.5512328,6.0461701 11.0000258,6.0461701 C10.4486126,6.0461701 10,5.58709711 10,5.0232654 C10,4.45902146 10.4486126,4 11.0000258,4 C11.5512328,4 12,4.45902146 12,5.0232654 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M19.1265333,9.54417778 C19.1265333,10.4066667 18.3524889,11.0883111 17.5093333,11.0883111 C16.6662667,11.0883111 16,10.4066667 16,9.54417778 C16,8.68164444 16.6662667,8 17.5093333,8 C18.3524889,8 19.1265333,8.68164444 19.1265333,9.54417778 Z"));
                parts.Add(new PathIconPart(accentColor, false, @"M19.9592889,15.5368889 C19.9592889,16.9277333 18.8390222,17.9634222 17.4796889,17.9634222 C16.1203111,17.9634222 15,16.9277333 15,15.5368889 C15,14.1461333 16.1203111,13 17.4796889,13 C18.8390222,13 19.9592889,14.1461333 19.9592889,15.5368889 Z"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Takes no context id and reads no theme: every color is fixed, so the key has no theme
        /// name. There are only two possible keys, BulletGraphVisualization and
        /// BulletGraphVisualization_gs, shared by all themes.
        /// </summary>
        public PathIcon GetBulletGraphVisualizationIcon(bool applyGrayScale)
        {
            string key = ResolveKey("BulletGraphVisualization", applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M21,7.00019251 C21,7.55237094 20.5550537,8 20.0066023,8 L3.99339768,8 C3.44475929,8 3,7.55628335 3,7.00019251 L3,3.99980749 C3,3.44762906 3.44494629,3 3.99339768,3 L20.0066023,3 C20.5552407,3 21,3.44371665 21,3.99980749 L21,7.00019251 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale), false, @"M19,8 L4.00087166,8 C3.4481055,8 3,7.55628335 3,7.00019251 L3,3.99980749 C3,3.44762906 3.44463086,3 4.00087166,3 L19,3 L19,8 Z"));
                // One of three parts passed true with a square cap, unlike the round caps that the
                // composite, area, custom and circular gauge getters use.
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 255, 255, 255), applyGrayScale), true, CPStrokeCap.Square, CPStrokeJoin.Round, @"M8.99594243,7.5 L8.99594243,3.5"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M21,13.5001925 C21,14.0523709 20.5550537,14.5 20.0066023,14.5 L3.99339768,14.5 C3.44475929,14.5 3,14.0562834 3,13.5001925 L3,10.4998075 C3,9.94762906 3.44494629,9.5 3.99339768,9.5 L20.0066023,9.5 C20.5552407,9.5 21,9.94371665 21,10.4998075 L21,13.5001925 Z"));
                // Fixed colors differ from part to part here. Each one is converted independently
                // by ResolveColor when grayscale is requested.
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 255, 89, 89), applyGrayScale), false, @"M13,14.5 L3.99539757,14.5 C3.44565467,14.5 3,14.0562834 3,13.5001925 L3,10.4998075 C3,9.94762906 3.4556644,9.5 3.99539757,9.5 L13,9.5 L13,14.5 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 255, 255, 255), applyGrayScale), true, CPStrokeCap.Square, CPStrokeJoin.Round, @"M16.3369565,14 L16.3369565,10"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M21.0734686,20.0001925 C21.0734686,20.5523709 20.6285223,21 20.080071,21 L4.06686632,21 C3.51822793,21 3.07346864,20.5562834 3.07346864,20.0001925 L3.07346864,16.9998075 C3.07346864,16.4476291 3.51841493,16 4.06686632,16 L20.080071,16 C20.6287093,16 21.0734686,16.4437166 21.0734686,16.9998075 L21.0734686,20.0001925 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 249, 207, 109), applyGrayScale), false, @"M16.0434783,21 L4.0018418,21 C3.44853985,21 3,20.5562834 3,20.0001925 L3,16.9998075 C3,16.4476291 3.44898605,16 4.0018418,16 L16.0434783,16 L16.0434783,21 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 255, 255, 255), applyGrayScale), true, CPStrokeCap.Square, CPStrokeJoin.Round, @"M8.25,20.5 L8.25,16.5"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Returns the color unchanged unless grayscale is requested, in which case
        /// ColorUtility.ConvertColorToGrayScale supplies the result. Every part color in this
        /// class, accent or fixed, passes through here, so the flag treats all parts alike.
        /// </summary>
        private int ResolveColor(int color, bool applyGrayScale)
        {
            if (applyGrayScale) color = ColorUtility.ConvertColorToGrayScale(color);
            return color;
        }

        /// <summary>
        /// Appends _gs for grayscale, so the colored and grayscale versions of an icon are cached
        /// separately; for example, ScriptRVisualization becomes ScriptRVisualization_gs. The key
        /// suffix must follow the same flag that ResolveColor receives, or a grayscale icon would
        /// be stored under the key that colored requests look up.
        /// </summary>
        private string ResolveKey(string key, bool applyGrayScale)
        {
            if (applyGrayScale) return key + "_gs";
            return key;
        }

        /// <summary>
        /// Convenience overload that always requests the colored version by forwarding false. It
        /// shares cache entries with the two-argument overload called with false.
        /// </summary>
        public PathIcon GetCustomVisualizationIcon(string contextId)
        {
            return GetCustomVisualizationIcon(contextId, false);
        }

        /// <summary>
        /// Themed icon of three parts, all built with true and round caps and joins; the first uses
        /// a fixed color and the other two the theme accent.
        /// </summary>
        public PathIcon GetCustomVisualizationIcon(string contextId, bool applyGrayScale)
        {
            CPTheme searchedTheme = ThemeManager.Theme(contextId);
            // Example: a theme named Dark with grayscale gives CustomVisualizationDark_gs.
            string key = ResolveKey("CustomVisualization" + searchedTheme.Name, applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 187, 187, 187), applyGrayScale), true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M9,21 L15,3"));
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M7.000000, 8.000000L3.000000, 12.000000L7.000000, 16.000000"));
                parts.Add(new PathIconPart(ResolveColor(searchedTheme.AccentColor.Color, applyGrayScale), true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M17.000000, 8.000000L21.000000, 12.000000L17.000000, 16.000000L17.000000, 16.000000"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Theme-independent: both parts use fixed colors, so only the grayscale flag changes the
        /// key and two cache entries at most exist for this icon.
        /// </summary>
        public PathIcon GetScriptRVisualizationIcon(bool applyGrayScale)
        {
            string key = ResolveKey("ScriptRVisualization", applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                // Each path string here contains two subpaths, each starting with its own M
                // command, and both are passed to PathIconPart as one string.
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 178, 179, 183), applyGrayScale), false, @"M11.7339228,18.0054847 C6.37151706,18.0054847 2.02439856,15.0941113 2.02439856,11.5027558 C2.02439856,7.91137343 6.37151706,5 11.7339228,5 C17.0963555,5 21.443447,7.91137343 21.443447,11.5027558 C21.443447,15.0941113 17.0963555,18.0054847 11.7339228,18.0054847 Z M13.2201346,7.54235189 C9.14422801,7.54235189 5.84005386,9.532693 5.84005386,11.9878995 C5.84005386,14.4431059 9.14422801,16.433447 13.2201346,16.433447 C17.2960144,16.433447 20.3039587,15.072702 20.3039587,11.9878995 C20.3039587,8.90406643 17.2960144,7.54235189 13.2201346,7.54235189 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 31, 101, 184), applyGrayScale), false, @"M16.8114901,15.0718133 C16.8114901,15.0718133 17.3991562,15.2491472 17.7405745,15.4219031 C17.8590395,15.4818492 18.0640036,15.6014722 18.2118492,15.7585278 C18.3566786,15.9123519 18.427289,16.0682226 18.427289,16.0682226 L20.7432675,19.97307 L17,19.9747397 L15.2495512,16.6876122 C15.2495512,16.6876122 14.8911131,16.0717504 14.6705566,15.8931777 C14.4865709,15.744228 14.4081239,15.6912029 14.2262118,15.6912029 C14.0995871,15.6912029 13.3368223,15.6912029 13.3368223,15.6912029 L13.3375224,19.9723698 L10.0251346,19.9737702 L10.0251346,9.03782765 L16.6768402,9.03782765 C16.6768402,9.03782765 19.7064632,9.09246858 19.7064632,11.9748654 C19.7064632,14.8572621 16.8114901,15.0718133 16.8114901,15.0718133 Z M15.3707361,11.409982 L13.3654488,11.4086894 L13.3644524,13.2682047 L15.3707361,13.2675583 C15.3707361,13.2675583 16.2998205,13.2646768 16.2998205,12.3216427 C16.2998205,11.3596499 15.3707361,11.409982 15.3707361,11.409982 Z"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Theme-independent like the script R icon: two parts with two different fixed colors,
        /// cached under ScriptPythonVisualization or ScriptPythonVisualization_gs.
        /// </summary>
        public PathIcon GetScriptPythonVisualizationIcon(bool applyGrayScale)
        {
            string key = ResolveKey("ScriptPythonVisualization", applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                // The color is built from fixed channel values and converted only when grayscale
                // is requested; the path string is passed through unchanged either way.
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 54, 110, 156), applyGrayScale), false, @"M11.8523423,3 C7.32515441,3 7.6078612,4.96326178 7.6078612,4.96326178 L7.61290814,6.9971808 L11.9330935,6.9971808 L11.9330935,7.6078612 L5.89694669,7.6078612 C5.89694669,7.6078612 3,7.27932104 3,11.8472954 C3,16.4152688 5.52851967,16.2532788 5.52851967,16.2532788 L7.03755636,16.2532788 L7.03755636,14.1335617 C7.03755636,14.1335617 6.95621543,11.605042 9.52570047,11.605042 C12.0951852,11.605042 13.8105572,11.605042 13.8105572,11.605042 C13.8105572,11.605042 16.2179501,11.6439576 16.2179501,9.27840014 C16.2179501,6.91284335 16.2179501,5.36701742 16.2179501,5.36701742 C16.2179501,5.36701709 16.5834588,3 11.8523423,3 Z M9.47018407,4.36772222 C9.90001086,4.36772222 10.2474137,4.71512503 10.2474137,5.14495182 C10.2474137,5.5747786 9.90001086,5.92218142 9.47018407,5.92218142 C9.04035729,5.92218142 8.69295447,5.5747786 8.69295447,5.14495182 C8.69295447,4.71512503 9.04035729,4.36772222 9.47018407,4.36772222 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 255, 208, 64), applyGrayScale), false, @"M18.3813296,7.48736908 C18.8040757,7.50468838 20.8332566,7.80095343 20.8332566,11.8930958 C20.8332566,16.4610708 17.9363099,16.1325316 17.9363099,16.1325316 L11.9001631,16.1325316 L11.9001631,16.743212 L16.2203485,16.743212 L16.2253954,18.777131 C16.2253954,18.777131 16.5081035,20.7403928 11.9809143,20.7403928 C7.24979746,20.7403928 7.61530613,18.3733754 7.61530613,18.3733754 L7.61530613,14.4619927 C7.61530613,12.244281 9.73117887,12.1398772 9.99566296,12.1354897 L14.3075561,12.1353492 C16.8770425,12.1353492 16.7957002,9.60682951 16.7957002,9.60682951 L16.7957002,9.60682951 L16.7957002,7.48711291 Z M14.3630725,17.8182114 C13.9332456,17.8182114 13.5858429,18.165614 13.5858429,18.595441 C13.5858429,19.0252679 13.9332456,19.3726706 14.3630725,19.3726706 C14.7928995,19.3726706 15.1403021,19.0252679 15.1403021,18.595441 C15.1403021,18.165614 14.7928995,17.8182114 14.3630725,17.8182114 Z"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Theme-independent, with three fixed-color parts: the first and third share one color,
        /// and only the third is built with true, round caps and round joins.
        /// </summary>
        public PathIcon GetCircularGaugeVisualizationIcon(bool applyGrayScale)
        {
            // Example: with applyGrayScale false the key is CircularGaugeVisualization; with true
            // it is CircularGaugeVisualization_gs.
            string key = ResolveKey("CircularGaugeVisualization", applyGrayScale);
            PathIcon icon = CheckForIcon(key);

            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale), false, @"M3,16 C3,11.0294373 7.02943725,7 12,7 C16.9705627,7 21,11.0294373 21,16 L17,16 C17,13.2385763 14.7614237,11 12,11 C9.23857625,11 7,13.2385763 7,16 L3,16 Z"));
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 221, 221, 221), applyGrayScale), false, @"M18.020734,9.3102955 C19.8499429,10.9576499 21,13.3445198 21,16 L17,16 C17,14.5247332 16.3610794,13.1986944 15.3448522,12.2834975 L18.020734,9.3102955 Z"));
                // Stroked with round caps and joins; it reuses the first part's color, so both
                // stay matched in either grayscale mode.
                parts.Add(new PathIconPart(ResolveColor(ColorUtility.CreateColor(255, 111, 219, 115), applyGrayScale), true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M14.2224252,13.4727747 L13.5071416,14.3026741"));

                icon = new PathIcon(0, 24, parts);
                _iconsByKey[key] = icon;
            }

            return icon;
        }
    }
}
