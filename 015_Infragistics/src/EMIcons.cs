/*
 * Builds vector icons out of path-data parts on first request and caches each one under a string
 * key. Every getter follows the same steps: ask the base CheckForIcon for its key, and only when
 * that returns null fill a CPList with PathIconPart entries, wrap the list in a new PathIcon and
 * write it to _iconsByKey under the same key. GetClearElementIcon and GetFolderIcon resolve a
 * theme from a contextId and append the theme name to the key, because their parts take colors
 * from that theme. The other getters use fixed keys and fixed or zero colors, so one icon serves
 * every caller.
 */
using Infragistics;

namespace Infragistics
{
    public partial class EMIcons : PathIconsBase
    {
        /// <summary>
        /// Adds three closed curves, one part each, in bottom-to-top order. Each is a circle of
        /// radius 1 on x = 12, centered at y = 17, 12 and 7, traced from its right-hand point, e.g.
        /// (13,17).
        /// </summary>
        public PathIcon GetOverflowIcon() {
            PathIcon Icon = base.CheckForIcon("Overflow");
            // A null result is the only case in which parts are built. Any icon CheckForIcon
            // already returns comes back unchanged, so edits to the path data below do not alter
            // an icon that is already returned for this key.
            if ((Icon == null)) {
                CPList CPList = new CPList();
                CPList.Add(new PathIconPart(0, "M13,17 C13,17.5522847 12.5561352,18 12,18 C11.4477153,18 11,17.5561352 11,17 C11,16.4477153 11.4438648,16 12,16 C12.5522847,16 13,16.4438648 13,17 Z"));
                CPList.Add(new PathIconPart(0, "M13,12 C13,12.5522847 12.5561352,13 12,13 C11.4477153,13 11,12.5561352 11,12 C11,11.4477153 11.4438648,11 12,11 C12.5522847,11 13,11.4438648 13,12 Z"));
                CPList.Add(new PathIconPart(0, "M13,7 C13,7.55228475 12.5561352,8 12,8 C11.4477153,8 11,7.55613518 11,7 C11,6.44771525 11.4438648,6 12,6 C12.5522847,6 13,6.44386482 13,7 Z"));
                Icon = new PathIcon(0, 24, CPList);
                // This uses the same key string as the lookup above. Both strings must be changed
                // together, because this write is what later CheckForIcon calls for "Overflow" are
                // paired with.
                _iconsByKey["Overflow"] = Icon;
            }
            return Icon;
        }
        
