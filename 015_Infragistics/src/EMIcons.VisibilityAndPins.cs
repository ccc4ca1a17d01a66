/*
 * Builds vector icons from SVG-style path strings and caches them by string key. Each getter first
 * asks CheckForIcon for its key. Only when that returns null does it put one or more PathIconPart
 * objects into a CPList, wrap the list in a new PathIcon and store the result in _iconsByKey under
 * the same key before returning it. The getters never call each other, so they can be called in
 * any order. Several reuse the same geometry under different keys, such as pin and unpin, visible
 * and non-visible, and the two done checkmarks.
 */
namespace Infragistics
{
    public partial class EMIcons : PathIconsBase
    {
        /// <summary>
        /// Visibility of blockwidget
        /// </summary>
        public PathIcon GetNotVisibleIcon()
        {
            // The key "NotVisible" is written again as a literal in the store step below. Keep the
            // two literals equal, or a later lookup will not match the stored entry.
            PathIcon iIconSearch = this.CheckForIcon("NotVisible");
            // A null result means nothing is cached for this key yet. Only then are the part list
            // and the PathIcon created, so later calls skip the construction and get the earlier
            // instance.
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // This single part holds several subpaths. The first is a curve from (19.46, 9.78)
                // down through y 13.77 to (3.88, 9.79); five short segments hang below it. Two of
                // those segments go out and back and end with Z, so each traces its line twice.
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.4599485,9.77916033 C18.0418641,11.5320625 15.3964397,13.7737157 11.6631542,13.7737157 C7.93799637,13.7737157 5.29596811,11.5418125 3.87563922,9.790616 M12.1631542,14.3654538 L12.1631542,17.8654538 M8.76443475,13.376734 L7.47052094,17.1616762 M5.57580289,11.5379126 L2.96533647,14.5686658 M15.5618736,13.376734 L16.6940481,16.6885584 L15.5618736,13.376734 Z M18.7505054,11.5379126 L21.0346635,14.1898216 L18.7505054,11.5379126 Z"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                // Storing under the same key that was looked up is what lets the next call reuse
                // this instance instead of building a new one.
                _iconsByKey["NotVisible"] = iIconSearch;
            }

            // Both branches reach this return, so the first caller and every later caller receive
            // the same PathIcon object.
            return iIconSearch;
        }

