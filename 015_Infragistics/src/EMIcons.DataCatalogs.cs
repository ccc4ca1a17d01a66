/*
 * Builds vector icons from path data and caches each one under a fixed string key, so a getter
 * does the building work only when the base-class lookup has nothing for that key. Every getter
 * follows the same steps: ask base.CheckForIcon with its key, and return a non-null result
 * unchanged. On null it fills a new CPList with PathIconPart objects, wraps the list in a PathIcon
 * constructed with 0 and 24, stores that icon in the shared _iconsByKey under the same key, and
 * returns it. The getters share only _iconsByKey and need no call order among themselves. Several
 * Open/Close pairs reuse the same body parts and differ only in their first part.
 */
namespace Infragistics
{
    public  partial class EMIcons : Infragistics.PathIconsBase
    {
        /// <summary>
        /// Gives the camera icon. The first part is one closed outline, and the second is a closed
        /// circle: its four curve end points (12,16), (15.5,12.5), (12,9) and (8.5,12.5) put the
        /// center at (12,12.5) with radius 3.5.
        /// </summary>
        public  Infragistics.PathIcon GetCameraIcon()
        {
            // The same "Camera" literal is used for the store below. If the two strings ever
            // differ, this lookup keeps returning null and the icon is rebuilt on every call.
            PathIcon icon = base.CheckForIcon("Camera");
            // Only a null result leads to building. An icon already registered for the key is
            // returned as is, so every caller of a cached key gets that same instance.
            if (icon == null)
            {
                // A new list is made for each build, so no two icons share a parts list.
                CPList parts = new CPList();
                // This overload takes three arguments, with no stroke cap or join. The Datasource
                // and DataCatalog getters use it too, and the other getters here pass
                // CPStrokeCap.Round and CPStrokeJoin.Round.
                parts.Add(new PathIconPart(0, true, "M18.8868206,6.73178269 L15.344006,6.73178269 L15.022338,6.08165257 C14.6939687,5.41899805 14.0282949,5 13.3000745,5 L10.8071482,5 C10.0789278,5 9.41325391,5.41899805 9.08600149,6.08165257 L8.76433358,6.73178269 L5.11317945,6.73178269 C3.94713328,6.73178269 3,7.69616135 3,8.88597918 L3,16.8458035 C3,18.0356213 3.94713328,19 5.11317945,19 L18.8868206,19 C20.0528667,19 21,18.0356213 21,16.8458035 L21,8.88597918 C21,7.69616135 20.0528667,6.73178269 18.8868206,6.73178269 Z"));
                // Parts are added in sequence, and this circle comes after the outline above.
                parts.Add(new PathIconPart(0, true, "M12,16 C13.9329966,16 15.5,14.4329966 15.5,12.5 C15.5,10.5670034 13.9329966,9 12,9 C10.0670034,9 8.5,10.5670034 8.5,12.5 C8.5,14.4329966 10.0670034,16 12,16 Z"));
                // Every getter here passes the same 0 and 24 to PathIcon, so all these icons are
                // built the same way apart from their parts.
                icon = new PathIcon(0, 24, parts);
                // Stores by indexer, which adds a new entry or replaces an existing one under the
                // key. It runs only after the lookup returned null, so it does not replace an icon
                // that lookup found.
                _iconsByKey["Camera"] = icon;
            }
            // Returns either the found icon or the one just built and stored.
            return icon;
        }