        /// <summary>
        /// Builds one part with round caps and joins, closed by Z. The second constructor argument
        /// is 22 here instead of the 24 that most getters pass; the path's x values stay between
        /// about 4.29 and 17.71.
        /// </summary>
        public PathIcon GetReplyIcon() {
            PathIcon Icon = base.CheckForIcon("Reply");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.7062 5.78629C17.5325 10.7299 15.1989 13.3476 10.7053 13.6393C10.7053 14.3681 10.6995 15.1052 10.7053 15.8422C10.7214 16.0078 10.6847 16.1742 10.6005 16.3176C10.5162 16.461 10.3887 16.574 10.2363 16.6405C10.0832 16.7268 9.90614 16.7604 9.73217 16.7362C9.5582 16.7119 9.397 16.6313 9.27335 16.5065C8.16264 15.355 6.57958 13.708 4.52416 11.5654C4.37628 11.4113 4.2937 11.2061 4.2937 10.9925C4.2937 10.779 4.37628 10.5737 4.52416 10.4197C6.56965 8.2909 8.14499 6.65572 9.25019 5.51412C9.37094 5.3868 9.5296 5.3019 9.70252 5.27209C9.87544 5.24228 10.0534 5.26914 10.2098 5.34868C10.3713 5.41376 10.5071 5.52976 10.5967 5.67906C10.6863 5.82835 10.7247 6.0028 10.7061 6.17592C10.6962 6.87907 10.7061 7.58223 10.7061 8.32675C14.0344 8.38631 16.368 7.54252 17.7071 5.79539L17.7062 5.78629Z"));
                Icon = new PathIcon(0, 22, CPList);
                _iconsByKey["Reply"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetRefreshIcon() {
            PathIcon Icon = base.CheckForIcon("Refresh");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This open curve starts at (13.6452,5.6879) and sweeps around to end at
                // (19.0992,13.3609). The next part is a three-point polyline whose middle point
                // (13.6942,5.5634) sits next to the curve's start.
                CPList.Add(new PathIconPart(0, true, "M13.6452,5.6879 C10.9802,4.9999 8.0382,5.8529 6.1702,8.1159 C3.6012,11.2309 4.0442,15.8389 7.1602,18.4079 C10.2752,20.9779 14.8832,20.5349 17.4532,17.4199 C18.4412,16.2209 18.9842,14.8009 19.0992,13.3609"));
                CPList.Add(new PathIconPart(0, true, "M10.4802 8.7084 L13.6942 5.5634 L10.5482 2.3494"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Refresh"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetRevertIcon() {
            PathIcon Icon = base.CheckForIcon("Revert");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This is Refresh's curve reflected across x = 12. Each x is 24 minus the Refresh
                // value, e.g. 24 − 13.6452 = 10.3548, and the y values are unchanged.
                CPList.Add(new PathIconPart(0, true, "M10.3548,5.6879 C13.0198,4.9999 15.9618,5.8529 17.8298,8.1159 C20.3988,11.2309 19.9558,15.8389 16.8398,18.4079 C13.7248,20.9779 9.1168,20.5349 6.5468,17.4199 C5.5588,16.2209 5.0158,14.8009 4.9008,13.3609"));
                // The arrowhead is not a mirror of Refresh's arrowhead. It runs from (12.95,8.82)
                // to its point at (10,5.67) and back out to (12.95,2.5).
                CPList.Add(new PathIconPart(0, true, "M12.9529243,8.82 L10,5.67021412 L12.9529243,2.5 L12.9529243,2.5"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Revert"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetCloseIcon() {
            PathIcon Icon = base.CheckForIcon("Close");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // The two parts are diagonals between 6.16938601 and 17.830614 on both axes. Since
                // 6.16938601 + 17.830614 ≈ 24, they cross at (12,12).
                CPList.Add(new PathIconPart(0, true, "M6.16938601,17.830614 L17.830614,6.16938601"));
                CPList.Add(new PathIconPart(0, true, "M17.830614,17.830614 L6.16938601,6.16938601"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Close"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetClearElementIcon(string contextId) {
            // The theme is read on every call, even when a cached icon is returned, because its
            // Name is part of the cache key.
            CPTheme CPTheme = ThemeManager.Theme(contextId);
            // The key joins a fixed prefix with the theme name, e.g. a theme named "Dark" gives
            // "ClearElementDark". Each theme name therefore gets its own icon. The theme's color
            // is copied in when the icon is built, and later calls with the same theme name return
            // that icon as built.
            PathIcon Icon = base.CheckForIcon(("ClearElement" + CPTheme.Name));
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This is a circle of radius 7 centered at (12,12). It is passed 0 and false,
                // unlike the two cross parts that follow.
                CPList.Add(new PathIconPart(0, false, "M 19 12 C 19 15.866 15.866 19 12 19 C 8.134 19 5 15.866 5 12 C 5 8.134 8.134 5 12 5 C 15.866 5 19 8.134 19 12 Z"));
                // Each stroke runs between 9.5 and 14.5, crossing at (12,12), so its ends lie
                // about 3.54 from the center, well inside the radius-7 circle. Both cross parts
                // take ItemBackgroundColor from the resolved theme.
                CPList.Add(new PathIconPart(CPTheme.ItemBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 9.5 14.5 L 14.5 9.5"));
                CPList.Add(new PathIconPart(CPTheme.ItemBackgroundColor.Color, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 14.5 14.5 L 9.5 9.5"));
                Icon = new PathIcon(0, 24, CPList);
                // The key is rebuilt from the same expression as the lookup. The two expressions
                // must stay identical for the theme-specific cache entry to line up.
                _iconsByKey[("ClearElement" + CPTheme.Name)] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetClearInputIcon() {
            PathIcon Icon = base.CheckForIcon("ClearInput");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This icon passes 48 rather than 24, and its coordinates reach 40. The cross arms
                // run from 19.2292 to 28.7708; since 19.2292 + 28.7708 = 48, they cross at (24,24)
                // with a half-length of 4.7708.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.2292 28.7708L28.7708 19.2292"));
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M28.7708 28.7708L19.2292 19.2292"));
                // The outline is a rectangle from x 14 to 40 and y 12 to 36, with a point added on
                // the left at (4,24), which sits at the same height as the cross center.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M14 12H40V36H14L4 24L14 12Z"));
                Icon = new PathIcon(0, 48, CPList);
                _iconsByKey["ClearInput"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetAddFolderIcon() {
            PathIcon Icon = base.CheckForIcon("AddFolder");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This folder-with-tab outline uses exactly the same path as GetFolderIcon and
                // GetFolderOutlineIcon. It is passed no cap or join arguments, unlike the outlines
                // in CreateFolder and RemoveFolder.
                CPList.Add(new PathIconPart(0, true, "M4.54789002,19.2906094 C3.81413748,19.2906094 3.21680743,18.7157794 3.21680743,18.0094376 L3.21680743,5.99056238 C3.21680743,5.28422055 3.81413748,4.70939057 4.54789002,4.70939057 L10.1599665,4.70939057 L11.6192503,6.42784556 L19.4523669,6.42784556 C20.1863763,6.42784556 20.7831926,7.00242409 20.7831926,7.70901738 L20.7831926,18.0094376 C20.7831926,18.7157794 20.1863763,19.2906094 19.4523669,19.2906094 L4.54789002,19.2906094 Z"));
                // The plus-sign parts are added with stroke on, like the outline above, matching
                // CreateFolder, where the same plus is stroked.
                CPList.Add(new PathIconPart(0, true, "M9,12.5 L15,12.5"));
                // This vertical bar at x = 12 meets the horizontal bar at y = 12.5, so the plus is
                // centered at (12,12.5).
                CPList.Add(new PathIconPart(0, true, "M12,15.5 L12,9.5"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["AddFolder"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetCreateFolderIcon() {
            PathIcon Icon = base.CheckForIcon("CreateFolder");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This outline is a smaller copy of the folder shape, spanning x 4.27 to 19.73
                // instead of 3.22 to 20.78, with round caps and joins.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.44462646,18.4133069 C4.79916873,18.4133069 4.27371733,17.907648 4.27371733,17.2863026 L4.27371733,6.7136974 C4.27371733,6.09235196 4.79916873,5.58669312 5.44462646,5.58669312 L10.3813837,5.58669312 L11.6650671,7.09836088 L18.5555995,7.09836088 C19.2012833,7.09836088 19.7262827,7.60379852 19.7262827,8.22536516 L19.7262827,17.2863026 C19.7262827,17.907648 19.2012833,18.4133069 18.5555995,18.4133069 L5.44462646,18.4133069 Z"));
                // The plus is one part holding two subpaths, each starting with its own M. Its
                // coordinates are the same as the two separate plus parts in GetAddFolderIcon.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9,12.5 L15,12.5 M12,15.5 L12,9.5"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["CreateFolder"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetRemoveFolderIcon() {
            PathIcon Icon = base.CheckForIcon("RemoveFolder");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // The outline path is identical to the one in GetCreateFolderIcon, so the two
                // icons differ only in their second part.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.44462646,18.4133069 C4.79916873,18.4133069 4.27371733,17.907648 4.27371733,17.2863026 L4.27371733,6.7136974 C4.27371733,6.09235196 4.79916873,5.58669312 5.44462646,5.58669312 L10.3813837,5.58669312 L11.6650671,7.09836088 L18.5555995,7.09836088 C19.2012833,7.09836088 19.7262827,7.60379852 19.7262827,8.22536516 L19.7262827,17.2863026 C19.7262827,17.907648 19.2012833,18.4133069 18.5555995,18.4133069 L5.44462646,18.4133069 Z"));
                // Two subpaths form an X. Each end is 2.1213 from the center on both axes: x = 12
                // ± 2.1213 and y = 12.5 ± 2.1213. The X is centered at (12,12.5), the same point
                // as the folder plus.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.87867966,10.3786797 L14.1213203,14.6213203 M9.87867966,14.6213203 L14.1213203,10.3786797"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["RemoveFolder"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetBoxClosedIcon() {
            PathIcon Icon = base.CheckForIcon("BoxClosed");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This part is the left face and is left open with no Z. The next part, the right
                // face, closes with Z. Both share the vertical edge at x = 11.912048.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.912048, 20.440384L3.912461, 16.962410L3.912461, 7.223659L11.912048, 10.701985"));
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.911636, 7.223694L11.912048, 10.702021L11.912048, 20.440420L19.911636, 16.962444 Z"));
                // This part is the top ridge, from (3.91,7.22) up to (11.91,3.75) and back down to
                // (19.91,7.22). The following part is a separate line from (15.98,8.96) to
                // (7.98,5.48).
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M3.912461, 7.223694L11.912048, 3.745720L19.911636, 7.223694"));
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M15.9754629,8.96285742 L7.97587542,5.48453129"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["BoxClosed"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetCalendarIcon() {
            PathIcon Icon = base.CheckForIcon("Calendar");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // The body is a rectangle from (4.63,4.75) to (19.43,19.56) whose corners are
                // rounded with a radius of 1.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.62793231,19.5572537 C5.07564756,19.5572537 4.62793231,19.1095385 4.62793231,18.5572537 L4.62793231,5.75181903 C4.62793231,5.19953428 5.07564756,4.75181903 5.62793231,4.75181903 L18.433367,4.75181903 C18.9856517,4.75181903 19.433367,5.19953428 19.433367,5.75181903 L19.433367,18.5572537 C19.433367,19.1095385 18.9856517,19.5572537 18.433367,19.5572537 L5.62793231,19.5572537 Z"));
                // This is the first of two vertical lines, at x 7.67 and 16.39. Both run from y
                // 3.19 to 7.12, so they stick out above the body's top edge at 4.75.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.67423749,3.19363667 L7.67423749,7.12171674"));
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.3869959,3.19363667 L16.3869959,7.12171674"));
                // This is the only part with Square caps and a Bevel join. The line spans x 19.43
                // to 4.63, which matches the body's left and right edges at y 9.24.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Square, CPStrokeJoin.Bevel, "M19.43,9.23627498 L4.63,9.23627498"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Calendar"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetFolderIcon(string contextId) {
            // The theme is resolved first because both the cache key and the fill color depend on
            // it.
            CPTheme CPTheme = ThemeManager.Theme(contextId);
            PathIcon Icon = base.CheckForIcon(("Folder" + CPTheme.Name));
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // The direct cast throws InvalidCastException if AccentColor is not a CPThemeColor
                // at run time. The accent color is copied into the part when the icon is built,
                // and the flag is false.
                CPList.Add(new PathIconPart(((CPThemeColor)CPTheme.AccentColor).Color, false, "M4.54789002,19.2906094 C3.81413748,19.2906094 3.21680743,18.7157794 3.21680743,18.0094376 L3.21680743,5.99056238 C3.21680743,5.28422055 3.81413748,4.70939057 4.54789002,4.70939057 L10.1599665,4.70939057 L11.6192503,6.42784556 L19.4523669,6.42784556 C20.1863763,6.42784556 20.7831926,7.00242409 20.7831926,7.70901738 L20.7831926,18.0094376 C20.7831926,18.7157794 20.1863763,19.2906094 19.4523669,19.2906094 L4.54789002,19.2906094 Z"));
                Icon = new PathIcon(0, 24, CPList);
                // As in GetClearElementIcon, the stored key must equal the lookup key, for example
                // "Folder" followed by the theme name.
                _iconsByKey[("Folder" + CPTheme.Name)] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetFolderSharedIcon() {
            PathIcon Icon = base.CheckForIcon("FolderShared");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // No theme is involved, so the key "FolderShared" is shared by all callers. The
                // folder shape is passed a fixed CreateColor value and false.
                CPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 105, 136, 255), false, "M4.54789002,19.2906094 C3.81413748,19.2906094 3.21680743,18.7157794 3.21680743,18.0094376 L3.21680743,5.99056238 C3.21680743,5.28422055 3.81413748,4.70939057 4.54789002,4.70939057 L10.1599665,4.70939057 L11.6192503,6.42784556 L19.4523669,6.42784556 C20.1863763,6.42784556 20.7831926,7.00242409 20.7831926,7.70901738 L20.7831926,18.0094376 C20.7831926,18.7157794 20.1863763,19.2906094 19.4523669,19.2906094 L4.54789002,19.2906094 Z"));
                // This is a circle of radius about 1.57 centered at (11.35,11.04). The following
                // part is a rounded shape below it, spanning x 8.41 to 14.23 and y 13.26 to 16.77.
                // Both use CreateColor(255, 255, 255, 255).
                CPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, "M12.9191979,11.0448519 C12.9191979,11.906514 12.2171671,12.604963 11.3510863,12.604963 C10.4850054,12.604963 9.78297463,11.906514 9.78297463,11.0448519 C9.78297463,10.1831898 10.4850054,9.48474087 11.3510863,9.48474087 C12.2171671,9.48474087 12.9191979,10.1831898 12.9191979,11.0448519 Z"));
                CPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, "M8.40687667,16.7652591 L8.40687667,15.0119915 C8.40687667,14.0456588 9.19280271,13.2587238 10.1622916,13.2587238 L12.4758764,13.2587238 C13.4457848,13.2587238 14.2312913,14.0436885 14.2312913,15.0119915 L14.2312913,16.7652591 L8.40687667,16.7652591 Z"));
                // This is the only part of the icon passed true, with round caps and joins. It is
                // a polyline from (17.57,11.5) to (15.63,13.5) to (14.57,12.40), and its last
                // point is repeated.
                CPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.567173, 11.500000L15.632680, 13.500000L14.567173, 12.398412L14.567173, 12.398412"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["FolderShared"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetFolderOutlineIcon() {
            PathIcon Icon = base.CheckForIcon("FolderOutline");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This is the same path as GetFolderIcon, but passed 0 and true instead of a theme
                // color and false. That lets it use the fixed key "FolderOutline".
                CPList.Add(new PathIconPart(0, true, "M4.54789002,19.2906094 C3.81413748,19.2906094 3.21680743,18.7157794 3.21680743,18.0094376 L3.21680743,5.99056238 C3.21680743,5.28422055 3.81413748,4.70939057 4.54789002,4.70939057 L10.1599665,4.70939057 L11.6192503,6.42784556 L19.4523669,6.42784556 C20.1863763,6.42784556 20.7831926,7.00242409 20.7831926,7.70901738 L20.7831926,18.0094376 C20.7831926,18.7157794 20.1863763,19.2906094 19.4523669,19.2906094 L4.54789002,19.2906094 Z"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["FolderOutline"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetTasksIcon() {
            PathIcon Icon = base.CheckForIcon("Tasks");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // The body is a rectangle from (5,4) to (19,20) with corners rounded by about 1.
                CPList.Add(new PathIconPart(0, true, "M5,5.00087166 C5,4.4481055 5.44463086,4 6.00087166,4 L17.9991283,4 C18.5518945,4 19,4.44463086 19,5.00087166 L19,18.9991283 C19,19.5518945 18.5553691,20 17.9991283,20 L6.00087166,20 C5.4481055,20 5,19.5553691 5,18.9991283 L5,5.00087166 Z"));
                CPList.Add(new PathIconPart(0, true, "M8.704532, 11.784123L11.045428, 14.125020L15.295468, 9.874980"));
                // This part is passed false. It is a small rounded bar from x 7.58 to 16.42 and y
                // 2.78 to 5.22, straddling the body's top edge at y = 4.
                CPList.Add(new PathIconPart(0, false, "M7.95755124,2.77786433 L16.0424488,2.77786433 C16.2501309,2.77786433 16.4184905,2.94622395 16.4184905,3.15390607 L16.4184905,4.84609393 C16.4184905,5.05377605 16.2501309,5.22213567 16.0424488,5.22213567 L7.95755124,5.22213567 C7.74986912,5.22213567 7.58150949,5.05377605 7.58150949,4.84609393 L7.58150949,3.15390607 C7.58150949,2.94622395 7.74986912,2.77786433 7.95755124,2.77786433 Z"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Tasks"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetCopyIcon() {
            PathIcon Icon = base.CheckForIcon("Copy");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This part is the back sheet. It is an outline from (16,7) to (8,7), down to
                // (8,17), out to x 4 and round to (16,3), which leaves the area under the front
                // sheet unenclosed.
                CPList.Add(new PathIconPart(0, true, "M16,7 L8,7 L8,17 L4,17 L4,3 L16,3 L16,7 Z"));
                // The front sheet is the rectangle from (8,7) to (20,21). GetDuplicateIcon and
                // GetMoveIcon reuse it.
                CPList.Add(new PathIconPart(0, true, "M8.000000,7.000000L20.000000, 7.000000L20.000000, 21.000000L8.000000, 21.000000Z"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Copy"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetDuplicateIcon() {
            PathIcon Icon = base.CheckForIcon("Duplicate");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This back sheet is the same as in Copy but has no Z, so it stays open from
                // (8,17) to (16,7).
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.000000, 17.000000L4.000000, 17.000000L4.000000, 3.000000L16.000000, 3.000000L16.000000, 7.000000"));
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.000000, 7.000000L20.000000, 7.000000L20.000000, 21.000000L8.000000, 21.000000Z"));
                // The plus has arms from 11 to 16.7208 on both axes. That centers it at 11 +
                // 2.8604 = 13.8604, which is 0.14 off the front sheet's center at (14,14).
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11,13.860421 L16.7208419,13.860421"));
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.860421,16.7208419 L13.860421,11"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Duplicate"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetMoveIcon() {
            PathIcon Icon = base.CheckForIcon("Move");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // The back sheet is drawn as six short, separate parts instead of one outline.
                // Together they leave gaps along the edges from x 4 to 16 and y 3 to 17.
                CPList.Add(new PathIconPart(0, true, "M8.5,3 L11.5,3"));
                CPList.Add(new PathIconPart(0, true, "M14.000000, 3.000000L16.000000, 3.000000L16.000000, 5.000000"));
                CPList.Add(new PathIconPart(0, true, "M6.000000, 17.000000L4.000000, 17.000000L4.000000, 15.000000"));
                CPList.Add(new PathIconPart(0, true, "M4,13 L4,11"));
                CPList.Add(new PathIconPart(0, true, "M4,9 L4,7"));
                CPList.Add(new PathIconPart(0, true, "M4.000000, 5.000000L4.000000, 3.000000L6.000000, 3.000000"));
                CPList.Add(new PathIconPart(0, true, "M8.000000,7.000000L20.000000, 7.000000L20.000000, 21.000000L8.000000, 21.000000Z"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Move"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetExitIcon() {
            PathIcon Icon = base.CheckForIcon("Exit");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // The door frame runs from (7,7.5) around the right side to (7,16.5), so the left
                // edge stays open between y 7.5 and 16.5.
                CPList.Add(new PathIconPart(0, true, "M7,7.5 C7,7.16589751 7,6.52518477 7,5.57786179 C7,4.98257516 7.44463086,4.5 8.00087166,4.5 L17.9991283,4.5 C18.5518945,4.5 19,4.97883324 19,5.57786179 L19,18.4221382 C19,19.0174248 18.5553691,19.5 17.9991283,19.5 L8.00087166,19.5 C7.4481055,19.5 7,19.0211668 7,18.4221382 C7,16.7911635 7,17.2285738 7,16.5"));
                // The arrowhead's tip is at (3,11.99). The following shaft runs from x 3 to 13 at
                // y = 12, drawn out and back with a closing Z.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.915222, 14.924675L3.000000, 11.990546L5.915222, 9.075325"));
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M3,12 L13,12 L3,12 Z"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Exit"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetClockIcon() {
            PathIcon Icon = base.CheckForIcon("Clock");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This is a circle of radius 8 centered at (12,12). The next line adds the same
                // path again as a second part.
                CPList.Add(new PathIconPart(0, true, "M12,20 C16.418278,20 20,16.418278 20,12 C20,7.581722 16.418278,4 12,4 C7.581722,4 4,7.581722 4,12 C4,16.418278 7.581722,20 12,20 Z"));
                CPList.Add(new PathIconPart(0, true, "M12,20 C16.418278,20 20,16.418278 20,12 C20,7.581722 16.418278,4 12,4 C7.581722,4 4,7.581722 4,12 C4,16.418278 7.581722,20 12,20 Z"));
                // The hands go from (13,7) down to (13,13), then left to (9,13), so they meet 1
                // unit right of and below the circle's center.
                CPList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.000000, 7.000000L13.000000, 13.000000L9.000000, 13.000000"));
                Icon = new PathIcon(0, 24, CPList);
                _iconsByKey["Clock"] = Icon;
            }
            return Icon;
        }
        
        public PathIcon GetWaitingClockIcon() {
            // The cache key is "WaitClock", not the method name. Any other code that reads this
            // icon's cache entry has to use this string.
            PathIcon Icon = base.CheckForIcon("WaitClock");
            if ((Icon == null)) {
                CPList CPList = new CPList();
                // This is a circle centered at (16,16) with radius 26.6667 − 16 = 10.6667, inside
                // the 32 passed to the PathIcon constructor. It uses a fixed color and false.
                CPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 139, 164, 173), false, "M16,26.6666667 C21.8910373,26.6666667 26.6666667,21.8910373 26.6666667,16 C26.6666667,10.1089627 21.8910373,5.33333333 16,5.33333333 C10.1089627,5.33333333 5.33333333,10.1089627 5.33333333,16 C5.33333333,21.8910373 10.1089627,26.6666667 16,26.6666667 Z"));
                // The hands go from (17.33,9.33) down to (17.33,17.33), then left to (12,17.33).
                // They use round caps and a Bevel join with CreateColor(255, 255, 255, 255).
                CPList.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), true, CPStrokeCap.Round, CPStrokeJoin.Bevel, "M17.333334, 9.333333L17.333334, 17.333334L12.000000, 17.333334"));
                Icon = new PathIcon(0, 32, CPList);
                _iconsByKey["WaitClock"] = Icon;
            }
            return Icon;
        }
    }
}