        /// <summary>
        /// Visibility of blockwidget
        /// </summary>
        public PathIcon GetApproachingIcon()
        {
            // Cached under "Approaching", which no other getter in this class uses.
            PathIcon iIconSearch = this.CheckForIcon("Approaching");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // Unlike most getters here, each part carries its own color from
                // ColorUtility.CreateColor rather than 0, and both parts pass false for the flag.
                // The second path, added after this one, has its own color and outline.
                iPathParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 235, 0, 79), false, "M14.6779447,21.0683072 C16.6734488,20.6755516 17.6244693,19.8459994 18.5451259,18.5129751 C19.4657825,17.1799508 19.7656007,15.4310963 19.3419785,13.8646844 C19.0113589,12.6421682 18.2616522,11.4831304 18.3812203,10.2219016 C17.6778307,10.5711721 17.2662943,11.4308649 17.4332155,12.2021049 C17.1189864,12.0615257 16.9876318,11.670693 17.0108134,11.3254073 C17.0339719,10.9800984 17.1734298,10.6547366 17.2493282,10.3171888 C17.4254576,9.53397123 17.2511238,8.70402522 16.9156008,7.9754594 C16.5801239,7.24689357 16.091469,6.60242511 15.6068426,5.96453617 C14.1770429,9.35486469 16.3589205,9.84281475 15.3689954,11.3066649 C15.2977241,11.4120531 14.6214986,12.2622473 14.1223923,11.6292003 C14.0291135,11.3940057 14.2266519,11.073092 14.3228083,10.8049071 C14.9319523,9.10602453 14.4988687,7.07533958 13.2506082,5.77771491 C12.8025843,5.31193598 12.2631002,4.93748261 11.850758,4.43947794 C11.4384159,3.94142693 11.1616411,3.25713385 11.3700912,2.64375593 C10.2916525,3.10029111 9.47939918,4.14247292 9.29576511,5.30528696 C9.15524832,6.19502782 9.53427992,7.40248528 9.46455099,8.30065904 C9.39714714,9.1690628 9.15444261,9.57613575 8.8038873,10.2003096 C8.45054652,10.8294413 8.03088384,11.4548663 8.22453181,12.1507662 C7.89490208,11.6436799 8.19561813,10.985033 8.33866716,10.3963978 C8.69879898,8.91450031 7.82006262,7.23160314 6.40308529,6.68946473 C6.92111432,7.58142965 6.66915557,8.73133949 6.20306066,9.65186971 C5.73691971,10.5723768 5.07282597,11.3956506 4.73907558,12.3726859 C4.4616332,13.1848163 4.42825356,14.0636453 4.50514184,14.91889 C4.58424008,15.7990628 4.7833439,16.6839153 5.22881249,17.4454714 C5.65464465,18.1734812 6.73791764,19.3344882 7.45109096,19.7800189 C10.5791318,21.7339274 14.6779447,21.0683072 14.6779447,21.0683072"));
                iPathParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 245, 196, 35), false, "M16.378523,14.7432827 C16.929205,16.3153358 16.2829849,18.2273128 14.8948244,19.1333172 C16.257546,19.068455 17.5682057,18.2947695 18.2911751,17.1283749 C17.6860626,18.2681128 17.0278404,19.4648376 15.9197124,20.1153194 C15.5237133,20.3477901 15.0262547,20.5946798 14.6176614,20.8038001 C13.6725972,21.2875229 11.2444949,21.4780685 8.86624546,20.265639 C6.84336584,19.2343644 6.19404842,16.3199967 7.01278369,14.1889347 C7.24200679,16.209995 8.96148749,17.9601494 10.9639158,18.210529 C10.2489629,17.6220853 9.60347159,16.9169356 9.2369196,16.0630046 C8.87036761,15.2090507 8.81231597,14.1891184 9.23477882,13.3618441 C9.83802387,12.1805944 11.2665176,11.5990846 11.8466923,10.4061482 C12.2059566,9.66740794 12.1837061,8.80580831 12.14417,7.98402145 C12.6710756,8.89881956 13.1193417,9.96051621 12.8769551,10.9897473 C12.7484171,11.5355312 12.4315813,12.0329381 12.3803848,12.5915108 C12.3204429,13.2450462 12.6338397,13.8738996 12.9993896,14.4169742 C13.3649395,14.9600717 13.7968537,15.4705659 14.0280354,16.084082 C14.2592399,16.697621 14.241567,17.4661175 13.7784065,17.9273394 C15.0574783,17.4264196 15.923584,16.0171304 15.798986,14.6394802 C15.7278847,13.8531667 15.3756577,13.0355815 15.6774396,12.3069896 C15.5259907,13.1518513 16.0949377,13.9337106 16.378523,14.7432827"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["Approaching"] = iIconSearch;
            }

            return iIconSearch;
        }

        /// <summary>
        /// Done without color, current block indicator
        /// </summary>
        public PathIcon GetDoneColorlessIcon()
        {
            // The path string here matches the one in GetDoneIcon exactly. The separate key
            // "DoneCL" keeps the colorless checkmark and the colored one as two cached objects.
            PathIcon iIconSearch = this.CheckForIcon("DoneCL");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // Color 0 with flag false; the closed path traces a checkmark with rounded ends,
                // starting and ending at the inner corner (10.61, 13.59).
                iPathParts.Add(new PathIconPart(0, false, "M10.6099051,13.5850611 L16.9674913,7.22747481 C17.5532778,6.64168838 18.5030252,6.64168838 19.0888117,7.22747481 C19.6745981,7.81326125 19.6745981,8.76300872 19.0888117,9.34879516 L11.6705652,16.7670416 C11.0847788,17.3528281 10.1350313,17.3528281 9.54924488,16.7670416 L4.78158909,11.9993858 C4.19580265,11.4135994 4.19580265,10.4638519 4.78158909,9.87806548 C5.36737552,9.29227905 6.31712299,9.29227905 6.90290943,9.87806548 L10.6099051,13.5850611 Z"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["DoneCL"] = iIconSearch;
            }

            return iIconSearch;
        }

        /// <summary>
        /// Done with color, currently used when status is changed to done
        /// </summary>
        public PathIcon GetDoneIcon(int color)
        {
            // The key does not include the color, so color only matters on the first call that
            // builds the "Done" entry. For example, GetDoneIcon(A) builds and stores an icon with
            // A; a later GetDoneIcon(B) finds that entry and returns the A icon unchanged.
            PathIcon iIconSearch = this.CheckForIcon("Done");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // The color argument goes into the part here and nowhere else.
                iPathParts.Add(new PathIconPart(color, false, "M10.6099051,13.5850611 L16.9674913,7.22747481 C17.5532778,6.64168838 18.5030252,6.64168838 19.0888117,7.22747481 C19.6745981,7.81326125 19.6745981,8.76300872 19.0888117,9.34879516 L11.6705652,16.7670416 C11.0847788,17.3528281 10.1350313,17.3528281 9.54924488,16.7670416 L4.78158909,11.9993858 C4.19580265,11.4135994 4.19580265,10.4638519 4.78158909,9.87806548 C5.36737552,9.29227905 6.31712299,9.29227905 6.90290943,9.87806548 L10.6099051,13.5850611 Z"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["Done"] = iIconSearch;
            }

            return iIconSearch;
        }

        /// <summary>
        /// Draws a single open polyline of three points: from (4.47, 11.51) down to (9.82, 16.85)
        /// and up to (19.53, 7.15), with round caps and joins. It is cached under "Tick".
        /// </summary>
        public PathIcon GetTickIcon()
        {
            PathIcon iIconSearch = this.CheckForIcon("Tick");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // This path separates each x and y with a comma and space, unlike most other paths
                // in this class.
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.471287, 11.506817L9.819218, 16.854748L19.528713, 7.145252"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["Tick"] = iIconSearch;
            }

            return iIconSearch;
        }
        /// <summary>
        /// Builds the same two parts as GetPinIcon plus a third part, a diagonal line. Because it
        /// uses its own key and new PathIconPart objects, the pin and unpin icons share no part
        /// instances.
        /// </summary>
        public PathIcon GetUnpinIcon()
        {
            PathIcon iIconSearch = this.CheckForIcon("Unpin");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // The pin body is one closed path; it is identical to the first part of
                // GetPinIcon.
                iPathParts.Add(new PathIconPart(0, true, "M10.1211711,7.5157055 C10.335433,7.76041947 10.5780445,8.03025872 10.7605717,8.21278597 C11.937777,9.38999119 13.9109701,10.3798366 15.2865208,10.9782807 L15.6333306,10.6314709 C15.994552,10.2702495 16.5844031,10.2703849 16.9482957,10.6342775 L18.4463911,12.1323729 L11.9754474,18.6033166 L10.477352,17.1052212 C10.1183852,16.7462544 10.1122029,16.1525987 10.4745454,15.7902561 L10.8213552,15.4434463 C10.2229111,14.0678956 9.23306569,12.0947025 8.05586047,10.9174972 C7.87333322,10.73497 7.60349397,10.4923585 7.35878,10.2780966 L7.23819235,10.3986842 C6.87951042,10.7573662 6.28800107,10.7588891 5.92410846,10.3949965 L5.0848989,9.55578688 C4.72593206,9.19682005 4.71935522,8.60355889 5.08121111,8.241703 L8.0847775,5.23813661 C8.44345943,4.87945467 9.03496878,4.8779318 9.39886139,5.2418244 L10.238071,6.08103396 C10.5970378,6.4400008 10.6036146,7.03326196 10.2417587,7.39511785 L10.1211711,7.5157055 Z"));
                // This segment runs from (15.21, 15.37) to (18.45, 18.60) and back, closing with
                // Z, so the line is traced in both directions.
                iPathParts.Add(new PathIconPart(0, true, "M15.2109193,15.3678448 L18.4463911,18.6033166 L15.2109193,15.3678448 Z"));
                // The only part that differs from GetPinIcon: an open line from (18.51, 5.49) to
                // (4.97, 19.03) across the pin body.
                iPathParts.Add(new PathIconPart(0, true, "M18.509236,5.490764 L4.97061363,19.0293864"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["Unpin"] = iIconSearch;
            }

            return iIconSearch;
        }

        /// <summary>
        /// Holds the same first two parts as GetUnpinIcon, without the diagonal line, and is cached
        /// under "Pin".
        /// </summary>
        public PathIcon GetPinIcon()
        {
            PathIcon iIconSearch = this.CheckForIcon("Pin");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // This path string must stay identical to the first part in GetUnpinIcon if the
                // two icons are to line up; the two copies are independent literals.
                iPathParts.Add(new PathIconPart(0, true, "M10.1211711,7.5157055 C10.335433,7.76041947 10.5780445,8.03025872 10.7605717,8.21278597 C11.937777,9.38999119 13.9109701,10.3798366 15.2865208,10.9782807 L15.6333306,10.6314709 C15.994552,10.2702495 16.5844031,10.2703849 16.9482957,10.6342775 L18.4463911,12.1323729 L11.9754474,18.6033166 L10.477352,17.1052212 C10.1183852,16.7462544 10.1122029,16.1525987 10.4745454,15.7902561 L10.8213552,15.4434463 C10.2229111,14.0678956 9.23306569,12.0947025 8.05586047,10.9174972 C7.87333322,10.73497 7.60349397,10.4923585 7.35878,10.2780966 L7.23819235,10.3986842 C6.87951042,10.7573662 6.28800107,10.7588891 5.92410846,10.3949965 L5.0848989,9.55578688 C4.72593206,9.19682005 4.71935522,8.60355889 5.08121111,8.241703 L8.0847775,5.23813661 C8.44345943,4.87945467 9.03496878,4.8779318 9.39886139,5.2418244 L10.238071,6.08103396 C10.5970378,6.4400008 10.6036146,7.03326196 10.2417587,7.39511785 L10.1211711,7.5157055 Z"));
                iPathParts.Add(new PathIconPart(0, true, "M15.2109193,15.3678448 L18.4463911,18.6033166 L15.2109193,15.3678448 Z"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["Pin"] = iIconSearch;
            }

            return iIconSearch;
        }

        /// <summary>
        /// Colored Pin icon for changing color of pined objects
        /// </summary>
        public PathIcon GetPinColorIcon()
        {
            // Uses the local names icon and parts but follows the same check, build and store
            // steps as the other getters, under the key "PinColor".
            PathIcon icon = this.CheckForIcon("PinColor");
            if (icon == null)
            {
                CPList parts = new CPList();
                // Each of the three parts has a fixed negative int color and flag false, so this
                // icon ignores any caller color. This first part is a closed path whose points
                // reach x and y 25.55.
                parts.Add(new PathIconPart(-4737097, false, "M15.0119 15.0118C14.3467 15.6769 14.3467 16.7554 15.0119 17.4205L22.4723 24.8809C23.1375 25.5461 24.2159 25.5461 24.881 24.8809C25.5462 24.2158 25.5462 23.1374 24.881 22.4722L17.4206 15.0118C16.7555 14.3467 15.677 14.3467 15.0119 15.0118Z"));
                parts.Add(new PathIconPart(-1092527, false, "M5.92384 12.0307L12.0032 5.95135C16.7153 10.6634 20.9135 10.8403 22.1343 12.0611C23.3551 13.2819 22.0777 16.5387 19.2811 19.3353C16.4844 22.1319 13.2822 23.3549 12.0614 22.1341C10.8406 20.9133 10.6637 16.715 5.95161 12.003L12.031 5.92358"));
                parts.Add(new PathIconPart(-32643, false, "M3.28283 14.6714C4.84193 16.2305 8.6552 14.945 11.8 11.8002C14.9448 8.65538 16.2303 4.84211 14.6712 3.28301C13.1121 1.72392 9.29885 3.0094 6.15403 6.15421C3.00922 9.29902 1.72374 13.1123 3.28283 14.6714Z"));
                // The second argument is 28 here, while the other getters in this class pass 24;
                // several points in this icon's paths lie beyond 24.
                icon = new PathIcon(0, 28, parts);
                _iconsByKey["PinColor"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// The outline is drawn first. Two vertical lines follow at x 14.09 and x 10.10, both
        /// ending at y 17.54; the first starts at y 7.461 and the second at y 7.469.
        /// </summary>
        public PathIcon GetTrashIcon()
        {
            PathIcon iIconSearch = this.CheckForIcon("Trash");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // One closed path forms both the lid and the body. The body bottom lies at y
                // 19.98, and the handle on the lid spans x 9.70 to 14.57 at the top, near y 3.17.
                iPathParts.Add(new PathIconPart(0, true, "M17.96015,4.71704348 C18.44315,4.71704348 18.83515,5.1066087 18.83515,5.5866087 L18.83515,6.13168938 C18.83515,6.66156151 18.4056038,7.09110775 17.8757316,7.09110775 L17.111575,19.1615652 C17.08445,19.6198261 16.7012,19.978087 16.238325,19.978087 L8.034325,19.978087 C7.57145,19.978087 7.1882,19.6198261 7.1602,19.1615652 L6.39685371,7.09110775 C5.86682399,7.09110775 5.43715,6.66143376 5.43715,6.13140403 L5.43715,5.5866087 C5.43715,5.1066087 5.82915,4.71704348 6.31215,4.71704348 L9.702775,4.71704348 L9.702775,4.12466117 C9.702775,3.59683509 10.135025,3.16813943 10.66615,3.16813943 L13.60615,3.16813943 C14.13815,3.16813943 14.56865,3.59683509 14.56865,4.12466117 L14.56865,4.71704348 L17.96015,4.71704348 Z"));
                iPathParts.Add(new PathIconPart(0, true, "M14.0893745,7.46121345 L14.0893745,17.5412149"));
                iPathParts.Add(new PathIconPart(0, true, "M10.098937,7.46908133 L10.098937,17.5412149"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["Trash"] = iIconSearch;
            }

            return iIconSearch;
        }

        /// <summary>
        /// Used in management, organization
        /// </summary>
        public PathIcon GetOrganizationIcon()
        {
            // All ten parts use round caps and joins with color 0 and the flag true, and every
            // path is open.
            PathIcon iIconSearch = this.CheckForIcon("Organization");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                // This baseline runs at y 21.6 from x 1.5 to 22.5. The two building outlines below
                // end at y 21.600079, so they meet this line.
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M1.5,21.6000793 L22.5,21.6000793"));
                // Both building outlines share the vertical edge at x 11.093397. The left building
                // rises to y 6.91 and the right one, next, to y 2.08.
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M4.380050, 21.600079L4.380050, 7.900655L5.362491, 7.900655L5.362491, 6.910336L11.093397, 6.910336L11.093397, 21.600079"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19.894432, 21.600079L19.894432, 3.233278L16.906174, 3.233278L16.906174, 2.082527L11.093397, 2.082527L11.093397, 21.600079"));
                // An open three-sided box spanning x 13.94 to 17.05 and y 17.80 to 21.60; its
                // bottom edge is the baseline itself.
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M13.938383, 21.600079L17.049446, 21.600079L17.049446, 17.803854L13.938383, 17.803854"));
                // Three short lines at x 5.72 to 9.75 sit inside the left building. The three
                // longer lines that follow, at x 12.68 to 18.31, sit inside the right building.
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.72408381,17.6985898 L9.74936325,17.6985898"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.72408381,12.8682545 L9.74936325,12.8682545"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.72408381,15.2834221 L9.74936325,15.2834221"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.676219,12.8682545 L18.3116102,12.8682545"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.676219,9.8492949 L18.3116102,9.8492949"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.676219,6.83033532 L18.3116102,6.83033532"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["Organization"] = iIconSearch;
            }

            return iIconSearch;
        }

        /// <summary>
        /// Two open arcs around the center plus two L-shaped, three-point corners. Each corner sits
        /// at the end of one arc: (15.07, 5.00) near the first arc's end at (15.07, 5.44), and
        /// (8.76, 19.39) near the second arc's end at (8.76, 18.96).
        /// </summary>
        public PathIcon GetSyncIcon()
        {
            PathIcon iIconSearch = this.CheckForIcon("Sync");
            if (iIconSearch == null)
            {
                CPList iPathParts = new CPList();
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M12.0166,19.3945 C16.0546,19.3945 19.3286,16.1215 19.3286,12.0825 C19.3286,9.1335 17.5806,6.5925 15.0676,5.4365"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M11.8115,4.9999 C7.7745,4.9999 4.4995,8.2729 4.4995,12.3119 C4.4995,15.2609 6.2465,17.8029 8.7605,18.9579"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M15.067400, 8.771400L15.067400, 5.000400L18.838400, 5.000400"));
                iPathParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M8.760700, 15.623000L8.760700, 19.393999L4.989700, 19.393999"));
                iIconSearch = new PathIcon(0, 24, iPathParts);
                _iconsByKey["Sync"] = iIconSearch;
            }

            return iIconSearch;
        }

        /// <summary>
        /// The body is a rounded rectangle from (5.35, 9.75) to (18.65, 19.25). The shackle arc
        /// runs from y 9.748 up to y 4.5, so its ends stop just above the body's top edge at y
        /// 9.75.
        /// </summary>
        public PathIcon GetLockIcon()
        {
            PathIcon icon = this.CheckForIcon("Lock");
            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, true, "M5.35,11.7415113 C5.35,10.64163 6.24330246,9.75 7.34114438,9.75 L16.6588556,9.75 C17.7585343,9.75 18.65,10.6437369 18.65,11.7415113 L18.65,17.2584887 C18.65,18.35837 17.7566975,19.25 16.6588556,19.25 L7.34114438,19.25 C6.2414657,19.25 5.35,18.3562631 5.35,17.2584887 L5.35,11.7415113 Z"));
                parts.Add(new PathIconPart(0, true, "M8.25,9.74791816 L8.25,8.25208184 C8.25,6.17986426 9.93314639,4.5 12,4.5 C14.0710678,4.5 15.75,6.17377517 15.75,8.25208184 L15.75,9.74791816"));
                // The keyhole is the only part of this icon with flag false: a round head centered
                // near (12, 13.44) above a stem that ends at y 15.5.
                parts.Add(new PathIconPart(0, false, "M11.4007877,14.1881227 C11.1574504,14.0171184 11,13.7445473 11,13.4375 C11,12.919733 11.4477153,12.5 12,12.5 C12.5522847,12.5 13,12.919733 13,13.4375 C13,13.7445278 12.8425696,14.0170838 12.5992587,14.1880902 C12.599751,14.1980772 12.6,14.2081362 12.6,14.2182617 L12.6,14.9067383 C12.6,15.2343877 12.3216797,15.5 12,15.5 C11.6686292,15.5 11.4,15.2392893 11.4,14.9067383 L11.4,14.2182617 C11.4,14.2081544 11.4002649,14.1981061 11.4007877,14.1881227 Z"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["Lock"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Two closed outlines. The first is the eye shape through (3, 12), (12, 6), (21, 12) and
        /// (12, 18). The second is a circle centered at (12, 12) with radius 3, drawn as four
        /// Bézier curves whose control points sit 1.657 from each axis point.
        /// </summary>
        public PathIcon GetVisibleIcon()
        {
            PathIcon icon = this.CheckForIcon("Visible");
            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, true, "M21,12 C21,12.5454545 17.8235294,18 12,18 C6.17647059,18 3,12.5454545 3,12 C3,11.4545455 6.17647059,6 12,6 C17.8235294,6 21,11.4545455 21,12 Z"));
                parts.Add(new PathIconPart(0, true, "M15,12 C15,13.657 13.657,15 12,15 C10.343,15 9,13.657 9,12 C9,10.343 10.343,9 12,9 C13.657,9 15,10.343 15,12 Z"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["Visible"] = icon;
            }

            return icon;
        }

        /// <summary>
        /// Reuses the two eye paths from GetVisibleIcon and adds an open line from (6, 3.5) to (18,
        /// 20.5). Its key "NonVisible" is separate from "NotVisible", which GetNotVisibleIcon uses
        /// for a different drawing.
        /// </summary>
        public PathIcon GetNonVisibleIcon()
        {
            PathIcon icon = this.CheckForIcon("NonVisible");
            if (icon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, true, "M21,12 C21,12.5454545 17.8235294,18 12,18 C6.17647059,18 3,12.5454545 3,12 C3,11.4545455 6.17647059,6 12,6 C17.8235294,6 21,11.4545455 21,12 Z"));
                parts.Add(new PathIconPart(0, true, "M15,12 C15,13.657 13.657,15 12,15 C10.343,15 9,13.657 9,12 C9,10.343 10.343,9 12,9 C13.657,9 15,10.343 15,12 Z"));
                // Only this added line uses the round cap and join overload; the two eye parts
                // above use the shorter constructor, as they do in GetVisibleIcon.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6,3.5 L18,20.5"));
                icon = new PathIcon(0, 24, parts);
                _iconsByKey["NonVisible"] = icon;
            }

            return icon;
        }
    }
}
