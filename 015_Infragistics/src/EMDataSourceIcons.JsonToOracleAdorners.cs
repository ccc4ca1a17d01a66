/*
 * Supplies small data-source adorner icons as PathIcon objects, each built from a CPList of
 * PathIconPart entries that pair a colour value with a shape string. Every getter follows the same
 * path: it asks CheckForIcon for a key, and only when that returns null does it build the parts,
 * wrap them in a PathIcon, store that in _iconsByKey and return it. In each method the string
 * given to CheckForIcon is the same as the one used to index _iconsByKey, so a change to one key
 * must be made to the other. Only the JSON getter depends on a theme; the rest use fixed keys and
 * fixed colour values.
 */
using System.Windows.Media;
using Infragistics;
using System.Windows;

namespace Infragistics
{
    public partial class EMDataSourceIcons : PathIconsBase
    {

        /// <summary>
        /// Builds each icon once and stores it in _iconsByKey, and later calls return the cached
        /// instance. The cache key includes the theme's name, so each theme gets its own PathIcon
        /// built with that theme's foreground colour.
        /// </summary>
        public PathIcon GetJsonAdornerIcon(string contextId)
        {
            // The theme is resolved before the lookup because its Name is part of the key. The
            // contextId is used here only to pick that theme.
            var theme = ThemeManager.Theme(contextId);

            // Worked key: a theme whose Name is "Dark" gives "JsonAdornerDark", so each theme name
            // gets a separate entry from the fixed-key icons below.
            var icon = CheckForIcon("JsonAdorner" + theme.Name);

            // Construction happens only on a null result. Any non-null value from CheckForIcon
            // skips the whole block and is returned as is.
            if (icon == null)
            {
                // The first part added uses the same descriptor string that every getter in this
                // file uses for its first part. Only its colour differs between getters.
                var icons = new CPList();
                // Unlike the other getters, this first part takes its colour from the theme's
                // ForegroundColor rather than a fixed number. Without the theme name in the key, a
                // part built with one theme's colour could be reused for another theme.
                icons.Add(new PathIconPart(theme.ForegroundColor.Color /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                // The next four parts all use colour value -1 and the same false flag. Each is an
                // SVG-style path made of M, H, V, C and Z commands.
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M14.2055 10.5H13.5238L12.516 8.73047V10.5H11.8305V7.65625H12.516L13.5219 9.42578V7.65625H14.2055V10.5Z"));
                // This path holds two subpaths, started by separate M commands, so one part
                // carries both outlines.
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M11.277 9.13672C11.277 9.41406 11.2255 9.65951 11.1227 9.87305C11.0198 10.0866 10.8733 10.2513 10.6832 10.3672C10.4944 10.4818 10.2789 10.5391 10.0367 10.5391C9.79453 10.5391 9.57969 10.4837 9.39219 10.373C9.20469 10.2611 9.0582 10.1016 8.95273 9.89453C8.84857 9.6875 8.79388 9.44987 8.78867 9.18164V9.02148C8.78867 8.74284 8.83945 8.4974 8.94102 8.28516C9.04388 8.07161 9.19036 7.9069 9.38047 7.79102C9.57187 7.67513 9.78932 7.61719 10.0328 7.61719C10.2737 7.61719 10.4885 7.67448 10.6773 7.78906C10.8661 7.90365 11.0126 8.06706 11.1168 8.2793C11.2223 8.49023 11.2757 8.73242 11.277 9.00586V9.13672ZM10.5797 9.01758C10.5797 8.73503 10.5322 8.52083 10.4371 8.375C10.3434 8.22786 10.2086 8.1543 10.0328 8.1543C9.68906 8.1543 9.50742 8.41211 9.48789 8.92773L9.48594 9.13672C9.48594 9.41536 9.53216 9.62956 9.62461 9.7793C9.71706 9.92904 9.85443 10.0039 10.0367 10.0039C10.2099 10.0039 10.3434 9.93034 10.4371 9.7832C10.5309 9.63607 10.5784 9.42448 10.5797 9.14844V9.01758Z"));
                // A single subpath built mostly from C curves, spanning roughly x 6.075 to 8.317
                // within the shared coordinate space.
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M7.63164 9.74414C7.63164 9.64388 7.59583 9.56576 7.52422 9.50977C7.45391 9.45378 7.32956 9.39583 7.15117 9.33594C6.97279 9.27604 6.82695 9.2181 6.71367 9.16211C6.34518 8.98112 6.16094 8.73242 6.16094 8.41602C6.16094 8.25846 6.20651 8.11979 6.29766 8C6.3901 7.87891 6.52031 7.78516 6.68828 7.71875C6.85625 7.65104 7.04505 7.61719 7.25469 7.61719C7.45911 7.61719 7.64206 7.65365 7.80352 7.72656C7.96628 7.79948 8.09258 7.90365 8.18242 8.03906C8.27227 8.17318 8.31719 8.32682 8.31719 8.5H7.63359C7.63359 8.38411 7.59779 8.29427 7.52617 8.23047C7.45586 8.16667 7.36016 8.13477 7.23906 8.13477C7.11667 8.13477 7.01966 8.16211 6.94805 8.2168C6.87773 8.27018 6.84258 8.33854 6.84258 8.42188C6.84258 8.49479 6.88164 8.5612 6.95977 8.62109C7.03789 8.67969 7.17526 8.74089 7.37187 8.80469C7.56849 8.86719 7.72995 8.9349 7.85625 9.00781C8.16354 9.1849 8.31719 9.42904 8.31719 9.74023C8.31719 9.98893 8.22344 10.1842 8.03594 10.3262C7.84844 10.4681 7.59128 10.5391 7.26445 10.5391C7.03398 10.5391 6.825 10.498 6.6375 10.416C6.4513 10.3327 6.31068 10.2194 6.21562 10.0762C6.12187 9.93164 6.075 9.76562 6.075 9.57812H6.7625C6.7625 9.73047 6.80156 9.8431 6.87969 9.91602C6.95911 9.98763 7.08737 10.0234 7.26445 10.0234C7.37773 10.0234 7.46693 9.99935 7.53203 9.95117C7.59844 9.90169 7.63164 9.83268 7.63164 9.74414Z"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M4.84766 7.65625H5.53125V9.60742C5.53125 9.78841 5.48893 9.94987 5.4043 10.0918C5.32096 10.2337 5.20378 10.3438 5.05273 10.4219C4.90299 10.5 4.73568 10.5391 4.55078 10.5391C4.24089 10.5391 4 10.4609 3.82812 10.3047C3.65625 10.1484 3.57031 9.92708 3.57031 9.64062H4.25781C4.25781 9.77083 4.27995 9.86523 4.32422 9.92383C4.36979 9.98242 4.44531 10.0117 4.55078 10.0117C4.64583 10.0117 4.71875 9.97656 4.76953 9.90625C4.82161 9.83464 4.84766 9.73503 4.84766 9.60742V7.65625Z"));

                // Every getter in this file passes 0 and 18 for these two arguments. Changing them
                // here alone would set this icon apart from all the others.
                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                // The same key as the one passed to CheckForIcon.
                _iconsByKey["JsonAdorner" + theme.Name] = icon;
            }

            // The caller gets either the instance returned by CheckForIcon or the one just written
            // to _iconsByKey.
            return icon;
        }

