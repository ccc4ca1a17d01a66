/*
 * Supplies vector icons for tasks, CRM records, files and email as instance getters on the partial
 * EMIcons class, which derives from PathIconsBase. Each getter follows the same lazy pattern: it
 * asks CheckForIcon for an icon under a string key and, only on a null result, fills a CPList with
 * PathIconPart entries, wraps the list in a PathIcon and stores it in _iconsByKey under that key,
 * so later lookups under the same key can return it instead of rebuilding. The two task getters
 * take a contextId, resolve a theme through ThemeManager, color their parts from that theme and
 * append the theme's name to the key, so each theme name gets its own cached icon. All other
 * getters pass 0 where the task getters pass a theme color (or use a fixed color) and use a
 * constant key.
 */
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Primitives.Internal;

namespace Infragistics
{
    /// <summary>
    /// Contains static methods for each element of the design-system icon set&amp;mdash for example, supplying a PathIcon or PathIconData for the design-system Alert icon.
    /// </summary>
    public partial class EMIcons : PathIconsBase
    {
        #region Members

        #region Public

        /// <summary>
        /// Returns an icon's data for an Accent Tasks Check button.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetTaskscheckIcon(string contextId)
        {
            // The theme is resolved first because both the cache key and the part colors depend on
            // it. Any two contextIds that resolve to themes with the same Name share one cached
            // icon.
            var theme = ThemeManager.Theme(contextId);
            // The key is the fixed prefix plus theme.Name. For example, a theme named Dark gives
            // the key "TaskscheckDark", which is built and cached apart from every other theme
            // name.
            var pathIcon = CheckForIcon("Taskscheck" + theme.Name);
            // A null result means nothing is stored under this key yet, so the parts below are
            // assembled. A non-null icon is returned as found, and the theme colors are not read
            // again.
            if (pathIcon == null)
            {
                // Parts are kept in the order of the Add calls, and the list is passed as is to
                // the PathIcon constructor. Reordering the calls changes the sequence the icon
                // receives.
                CPList pathList = new CPList();

                // The theme's accent color is passed to ColorUtility.ApplyAlphaToColor together
                // with 38, and the derived color is used for this part with the flag set to true.
                // The color is captured now, so the cached icon keeps it until it is rebuilt.
                pathList.Add(new PathIconPart(ColorUtility.ApplyAlphaToColor(38, theme.AccentColor.Color), true, "M12,3 C16.97025,3 21,7.02975 21,12 C21,16.97025 16.97025,21 12,21 C7.02975,21 3,16.97025 3,12 C3,7.02975 7.02975,3 12,3 Z"));
                // This part repeats the previous part's path string and derived color exactly and
                // differs only in passing false. Changing the geometry therefore means editing
                // both strings in step.
                pathList.Add(new PathIconPart(ColorUtility.ApplyAlphaToColor(38, theme.AccentColor.Color), false, "M12,3 C16.97025,3 21,7.02975 21,12 C21,16.97025 16.97025,21 12,21 C7.02975,21 3,16.97025 3,12 C3,7.02975 7.02975,3 12,3 Z"));
                // This is the only part that uses the accent color unchanged. Like the two parts
                // above, it uses the constructor form that takes no stroke cap or join arguments,
                // and its flag is false.
                pathList.Add(new PathIconPart(theme.AccentColor.Color, false, "M14.7376785,8.63946577 C15.2484717,8.12867251 16.0766312,8.12867251 16.5874245,8.63946577 C17.0982178,9.15025903 17.0982178,9.97841855 16.5874245,10.4892118 L11.7161021,15.3605342 C11.2053088,15.8713275 10.3771493,15.8713275 9.86635605,15.3605342 L7.41257549,12.9067537 C6.90178222,12.3959604 6.90178222,11.5678009 7.41257549,11.0570076 C7.92336875,10.5462144 8.75152826,10.5462144 9.26232153,11.0570076 L10.7912291,12.5859152 L14.7376785,8.63946577 Z"));

                // The finished list is wrapped with the arguments 0 and 24, the same pair that
                // every getter in this class passes.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is stored under the same concatenated expression that was given to
                // CheckForIcon. If the two keys drift apart, the lookup never matches and a new
                // icon is built on every call.
                _iconsByKey["Taskscheck" + theme.Name] = pathIcon;
            }
            // This returns the icon found by CheckForIcon or, on the first call for this key, the
            // same object that was just stored in _iconsByKey.
            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for a Tasks Unchecked button.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetTasksUncheckedIcon(string contextId)
        {
            // The theme is looked up the same way as in the checked task getter, but here it
            // supplies ItemBackgroundColor rather than the accent color.
            var theme = ThemeManager.Theme(contextId);
            // This prefix differs from the checked icon's. For example, a theme named Light gives
            // the key "TasksUncheckedLight", so the two task icons never share a cache entry.
            var pathIcon = CheckForIcon("TasksUnchecked" + theme.Name);
            if (pathIcon == null)
            {
                CPList pathList = new CPList();

                // The first part takes the theme's item background color, passes false, and sets
                // round caps and round joins.
                pathList.Add(new PathIconPart(theme.ItemBackgroundColor.Color, false, CPStrokeCap.Round, CPStrokeJoin.Round, "M12,21 C16.9705627,21 21,16.9705627 21,12 C21,7.02943725 16.9705627,3 12,3 C7.02943725,3 3,7.02943725 3,12 C3,16.9705627 7.02943725,21 12,21 Z"));
                // This part repeats the identical path string but passes 0 instead of a theme
                // color and true as the flag. That 0, true, round cap and round join combination
                // is the one most parts in the non-themed getters below use.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12,21 C16.9705627,21 21,16.9705627 21,12 C21,7.02943725 16.9705627,3 12,3 C7.02943725,3 3,7.02943725 3,12 C3,16.9705627 7.02943725,21 12,21 Z"));

                // The same 0 and 24 arguments are passed as in every other getter.
                pathIcon = new PathIcon(0, 24, pathList);
                // The stored key must match the lookup key character for character, including the
                // theme name suffix.
                _iconsByKey["TasksUnchecked" + theme.Name] = pathIcon;
            }
            return pathIcon;
        }



        /// <summary>
        /// Returns an icon's data for Crm Cases buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmCasesIcon()
        {
            // The key is a constant with no theme suffix. No part here reads a theme, so one
            // cached instance is returned regardless of the caller's theme.
            var pathIcon = CheckForIcon("CrmCases");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // Both parts of this icon use the 0, true, round cap and round join form. This
                // first path uses the comma-and-space coordinate style that several other icons in
                // this class also use.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M3.500000, 7.846985L20.500000, 7.846985L20.500000, 19.689137L3.500000, 19.689137 Z"));
                // The second part is added after the first, so it comes later in the list the
                // PathIcon receives.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.88233175,7.84698465 L15.1176682,7.84698465 L15.1176682,6.310864 C15.1176682,5.20629451 14.2222377,4.310864 13.1176682,4.310864 L10.8823318,4.310864 C9.77776225,4.310864 8.88233175,5.20629451 8.88233175,6.310864 L8.88233175,7.84698465 Z"));

                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is stored under "CrmCases", the same literal given to CheckForIcon
                // above. Renaming one of them without the other breaks the reuse.
                _iconsByKey["CrmCases"] = pathIcon;


            }

            // On every call after the first build, this returns whatever CheckForIcon finds under
            // "CrmCases".
            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm Contacts buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmContactsIcon()
        {
            // The whole six-part list below is built only when no icon is stored under
            // "CrmContacts" yet.
            var pathIcon = CheckForIcon("CrmContacts");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // Every part of this icon uses the 0, true, round cap and round join form, so each
                // part is configured the same way and they differ only in geometry.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.5,14.6544815 L5.5,13.4729918 C5.5,12.8218008 6.04662438,12.2915021 6.72091974,12.2915021 L9.1673998,12.2915021 C9.84179613,12.2915021 10.3883195,12.820473 10.3883195,13.4729918 L10.3883195,14.6544815 L5.5,14.6544815 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.2381267,9.75098911 C9.2381267,10.4419206 8.65882828,11.0019782 7.94415977,11.0019782 C7.22949126,11.0019782 6.65019283,10.4419206 6.65019283,9.75098911 C6.65019283,9.0600576 7.22949126,8.5 7.94415977,8.5 C8.65882828,8.5 9.2381267,9.0600576 9.2381267,9.75098911 Z"));
                // This part and the next two are short path strings, each ending with Z, built
                // with the same arguments as the parts around them.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.3883195,11.5772407 L18.2795818,11.5772407 L12.3883195,11.5772407 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.3883195,9.23151967 L18.2795818,9.23151967 L12.3883195,9.23151967 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M15.1500208,13.9229618 L18.2795818,13.9229618 L15.1500208,13.9229618 Z"));
                // The last part uses the comma-separated coordinate style while the earlier parts
                // use space-separated commands. Any change to how PathIconPart reads path text
                // must keep both forms working.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M3.000000, 4.500000L21.000000, 4.500000L21.000000, 19.500000L3.000000, 19.500000 Z"));

                // The six parts reach the PathIcon in the order they were added.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is cached under the constant "CrmContacts" key, matching the lookup
                // above.
                _iconsByKey["CrmContacts"] = pathIcon;
            }

            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm People buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmPeopleIcon()
        {
            // The cache is checked first so that the long path string below is passed to a new
            // part only once per key.
            var pathIcon = CheckForIcon("CrmPeople");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // A single part carries two subpaths in one string, the first closed with Z and
                // followed by a second M. Splitting the string into two Add calls would change the
                // part count the PathIcon receives.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.48195659,18.978252 L5.48195659,15.8274755 C5.48195659,14.0908905 6.93968514,12.676699 8.73788443,12.676699 L15.2621156,12.676699 C17.0605842,12.676699 18.5180434,14.0873497 18.5180434,15.8274755 L18.5180434,18.978252 L5.48195659,18.978252 Z M15.4507289,7.8326044 C15.4507289,9.6751687 13.9058657,11.1687207 12,11.1687207 C10.0941343,11.1687207 8.54927114,9.6751687 8.54927114,7.8326044 C8.54927114,5.9900401 10.0941343,4.49648807 12,4.49648807 C13.9058657,4.49648807 15.4507289,5.9900401 15.4507289,7.8326044 Z"));

                // The list holds exactly one part here.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is stored under "CrmPeople", the key checked above.
                _iconsByKey["CrmPeople"] = pathIcon;
            }

            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm Leads buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmLeadsIcon()
        {
            // The same lazy build pattern applies, keyed by the constant "CrmLeads".
            var pathIcon = CheckForIcon("CrmLeads");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // As in the people icon, one string holds two subpaths joined by "Z M". The whole
                // outline is therefore one PathIconPart with a single set of arguments.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M20.120954,10.4798703 L16.060477,14.4378572 L17.0190256,20.0266243 L12,17.3879664 L6.98097439,20.0266243 L7.93952298,14.4378572 L3.87904597,10.4798703 L20.120954,10.4798703 Z M12,3.97337568 C13.3406127,3.97337568 14.4273941,5.06015704 14.4273941,6.40076979 C14.4273941,7.74138254 13.3406127,8.8281639 12,8.8281639 C10.6593873,8.8281639 9.57260589,7.74138254 9.57260589,6.40076979 C9.57260589,5.06015704 10.6593873,3.97337568 12,3.97337568 Z"));

                // The single-part list is wrapped with 0 and 24.
                pathIcon = new PathIcon(0, 24, pathList);
                // The stored key matches the CheckForIcon key, so a second call skips the
                // construction.
                _iconsByKey["CrmLeads"] = pathIcon;


            }

            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm Opportunities buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmOpportunitiesIcon()
        {
            // The icon is looked up under "CrmOpportunities" and built only when the lookup
            // returns null.
            var pathIcon = CheckForIcon("CrmOpportunities");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // This is the longest path string in the class. It is a single part in which a
                // closed subpath is followed by a second M subpath, all drawn with the 0, true,
                // round arguments.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M18.1189919,17.0843179 L18.1189919,19 L5.88100813,19 L5.88100813,17.0843179 L18.1189919,17.0843179 Z M19.0564217,5 C19.9496161,5 20.6736932,5.72407713 20.6736932,6.61727154 C20.6736932,7.51046594 19.9496161,8.23454307 19.0564217,8.23454307 C19.001135,8.23454307 18.9464963,8.2317689 18.8926371,8.22635216 L17.9911495,15.1686359 L6.00885048,15.1686359 L5.1073629,8.22635216 C5.05350371,8.2317689 4.99886497,8.23454307 4.94357829,8.23454307 C4.05038388,8.23454307 3.32630675,7.51046594 3.32630675,6.61727154 C3.32630675,5.72407713 4.05038388,5 4.94357829,5 C5.8367727,5 6.56084983,5.72407713 6.56084983,6.61727154 C6.56084983,6.97853035 6.44240128,7.31212402 6.24222218,7.58133455 C6.70589716,8.54480762 7.69176677,9.21013249 8.83303133,9.21013249 C9.79749956,9.21013249 10.650989,8.7349757 11.1721779,8.00598374 C10.6986824,7.72351305 10.3827285,7.20728979 10.3827285,6.61727154 C10.3827285,5.72407713 11.1068056,5 12,5 C12.8931944,5 13.6172715,5.72407713 13.6172715,6.61727154 C13.6172715,7.23337311 13.272765,7.76901087 12.7658815,8.04205521 C13.2877103,8.75087589 14.1286391,9.21013249 15.076833,9.21013249 C16.2486677,9.21013249 17.256671,8.50868721 17.7038718,7.50276797 C17.5360095,7.24801138 17.4391502,6.94395281 17.4391502,6.61727154 C17.4391502,5.72407713 18.1632273,5 19.0564217,5 Z"));

                // The single-part list is wrapped the same way as the others.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is cached under the constant key, with no theme name appended.
                _iconsByKey["CrmOpportunities"] = pathIcon;
            }

            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm Campaigns buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmCampaignsIcon()
        {
            // The icon is looked up under "CrmCampaigns" before any part is created.
            var pathIcon = CheckForIcon("CrmCampaigns");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // This path ends without Z, as do the next two and the last part of this icon.
                // Only the fourth part closes its path.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M14.8287701,6.24818718 C13.7536742,5.59989693 12.4985414,5.21761445 11.152976,5.19412752 C7.07891769,5.12301456 3.71859241,8.36804297 3.64747945,12.4421013 C3.5763665,16.5161597 6.8213949,19.8764849 10.8954533,19.9475979 C14.9695116,20.0187109 18.3298369,16.7736824 18.4009498,12.6996241 C18.4148429,11.9036915 18.3021659,11.1350007 18.0814644,10.4127561"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.0575003,8.00402844 C10.5353073,6.8810758 7.58033302,8.01538417 6.45738038,10.5375771 C5.33442774,13.05977 6.46873611,16.0147443 8.99092903,17.137697 C11.513122,18.2606496 14.4680963,17.1263412 15.5910489,14.6041483 C16.0586112,13.5539862 16.1348483,12.4287959 15.8825142,11.3920573"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.3192085,10.708345 C10.2905684,10.5454244 9.32461755,11.2472288 9.16169696,12.2758689 C8.99877638,13.304509 9.70058071,14.2704598 10.7292208,14.4333804 C11.7578609,14.596301 12.7238117,13.8944966 12.8867323,12.8658565"));
                // This part ends with Z. It uses the same 0, true, round arguments as the open
                // paths around it.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.2390111,12.4319003 L16.5512038,8.28156043 L11.2390111,12.4319003 Z"));
                // The fifth part switches to comma-separated coordinates within the same icon as
                // the space-free styles above.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.350065, 6.656459L19.832272, 3.935861L20.049707, 5.581820L21.561581, 6.149274L18.079372, 8.869872L16.558146, 8.290445"));

                // Five parts reach the PathIcon in the order they were added.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is stored under "CrmCampaigns", the same key as the lookup.
                _iconsByKey["CrmCampaigns"] = pathIcon;
            }
            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm Accounts buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmAccountsIcon()
        {
            // The nine parts below are built only on a null lookup under "CrmAccounts".
            var pathIcon = CheckForIcon("CrmAccounts");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // The first part is an open path of straight segments with no closing Z. Every
                // part in this icon uses the same 0, true, round arguments.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.419134, 19.996216L5.419134, 8.164895L6.818182, 8.164895L6.818182, 7.309619L11.217025, 7.309619L11.217025, 3.140148L16.237150, 3.140148L16.237150, 4.133979L18.817919, 4.133979L18.817919, 19.996216"));
                // This part is a single two-point segment. Most of the following parts are also
                // two-point segments in the same coordinate style.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M2.931818, 19.996216L21.068182, 19.996216"));
                // This is one of only two parts in this icon whose path is closed with Z.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.290199, 19.898880L16.744745, 19.898880L16.744745, 15.580697L13.290199, 15.580697 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.666539, 16.626747L10.257448, 16.626747"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.666539, 12.455094L10.257448, 12.455094"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.666539, 14.540921L10.257448, 14.540921"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.858381, 12.455094L17.176563, 12.455094"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.858381, 9.847811L17.176563, 9.847811"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.858381, 7.240528L17.176563, 7.240528"));

                // All nine parts go into one PathIcon with the shared 0 and 24 arguments.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is cached under the constant "CrmAccounts" key.
                _iconsByKey["CrmAccounts"] = pathIcon;
            }

            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm Tasks buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmTasksIcon()
        {
            // The icon is looked up under "CrmTasks", which is unrelated to the theme-keyed
            // "Taskscheck" and "TasksUnchecked" entries.
            var pathIcon = CheckForIcon("CrmTasks");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // This part and the next two share the same start and end x values. Each ends with
                // Z, and only the y value differs between them.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.7271598,6.68620334 L18.4864645,6.68620334 L10.7271598,6.68620334 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.7271598,12.0488598 L18.4864645,12.0488598 L10.7271598,12.0488598 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.7271598,17.4115162 L18.4864645,17.4115162 L10.7271598,17.4115162 Z"));
                // This curved part and the next are built with the same arguments and differ only
                // in their coordinates.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.58097693,13.6254195 C7.45412637,13.6254195 8.16195385,12.917592 8.16195385,12.0444426 C8.16195385,11.1712931 7.45412637,10.4634656 6.58097693,10.4634656 C5.70782748,10.4634656 5,11.1712931 5,12.0444426 C5,12.917592 5.70782748,13.6254195 6.58097693,13.6254195 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6.58097693,18.9836587 C7.45412637,18.9836587 8.16195385,18.2758313 8.16195385,17.4026818 C8.16195385,16.5295324 7.45412637,15.8217049 6.58097693,15.8217049 C5.70782748,15.8217049 5,16.5295324 5,17.4026818 C5,18.2758313 5.70782748,18.9836587 6.58097693,18.9836587 Z"));
                // The sixth part, in comma-separated style, ends without Z and repeats its final
                // point.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.215939, 5.000000L6.497371, 7.810626L5.000000, 6.262550L5.000000, 6.262550"));

                // Six parts are wrapped with 0 and 24.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is stored under "CrmTasks", which matches the lookup.
                _iconsByKey["CrmTasks"] = pathIcon;

            }

            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm Activities buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmActivitiesIcon()
        {
            // The key has no theme suffix even though two parts below carry a color, because that
            // color is fixed rather than taken from a theme.
            var pathIcon = CheckForIcon("CrmActivities");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // The first part uses the 0, true, round cap and round join form used by the line
                // parts below.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.99,4 L18.85,4 C19.3967619,4 19.84,4.59695367 19.84,5.33333333 L19.84,18.6666667 C19.84,19.4030463 19.3967619,20 18.85,20 L4.99,20 C4.4432381,20 4,19.4030463 4,18.6666667 L4,5.33333333 C4,4.59695367 4.4432381,4 4.99,4 Z"));
                // This part uses a fixed color from ColorUtility.CreateColor with the flag false
                // and the shorter constructor that takes no cap or join. The next part repeats
                // these arguments.
                pathList.Add(new PathIconPart(ColorUtility.CreateColor(255, 105, 136, 255), false, "M14.304138, 9.826839L18.304138, 9.826839L18.304138, 18.236097L14.304138, 18.236097"));
                pathList.Add(new PathIconPart(ColorUtility.CreateColor(255, 105, 136, 255), false, "M5.940361, 5.624149L18.304138, 5.624149L18.304138, 8.624149L5.940361, 8.624149"));
                // The four line parts from here on are space-separated single segments. They sit
                // in the list in the order added, which is not sorted by y.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 6.434 12.831 L 12.92 12.831"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 6.434 15.275 L 12.92 15.275"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 6.434 17.72 L 12.92 17.72"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 6.434 10.386 L 12.92 10.386"));

                // Seven parts are wrapped with 0 and 24.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is cached under "CrmActivities", so its fixed colors are baked into the
                // stored instance.
                _iconsByKey["CrmActivities"] = pathIcon;
            }
            return pathIcon;

        }

