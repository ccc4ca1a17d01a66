/*
 * Holds a set of toolbar icons as SVG markup constants, each paired with a short name constant,
 * and adds them to the shared SvgIconRegistry under one collection name. Register is the only
 * method. It passes each name and markup pair to AddSvgPathString along with IconCollectionName,
 * then sets a static flag so that later calls return at once. That flag is the only mutable state,
 * and being static it is shared by every call. Four of the calls pass an inline literal in place
 * of the matching constant; each literal holds the same markup text as its constant.
 */
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
    [DontObfuscate()]
    internal class DataChartToolbarIcons
    {
        /// <summary>
        /// Static latch read at the top of Register and set only on its last line. It turns true
        /// only after every AddSvgPathString call has returned, so an exception from any of them
        /// leaves it false. The next Register call then starts again from the reset icon and passes
        /// the already-added entries a second time. The explicit false initializer is the same as
        /// the default for a static bool.
        /// </summary>
        private static bool _isRegistered = false;

        /// <summary>
        /// Collection key passed as the first argument of every AddSvgPathString call in Register,
        /// so all 25 icons go into one collection. Each entry is addressed by this value together
        /// with one of the name constants below, so changing it moves every icon at once. Being
        /// const, its value is compiled into any code that references it.
        /// </summary>
        public const string IconCollectionName = "ChartToolbarIcons";

        /// <summary>
        /// Name constants are lower case. Apart from zoomin and zoomout they use hyphens to mark
        /// variants, as in analyze-lines-median under analyze-lines. All 25 names differ, so no two
        /// calls in Register use the same key within the collection.
        /// </summary>
        public const string ResetIconName = "reset";
        /// <summary>
        /// Each markup constant is a raw string literal whose content opens with an empty line, so
        /// the value starts with a newline before the svg tag. The indentation of the closing
        /// quotes is stripped from every line, leaving the tags flush left. This icon uses a 24 by
        /// 24 canvas. Its root sets fill none and its paths set no stroke colour, so under SVG
        /// defaults nothing shows unless the host supplies a stroke.
        /// </summary>
        public const string ResetIcon =
        """

        <svg width="24" height="24" viewBox="0 0 24 24" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M13.6452 5.6879C10.9802 4.9999 8.03817 5.8529 6.17017 8.1159C3.60117 11.2309 4.04417 15.8389 7.16017 18.4079C10.2752 20.9779 14.8832 20.5349 17.4532 17.4199C18.4412 16.2209 18.9842 14.8009 19.0992 13.3609" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M10.4802 8.7084L13.6942 5.5634L10.5482 2.3494" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Registered right after the reset icon. Unlike the analyze variants, this name has no
        /// hyphen.
        /// </summary>
        public const string ZoomInIconName = "zoomin";
        /// <summary>
        /// Canvas is 24 wide and 25 tall, like several icons below; others are 24 by 24 or 28 by
        /// 28. In every constant the viewBox equals the width and height, so anything scaling these
        /// icons should go by the viewBox rather than assume one size. Two of the four paths
        /// declare evenodd fill and clip rules, which only matter if a host fill overrides the
        /// root's fill none.
        /// </summary>
        public const string ZoomInIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path fill-rule="evenodd" clip-rule="evenodd" d="M14.5982 16.2882C17.2245 13.662 17.2245 9.40403 14.5982 6.77781C11.972 4.15158 7.71406 4.15158 5.08783 6.77781C2.46161 9.40403 2.46161 13.662 5.08783 16.2882C7.71406 18.9144 11.972 18.9144 14.5982 16.2882Z" stroke-linecap="round" stroke-linejoin="round"/>
        <path fill-rule="evenodd" clip-rule="evenodd" d="M13.8992 17.2672L17.3956 20.7637L13.8992 17.2672Z" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M5.84326 11.533H13.8433" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M9.84326 15.533V7.53302" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Third of the reset and zoom group, registered in that order at the top of Register.
        /// </summary>
        public const string ZoomOutIconName = "zoomout";
        /// <summary>
        /// Has the same kinds of path as the zoom-in markup at slightly shifted coordinates: a
        /// closed curved outline, a short diagonal segment and a horizontal segment. It lacks only
        /// the vertical segment. All three paths take their stroke colour from the host.
        /// </summary>
        public const string ZoomOutIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M5.72485 11.0257H13.7249" stroke-linecap="round" stroke-linejoin="round"/>
        <path fill-rule="evenodd" clip-rule="evenodd" d="M14.4801 15.7809C17.1063 13.1546 17.1063 8.89668 14.4801 6.27045C11.8539 3.64422 7.5959 3.64422 4.96967 6.27045C2.34344 8.89668 2.34344 13.1546 4.96967 15.7809C7.5959 18.4071 11.8539 18.4071 14.4801 15.7809Z" stroke-linecap="round" stroke-linejoin="round"/>
        <path fill-rule="evenodd" clip-rule="evenodd" d="M13.7808 16.7599L17.2772 20.2563L13.7808 16.7599Z" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Base analyze name. The line, trend, value-label and other analyze variants below extend
        /// it with a hyphenated suffix.
        /// </summary>
        public const string AnalyzeIconName = "analyze";
        /// <summary>
        /// Markup is identical to AnalyzeTrendsIcon below. One path sets its own stroke colour and
        /// a stroke width of 2, so that line keeps a fixed colour while the others follow whatever
        /// stroke the host applies.
        /// </summary>
        public const string AnalyzeIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M6.50024 21.0119V16.4555H10.5097V21.0119H6.50024Z" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M4.01054 15.436L9.69515 10.8946L14.1711 14.2925L20.1173 7.95422" stroke="#6988FF" stroke-width="2" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M12.5097 21L12.5096 16.0685M16.5124 20.917V14.9545M16.4978 7.98221V4.50589L12.5097 4.50589V10.0461" stroke-miterlimit="10" stroke-linejoin="round"/>
        </svg>
        """;

        // copy
        public const string CopyIconName = "copy";
        /// <summary>
        /// Two stroked paths on a 24 by 24 canvas, neither with a stroke colour of its own: an open
        /// polyline and an offset closed rectangle.
        /// </summary>
        public const string CopyIcon =
        """

        <svg width="24" height="24" viewBox="0 0 24 24" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M8.5 16.375H5V4.125H15.5V7.625" stroke-linecap="round" stroke-linejoin="round"/>
        <path fill-rule="evenodd" clip-rule="evenodd" d="M8.5 7.625H19V19.875H8.5V7.625Z" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        // copy-image
        public const string CopyImageIconName = "copy-image";
        /// <summary>
        /// Unlike most icons here, the root sets stroke none and leaves fill unset. Its three paths
        /// are therefore drawn as filled shapes, using the SVG default black fill or a fill the
        /// host supplies. A host that only sets a stroke colour will not recolour this icon the way
        /// it does the stroked ones.
        /// </summary>
        public const string CopyImageIcon =
        """

        <svg width="28" height="28" viewBox="0 0 28 28" stroke="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M6.73151 6.88049H21.2685C21.6663 6.88049 22.0479 7.03853 22.3292 7.31983C22.6105 7.60114 22.7685 7.98267 22.7685 8.38049V19.6195C22.7685 20.0173 22.6105 20.3988 22.3292 20.6802C22.0479 20.9615 21.6663 21.1195 21.2685 21.1195H6.73151C6.33368 21.1195 5.95215 20.9615 5.67085 20.6802C5.38954 20.3988 5.23151 20.0173 5.23151 19.6195V8.38049C5.23151 7.98267 5.38954 7.60114 5.67085 7.31983C5.95215 7.03853 6.33368 6.88049 6.73151 6.88049ZM21.2685 20.1195C21.4011 20.1195 21.5283 20.0668 21.6221 19.973C21.7158 19.8793 21.7685 19.7521 21.7685 19.6195V8.38049C21.7685 8.24788 21.7158 8.12071 21.6221 8.02694C21.5283 7.93317 21.4011 7.88049 21.2685 7.88049H6.73151C6.5989 7.88049 6.47172 7.93317 6.37795 8.02694C6.28418 8.12071 6.23151 8.24788 6.23151 8.38049V19.6195C6.23151 19.7521 6.28418 19.8793 6.37795 19.973C6.47172 20.0668 6.5989 20.1195 6.73151 20.1195H21.2685Z"/>
        <path d="M6.2695 20.7595C6.13715 20.7595 6.01021 20.707 5.9165 20.6135C5.82277 20.5198 5.77011 20.3926 5.77011 20.26C5.77011 20.1274 5.82277 20.0003 5.9165 19.9065L9.0165 16.7935C9.14587 16.6589 9.32246 16.5798 9.50903 16.5729C9.69559 16.566 9.87755 16.6318 10.0165 16.7565L11.0165 17.6425L15.2505 13.7495C15.3213 13.6846 15.4043 13.6344 15.4947 13.602C15.5852 13.5695 15.6811 13.5555 15.7771 13.5606C15.873 13.5657 15.9669 13.5899 16.0534 13.6318C16.1398 13.6737 16.217 13.7324 16.2805 13.8045L21.9015 19.9195C21.9913 20.0171 22.0386 20.1464 22.0331 20.2789C22.0275 20.4114 21.9696 20.5362 21.872 20.626C21.7744 20.7158 21.6451 20.7631 21.5126 20.7576C21.3801 20.7521 21.2553 20.6941 21.1655 20.5965L15.7225 14.6745L11.5005 18.5505C11.3692 18.6718 11.1975 18.7399 11.0187 18.7415C10.84 18.7432 10.6671 18.6783 10.5335 18.5595L9.5405 17.6815L6.6235 20.6145C6.52939 20.7079 6.40206 20.76 6.2695 20.7595Z"/>
        <path d="M11.7445 14.5025C11.0078 14.4961 10.3037 14.1977 9.78681 13.6728C9.26991 13.1478 8.98243 12.4392 8.98749 11.7025C8.98243 10.9658 9.26991 10.2571 9.78681 9.73217C10.3037 9.20721 11.0078 8.90881 11.7445 8.90247C12.481 8.90907 13.1848 9.20759 13.7015 9.73252C14.2182 10.2575 14.5056 10.9659 14.5005 11.7025C14.5058 12.4391 14.2186 13.1477 13.7018 13.6727C13.1851 14.1977 12.4811 14.4961 11.7445 14.5025ZM11.7445 9.90247C11.2729 9.90853 10.823 10.1015 10.4936 10.439C10.1642 10.7765 9.98215 11.2309 9.98749 11.7025C9.98215 12.174 10.1642 12.6285 10.4936 12.966C10.823 13.3034 11.2729 13.4964 11.7445 13.5025C12.216 13.4964 12.6658 13.3034 12.995 12.9659C13.3243 12.6284 13.5061 12.174 13.5005 11.7025C13.5058 11.2311 13.3239 10.7768 12.9947 10.4393C12.6655 10.1019 12.2159 9.90879 11.7445 9.90247Z"/>
        </svg>
        """;

        // copy-table
        public const string CopyTableIconName = "copy-table";
        /// <summary>
        /// A 28 by 28 grid drawn only with strokes: a rectangle with rounded corners, two vertical
        /// dividers and one horizontal divider near the top. None sets a stroke colour, so all
        /// follow the host.
        /// </summary>
        public const string CopyTableIcon =
        """

        <svg width="28" height="28" viewBox="0 0 28 28" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M21 6.53302H7C6.44772 6.53302 6 6.98074 6 7.53302V20.466C6 21.0183 6.44772 21.466 7 21.466H21C21.5523 21.466 22 21.0183 22 20.466V7.53302C22 6.98074 21.5523 6.53302 21 6.53302Z" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M11.716 6.53302V21.466" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M16.694 6.53302V21.466" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M6.73798 9.85199H21.671" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        // analyze-lines
        public const string AnalyzeLinesIconName = "analyze-lines";
        /// <summary>
        /// The coloured path is a horizontal line at y 9.31 with stroke width 2. The bar path on
        /// the right is split into a top piece ending at y 7.32 and a lower piece starting at y
        /// 11.32. This leaves a gap of about 4 units so the bars do not cross the line.
        /// </summary>
        public const string AnalyzeLinesIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M6.52747 21.3127V15.7794H10.5369V21.3127H6.52747Z" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M3.98987 9.31273L19.9789 9.31273" stroke="#6988FF" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M13.5001 7.32402L13.5001 4.80276H17.5028V7.32402M13.5001 11.3151L13.5001 21.2798M17.5028 21.2798V11.3428" stroke-miterlimit="10" stroke-linejoin="round"/>
        </svg>
        """;

        // analyze-trends
        public const string AnalyzeTrendsIconName = "analyze-trends";
        /// <summary>
        /// Same markup as AnalyzeIcon, character for character, so both names show the same image
        /// unless one constant is edited.
        /// </summary>
        public const string AnalyzeTrendsIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M6.50024 21.0119V16.4555H10.5097V21.0119H6.50024Z" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M4.01054 15.436L9.69515 10.8946L14.1711 14.2925L20.1173 7.95422" stroke="#6988FF" stroke-width="2" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M12.5097 21L12.5096 16.0685M16.5124 20.917V14.9545M16.4978 7.98221V4.50589L12.5097 4.50589V10.0461" stroke-miterlimit="10" stroke-linejoin="round"/>
        </svg>
        """;

        // analyze-tph
        public const string AnalyzeTPHIconName = "analyze-tph";
        /// <summary>
        /// The two rectangles are filled at 0.5 opacity with stroke none and come before the line
        /// path. Because SVG paints in document order, the line is drawn over the translucent bars.
        /// </summary>
        public const string AnalyzeTPHIcon =
        """

        <svg width="28" height="28" viewBox="0 0 28 28" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M23 23H5V5" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path opacity="0.5" d="M8.64307 5.5H12.6431V22.5H8.64307V5.5Z" fill="#6988FF" stroke="none"/>
        <path opacity="0.5" d="M16.584 5.5H20.584V22.5H16.584V5.5Z" fill="#6988FF" stroke="none"/>
        <path d="M7 17.915L9.69746 13.915L15.3116 15.454L22.0242 8.30103" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        // analyze-outliers
        public const string AnalyzeOutliersIconName = "analyze-outliers";
        /// <summary>
        /// The first path packs five small circles into one d string, each closed with Z and drawn
        /// at stroke opacity 0.4. The separate circle near the top right sets its own fill, fill
        /// opacity 0.5 and stroke. The axis path comes last, so it paints over both where they
        /// meet.
        /// </summary>
        public const string AnalyzeOutliersIcon =
        """

        <svg width="28" height="28" viewBox="0 0 28 28" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M15.701 19.042C15.701 18.7453 15.789 18.4553 15.9538 18.2086C16.1186 17.962 16.3529 17.7697 16.627 17.6562C16.901 17.5426 17.2026 17.5129 17.4936 17.5708C17.7846 17.6287 18.0519 17.7715 18.2616 17.9813C18.4714 18.1911 18.6143 18.4584 18.6722 18.7493C18.73 19.0403 18.7003 19.3419 18.5868 19.616C18.4733 19.8901 18.281 20.1244 18.0343 20.2892C17.7877 20.454 17.4976 20.542 17.201 20.542C16.8032 20.542 16.4216 20.384 16.1403 20.1026C15.859 19.8213 15.701 19.4398 15.701 19.042ZM10.085 18.431C10.085 18.1343 10.173 17.8443 10.3378 17.5976C10.5026 17.351 10.7369 17.1587 11.011 17.0452C11.285 16.9316 11.5866 16.9019 11.8776 16.9598C12.1686 17.0177 12.4359 17.1605 12.6456 17.3703C12.8554 17.5801 12.9983 17.8474 13.0562 18.1383C13.114 18.4293 13.0843 18.7309 12.9708 19.005C12.8573 19.2791 12.665 19.5134 12.4183 19.6782C12.1717 19.843 11.8816 19.931 11.585 19.931C11.1872 19.931 10.8056 19.773 10.5243 19.4916C10.243 19.2103 10.085 18.8288 10.085 18.431ZM17.915 14.459C17.915 14.1623 18.003 13.8723 18.1678 13.6256C18.3326 13.379 18.5669 13.1867 18.841 13.0732C19.115 12.9596 19.4166 12.9299 19.7076 12.9878C19.9986 13.0457 20.2659 13.1885 20.4756 13.3983C20.6854 13.6081 20.8283 13.8754 20.8862 14.1663C20.944 14.4573 20.9143 14.7589 20.8008 15.033C20.6873 15.3071 20.495 15.5414 20.2483 15.7062C20.0017 15.871 19.7116 15.959 19.415 15.959C19.0172 15.959 18.6356 15.8009 18.3543 15.5196C18.073 15.2383 17.915 14.8568 17.915 14.459ZM7.27698 14.459C7.27698 14.1623 7.36495 13.8723 7.52977 13.6256C7.6946 13.379 7.92886 13.1867 8.20295 13.0732C8.47704 12.9596 8.77864 12.9299 9.06961 12.9878C9.36058 13.0457 9.62786 13.1885 9.83764 13.3983C10.0474 13.6081 10.1903 13.8754 10.2482 14.1663C10.306 14.4573 10.2763 14.7589 10.1628 15.033C10.0493 15.3071 9.85701 15.5414 9.61033 15.7062C9.36366 15.871 9.07365 15.959 8.77698 15.959C8.37915 15.959 7.99762 15.8009 7.71632 15.5196C7.43501 15.2383 7.27698 14.8568 7.27698 14.459ZM12.893 12.959C12.893 12.6623 12.981 12.3723 13.1458 12.1256C13.3106 11.879 13.5449 11.6867 13.819 11.5732C14.093 11.4596 14.3946 11.4299 14.6856 11.4878C14.9766 11.5457 15.2439 11.6885 15.4536 11.8983C15.6634 12.1081 15.8063 12.3754 15.8642 12.6663C15.922 12.9573 15.8923 13.2589 15.7788 13.533C15.6653 13.8071 15.473 14.0414 15.2263 14.2062C14.9797 14.371 14.6896 14.459 14.393 14.459C13.9952 14.459 13.6136 14.3009 13.3323 14.0196C13.051 13.7383 12.893 13.3568 12.893 12.959Z" stroke-opacity="0.4" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M21.446 9.31C22.2744 9.31 22.946 8.63842 22.946 7.81C22.946 6.98157 22.2744 6.31 21.446 6.31C20.6176 6.31 19.946 6.98157 19.946 7.81C19.946 8.63842 20.6176 9.31 21.446 9.31Z" fill="#F8AD76" fill-opacity="0.5" stroke="#F8AD76" stroke-miterlimit="10"/>
        <path d="M23 23H5V5" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        // analyze-seriesavg
        public const string AnalyzeSeriesAvgIconName = "analyze-seriesavg";
        /// <summary>
        /// Identical to AnalyzeLinesMedianIcon. The coloured line runs at y 12.31, and the bars
        /// break from 10.31 to 14.31 around it.
        /// </summary>
        public const string AnalyzeSeriesAvgIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M6.52747 21.3127V15.7794H10.5369V21.3127H6.52747Z" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M3.98987 12.3127L19.9789 12.3127" stroke="#FEB600" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M13.5001 10.3145L13.5001 4.80276H17.5028V10.2868M13.5001 14.3074L13.5001 21.2798M17.5028 21.2798V14.3351" stroke-miterlimit="10" stroke-linejoin="round"/>
        </svg>
        """;

        // analyze-hilow
        public const string AnalyzeHiLowIconName = "analyze-hilow";
        /// <summary>
        /// Every path except the axis sets its own stroke colour, so only the axis follows the
        /// host. Each of the four short vertical segments joins matching points of the two grey
        /// polylines. For example, the first runs at x 7.0 from y 17.43 down to 10.75, close to
        /// where the two polylines start and end.
        /// </summary>
        public const string AnalyzeHiLowIcon =
        """

        <svg width="28" height="28" viewBox="0 0 28 28" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M23 23H5V5" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M6.95697 17.417L9.77397 13.417L15.49 15.017L22.647 7.80298" stroke="#999999" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M22.6 14.503L15.457 9.19397L9.788 21.103L7.013 10.803" stroke="#999999" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M7.00201 17.433V10.749" stroke="#F8AD76" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M9.78601 21.107V13.435" stroke="#F8AD76" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M15.451 15.01V9.185" stroke="#F8AD76" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M22.647 14.548V7.84802" stroke="#F8AD76" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Base value-labels name; the show-last variant further down appends -showlast to it.
        /// </summary>
        public const string AnalyzeValueLabelsIconName = "analyze-valuelabels";
        /// <summary>
        /// The root omits fill none, so each path states its own fill and stroke. The axis sets a
        /// black stroke instead of inheriting one. The two paths with stroke none fill with the SVG
        /// default black or a host fill.
        /// </summary>
        public const string AnalyzeValueLabelsIcon =
        """

        <svg width="24" height="24" viewBox="0 0 24 24" xmlns="http://www.w3.org/2000/svg">
        <path d="M20.4943 21.0119H3.49426V3.01195" fill="none" stroke="black" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M8.95862 10.5886C9.64897 10.5886 10.2086 10.029 10.2086 9.33864C10.2086 8.64828 9.64897 8.08864 8.95862 8.08864C8.26826 8.08864 7.70862 8.64828 7.70862 9.33864C7.70862 10.029 8.26826 10.5886 8.95862 10.5886Z" fill="#6988FF" stroke="none"/>
        <path d="M15.7731 15.6749C16.4634 15.6749 17.0231 15.1153 17.0231 14.4249C17.0231 13.7345 16.4634 13.1749 15.7731 13.1749C15.0827 13.1749 14.5231 13.7345 14.5231 14.4249C14.5231 15.1153 15.0827 15.6749 15.7731 15.6749Z" fill="#6988FF" stroke="none"/>
        <path d="M11.1243 6.06444L6.43681 6.06444" fill="none" stroke="#6988FF" stroke-width="2" stroke-linecap="round"/>
        <path d="M18.1278 18.013L13.4403 18.013" fill="none" stroke="#6988FF" stroke-width="2" stroke-linecap="round"/>
        <path d="M5.62886 18.9787C5.55442 19.2447 5.70964 19.5206 5.97556 19.595C6.24148 19.6695 6.5174 19.5142 6.59184 19.2483L5.62886 18.9787ZM6.59184 19.2483L8.85502 11.1638L7.89205 10.8942L5.62886 18.9787L6.59184 19.2483Z" stroke="none"/>
        <path d="M21.1744 4.59529C21.2946 4.34666 21.1904 4.0477 20.9418 3.92754C20.6932 3.80739 20.3942 3.91154 20.2741 4.16018L21.1744 4.59529ZM17.0687 13.0912L21.1744 4.59529L20.2741 4.16018L16.1683 12.6561L17.0687 13.0912Z" stroke="none"/>
        <path d="M14.3014 13.4631L10.2771 10.455" fill="none" />
        </svg>
        """;

        /// <summary>
        /// Grid icon name, registered after the value-labels icon and before the crosshairs icon.
        /// </summary>
        public const string AnalyzeGridIconName = "analyze-grid";
        /// <summary>
        /// Six grid lines in a fixed light grey are listed before the axis. The axis inherits the
        /// host stroke and, being painted last, covers the grid where they cross.
        /// </summary>
        public const string AnalyzeGridIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M4.00066 6.5381L19.9691 6.5381" stroke="#D4D6DC" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M4.00066 11.4909H19.9691" stroke="#D4D6DC" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M4.00066 16.5715H19.9691" stroke="#D4D6DC" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M8.52942 20.3675L8.52942 4.39903" stroke="#D4D6DC" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M13.4822 20.3675L13.4822 4.39903" stroke="#D4D6DC" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M18.563 20.3675L18.563 4.39903" stroke="#D4D6DC" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M20.4943 21.0119H3.49426V3.01195" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Crosshairs icon name, the last of the single analyze options before the line variants.
        /// </summary>
        public const string AnalyzeCrosshairsIconName = "analyze-crosshairs";
        /// <summary>
        /// Mixes path and rect elements. Each rect, with corner radius 0.5, is a small filled
        /// marker on one coloured line. The first spans x 1.0 to 6.0 and y 10.1 to 13.1 around the
        /// horizontal line at y 11.58. The second spans x 10.0 to 15.0 and y 19.1 to 22.1 under the
        /// vertical line at x 12.49. The axis is drawn in separate pieces with gaps at those
        /// markers.
        /// </summary>
        public const string AnalyzeCrosshairsIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" xmlns="http://www.w3.org/2000/svg">
        <path d="M12.4929 20.3675L12.4929 4.39903L12.4929 20.3675Z" fill="#6988FF"/>
        <path d="M12.4929 20.3675L12.4929 4.39903" fill="none" stroke="#6988FF" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M9.02246 20.6125H3.49426V14.1545" fill="none" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M4.00066 11.5833H19.9691" fill="none" stroke="#6988FF" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <rect x="1.00647" y="10.1023" width="4.9873" height="3.01134" rx="0.5" fill="#6988FF" stroke="none"/>
        <rect x="10.0132" y="19.1266" width="4.9873" height="3.01134" rx="0.5" fill="#6988FF" stroke="none"/>
        <path d="M3.99646 3.15462C3.99646 2.87847 3.7726 2.65462 3.49646 2.65462C3.22032 2.65462 2.99646 2.87847 2.99646 3.15462L3.99646 3.15462ZM3.99646 9.11908L3.99646 3.15462L2.99646 3.15462L2.99646 9.11908L3.99646 9.11908Z" stroke="none"/>
        <path d="M20.4977 21.1136C20.7738 21.1136 20.9977 20.8898 20.9977 20.6136C20.9977 20.3375 20.7738 20.1136 20.4977 20.1136L20.4977 21.1136ZM20.4977 20.1136L15.9982 20.1136L15.9982 21.1136L20.4977 21.1136L20.4977 20.1136Z" stroke="none"/>
        </svg>
        """;

        /// <summary>
        /// First of five line variants registered together after the crosshairs icon.
        /// </summary>
        public const string AnalyzeLinesMaxValueIconName = "analyze-lines-maxvalue";
        /// <summary>
        /// The coloured line, stroke width 2, sits at y 5.24 near the top. Both bars on the right
        /// rise only to y 7.29, ending below the line without a break.
        /// </summary>
        public const string AnalyzeLinesMaxValueIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M13.5001 7.29027L13.5001 21.3137M17.5028 21.3137V7.29027" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M6.52747 21.3127V15.7794H10.5369V21.3127H6.52747Z" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M3.98987 5.24243L19.9789 5.24243" stroke="#66BB6A" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;
        
        /// <summary>
        /// Min-value variant name, registered straight after the max-value one.
        /// </summary>
        public const string AnalyzeLinesMinValueIconName = "analyze-lines-minvalue";
        /// <summary>
        /// The coloured line sits at y 15.30. Each bar is split into an upper piece ending at 13.29
        /// and a lower piece starting at 17.30, giving a gap of about 4 units around the line.
        /// </summary>
        public const string AnalyzeLinesMinValueIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M13.5001 13.2851L13.5001 4.80276H17.5028V13.2851" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M6.52747 17.3042V21.3127H10.5369V17.3042" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M13.5061 17.3042V21.3127H17.5156V17.3042" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M3.98987 15.2968L19.9789 15.2968" stroke="#EF5451" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Median variant name. Its markup matches the series-average icon, so the two look the
        /// same.
        /// </summary>
        public const string AnalyzeLinesMedianIconName = "analyze-lines-median";
        /// <summary>
        /// Same text as AnalyzeSeriesAvgIcon; the two constants must be edited together to keep
        /// those icons alike.
        /// </summary>
        public const string AnalyzeLinesMedianIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M6.52747 21.3127V15.7794H10.5369V21.3127H6.52747Z" stroke-miterlimit="10" stroke-linejoin="round"/>
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M3.98987 12.3127L19.9789 12.3127" stroke="#FEB600" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M13.5001 10.3145L13.5001 4.80276H17.5028V10.2868M13.5001 14.3074L13.5001 21.2798M17.5028 21.2798V14.3351" stroke-miterlimit="10" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Percentile variant name, registered between the median and mode variants.
        /// </summary>
        public const string AnalyzeLinesPercentileIconName = "analyze-lines-percentile";
        /// <summary>
        /// Stroke dasharray 3 3 draws the coloured line as 3-unit dashes separated by 3-unit gaps.
        /// From x 6.99 to 22.22 the line is about 15.2 units long, so it holds roughly two and a
        /// half dash and gap pairs.
        /// </summary>
        public const string AnalyzeLinesPercentileIcon =
        """

        <svg width="28" height="28" viewBox="0 0 28 28" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M23 23H5V5" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M19.5887 23V9H15.5887L15.5887 23" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M12.4113 19H8.41132V23H12.4113V19Z" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M6.98999 14.242H22.217" stroke="#6988FF" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round" stroke-dasharray="3 3"/>
        </svg>
        """;

        /// <summary>
        /// Mode variant name, last of the line group.
        /// </summary>
        public const string AnalyzeLinesModeIconName = "analyze-lines-mode";
        /// <summary>
        /// Uses the same axis and bar paths as the percentile icon. Only the dashed line differs:
        /// it runs at y 14 from x 7 to 23, with its own stroke colour and the same 3 3 dash
        /// pattern.
        /// </summary>
        public const string AnalyzeLinesModeIcon =
        """

        <svg width="28" height="28" viewBox="0 0 28 28" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path d="M23 23H5V5" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M19.5887 23V9H15.5887L15.5887 23" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M12.4113 19H8.41132V23H12.4113V19Z" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M7 14H23" stroke="#EDDA4A" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round" stroke-dasharray="3 3"/>
        </svg>
        """;

        /// <summary>
        /// Trend variant names use a short suffix here, exp, while the other two spell out
        /// trendline and log.
        /// </summary>
        public const string AnalyzeTrendsExponentialIconName = "analyze-trends-exp";
        /// <summary>
        /// The first path holds six circles of radius 1 in one evenodd path. It sets no fill, so
        /// the circles take the SVG default black fill or a host fill. A single cubic curve of
        /// width 2 runs from 6.11, 18.30 at the lower left to 20.08, 5.34 at the upper right.
        /// </summary>
        public const string AnalyzeTrendsExponentialIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path fill-rule="evenodd" clip-rule="evenodd" d="M15.117 4.3284C15.117 4.88068 14.6693 5.3284 14.117 5.3284C13.5647 5.3284 13.117 4.88068 13.117 4.3284C13.117 3.77611 13.5647 3.3284 14.117 3.3284C14.6693 3.3284 15.117 3.77611 15.117 4.3284ZM11.6237 8.24435C11.6237 8.79663 11.1759 9.24435 10.6237 9.24435C10.0714 9.24435 9.62365 8.79663 9.62365 8.24435C9.62365 7.69206 10.0714 7.24435 10.6237 7.24435C11.1759 7.24435 11.6237 7.69206 11.6237 8.24435ZM7.60657 13.0078C7.60657 13.5601 7.15885 14.0078 6.60657 14.0078C6.05428 14.0078 5.60657 13.5601 5.60657 13.0078C5.60657 12.4555 6.05428 12.0078 6.60657 12.0078C7.15885 12.0078 7.60657 12.4555 7.60657 13.0078ZM11.4219 13.3679C11.9742 13.3679 12.4219 12.9202 12.4219 12.3679C12.4219 11.8156 11.9742 11.3679 11.4219 11.3679C10.8696 11.3679 10.4219 11.8156 10.4219 12.3679C10.4219 12.9202 10.8696 13.3679 11.4219 13.3679ZM19.0181 16.3625C19.0181 16.9148 18.5704 17.3625 18.0181 17.3625C17.4658 17.3625 17.0181 16.9148 17.0181 16.3625C17.0181 15.8102 17.4658 15.3625 18.0181 15.3625C18.5704 15.3625 19.0181 15.8102 19.0181 16.3625ZM14.9449 9.60795C15.4972 9.60795 15.9449 9.16023 15.9449 8.60795C15.9449 8.05566 15.4972 7.60795 14.9449 7.60795C14.3927 7.60795 13.9449 8.05566 13.9449 8.60795C13.9449 9.16023 14.3927 9.60795 14.9449 9.60795Z"/>
        <path d="M6.11133 18.3003C14.0653 18.3003 18.1286 13.6444 20.0752 5.33693" stroke="#ED4A99" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Trendline variant name, registered between the exponential and log variants.
        /// </summary>
        public const string AnalyzeTrendsTrendlineIconName = "analyze-trends-trendline";
        /// <summary>
        /// Same layout as the exponential icon, six unit-radius dots and the axis. Here the
        /// coloured path is a straight segment from 6.20, 19.12 to 20.48, 5.18 instead of a curve.
        /// </summary>
        public const string AnalyzeTrendsTrendlineIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path fill-rule="evenodd" clip-rule="evenodd" d="M16.0171 4.3284C16.0171 4.88068 15.5694 5.3284 15.0171 5.3284C14.4648 5.3284 14.0171 4.88068 14.0171 4.3284C14.0171 3.77612 14.4648 3.3284 15.0171 3.3284C15.5694 3.3284 16.0171 3.77612 16.0171 4.3284ZM12.0005 6.2911C12.0005 6.84338 11.5527 7.2911 11.0005 7.2911C10.4482 7.2911 10.0005 6.84338 10.0005 6.2911C10.0005 5.73881 10.4482 5.2911 11.0005 5.2911C11.5527 5.2911 12.0005 5.73881 12.0005 6.2911ZM8.00659 13.3078C8.00659 13.8601 7.55888 14.3078 7.00659 14.3078C6.45431 14.3078 6.00659 13.8601 6.00659 13.3078C6.00659 12.7555 6.45431 12.3078 7.00659 12.3078C7.55888 12.3078 8.00659 12.7555 8.00659 13.3078ZM10.0037 11.3092C10.556 11.3092 11.0037 10.8615 11.0037 10.3092C11.0037 9.75697 10.556 9.30925 10.0037 9.30925C9.45142 9.30925 9.00371 9.75697 9.00371 10.3092C9.00371 10.8615 9.45142 11.3092 10.0037 11.3092ZM15.0065 17.3113C15.0065 17.8636 14.5587 18.3113 14.0065 18.3113C13.4542 18.3113 13.0065 17.8636 13.0065 17.3113C13.0065 16.759 13.4542 16.3113 14.0065 16.3113C14.5587 16.3113 15.0065 16.759 15.0065 17.3113ZM18.0182 13.2972C18.5705 13.2972 19.0182 12.8495 19.0182 12.2972C19.0182 11.7449 18.5705 11.2972 18.0182 11.2972C17.466 11.2972 17.0182 11.7449 17.0182 12.2972C17.0182 12.8495 17.466 13.2972 18.0182 13.2972Z"/>
        <path d="M6.20483 19.1167L20.4827 5.18151" stroke="#ED4A99" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Log variant name, last of the trend group.
        /// </summary>
        public const string AnalyzeTrendsLogIconName = "analyze-trends-log";
        /// <summary>
        /// The coloured curve has the same two end points as the exponential curve, 20.08, 5.34 and
        /// 6.11, 18.30. It is traced from the upper end, with control points placed to bend the
        /// other way, and it sits over a different set of six dots.
        /// </summary>
        public const string AnalyzeTrendsLogIcon =
        """

        <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
        <path fill-rule="evenodd" clip-rule="evenodd" d="M11.1176 18.5468C11.1176 17.9945 11.5653 17.5468 12.1176 17.5468C12.6698 17.5468 13.1176 17.9945 13.1176 18.5468C13.1176 19.0991 12.6698 19.5468 12.1176 19.5468C11.5653 19.5468 11.1176 19.0991 11.1176 18.5468ZM14.7109 14.8309C14.7109 14.2786 15.1587 13.8309 15.7109 13.8309C16.2632 13.8309 16.7109 14.2786 16.7109 14.8309C16.7109 15.3831 16.2632 15.8309 15.7109 15.8309C15.1587 15.8309 14.7109 15.3831 14.7109 14.8309ZM18.328 10.3674C18.328 9.81514 18.7757 9.36743 19.328 9.36743C19.8803 9.36743 20.328 9.81514 20.328 10.3674C20.328 10.9197 19.8803 11.3674 19.328 11.3674C18.7757 11.3674 18.328 10.9197 18.328 10.3674ZM15.3128 9.20729C14.7605 9.20729 14.3128 9.655 14.3128 10.2073C14.3128 10.7596 14.7605 11.2073 15.3128 11.2073C15.865 11.2073 16.3128 10.7596 16.3128 10.2073C16.3128 9.655 15.865 9.20729 15.3128 9.20729ZM7.31647 6.01267C7.31647 5.46038 7.76418 5.01267 8.31647 5.01267C8.86875 5.01267 9.31647 5.46038 9.31647 6.01267C9.31647 6.56495 8.86875 7.01267 8.31647 7.01267C7.76418 7.01267 7.31647 6.56495 7.31647 6.01267ZM11.3897 13.4673C10.8374 13.4673 10.3897 13.915 10.3897 14.4673C10.3897 15.0195 10.8374 15.4673 11.3897 15.4673C11.9419 15.4673 12.3897 15.0195 12.3897 14.4673C12.3897 13.915 11.9419 13.4673 11.3897 13.4673Z"/>
        <path d="M20.0752 5.33693C12.1213 5.33693 8.0579 9.99282 6.11133 18.3003" stroke="#ED4A99" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Show-last value-labels name, the final entry Register adds.
        /// </summary>
        public const string AnalyzeValueLabelsShowLastIconName = "analyze-valuelabels-showlast";
        /// <summary>
        /// The root has no fill none, so the axis and line paths set fill none themselves. The two
        /// filled rectangles, each 4 by 2 units at x 17 to 21, sit at y 6 to 8 and y 24 to 26 with
        /// stroke none.
        /// </summary>
        public const string AnalyzeValueLabelsShowLastIcon =
        """

        <svg width="28" height="28" viewBox="0 0 28 28" xmlns="http://www.w3.org/2000/svg">
        <path d="M23 23H5V5" fill="none" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        <path d="M17 6H21V8H17V6Z" fill="#6988FF" stroke="none"/>
        <path d="M17 24H21V26H17V24Z" fill="#6988FF" stroke="none"/>
        <path d="M7 18.165L9.69746 14.165L15.3116 15.704L22.0242 8.55103" fill="none" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
        </svg>
        """;

        /// <summary>
        /// Adds all 25 name and markup pairs to the registry in one pass. It may be called any
        /// number of times; once a pass has completed, later calls do nothing. Adding an icon takes
        /// both a name and markup constant pair and a matching call here, as nothing loops over the
        /// constants.
        /// </summary>
        public static void Register()
        {
            // Returning early stops a repeat call from passing the same 25 keys to
            // AddSvgPathString again.
            if (_isRegistered)
                return;

            // Use SvgIconRegistry to register path strings.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, ResetIconName, ResetIcon);
            // Zoom entries follow reset, all using the shared collection name as their key prefix.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, ZoomInIconName, ZoomInIcon);
            // Last of the view-control group before the copy entries.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, ZoomOutIconName, ZoomOutIcon);

            // Copy group: plain copy, then image, then table.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, CopyIconName, CopyIcon);
            // The image variant is the one icon whose root sets stroke none and relies on fill.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, CopyImageIconName, CopyImageIcon);
            // Last copy entry; the analyze entries start with the next call.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, CopyTableIconName, CopyTableIcon);
            // Passes an inline raw literal in place of AnalyzeIcon. Its closing quotes line up
            // with its content, so after indentation stripping the text equals the constant's,
            // leading newline included. As a result, editing AnalyzeIcon alone leaves the
            // registered analyze icon unchanged.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeIconName, 
                """

                <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
                <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
                <path d="M6.50024 21.0119V16.4555H10.5097V21.0119H6.50024Z" stroke-miterlimit="10" stroke-linejoin="round"/>
                <path d="M4.01054 15.436L9.69515 10.8946L14.1711 14.2925L20.1173 7.95422" stroke="#6988FF" stroke-width="2" stroke-linecap="round" stroke-linejoin="round"/>
                <path d="M12.5097 21L12.5096 16.0685M16.5124 20.917V14.9545M16.4978 7.98221V4.50589L12.5097 4.50589V10.0461" stroke-miterlimit="10" stroke-linejoin="round"/>
                </svg>
                """);

            // Lines entry uses its constant directly, so changes to AnalyzeLinesIcon do reach the
            // registry.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeLinesIconName, AnalyzeLinesIcon);
            // Like the analyze entry above, this passes an inline copy of the AnalyzeTrendsIcon
            // text rather than the constant. A change to that constant alone does not alter what
            // is registered under analyze-trends.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeTrendsIconName,
                """

                <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
                <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
                <path d="M6.50024 21.0119V16.4555H10.5097V21.0119H6.50024Z" stroke-miterlimit="10" stroke-linejoin="round"/>
                <path d="M4.01054 15.436L9.69515 10.8946L14.1711 14.2925L20.1173 7.95422" stroke="#6988FF" stroke-width="2" stroke-linecap="round" stroke-linejoin="round"/>
                <path d="M12.5097 21L12.5096 16.0685M16.5124 20.917V14.9545M16.4978 7.98221V4.50589L12.5097 4.50589V10.0461" stroke-miterlimit="10" stroke-linejoin="round"/>
                </svg>
                """);

            // Registered from its constant, as is the outliers entry that follows.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeTPHIconName, AnalyzeTPHIcon);
            // The outliers markup contains the only circle with its own fill and fill opacity in
            // this group.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeOutliersIconName, AnalyzeOutliersIcon);
            // Passes an inline copy of the AnalyzeSeriesAvgIcon text, which is also the
            // AnalyzeLinesMedianIcon text. Changing either constant alone does not alter this
            // registered icon.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeSeriesAvgIconName,
                """

                <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
                <path d="M6.52747 21.3127V15.7794H10.5369V21.3127H6.52747Z" stroke-miterlimit="10" stroke-linejoin="round"/>
                <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
                <path d="M3.98987 12.3127L19.9789 12.3127" stroke="#FEB600" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
                <path d="M13.5001 10.3145L13.5001 4.80276H17.5028V10.2868M13.5001 14.3074L13.5001 21.2798M17.5028 21.2798V14.3351" stroke-miterlimit="10" stroke-linejoin="round"/>
                </svg>
                """);
            // Remaining single analyze options follow in turn: high-low, value labels, grid and
            // crosshairs.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeHiLowIconName, AnalyzeHiLowIcon);
            // Only the base value-labels icon is added here; its show-last variant is added at the
            // end of the method.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeValueLabelsIconName, AnalyzeValueLabelsIcon);
            // Grid entry, registered from its constant.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeGridIconName, AnalyzeGridIcon);
            // Crosshairs entry, the last before the line variants.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeCrosshairsIconName, AnalyzeCrosshairsIcon);

            // Line variants start here, after all the base analyze entries.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeLinesMaxValueIconName, AnalyzeLinesMaxValueIcon);
            // Min-value entry, registered from its constant.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeLinesMinValueIconName, AnalyzeLinesMinValueIcon);
            // Passes an inline literal matching AnalyzeLinesMedianIcon. The analyze-lines-median
            // and analyze-seriesavg entries therefore hold the same text, and neither follows
            // edits to its constant.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeLinesMedianIconName,
                """

                <svg width="24" height="25" viewBox="0 0 24 25" fill="none" xmlns="http://www.w3.org/2000/svg">
                <path d="M6.52747 21.3127V15.7794H10.5369V21.3127H6.52747Z" stroke-miterlimit="10" stroke-linejoin="round"/>
                <path d="M20.4943 21.3127H3.49426V3.31273" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
                <path d="M3.98987 12.3127L19.9789 12.3127" stroke="#FEB600" stroke-width="2" stroke-miterlimit="10" stroke-linecap="round" stroke-linejoin="round"/>
                <path d="M13.5001 10.3145L13.5001 4.80276H17.5028V10.2868M13.5001 14.3074L13.5001 21.2798M17.5028 21.2798V14.3351" stroke-miterlimit="10" stroke-linejoin="round"/>
                </svg>
                """);
            // Percentile and mode entries are registered from their constants.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeLinesPercentileIconName, AnalyzeLinesPercentileIcon);
            // Mode entry, the last of the line variants.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeLinesModeIconName, AnalyzeLinesModeIcon);

            // Trend variants: exponential, trendline and log, all from their constants.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeTrendsExponentialIconName, AnalyzeTrendsExponentialIcon);
            // Trendline entry, registered between exp and log.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeTrendsTrendlineIconName, AnalyzeTrendsTrendlineIcon);
            // Log entry, the last of the trend variants.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeTrendsLogIconName, AnalyzeTrendsLogIcon);

            // Last of the 25 calls; the flag is set only after this returns.
            SvgIconRegistry.Instance.AddSvgPathString(IconCollectionName, AnalyzeValueLabelsShowLastIconName, AnalyzeValueLabelsShowLastIcon);
 
            // Reached only if every add above returned normally, so a throw in any of them leaves
            // the method repeatable from the start.
            _isRegistered = true;
        }
    }
}