        /// <summary>
        /// Takes no context, so the key is the fixed string "LinkedInAdsAdorner" and the same parts
        /// are produced for every caller and theme.
        /// </summary>
        public PathIcon GetLinkedInAdsAdornerIcon()
        {
            // The lookup key must match the string used to store the icon further down.
            var icon = CheckForIcon("LinkedInAdsAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                // -16095550 and the other numbers passed as colours are fixed values, so this icon
                // does not follow the theme's foreground colour.
                icons.Add(new PathIconPart(-16095550 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                // This getter passes CPFillRule.NonZero through a constructor overload.
                // GetLinkedInOrganicAdornerIcon does not use that overload, although its path
                // string is identical to this one.
                icons.Add(new PathIconPart(-1 /* color */, false, CPFillRule.NonZero,
                    "M6.39847 5.20341C6.39835 4.53867 5.85937 3.99988 5.19462 4C4.52988 4.00012 3.99109 4.5391 3.99121 5.20385C3.99133 5.86859 4.53031 6.40738 5.19506 6.40726C5.51428 6.4072 5.8204 6.28034 6.04609 6.05457C6.27177 5.82881 6.39853 5.52264 6.39847 5.20341ZM11.5189 7.15415C12.9534 7.15415 13.5895 7.79796 13.8489 8.77848L13.8744 8.8811L13.8973 8.98605L13.9177 9.09325C13.9209 9.1113 13.924 9.12944 13.927 9.14767L13.944 9.2581L13.9587 9.3706L13.9712 9.48508C13.9732 9.50433 13.975 9.52365 13.9768 9.54305L13.9864 9.66037L13.9941 9.77949L14.0001 9.90033L14.0044 10.0228L14.0072 10.1469L14.0087 10.3357L14.0078 14H11.9337L11.9336 10.6681L11.932 10.4999L11.9287 10.3743L11.9249 10.2902L11.9196 10.2062L11.9126 10.1226L11.9035 10.0397C11.9018 10.0259 11.9 10.0122 11.8981 9.99854L11.8856 9.91716C11.7979 9.40597 11.5509 8.98023 10.855 8.98023C10.089 8.98023 9.78304 9.40455 9.66986 9.9621L9.65394 10.0489L9.64084 10.1375C9.63496 10.1823 9.63005 10.2277 9.62601 10.2735L9.61902 10.3658C9.61804 10.3813 9.61714 10.3968 9.61632 10.4123L9.61236 10.5061L9.60961 10.648L9.60945 13.9998H7.53534V7.3203H9.52648V8.23312H9.55435C9.96036 7.53893 10.7153 7.12432 11.5189 7.15415ZM6.23211 7.3203V14H4.15584V7.3203H6.23211Z"));
                // The third part uses colour value 0, the only part in this file with that value.
                // It appears only in this variant, which is what separates it from the
                // LinkedInOrganic icon.
                icons.Add(new PathIconPart(0 /* color */, false, CPFillRule.NonZero,
                    "M7.38052 11.7795H14.4255C14.8146 11.7795 15.13 12.023 15.13 12.3235V14.6306C15.13 14.9311 14.8146 15.1746 14.4255 15.1746H7.38052C6.99144 15.1746 6.67603 14.9311 6.67603 14.6306V12.3235C6.67603 12.023 6.99144 11.7795 7.38052 11.7795Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                // The interpolated string has no placeholders, so it equals the plain literal
                // passed to CheckForIcon above.
                _iconsByKey[$"LinkedInAdsAdorner"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Shares its background colour and foreground path string with GetLinkedInAdsAdornerIcon,
        /// but has two parts instead of three and no fill-rule argument. The two icons are cached
        /// under different keys, so neither getter returns the other's instance.
        /// </summary>
        public PathIcon GetLinkedInOrganicAdornerIcon()
        {
            var icon = CheckForIcon("LinkedInOrganicAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                icons.Add(new PathIconPart(-16095550 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M6.39847 5.20341C6.39835 4.53867 5.85937 3.99988 5.19462 4C4.52988 4.00012 3.99109 4.5391 3.99121 5.20385C3.99133 5.86859 4.53031 6.40738 5.19506 6.40726C5.51428 6.4072 5.8204 6.28034 6.04609 6.05457C6.27177 5.82881 6.39853 5.52264 6.39847 5.20341ZM11.5189 7.15415C12.9534 7.15415 13.5895 7.79796 13.8489 8.77848L13.8744 8.8811L13.8973 8.98605L13.9177 9.09325C13.9209 9.1113 13.924 9.12944 13.927 9.14767L13.944 9.2581L13.9587 9.3706L13.9712 9.48508C13.9732 9.50433 13.975 9.52365 13.9768 9.54305L13.9864 9.66037L13.9941 9.77949L14.0001 9.90033L14.0044 10.0228L14.0072 10.1469L14.0087 10.3357L14.0078 14H11.9337L11.9336 10.6681L11.932 10.4999L11.9287 10.3743L11.9249 10.2902L11.9196 10.2062L11.9126 10.1226L11.9035 10.0397C11.9018 10.0259 11.9 10.0122 11.8981 9.99854L11.8856 9.91716C11.7979 9.40597 11.5509 8.98023 10.855 8.98023C10.089 8.98023 9.78304 9.40455 9.66986 9.9621L9.65394 10.0489L9.64084 10.1375C9.63496 10.1823 9.63005 10.2277 9.62601 10.2735L9.61902 10.3658C9.61804 10.3813 9.61714 10.3968 9.61632 10.4123L9.61236 10.5061L9.60961 10.648L9.60945 13.9998H7.53534V7.3203H9.52648V8.23312H9.55435C9.96036 7.53893 10.7153 7.12432 11.5189 7.15415ZM6.23211 7.3203V14H4.15584V7.3203H6.23211Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                _iconsByKey[$"LinkedInOrganicAdorner"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Three foreground parts in colour -1 sit on a -9287457 background. Each is a closed
        /// polygon made only of straight segments (V and L commands), with no curves.
        /// </summary>
        public PathIcon GetMarketoAdornerIcon()
        {
            var icon = CheckForIcon("MarketoAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                icons.Add(new PathIconPart(-9287457 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                // The three polygons are added from right to left: the first spans x 10.5569 to
                // 12.8541, the last x 5.14575 to 6.55615.
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M10.5569 4.5V13.5L12.8541 11.6637V5.74981L10.5569 4.5Z"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M9.48865 11.538L7.62442 12.3479V5.27502L9.48865 5.82661V11.538Z"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M5.14575 11.3285L6.55615 10.9585V6.44104L5.14575 6.21761V11.3285Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                _iconsByKey[$"MarketoAdorner"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Unlike most fixed-colour getters, whose foreground parts use -1, this one gives its only
        /// foreground part the colour -11149431, on a -16777216 background.
        /// </summary>
        public PathIcon GetMongodbAdornerIcon()
        {
            var icon = CheckForIcon("MongodbAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                icons.Add(new PathIconPart(-16777216 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                // One part with two subpaths: the second M command starts a separate subpath
                // within the same part.
                icons.Add(new PathIconPart(-11149431 /* color */, false,
                    "M8.13144 5.11444C8.55091 4.61676 8.91241 4.1109 8.98634 4.00584C8.99412 3.99805 9.0058 3.99805 9.01358 4.00584C9.08751 4.1109 9.449 4.61676 9.86847 5.11444C13.4709 9.70917 9.30114 12.8097 9.30114 12.8097L9.26612 12.833C9.23499 13.3116 9.15716 14 9.15716 14H8.84626C8.84626 14 8.76843 13.3151 8.7373 12.833L8.70228 12.8058C8.69839 12.8097 4.52897 9.70917 8.13144 5.11444ZM8.76493 12.4984C8.81552 12.5801 9.0019 12.7396 9.0019 12.7396C9.0019 12.7396 9.18829 12.5801 9.23888 12.4984V12.4906L9.01358 7.48768C9.01358 7.47212 8.99023 7.47212 8.99023 7.48768L8.76493 12.4906V12.4984Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                _iconsByKey[$"MongodbAdorner"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// This getter has the most parts in the file, seven, each with its own fixed colour. After
        /// the background come two groups of three paths, each group ending with a path built only
        /// of C curves.
        /// </summary>
        public PathIcon GetMultipleDatasourcesAdornerIcon()
        {
            var icon = CheckForIcon("MultipleDatasourcesAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                icons.Add(new PathIconPart(-1446925 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                // The first group spans x 8.48926 to 14.275. Its three parts have upper edges at y
                // 8.53284, 6.12213 and about 5.158.
                icons.Add(new PathIconPart(-12363872 /* color */, false,
                    "M14.275 8.53284H8.48926V10.9436C8.48926 11.4761 9.78444 11.9078 11.3821 11.9078C12.9798 11.9078 14.275 11.4761 14.275 10.9436V8.53284Z"));
                icons.Add(new PathIconPart(-10521662 /* color */, false,
                    "M14.275 6.12213H8.48926V8.53285C8.48926 9.06541 9.78444 9.49714 11.3821 9.49714C12.9798 9.49714 14.275 9.06541 14.275 8.53285V6.12213Z"));
                icons.Add(new PathIconPart(-8679724 /* color */, false,
                    "M14.275 6.12694C14.275 6.66215 12.9798 7.09603 11.3821 7.09603C9.78444 7.09603 8.48926 6.66215 8.48926 6.12694C8.48926 5.59172 9.78444 5.15784 11.3821 5.15784C12.9798 5.15784 14.275 5.59172 14.275 6.12694Z"));
                // The second group spans x 3.7251 to 11.4394, so the two groups overlap between x
                // 8.48926 and 11.4394. It is added after the first group.
                icons.Add(new PathIconPart(-11243564 /* color */, false,
                    "M11.4394 9H3.7251V12.2143C3.7251 12.9244 5.452 13.5 7.58225 13.5C9.71249 13.5 11.4394 12.9244 11.4394 12.2143V9Z"));
                icons.Add(new PathIconPart(-9860865 /* color */, false,
                    "M11.4394 5.78564H3.7251V8.99993C3.7251 9.71002 5.452 10.2857 7.58225 10.2857C9.71249 10.2857 11.4394 9.71002 11.4394 8.99993V5.78564Z"));
                icons.Add(new PathIconPart(-6113537 /* color */, false,
                    "M11.4394 5.79213C11.4394 6.50576 9.71249 7.08426 7.58224 7.08426C5.452 7.08426 3.7251 6.50576 3.7251 5.79213C3.7251 5.07851 5.452 4.5 7.58224 4.5C9.71249 4.5 11.4394 5.07851 11.4394 5.79213Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                _iconsByKey[$"MultipleDatasourcesAdorner"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Two foreground parts, both -1, on a -14382418 background. The second is a small closed
        /// shape made of three C curves and one short L segment.
        /// </summary>
        public PathIcon GetMysqlAdornerIcon()
        {
            var icon = CheckForIcon("MysqlAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                icons.Add(new PathIconPart(-14382418 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                // A single long subpath with no second M, ending at a point close to where the
                // closing segment returns.
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M14.5074 14.0611C14.0504 13.2149 13.2433 12.877 12.5875 12.3473C13.0921 12.2014 13.6902 12.2063 14.1438 11.9603C13.561 11.0026 12.3242 10.4532 11.4747 10.058C10.2175 7.69159 9.43766 4.87092 5.78658 4.47898C5.16306 3.87877 3.97718 3.57702 3.63399 4.04276C3.33837 4.35434 3.47769 4.87748 4.00607 5.43505C4.62449 6.16154 4.64997 7.21273 5.30917 7.93758C4.16917 10.4319 6.43389 12.7163 6.65305 10.427C6.76858 10.8763 8.48964 12.6179 8.48964 12.0817C7.62146 11.3552 7.10158 10.2187 6.68533 9.30527C6.15866 9.28068 6.02614 10.2991 5.97007 10.7763C4.61769 9.50043 6.37103 8.17373 5.51475 7.38984C4.9286 6.76995 5.02545 5.79092 4.41722 5.15299C4.04174 4.75449 3.66118 4.08868 4.46649 4.41666C4.95579 4.51178 5.24631 4.98899 5.72202 5.01687C7.69792 5.14807 9.27116 6.83227 9.95245 8.44267C11.281 11.7078 11.3524 10.0121 13.3589 11.7176C9.82502 11.8521 13.2858 13.3936 14.3732 14.1611C14.4394 14.2267 14.5549 14.1431 14.5074 14.0627V14.0611Z"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M6.02953 5.63843C5.93609 5.61547 5.81546 5.62531 5.73561 5.67123C5.89361 5.86146 6.05502 6.07793 6.15356 6.30916C6.42539 6.15172 6.30816 5.7237 6.03123 5.64007L6.02953 5.63843Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                _iconsByKey[$"MysqlAdorner"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Four foreground parts in colour -1 share the bottom edge y 12.9919 and differ only in
        /// their top edge and x position.
        /// </summary>
        public PathIcon GetNumbersAdornerIcon()
        {
            var icon = CheckForIcon("NumbersAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                icons.Add(new PathIconPart(-11678132 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                // Tops in the order added are 10.7653, 8.8246, 5.00806 and 7.44473. Each part is
                // 1.8322 wide (6.44108 - 4.60889), and the next starts about 0.4845 further right
                // (6.92558 - 6.44108).
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M4.60889 11.1562C4.60889 10.9403 4.8258 10.7653 5.09338 10.7653H5.95659C6.22417 10.7653 6.44108 10.9403 6.44108 11.1562V12.6011C6.44108 12.8169 6.22417 12.9919 5.95659 12.9919H5.09338C4.8258 12.9919 4.60889 12.8169 4.60889 12.6011V11.1562Z"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M6.92558 9.21549C6.92558 8.99961 7.1425 8.8246 7.41008 8.8246H8.27328C8.54086 8.8246 8.75778 8.99961 8.75778 9.21549V12.6011C8.75778 12.8169 8.54086 12.9919 8.27328 12.9919H7.41008C7.1425 12.9919 6.92558 12.8169 6.92558 12.6011V9.21549Z"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M9.24227 5.39895C9.24227 5.18306 9.45919 5.00806 9.72677 5.00806H10.59C10.8576 5.00806 11.0745 5.18307 11.0745 5.39895V12.6011C11.0745 12.8169 10.8576 12.9919 10.59 12.9919H9.72677C9.45919 12.9919 9.24227 12.8169 9.24227 12.6011V5.39895Z"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M11.559 7.83562C11.559 7.61974 11.7759 7.44473 12.0435 7.44473H12.9067C13.1742 7.44473 13.3912 7.61974 13.3912 7.83562V12.6011C13.3912 12.8169 13.1742 12.9919 12.9067 12.9919H12.0435C11.7759 12.9919 11.559 12.8169 11.559 12.6011V7.83562Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                _iconsByKey[$"NumbersAdorner"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Three parts on a -30464 background. The second and third paths each hold several
        /// subpaths joined by Z and a fresh M.
        /// </summary>
        public PathIcon GetOdataAdornerIcon()
        {
            var icon = CheckForIcon("OdataAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                icons.Add(new PathIconPart(-30464 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                // Three H/V rectangles from x 3.88745 to 8.42185, plus a fourth subpath made of C
                // curves centred near (6.15465, 11.834).
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M8.42185 5.0324H3.88745V3.8988H8.42185V5.0324ZM3.88745 6.92173H8.42185V5.78813H3.88745V6.92173ZM3.88745 8.81107H8.42185V7.67747H3.88745V8.81107ZM6.15465 9.5668C4.9025 9.5668 3.88745 10.5819 3.88745 11.834C3.88745 13.0861 4.9025 14.1012 6.15465 14.1012C7.4068 14.1012 8.42185 13.0861 8.42185 11.834C8.42185 10.5819 7.4068 9.5668 6.15465 9.5668Z"));
                // Four H/V rectangles from x 9.57788 to 14.1123, one per row matching the rows of
                // the part above it.
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M9.57788 5.0324H14.1123V3.8988H9.57788V5.0324ZM14.1123 6.92173H9.57788V5.78813H14.1123V6.92173ZM9.57788 8.81107H14.1123V7.67747H9.57788V8.81107ZM9.57788 10.7004H14.1123V9.5668H9.57788V10.7004Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                _iconsByKey[$"OdataAdorner"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Two parts: a -2471366 background and one -1 path with two subpaths. The second subpath
        /// spans x 5.55466 to 12.4454, inside the outer one's 3.97852 to 14.0213.
        /// </summary>
        public PathIcon GetOracleAdornerIcon()
        {
            var icon = CheckForIcon("OracleAdorner");

            if (icon == null)
            {
                var icons = new CPList();
                icons.Add(new PathIconPart(-2471366 /* color */, false,
                    "R2, 2, 14, 14, 2, 0"));
                icons.Add(new PathIconPart(-1 /* color */, false,
                    "M3.97852 8.97858C3.97852 7.18319 5.42115 5.75732 7.22919 5.75732H10.7709C12.5787 5.75732 14.0213 7.1832 14.0213 8.97858C14.0213 10.7704 12.5828 12.2426 10.7709 12.2426H7.22919C5.417 12.2426 3.97852 10.7704 3.97852 8.97858ZM7.31544 7.27929C6.35208 7.27929 5.55466 8.04239 5.55466 8.97859C5.55466 9.92118 6.35861 10.7206 7.31544 10.7206H10.6847C11.6417 10.7206 12.4454 9.9212 12.4454 8.97859C12.4454 8.04237 11.6483 7.27929 10.6847 7.27929H7.31544Z"));

                icon = new PathIcon( /* viewBoxWidth */0, /* viewBoxHeight */ 18, icons);
                // Stored under the same fixed key that CheckForIcon was given at the top of this
                // method.
                _iconsByKey[$"OracleAdorner"] = icon;
            }

            return icon;
        }
    }
}