        /// <summary>
        /// Gives the photo gallery icon from three parts, all with round caps and joins. The first
        /// part holds two closed subpaths, each ending in Z before the next M.
        /// </summary>
        public  Infragistics.PathIcon GetPhotoGalleryIcon()
        {
            PathIcon icon = base.CheckForIcon("PhotoGallery");
            if (icon == null)
            {
                CPList parts = new CPList();
                // In the first subpath, the end points (17.54,7.66) through (2,20.90) mark a
                // rectangle with corners rounded at radius 1. The second subpath is a tilted shape
                // that runs from about x 5.1 to x 22.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.54,7.66398645 C18.0922847,7.66398645 18.54,8.1117017 18.54,8.66398645 L18.54,19.9039864 C18.54,20.4562712 18.0922847,20.9039864 17.54,20.9039864 L3,20.9039864 C2.44771525,20.9039864 2,20.4562712 2,19.9039864 L2,8.66398645 C2,8.1117017 2.44771525,7.66398645 3,7.66398645 L17.54,7.66398645 Z M6.61901836,3.00555901 L21.0793667,4.52540287 C21.628626,4.58313234 22.0270896,5.07519395 21.9693602,5.62445322 L20.7944602,16.8028793 C20.7367308,17.3521386 20.2446691,17.7506022 19.6954099,17.6928728 L18.5754188,17.574 L18.5764188,8.64326491 C18.5764188,8.13042907 18.1903786,7.70775775 17.6930399,7.64999264 L17.5764188,7.64326491 L5.12541876,7.643 L5.51996801,3.89555244 C5.57769748,3.34629317 6.06975909,2.94782953 6.61901836,3.00555901 Z"));
                // An open polyline with no Z, so it is stroked and not closed back to its start.
                // It starts at (2.64,20.33) and ends at (17.90,20.33).
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M2.63779027,20.3326136 L5.73675628,17.2170882 C5.81977186,17.1304817 5.95417804,17.1249966 6.04397041,17.2043859 L7.23357804,18.2563665 C7.31913492,18.3320029 7.44676431,18.3308481 7.53090936,18.2534796 L11.9569952,14.1893241 C12.050176,14.1038723 12.1939002,14.1125329 12.2766334,14.2092436 L17.9022097,20.3294381"));
                // Draws a closed ring of four cubic curves with no Z. It is centered near
                // (8.01,11.77), about 2.26 wide on each side and 2.30 tall on each side.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.27,11.7715669 C10.27,13.0404166 9.25962607,14.0695012 8.01384632,14.0695012 C6.76763144,14.0695012 5.75725751,13.0404166 5.75725751,11.7715669 C5.75725751,10.5022739 6.76763144,9.47318938 8.01384632,9.47318938 C9.25962607,9.47318938 10.27,10.5022739 10.27,11.7715669"));
                // The three parts above are in the list in the order they were added.
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["PhotoGallery"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the data source icon from three parts. All its curves are centered on x = 12 and
        /// reach from x 5 to x 19, a half-width of 7.
        /// </summary>
        public  Infragistics.PathIcon GetDatasourceIcon()
        {
            PathIcon icon = base.CheckForIcon("Datasource");
            if (icon == null)
            {
                CPList parts = new CPList();
                // This is the only closed part here. It has top and bottom curves at y 3.5 to 6
                // and 18 to 20.5, joined by vertical lines at x 5 and x 19.
                parts.Add(new PathIconPart(0, true, "M5,6 C5,4.61928813 8.13400675,3.5 12,3.5 C15.8659932,3.5 19,4.61928813 19,6 L19,18 C19,19.3807119 15.8659932,20.5 12,20.5 C8.13400675,20.5 5,19.3807119 5,18 L5,6 Z"));
                // Open curve (no Z) from (19,6.14) to (5,6.14) that dips to y 8.64. It sits about
                // 0.14 below the top curve of the closed shape.
                parts.Add(new PathIconPart(0, true, "M19,6.14257812 C19,7.52329 15.8659932,8.64257813 12,8.64257813 C8.13400675,8.64257812 5,7.52329 5,6.14257812"));
                // A second open curve, the same shape as the one above but lower: it runs from
                // (19,12) to (5,12) and dips to 14.5.
                parts.Add(new PathIconPart(0, true, "M19,12 C19,13.3807119 15.8659932,14.5 12,14.5 C8.13400675,14.5 5,13.3807119 5,12"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["Datasource"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the database catalog icon from nine parts. Every part passes -16777216 as its
        /// first argument where the other getters pass 0, and all use round caps and joins.
        /// </summary>
        public  Infragistics.PathIcon GetDbCatalogIcon()
        {
            PathIcon icon = base.CheckForIcon("DbCatalog");
            if (icon == null)
            {
                CPList parts = new CPList();
                // Part of a stack at the left, between x 3 and x 10.72. It is an open path whose
                // last curve ends back at x 10.72, so it draws a left side and top with no closing
                // edge.
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.4269011,13.2608204 C4.00471114,13.0577292 3,12.561104 3,11.9806706 L3,5.36553802 C3,4.60440535 4.72765585,3.9873854 6.85882735,3.9873854 C8.98999885,3.9873854 10.7176547,4.60440535 10.7176547,5.36553802 C10.7176547,6.03459186 10.7176547,6.53638224 10.7176547,6.87090916"));
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.7176547,5.44413579 C10.7176547,6.20526847 8.98999885,6.82228842 6.85882735,6.82228842 C4.72765585,6.82228842 3,6.20526847 3,5.44413579 L3,5.44413579"));
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.48032329,9.9607177 C4.02993644,9.7625413 3,9.26077898 3,8.67310432"));
                // Part of the stack at the right, between x 13 and x 20.72. It is open like the
                // left one, with its own top curve added as the next part.
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13,7 C13,6.66557694 13,4.32262926 13,3.65378315 C13,2.89265047 14.7276559,2.27563052 16.8588273,2.27563052 C18.9899988,2.27563052 20.7176547,2.89265047 20.7176547,3.65378315 L20.7176547,10.2689157 C20.7176547,10.8264516 19.7906497,11.3066611 18.4570803,11.5236727"));
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M20.7176547,3.73238092 C20.7176547,4.49351359 18.9899988,5.11053354 16.8588273,5.11053354 C14.7276559,5.11053354 13,4.49351359 13,3.73238092 L13,3.73238092"));
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M20.7176547,6.96134945 C20.7176547,7.77580314 18.4238122,8.20402464 17,8.19801938"));
                // The one closed part in this icon (ends in Z). It is a front stack between x 7
                // and x 16.74, and the two open curves after it add its inner bands at y 10.39 and
                // 14.47.
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7,10.2911756 C7,9.33059089 9.18038174,8.55188313 11.8700189,8.55188313 C14.5596561,8.55188313 16.7400378,9.33059089 16.7400378,10.2911756 L16.7400378,18.6397794 C16.7400378,19.6003642 14.5596561,20.3790719 11.8700189,20.3790719 C9.18038174,20.3790719 7,19.6003642 7,18.6397794 L7,10.2911756 Z"));
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.7400378,10.3903696 C16.7400378,11.3509543 14.5596561,12.1296621 11.8700189,12.1296621 C9.18038174,12.1296621 7,11.3509543 7,10.3903696 L7,10.3903696"));
                parts.Add(new PathIconPart(-16777216, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.7400378,14.4654775 C16.7400378,15.4260622 14.5596561,16.20477 11.8700189,16.20477 C9.18038174,16.20477 7,15.4260622 7,14.4654775 L7,14.4654775"));
                // This icon also goes through the same PathIcon(0, 24, parts) call. The -16777216
                // value appears only in its parts, not in this call.
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["DbCatalog"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the data catalog icon as a single part built with false, made of several subpaths,
        /// each closed by Z before the next M.
        /// </summary>
        public  Infragistics.PathIcon GetDataCatalogIcon()
        {
            PathIcon icon = base.CheckForIcon("DataCatalog");
            if (icon == null)
            {
                CPList parts = new CPList();
                // The first subpath is an outer frame from x 5 to x 19 and y 4 to y 20, with a
                // cut-in inner edge. The next three subpaths are rounded bars centered at x 9.08,
                // 11.24 and 13.39, each ending at y 16.48 and starting at y 13.77, 11.42 and
                // 13.17.
                parts.Add(new PathIconPart(0, false, "M17.3846154,4 C18.2272037,4 18.9191195,4.63896152 18.9933985,5.45436739 L19,5.6 L19,16.8394031 C19,17.1451808 18.9115664,17.443441 18.7467432,17.6995116 L18.6580216,17.8238706 L17.1048394,19.7948225 C17.0232073,19.8984118 16.9066642,19.9675718 16.7784022,19.9910923 L16.6803707,20 L6.45153811,20 C5.69672305,20 5.07694479,19.4285489 5.00664152,18.6984689 L5,18.5598207 L5,6.34702521 C5,5.10511941 5.97198737,4.08801859 7.20268091,4.00541627 L7.36461467,4 L17.3846154,4 Z M17.3846154,5.06666667 L7.36461467,5.06666667 C6.69819861,5.06666667 6.14955247,5.57020218 6.08357489,6.21606251 L6.07692308,6.34702521 L6.07692308,18.5598207 C6.07692308,18.7406043 6.20558597,18.8909872 6.37613447,18.9257582 L6.45153811,18.9333333 L16.144,18.933 L16.144,8.90773333 L8.71172781,8.90871972 C7.96201018,8.90871972 7.34642097,8.34113125 7.27659289,7.61599023 L7.26999626,7.47828008 C7.26999626,6.73504669 7.84148443,6.12373862 8.57282807,6.05439176 L8.71172781,6.04784044 L16.6826245,6.04784044 C16.9800086,6.04784044 17.221086,6.28662191 17.221086,6.58117378 C17.221086,6.84299766 17.0306051,7.06075604 16.7794136,7.10591439 L16.6826245,7.11450711 L8.71172781,7.11450711 C8.51057829,7.11450711 8.34691934,7.27704929 8.34691934,7.47828008 C8.34691934,7.65435702 8.47222072,7.800813 8.63830053,7.83467579 L8.71172781,7.84205305 L16.6826245,7.84205305 C16.9469659,7.84205305 17.1668181,8.03071989 17.2124107,8.27951904 L17.221086,8.37538638 L17.221,17.912 L17.8090841,17.1675589 C17.8460192,17.1206892 17.8745174,17.0683786 17.8937818,17.0129213 L17.9156535,16.927662 L17.9230769,16.8394031 L17.9230769,5.6 C17.9230769,5.33490332 17.7278042,5.11498066 17.4719566,5.0736471 L17.3846154,5.06666667 Z M9.08491619,13.2397679 C9.37128606,13.2397679 9.60945929,13.4284347 9.65885124,13.6772339 L9.66824952,13.7731012 L9.66824952,16.4821233 C9.66824952,16.7766752 9.40708229,17.0154567 9.08491619,17.0154567 C8.79854632,17.0154567 8.56037309,16.8267898 8.51098114,16.5779907 L8.50158286,16.4821233 L8.50158286,13.7731012 C8.50158286,13.4785493 8.76275009,13.2397679 9.08491619,13.2397679 Z M11.2387623,10.8830002 C11.5251322,10.8830002 11.7633054,11.071667 11.8126974,11.3204662 L11.8220957,11.4163335 L11.8220957,16.4821233 C11.8220957,16.7766752 11.5609284,17.0154567 11.2387623,17.0154567 C10.9523925,17.0154567 10.7142192,16.8267898 10.6648273,16.5779907 L10.655429,16.4821233 L10.655429,11.4163335 C10.655429,11.1217817 10.9165962,10.8830002 11.2387623,10.8830002 Z M13.3926085,12.6337923 C13.6789784,12.6337923 13.9171516,12.8224591 13.9665436,13.0712583 L13.9759418,13.1671256 L13.9759418,16.4821233 C13.9759418,16.7766752 13.7147746,17.0154567 13.3926085,17.0154567 C13.1062386,17.0154567 12.8680654,16.8267898 12.8186734,16.5779907 L12.8092752,16.4821233 L12.8092752,13.1671256 C12.8092752,12.8725738 13.0704424,12.6337923 13.3926085,12.6337923 Z"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["DataCatalog"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the closed-state catalog icon. The first part is a triangle marker, and the other
        /// five parts are round-capped strokes for the body and its bars.
        /// </summary>
        public  Infragistics.PathIcon GetDataCatalogCloseIcon()
        {
            PathIcon icon = base.CheckForIcon("DataCatalogClose");
            if (icon == null)
            {
                CPList parts = new CPList();
                // Triangle with points (-0.023,9), (3.577,12.01) and (-0.023,15). Its base is
                // vertical at x about -0.023, a little left of zero, and its apex lies to the
                // right at larger x.
                parts.Add(new PathIconPart(0, false, "M-0.0229878348, 9L3.57701217, 12.009697L-0.0229878348, 15Z"));
                // Closed body from x 6.25 to x 17.75. The same shape appears in
                // GetDataCatalogOpenIcon moved right by 1.55756, for example 17.532091 + 1.55756 =
                // 19.089651.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.532091,16.8556512 L16.16497272,18.5714281 L16.16497272,18.5714281 L7.062529446,18.5714281 C6.613781824,18.5714281 6.25,18.214098999999997 6.25,17.773311200000002 L6.25,7.02480493 C6.25,6.143229271 6.977563648,5.428571 7.87505889,5.428571 L16.75,5.428571 C17.3022847,5.428570999999999 17.75,5.87628625 17.75,6.428571 L17.75,16.232487 C17.75,16.4588866 17.6731752,16.6785861 17.532091,16.8556512 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.16697833,18.392185400000002 L16.16697833,8.809969729999999 L9.07382921,8.809969729999999 C8.629901199999999,8.809969729999999 8.27002643,8.45647835 8.27002643,8.02042464 C8.27002643,7.58437093 8.629901199999999,7.23087955 9.07382921,7.23087955 L16.16697833,7.23087955 "));
                // In SVG path syntax, a coordinate pair after an M pair is taken as a line-to. So
                // "M9.37,16.07, 9.37,13.68" is a vertical line from y 16.07 up to y 13.68.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9.369473880000001,16.0666407, 9.369473880000001, 13.68242482"));
                // This line runs the same way and is the tallest of the three, ending at y 11.61.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.153581209999999,16.0666407, 11.153581209999999, 11.6082288"));
                // A third vertical line with the same start y. Its top at 13.15 falls between the
                // other two.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.93768854,16.0666407, 12.93768854, 13.14910449"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["DataCatalogClose"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the open-state catalog icon. Its five body parts match GetDataCatalogCloseIcon
        /// moved right by 1.55756 in x, and the first part is a triangle marker turned differently.
        /// </summary>
        public  Infragistics.PathIcon GetDataCatalogOpenIcon()
        {
            PathIcon icon = base.CheckForIcon("DataCatalogOpen");
            if (icon == null)
            {
                CPList parts = new CPList();
                // Triangle with points (5.977,10.782), (2.967,14.382) and (-0.023,10.782). Its
                // base is level at y 10.782, and its apex at the larger y 14.382.
                parts.Add(new PathIconPart(0, false, "M5.97701217, 10.782055L2.96731521, 14.382055L-0.0229878348, 10.782055Z"));
                // Shifted body: the left edge moves from 6.25 to 7.80756 (6.25 + 1.55756), and the
                // right edge from 17.75 to 19.30756.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.089651,16.8556512 L17.72253272,18.5714281 L17.72253272,18.5714281 L8.620089446,18.5714281 C8.171341823999999,18.5714281 7.80756,18.214098999999997 7.80756,17.773311200000002 L7.80756,7.02480493 C7.80756,6.143229271 8.535123647999999,5.428571 9.43261889,5.428571 L18.30756,5.428571 C18.8598447,5.428571000000001 19.30756,5.87628625 19.30756,6.428571 L19.30756,16.232487 C19.30756,16.4588866 19.230735199999998,16.6785861 19.089651,16.8556512 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M17.724538329999998,18.392185400000002 L17.724538329999998,8.809969729999999 L10.63138921,8.809969729999999 C10.1874612,8.809969729999999 9.82758643,8.45647835 9.82758643,8.02042464 C9.82758643,7.58437093 10.1874612,7.23087955 10.63138921,7.23087955 L17.724538329999998,7.23087955 "));
                // Vertical line in M x,y, x,y form. Its x of 10.927 is the closed-state 9.369 plus
                // 1.558, and its y values are the same as in that icon.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.92703388,16.0666407, 10.92703388, 13.68242482"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.71114121,16.0666407, 12.71114121, 11.6082288"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M14.495248539999999,16.0666407, 14.495248539999999, 13.14910449"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["DataCatalogOpen"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the open-state variant whose body mixes a catalog frame with a small stack drawn
        /// inside it. Its parts after the first are identical to those in GetDsCatalogOpenIcon's
        /// partner, GetDsCatalogCloseIcon.
        /// </summary>
        public  Infragistics.PathIcon GetDsCatalogOpenIcon()
        {
            PathIcon icon = base.CheckForIcon("DsCatalogOpen");
            if (icon == null)
            {
                CPList parts = new CPList();
                // Marker triangle at (4.802,11.167), (2.712,13.667) and (0.635,11.167). The path
                // returns to its start twice before Z, which closes it with no extra length.
                // GetDatasourcesOpenIcon and GetMyAnalyticsOpenIcon repeat this same string.
                parts.Add(new PathIconPart(0, false, "M4.802, 11.167L2.712, 13.667L0.635, 11.167L4.802, 11.167L4.802, 11.167Z"));
                // Uses space-separated coordinates ("M 18.09 4.015") where the earlier getters use
                // commas. Both forms are valid path syntax and draw the same.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 18.09 4.015 C 18.893 4.015 19.551 4.621 19.622 5.395 L 19.628 5.533 L 19.628 16.196 C 19.628 16.486 19.544 16.769 19.387 17.012 L 19.303 17.129 L 18.117 18.954 C 18.039 19.053 17.928 19.118 17.806 19.14 L 17.713 19.149 L 8.51 19.149 C 7.792 19.149 7.202 18.607 7.135 17.914 L 7.128 17.783 L 7.128 6.197 C 7.128 5.019 8.054 4.054 9.225 3.975 L 9.379 3.97 L 18.09 4.015 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 17.68 19.149 L 17.68 7.326 L 9.253 7.326 C 8.81 7.326 8.451 6.944 8.451 6.503 C 8.451 6.062 8.81 5.68 9.253 5.68 L 17.68 5.68"));
                // Closed stack inside the frame, between x 9.301 and x 15.794. The two open curves
                // after it add bands at y 10.6 and 13.307.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 9.301 10.534 C 9.301 9.896 10.755 9.379 12.548 9.379 C 14.341 9.379 15.794 9.896 15.794 10.534 L 15.794 16.081 C 15.794 16.719 14.341 17.236 12.548 17.236 C 10.755 17.236 9.301 16.719 9.301 16.081 L 9.301 10.534 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 15.794 10.6 C 15.794 11.238 14.341 11.756 12.548 11.756 C 10.755 11.756 9.301 11.238 9.301 10.6"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 15.794 13.307 C 15.794 13.946 14.341 14.463 12.548 14.463 C 10.755 14.463 9.301 13.946 9.301 13.307"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["DsCatalogOpen"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the closed-state partner of GetDsCatalogOpenIcon. Every part after the first is
        /// the same string as in that getter, so a change to the body must be made in both to keep
        /// the pair matching.
        /// </summary>
        public  Infragistics.PathIcon GetDsCatalogCloseIcon()
        {
            PathIcon icon = base.CheckForIcon("DsCatalogClose");
            if (icon == null)
            {
                CPList parts = new CPList();
                // Marker triangle with a vertical base at x 1.885 (y 9.917 to 14.083) and its apex
                // at (4.385,12.007). GetDatasourcesCloseIcon and GetMyAnalyticsCloseIcon repeat
                // this same string.
                parts.Add(new PathIconPart(0, false, "M1.885, 9.917L4.385, 12.007L1.885, 14.083L1.885, 9.917L1.885, 9.917Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 18.09 4.015 C 18.893 4.015 19.551 4.621 19.622 5.395 L 19.628 5.533 L 19.628 16.196 C 19.628 16.486 19.544 16.769 19.387 17.012 L 19.303 17.129 L 18.117 18.954 C 18.039 19.053 17.928 19.118 17.806 19.14 L 17.713 19.149 L 8.51 19.149 C 7.792 19.149 7.202 18.607 7.135 17.914 L 7.128 17.783 L 7.128 6.197 C 7.128 5.019 8.054 4.054 9.225 3.975 L 9.379 3.97 L 18.09 4.015 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 17.68 19.149 L 17.68 7.326 L 9.253 7.326 C 8.81 7.326 8.451 6.944 8.451 6.503 C 8.451 6.062 8.81 5.68 9.253 5.68 L 17.68 5.68"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 9.301 10.534 C 9.301 9.896 10.755 9.379 12.548 9.379 C 14.341 9.379 15.794 9.896 15.794 10.534 L 15.794 16.081 C 15.794 16.719 14.341 17.236 12.548 17.236 C 10.755 17.236 9.301 16.719 9.301 16.081 L 9.301 10.534 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 15.794 10.6 C 15.794 11.238 14.341 11.756 12.548 11.756 C 10.755 11.756 9.301 11.238 9.301 10.6"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 15.794 13.307 C 15.794 13.946 14.341 14.463 12.548 14.463 C 10.755 14.463 9.301 13.946 9.301 13.307"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["DsCatalogClose"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the open-state stack icon. Its first part is the same marker string as in
        /// GetDsCatalogOpenIcon, and its three body parts are shared with GetDatasourcesCloseIcon.
        /// </summary>
        public  Infragistics.PathIcon GetDatasourcesOpenIcon()
        {
            PathIcon icon = base.CheckForIcon("DatasourcesOpen");
            if (icon == null)
            {
                CPList parts = new CPList();
                // This is the same open-state marker as in the other Open getters, so all three
                // Open icons show the same marker.
                parts.Add(new PathIconPart(0, false, "M4.802, 11.167L2.712, 13.667L0.635, 11.167L4.802, 11.167L4.802, 11.167Z"));
                // Closed stack between x 7.525 and x 18.525, which is 11 wide and centered on x
                // 13.025. Its top curve peaks at y 5.217, and the bottom reaches 18.574.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 7.525 7.181 C 7.525 6.096 9.987 5.217 13.025 5.217 C 16.062 5.217 18.525 6.096 18.525 7.181 L 18.525 16.609 C 18.525 17.694 16.062 18.574 13.025 18.574 C 9.987 18.574 7.525 17.694 7.525 16.609 L 7.525 7.181 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 18.525 7.293 C 18.525 8.378 16.062 9.257 13.025 9.257 C 9.987 9.257 7.525 8.378 7.525 7.293"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 18.525 11.895 C 18.525 12.98 16.062 13.859 13.025 13.859 C 9.987 13.859 7.525 12.98 7.525 11.895"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["DatasourcesOpen"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the closed-state partner of GetDatasourcesOpenIcon. It differs from it only in the
        /// first part, which is the same closed-state marker used by the other Close getters.
        /// </summary>
        public  Infragistics.PathIcon GetDatasourcesCloseIcon()
        {
            PathIcon icon = base.CheckForIcon("DatasourcesClose");
            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, false, "M1.885, 9.917L4.385, 12.007L1.885, 14.083L1.885, 9.917L1.885, 9.917Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 7.525 7.181 C 7.525 6.096 9.987 5.217 13.025 5.217 C 16.062 5.217 18.525 6.096 18.525 7.181 L 18.525 16.609 C 18.525 17.694 16.062 18.574 13.025 18.574 C 9.987 18.574 7.525 17.694 7.525 16.609 L 7.525 7.181 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 18.525 7.293 C 18.525 8.378 16.062 9.257 13.025 9.257 C 9.987 9.257 7.525 8.378 7.525 7.293"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 18.525 11.895 C 18.525 12.98 16.062 13.859 13.025 13.859 C 9.987 13.859 7.525 12.98 7.525 11.895"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["DatasourcesClose"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the open-state bar chart icon. It shows three closed bars with corners rounded at
        /// radius 1, all ending at y 18.25.
        /// </summary>
        public  Infragistics.PathIcon GetMyAnalyticsOpenIcon()
        {
            PathIcon icon = base.CheckForIcon("MyAnalyticsOpen");
            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, false, "M4.802, 11.167L2.712, 13.667L0.635, 11.167L4.802, 11.167L4.802, 11.167Z"));
                // Left bar from x 7.5 to x 11.667, topped at y 11.119. The middle bar starts at
                // the same x 11.667, so the bars touch.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 8.5 11.119 L 10.667 11.119 C 11.219 11.119 11.667 11.567 11.667 12.119 L 11.667 17.25 C 11.667 17.802 11.219 18.25 10.667 18.25 L 8.5 18.25 C 7.948 18.25 7.5 17.802 7.5 17.25 L 7.5 12.119 C 7.5 11.567 7.948 11.119 8.5 11.119 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 12.667 8.356 L 14.833 8.356 C 15.386 8.356 15.833 8.803 15.833 9.356 L 15.833 17.25 C 15.833 17.802 15.386 18.25 14.833 18.25 L 12.667 18.25 C 12.114 18.25 11.667 17.802 11.667 17.25 L 11.667 9.356 C 11.667 8.803 12.114 8.356 12.667 8.356 Z"));
                // Tallest bar, from x 15.833 to x 20 and topped at y 5.75. The bar tops step down
                // from left to right: 11.119, 8.356, 5.75.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 16.833 5.75 L 19 5.75 C 19.552 5.75 20 6.198 20 6.75 L 20 17.25 C 20 17.802 19.552 18.25 19 18.25 L 16.833 18.25 C 16.281 18.25 15.833 17.802 15.833 17.25 L 15.833 6.75 C 15.833 6.198 16.281 5.75 16.833 5.75 Z"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["MyAnalyticsOpen"] = icon;
            }
            return icon;
        }

        /// <summary>
        /// Gives the closed-state partner of GetMyAnalyticsOpenIcon. Its three bar parts are the
        /// same strings, and only the marker differs.
        /// </summary>
        public  Infragistics.PathIcon GetMyAnalyticsCloseIcon()
        {
            PathIcon icon = base.CheckForIcon("MyAnalyticsClose");
            if (icon == null)
            {
                CPList parts = new CPList();
                // This is the same closed-state marker as in GetDsCatalogCloseIcon and
                // GetDatasourcesCloseIcon, so all three Close icons show the same marker.
                parts.Add(new PathIconPart(0, false, "M1.885, 9.917L4.385, 12.007L1.885, 14.083L1.885, 9.917L1.885, 9.917Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 8.5 11.119 L 10.667 11.119 C 11.219 11.119 11.667 11.567 11.667 12.119 L 11.667 17.25 C 11.667 17.802 11.219 18.25 10.667 18.25 L 8.5 18.25 C 7.948 18.25 7.5 17.802 7.5 17.25 L 7.5 12.119 C 7.5 11.567 7.948 11.119 8.5 11.119 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 12.667 8.356 L 14.833 8.356 C 15.386 8.356 15.833 8.803 15.833 9.356 L 15.833 17.25 C 15.833 17.802 15.386 18.25 14.833 18.25 L 12.667 18.25 C 12.114 18.25 11.667 17.802 11.667 17.25 L 11.667 9.356 C 11.667 8.803 12.114 8.356 12.667 8.356 Z"));
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M 16.833 5.75 L 19 5.75 C 19.552 5.75 20 6.198 20 6.75 L 20 17.25 C 20 17.802 19.552 18.25 19 18.25 L 16.833 18.25 C 16.281 18.25 15.833 17.802 15.833 17.25 L 15.833 6.75 C 15.833 6.198 16.281 5.75 16.833 5.75 Z"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["MyAnalyticsClose"] = icon;
            }
            return icon;
        }
    }
}
