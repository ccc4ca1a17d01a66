/*
 * Builds a set of small vector icons on demand and keeps each one after its first build. Every
 * public getter first asks CheckForIcon for its key and returns any non-null result. Otherwise it
 * fills a CPList with PathIconPart entries, wraps the list in a PathIcon, stores that icon in the
 * inherited _iconsByKey under the same key string, and returns it. The getters share nothing but
 * base-class members and can be called in any order, each one touching only its own key.
 */
namespace Infragistics {
    
    public partial class EMDataSourceIcons : Infragistics.PathIconsBase
    {
        /// <summary>
        /// Builds the "DynamicsCRMAdorner" icon from the common base part plus five curved and
        /// straight path parts.
        /// </summary>
        public Infragistics.PathIcon GetDynamicsCRMAdornerIcon()
        {
            // A null result from CheckForIcon is the only signal to build; any non-null icon is
            // returned as is, without checking its parts.
            Infragistics.PathIcon icon = this.CheckForIcon("DynamicsCRMAdorner");
            if ((icon != null))
            {
                return icon;
            }
            // Parts are appended in list order, and every part in this file passes false as its
            // second argument. The first part in all six getters uses the same "R2, 2, 14, 14, 2,
            // 0" string. The remaining strings use SVG path syntax with M, L, C, H, V and Z
            // commands.
            Infragistics.CPList data = new Infragistics.CPList();
            // This base part's integer matches the one in GetGoogleAdsAdornerIcon. Other getters
            // give the same base string a different integer.
            data.Add(new Infragistics.PathIconPart(-1446925, false, "R2, 2, 14, 14, 2, 0"));
            data.Add(new Infragistics.PathIconPart(-16747048, false, "M8.8042 14.0372C11.4621 14.0372 13.6167 11.8826 13.6167 9.22473C13.6167 6.56686 11.4621 4.41223 8.8042 4.41223C6.14633 4.41223 3.9917 6.56686 3.9917 9.22473C3.9917 11.8826 6.14633 14.0372 8.8042 14.0372Z"));
            data.Add(new Infragistics.PathIconPart(-16751692, false, "M8.45923 4.42673C8.5731 4.41735 8.68783 4.41223 8.80427 4.41223C11.4649 4.41223 13.6168 6.56411 13.6168 9.22473C13.6168 9.45848 13.5961 9.68536 13.5618 9.91223H8.45923V4.42673Z"));
            data.Add(new Infragistics.PathIconPart(-16729353, false, "M14.9848 8.81911C14.9848 8.72973 14.9917 8.63348 14.9917 8.53723C14.9917 5.49848 12.5304 3.03723 9.4917 3.03723C9.39545 3.03723 9.30607 3.03723 9.20982 3.04411C8.97607 3.08536 8.8042 3.28473 8.8042 3.52536V9.22473H14.5036C14.7442 9.22473 14.9504 9.04598 14.9848 8.81911Z"));
            data.Add(new Infragistics.PathIconPart(-16737577, false, "M9.22656 6.47473H11.4472C11.7359 6.47473 11.9766 6.70848 11.9766 7.00411V9.22473H9.22656V6.47473Z"));
            data.Add(new Infragistics.PathIconPart(-9702913, false, "M8.8042 6.47473H11.0248C11.3136 6.47473 11.5542 6.70848 11.5542 7.00411V9.22473H8.8042V6.47473Z"));
            // All six getters pass 0 and 18 to the PathIcon constructor, so the icons differ only
            // in their keys and part lists.
            icon = new Infragistics.PathIcon(0, 18, data);
            // The key is the same literal given to CheckForIcon above. If the two strings ever
            // diverge, the built icon is stored under a key the lookup does not ask for.
            this._iconsByKey["DynamicsCRMAdorner"] = icon;
            return icon;
        }
        /// <summary>
        /// Two parts: the base part, then one glyph path built only from straight M, L, H and V
        /// segments and closed with Z.
        /// </summary>
        public Infragistics.PathIcon GetExcelAdornerIcon()
        {
            Infragistics.PathIcon icon = this.CheckForIcon("ExcelAdorner");
            if ((icon != null))
            {
                return icon;
            }
            Infragistics.CPList data = new Infragistics.CPList();
            data.Add(new Infragistics.PathIconPart(-16483268, false, "R2, 2, 14, 14, 2, 0"));
            // The integer -1 appears here and as the glyph colour argument in four other getters.
            data.Add(new Infragistics.PathIconPart(-1, false, "M10.0324 5.99878L9 7.49447L7.96736 5.99878H6.24838L8.14008 8.8191L6 12.0013H9.1217V10.9101H8.28448L8.97103 10.0192L10.2808 12.0013H12L9.8409 8.79187L11.751 5.99878H10.0324Z"));
            icon = new Infragistics.PathIcon(0, 18, data);
            this._iconsByKey["ExcelAdorner"] = icon;
            return icon;
        }
        /// <summary>
        /// One glyph path after the base part, mixing straight H and V runs with cubic C curves.
        /// </summary>
        public Infragistics.PathIcon GetFacebookAdornerIcon()
        {
            Infragistics.PathIcon icon = this.CheckForIcon("FacebookAdorner");
            if ((icon != null))
            {
                return icon;
            }
            Infragistics.CPList data = new Infragistics.CPList();
            data.Add(new Infragistics.PathIconPart(-15173646, false, "R2, 2, 14, 14, 2, 0"));
            // The path ends with V16, so the glyph reaches y = 16, the far edge given by the base
            // part's numbers 2 and 14 (2 + 14 = 16).
            data.Add(new Infragistics.PathIconPart(-1, false, "M11.7248 11.0234L12.0352 9H10.0937V7.68691C10.0937 7.13334 10.3649 6.59375 11.2345 6.59375H12.1172V4.87109C12.1172 4.87109 11.3161 4.73438 10.5502 4.73438C8.95131 4.73438 7.90625 5.70344 7.90625 7.45781V9H6.12891V11.0234H7.90625V16H10.0937V11.0234H11.7248Z"));
            icon = new Infragistics.PathIcon(0, 18, data);
            this._iconsByKey["FacebookAdorner"] = icon;
            return icon;
        }
        /// <summary>
        /// Three parts follow the base: two capsule-shaped strokes and a closed curve, each made of
        /// C curves.
        /// </summary>
        public Infragistics.PathIcon GetGoogleAdsAdornerIcon()
        {
            Infragistics.PathIcon icon = this.CheckForIcon("GoogleAdsAdorner");
            if ((icon != null))
            {
                return icon;
            }
            Infragistics.CPList data = new Infragistics.CPList();
            data.Add(new Infragistics.PathIconPart(-1446925, false, "R2, 2, 14, 14, 2, 0"));
            data.Add(new Infragistics.PathIconPart(-1591246, false, "M4.43586 13.7551C3.55996 13.2494 3.25707 12.119 3.76277 11.2431L7.39877 4.94539C7.90446 4.06948 9.03487 3.76659 9.91077 4.2723C10.7867 4.778 11.0896 5.9084 10.5839 6.78429L6.94786 13.082C6.44216 13.9579 5.31175 14.2608 4.43586 13.7551Z"));
            data.Add(new Infragistics.PathIconPart(-13074960, false, "M13.5663 13.7277C12.6904 14.2335 11.56 13.9306 11.0543 13.0547L7.41828 6.75694C6.91259 5.88105 7.21548 4.75064 8.09137 4.24495C8.96728 3.73925 10.0977 4.04214 10.6034 4.91803L14.2394 11.2158C14.7451 12.0916 14.4422 13.2221 13.5663 13.7277Z"));
            // This part is drawn entirely with C curves around the point (5.38, 12.14). Its
            // extremes are 1.864 away on each axis, for example 7.24462 − 5.38025 = 1.86437.
            data.Add(new Infragistics.PathIconPart(-13719473, false, "M7.24462 12.1355C7.24462 13.1652 6.4099 13.9999 5.38025 13.9999C4.35058 13.9999 3.51587 13.1652 3.51587 12.1355C3.51587 11.1058 4.35058 10.2711 5.38025 10.2711C6.4099 10.2711 7.24462 11.1058 7.24462 12.1355Z"));
            icon = new Infragistics.PathIcon(0, 18, data);
            this._iconsByKey["GoogleAdsAdorner"] = icon;
            return icon;
        }
        /// <summary>
        /// Two glyph paths follow the base, using only straight segments and each mirroring the
        /// other about x = 9.
        /// </summary>
        public Infragistics.PathIcon GetGoogleMLAdornerIcon()
        {
            Infragistics.PathIcon icon = this.CheckForIcon("GoogleMLAdorner");
            if ((icon != null))
            {
                return icon;
            }
            Infragistics.CPList data = new Infragistics.CPList();
            data.Add(new Infragistics.PathIconPart(-12219400, false, "R2, 2, 14, 14, 2, 0"));
            data.Add(new Infragistics.PathIconPart(-1, false, "M11.5519 10.7215L11.9589 10.034H13.9004L14.4999 9L13.3009 6.9375H11.6124L11.0294 5.9145H10.3749V5.2215H11.4419L12.0249 6.25H12.8994L11.6949 4.1875H9.34644V6.9375H10.2979L10.6994 7.625H9.34644V9H10.5894L11.1669 7.9715H12.7124L13.1084 8.659H11.5684L10.9909 9.6875H9.34644V12.0965H11.2164L10.8204 12.784H9.34644V13.8125H11.6949L13.4989 10.7215H12.3494L11.9479 11.409H10.3749V10.7215H11.5519Z"));
            // Mirror of the previous path about x = 9. For example, 6.448 here pairs with 11.5519
            // there (sum ≈ 18), and 3.5 pairs with 14.4999.
            data.Add(new Infragistics.PathIconPart(-9586977, false, "M6.448 10.7215L6.041 10.034H4.0995L3.5 9L4.699 6.9375H6.3875L6.9705 5.9145H7.625V5.2215H6.558L5.975 6.25H5.1005L6.305 4.1875H8.659V6.9375H7.702L7.3005 7.625H8.659V9H7.4105L6.833 7.9715H5.2875L4.8915 8.659H6.4315L7.009 9.6875H8.659V12.0965H6.7835L7.1795 12.784H8.659V13.8125H6.305L4.501 10.7215H5.6505L6.052 11.409H7.625V10.7215H6.448Z"));
            icon = new Infragistics.PathIcon(0, 18, data);
            this._iconsByKey["GoogleMLAdorner"] = icon;
            return icon;
        }
        /// <summary>
        /// The largest icon in the file, with twelve parts after the base. Several integers are
        /// reused across parts: -8684677 twice, -2960428 three times, and -1644568 for the base and
        /// the last two parts.
        /// </summary>
        public Infragistics.PathIcon GetGoogleSearchConsoleAdornerIcon()
        {
            Infragistics.PathIcon icon = this.CheckForIcon("GoogleSearchConsoleAdorner");
            if ((icon != null))
            {
                return icon;
            }
            Infragistics.CPList data = new Infragistics.CPList();
            data.Add(new Infragistics.PathIconPart(-1644568, false, "R2, 2, 14, 14, 2, 0"));
            // This part and the next are near mirror images about x ≈ 9.01. For example, 5.94653 +
            // 12.0823 = 18.029.
            data.Add(new Infragistics.PathIconPart(-8684677, false, "M5.94653 4.05254L6.98491 3.01416V4.99651H5.94653V4.05254Z"));
            data.Add(new Infragistics.PathIconPart(-8684677, false, "M12.0823 4.05254L11.0439 3.01416V4.99651H12.0823V4.05254Z"));
            data.Add(new Infragistics.PathIconPart(-10855846, false, "M6.98486 3.01416H11.044V4.00534H6.98486V3.01416Z"));
            data.Add(new Infragistics.PathIconPart(-3092014, false, "M2.02905 12.0084V6.94285L3.97544 4.99646H14.0535L15.9999 6.94285V12.0084H2.02905Z"));
            data.Add(new Infragistics.PathIconPart(-12219147, false, "M3.99976 15.5356V7.51178C3.99976 7.25111 4.21107 7.03979 4.47174 7.03979L13.5498 7.03979C13.8104 7.03979 14.0217 7.25111 14.0217 7.51178V11.5237L14.0217 15.5356H3.99976Z"));
            data.Add(new Infragistics.PathIconPart(-1, false, "M4.00537 9.06946H14.0239V16H4.00537V9.06946Z"));
            data.Add(new Infragistics.PathIconPart(-2960428, false, "M11.1857 16.0039V13.6005L10.2418 12.6566L9.62817 10.9574L10.053 9.87183L12.4601 12.279L12.8849 10.4854L14.0039 11.6274L14.0269 16.0039H11.1857Z"));
            data.Add(new Infragistics.PathIconPart(-2960428, false, "M4.3418 9.82458H7.92891V13.8365H4.3418V9.82458Z"));
            data.Add(new Infragistics.PathIconPart(-2960428, false, "M4.3418 14.7332H8.96729V16H4.3418V14.7332Z"));
            // Both ends of this shape meet the vertical V runs at x = 10.053 and x = 12.0825, the
            // same x values used by the part before it.
            data.Add(new Infragistics.PathIconPart(-11513776, false, "M12.0825 14.03V16.0119H10.1002V14.0513C9.27514 13.6759 8.7417 12.8571 8.73159 11.9506C8.72148 11.0442 9.23652 10.2137 10.053 9.81992V12.0429L11.0442 12.6565L12.0825 12.0429V9.81982C12.8907 10.2096 13.4043 11.0277 13.4043 11.9249C13.4043 12.8221 12.8907 13.6401 12.0825 14.03Z"));
            // This part and the next are small closed curves of radius 0.40119 (5.14418 −
            // 4.74299), centred at y = 7.96015. Their centres sit 1.17993 apart on x.
            data.Add(new Infragistics.PathIconPart(-1644568, false, "M4.74299 7.55896C4.96456 7.55896 5.14418 7.73858 5.14418 7.96015C5.14418 8.18172 4.96456 8.36134 4.74299 8.36134C4.52142 8.36134 4.3418 8.18172 4.3418 7.96015C4.3418 7.73858 4.52142 7.55896 4.74299 7.55896Z"));
            data.Add(new Infragistics.PathIconPart(-1644568, false, "M5.92292 7.55896C6.14449 7.55896 6.32411 7.73858 6.32411 7.96015C6.32411 8.18172 6.14449 8.36134 5.92292 8.36134C5.70135 8.36134 5.52173 8.18172 5.52173 7.96015C5.52173 7.73858 5.70135 7.55896 5.92292 7.55896Z"));
            icon = new Infragistics.PathIcon(0, 18, data);
            this._iconsByKey["GoogleSearchConsoleAdorner"] = icon;
            return icon;
        }
        /// <summary>
        /// Three parts follow the base, all sharing the integer -1: a framed rectangle, one
        /// horizontal bar and one vertical bar.
        /// </summary>
        public Infragistics.PathIcon GetGooglesheetsAdornerIcon()
        {
            Infragistics.PathIcon icon = this.CheckForIcon("GooglesheetsAdorner");
            if ((icon != null))
            {
                return icon;
            }
            Infragistics.CPList data = new Infragistics.CPList();
            data.Add(new Infragistics.PathIconPart(-13722039, false, "R2, 2, 14, 14, 2, 0"));
            // The path holds two closed subpaths. The outer one spans 4.99585–13.0043 by 6–12, and
            // the inner one is inset by about 0.8 on every side, for example 5.79599 − 4.99585 =
            // 0.80014.
            data.Add(new Infragistics.PathIconPart(-1, false, "M4.99585 6H13.0043V12H4.99585V6ZM5.79599 6.80014V11.1999H12.2042V6.80014H5.79599Z"));
            // Horizontal bar 0.80013 thick (9.35433 − 8.5542), extending 0.4 past the inner frame
            // on both sides (5.39592 against 5.79599).
            data.Add(new Infragistics.PathIconPart(-1, false, "M5.39592 8.5542L12.6042 8.5542V9.35433L5.39592 9.35433L5.39592 8.5542Z"));
            // Vertical bar with the same 0.80013 thickness (9.41379 − 8.61366), crossing the
            // horizontal bar inside the frame.
            data.Add(new Infragistics.PathIconPart(-1, false, "M8.61366 11.3795L8.61366 6.40007L9.41379 6.40007L9.41379 11.3795H8.61366Z"));
            icon = new Infragistics.PathIcon(0, 18, data);
            this._iconsByKey["GooglesheetsAdorner"] = icon;
            return icon;
        }
    }
}