        /// <summary>
        /// Returns an icon's data for Crm Forms buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmFormsIcon()
        {
            // The icon is looked up under "CrmForms" and built only if that lookup is null.
            var pathIcon = CheckForIcon("CrmForms");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // These three parts share start and end x values and differ only in y. They mirror
                // the three line parts of the tasks icon but are shifted in x and y.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.4839276,6.73263587 L19.2432323,6.73263587 L11.4839276,6.73263587 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.4839276,12.0952923 L19.2432323,12.0952923 L11.4839276,12.0952923 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.4839276,17.4579487 L19.2432323,17.4579487 L11.4839276,17.4579487 Z"));
                // This part and the next two are closed comma-style paths with identical widths
                // that differ only in their y coordinates.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.756768, 5.037670L7.756768, 5.037670L7.756768, 8.046432L4.756768, 8.046432 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.756768, 10.542051L7.756768, 10.542051L7.756768, 13.550814L4.756768, 13.550814 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.756768, 15.953568L7.756768, 15.953568L7.756768, 18.962330L4.756768, 18.962330 Z"));

                // Six parts are wrapped with the usual 0 and 24.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is stored under the same literal used for the lookup.
                _iconsByKey["CrmForms"] = pathIcon;
            }
            return pathIcon;

        }

        /// <summary>
        /// Returns an icon's data for Crm Activity Types buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmActivityTypesIcon()
        {
            // The icon is keyed by "CrmActivityTypes", which is separate from the "CrmActivities"
            // entry.
            var pathIcon = CheckForIcon("CrmActivityTypes");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // This first part repeats the exact comma-style path string of the contacts icon's
                // last part as a separate part instance.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M3.000000, 4.500000L21.000000, 4.500000L21.000000, 19.500000L3.000000, 19.500000 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 3.5 8.106 L 20.5 8.106"));
                // This part and the next two are very short space-separated segments that differ
                // only in x.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 13.515 6.261 L 13.809 6.261"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 16.015 6.261 L 16.309 6.261"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 18.515 6.261 L 18.809 6.261"));
                // The two curved parts are closed with Z and use the same round arguments as the
                // straight parts above.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.7906399,13.8666838 C16.7906399,14.1712694 15.016877,17.2171247 11.7649785,17.2171247 C8.51308003,17.2171247 6.73931721,14.1712694 6.73931721,13.8666838 C6.73931721,13.5620983 8.51308003,10.5162429 11.7649785,10.5162429 C15.016877,10.5162429 16.7906399,13.5620983 16.7906399,13.8666838 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.440199,13.8666838 C13.440199,14.7919639 12.6902586,15.5419043 11.7649785,15.5419043 C10.8396984,15.5419043 10.0897581,14.7919639 10.0897581,13.8666838 C10.0897581,12.9414037 10.8396984,12.1914634 11.7649785,12.1914634 C12.6902586,12.1914634 13.440199,12.9414037 13.440199,13.8666838 Z"));

                // Seven parts are wrapped with 0 and 24.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is cached under "CrmActivityTypes", which matches the lookup.
                _iconsByKey["CrmActivityTypes"] = pathIcon;
            }
            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for File buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetFileIcon()
        {

            // The key "File" is the only one here with no "Crm" or "Tasks" prefix. It is still a
            // fixed key with no theme suffix.
            var pathIcon = CheckForIcon("File");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // The first part passes true with round caps and round joins, like most parts in
                // this class.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M18.8933058,8.04374248 L18.8991885,18.567891 C18.8991885,19.4385305 18.1991474,20.1424935 17.3206643,20.1424935 L6.72004066,20.1424935 C5.84744031,20.1424935 5.14151643,19.4385305 5.14151643,18.567891 L5.13563373,5.20828155 C5.13563373,4.33764209 5.83763581,3.63367911 6.71415797,3.63367911 L14.04204,3.63367911 L18.8933058,8.04374248 Z"));
                // The second part keeps the round cap and round join but passes false, unlike the
                // first part.
                pathList.Add(new PathIconPart(0, false, CPStrokeCap.Round, CPStrokeJoin.Round, "M18.8989925,7.99785742 L15.2791717,7.99785742 C14.6124658,7.99785742 14.0732184,7.50763251 14.0732184,6.90563631 L14.0712575,3.63289475 L18.8989925,7.99785742 Z"));

                // The two parts are wrapped with 0 and 24.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is stored under "File", the same key checked above.
                _iconsByKey["File"] = pathIcon;
            }
            return pathIcon;

        }

        /// <summary>
        /// Returns an icon's data for Crm Lists buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmListsIcon()
        {
            // The seven parts below are built only on a null lookup under "CrmLists".
            var pathIcon = CheckForIcon("CrmLists");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // The first part is a closed path. Its path string is repeated exactly as the
                // first part of the static lists icon.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7,4 L17,4 C18.1045695,4 19,4.8954305 19,6 L19,18 C19,19.1045695 18.1045695,20 17,20 L7,20 C5.8954305,20 5,19.1045695 5,18 L5,6 C5,4.8954305 5.8954305,4 7,4 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 7.223 7.802 L 11.954 7.802"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 7.223 12.256 L 11.954 12.256"));
                // This part and the other two comma-style triangles use the short constructor with
                // false and no cap or join. They are interleaved with the round line parts in the
                // list rather than grouped.
                pathList.Add(new PathIconPart(0, false, "M15.710378, 9.010217L14.062732, 7.146434L17.358025, 7.146434"));
                pathList.Add(new PathIconPart(0, false, "M15.710378, 13.464268L14.062732, 11.600485L17.358025, 11.600485"));
                // The third line part is added after two triangle parts, so list order does not
                // follow vertical position.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 7.223 16.256 L 11.954 16.256"));
                pathList.Add(new PathIconPart(0, false, "M15.710378, 17.464268L14.062732, 15.600485L17.358025, 15.600485"));

                // All seven parts are wrapped in the order added.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is cached under "CrmLists".
                _iconsByKey["CrmLists"] = pathIcon;
            }
            return pathIcon;
        }

        /// <summary>
        /// Returns an icon's data for Crm Static Lists buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetCrmStaticListsIcon()
        {
            // This icon is keyed separately from "CrmLists", even though its first part reuses the
            // same outline string.
            var pathIcon = CheckForIcon("CrmStaticLists");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // This is the same path string as the lists icon's first part, built as a new part
                // for this icon.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7,4 L17,4 C18.1045695,4 19,4.8954305 19,6 L19,18 C19,19.1045695 18.1045695,20 17,20 L7,20 C5.8954305,20 5,19.1045695 5,18 L5,6 C5,4.8954305 5.8954305,4 7,4 Z"));
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 9.368 5.78 L 14.569 5.78"));
                // One part holds two subpaths joined by "Z M", following the same pattern as the
                // people icon.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.08917395,17.7561131 L8.08917395,15.8656472 C8.08917395,14.8236961 8.96381108,13.9751812 10.0427307,13.9751812 L13.9572693,13.9751812 C15.0363505,13.9751812 15.910826,14.8215717 15.910826,15.8656472 L15.910826,17.7561131 L8.08917395,17.7561131 Z M14.0704373,10.3847491 C14.0704373,11.4902877 13.1435194,12.3864189 12,12.3864189 C10.8564806,12.3864189 9.92956268,11.4902877 9.92956268,10.3847491 C9.92956268,9.27921049 10.8564806,8.38307928 12,8.38307928 C13.1435194,8.38307928 14.0704373,9.27921049 14.0704373,10.3847491 Z"));

                // Three parts are wrapped with 0 and 24.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is stored under "CrmStaticLists", which matches the lookup.
                _iconsByKey["CrmStaticLists"] = pathIcon;
            }
            return pathIcon;

        }

        /// <summary>
        /// Returns an icon's data for an Email buttons and icons.
        /// </summary>
        /// <returns>An icon's path data.</returns>
        public PathIcon GetEmailIcon()
        {

            // The icon is looked up under "Email" and built only when nothing is stored under that
            // key.
            var pathIcon = CheckForIcon("Email");
            if (pathIcon == null)
            {
                CPList pathList = new CPList();
                // The first part is closed with Z. Both parts use the 0, true, round cap and round
                // join form.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5,6 L19,6 C19.5522847,6 20,6.44771525 20,7 L20,17 C20,17.5522847 19.5522847,18 19,18 L5,18 C4.44771525,18 4,17.5522847 4,17 L4,7 C4,6.44771525 4.44771525,6 5,6 Z"));
                // The second path ends without Z, so it stays open while the first part is closed.
                pathList.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M20,6.80000019 L12.811108,13.9888922 C12.3631454,14.4368548 11.6354685,14.4354687 11.188892,13.9888922 L4,6.80000019"));

                // The two parts are wrapped with the shared 0 and 24 arguments.
                pathIcon = new PathIcon(0, 24, pathList);
                // The icon is cached under "Email", the same literal passed to CheckForIcon.
                _iconsByKey["Email"] = pathIcon;
            }
            // This returns either the cached icon or the one just built and stored.
            return pathIcon;
        }

        #endregion // Public 

        #endregion // Members
    }

}
