/*
 * Builds vector icons from path data on demand and caches each one under a string key. Every
 * getter follows the same steps. It asks the base class's CheckForIcon for its key. Only on a null
 * result does it add PathIconPart objects in order to a new CPList, wrap them in a new PathIcon
 * and store that in the inherited _iconsByKey under the same key before returning it. Most icons
 * use one fixed key; GetMentionIcon adds the color value to its key and the three priority getters
 * add the current theme's name, so each color or theme name gets its own entry. None of the
 * getters depends on another having run first.
 */
namespace Infragistics
{
    /// <summary>
    /// Each public method here is a lazy getter for one icon. Its key string appears twice in the
    /// method, once for the lookup and once for the store, and the two must match character for
    /// character, including case, as with lowercase "mention" next to the capitalized keys
    /// elsewhere.
    /// </summary>
    public class EMIcons : PathIconsBase
    {




        public PathIcon GetSortAscSingleIcon()
        {
            // A non-null result is returned as is; a null result is the only case in which parts
            // are built.
            PathIcon iconResult = base.CheckForIcon("Sortascsingle");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Open two-segment polyline through (5.93, 11.09), (12.03, 5.05) and (18.07,
                // 11.09): the middle point has the smallest y, so the bend sits at the top between
                // two equal arms.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5.925195, 11.093747L12.026100, 5.045043L18.074804, 11.093747"));



                // Vertical segment at x = 12 from y 5.66 to 18.41 and back to 5.66 before Z, so
                // the closed path encloses no area and is only a line.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M12,5.65909091 L12,18.4090909 L12,5.65909091 Z"));



                // Built with 0 and 24, as every icon in this class except the empty-state one is;
                // every coordinate above falls between 5 and 19 on both axes.
                iconResult = new PathIcon(0, 24, iconParts);
                // Stored under exactly the literal passed to CheckForIcon above; both strings are
                // kept identical in every getter.
                _iconsByKey["Sortascsingle"] = iconResult;
            }
            return iconResult;
        }
        /// <summary>
        /// Mirror of GetSortAscSingleIcon with its own cache key: the same two-part layout flipped
        /// vertically around y = 12.
        /// </summary>
        public PathIcon GetSortDescSingleIcon()
        {
            PathIcon iconResult = base.CheckForIcon("Sortdescsingle");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // The ascending chevron's points with y replaced by 24 − y (11.09 becomes 12.91,
                // 5.05 becomes 18.95), listed right to left, so the bend is now at the bottom.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M18.074804, 12.906253L11.973900, 18.954956L5.925195, 12.906253"));



                // Same zero-area line at x = 12, from 18.34 to 5.59 and back, which is 24 − y of
                // the ascending line's ends.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M12,18.3409091 L12,5.59090909 L12,18.3409091 Z"));



                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["Sortdescsingle"] = iconResult;
            }
            return iconResult;
        }
        /// <summary>
        /// Largest icon here: sixteen parts, each built with an explicit color and false and no cap
        /// or join, wrapped in a PathIcon with 120 instead of 24.
        /// </summary>
        public PathIcon GetEmptyStateFilteredTasksIcon()
        {
            PathIcon iconResult = base.CheckForIcon("EmptyStateFilteredTasks");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Six of the parts come in pairs: a colored closed shape followed by a white part
                // made of straight segments. Keep each white part directly after its shape when
                // reordering, since list order is the only thing tying them together.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 149, 203, 255), false, @"M31.8754058,11.478541 C31.8754058,11.478541 24.8558282,37.412512 28.977415,45.8175554 C38.6025734,47.0742217 49.1171452,47.9201216 53.8357355,47.9531918 C50.554827,38.1069855 55.7346591,17.8419368 55.7346591,17.8419368 L31.8754058,11.478541 Z"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, @"M36.044857, 28.958735L34.333912, 30.676641L38.652180, 35.748562L49.234631, 24.440306L47.022411, 22.847715L38.948071, 31.553871"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 66, 135, 165), false, @"M67.9431549,91.6939686 C67.9431549,91.6939686 65.629984,111.912023 69.3373235,117.748037 C76.1689232,117.615756 83.57664,117.072709 86.8679917,116.569694 C83.6044886,109.56056 85.1988186,93.7965348 85.1988186,93.7965348 L67.9431549,91.6939686 Z"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, @"M71.808357, 105.001228L70.769264, 106.438911L74.358246, 109.674568L80.707718, 100.293083L78.972404, 99.370598L74.137199, 106.583374"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 66, 135, 165), false, @"M12.4745327,44.0575264 C12.4745327,44.0575264 10.4938039,61.3654062 13.6685397,66.3607415 C19.5167372,66.2476068 25.8592466,65.7828839 28.6771727,65.3529718 C25.8818736,59.3516072 27.246453,45.8572396 27.246453,45.8572396 L12.4745327,44.0575264 Z"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, @"M15.783986, 55.449154L14.894572, 56.679710L17.966618, 59.448902L23.402308, 51.419815L21.915890, 50.626133L17.778639, 56.803291"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 105, 136, 255), false, @"M73.5598258,1.90733921 C73.5598258,1.90733921 72.3553756,33.4823841 77.5247645,42.1937616 C86.1334505,41.3635264 95.4348693,39.8440394 99.5460129,38.7649077 C94.8326442,28.1876767 95.5079718,3.58869599 95.5079718,3.58869599 L73.5598258,1.90733921 Z"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, @"M80.486282, 21.076895L79.323608, 23.463169L84.036980, 28.289673L91.103546, 12.739733L88.877403, 11.427369L83.500893, 23.381363"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 105, 136, 255), false, @"M14.2796415,80.1990389 C14.2796415,80.1990389 13.3223473,98.6382663 17.0383895,103.711926 C23.2660236,103.20369 29.9984128,102.289909 32.9747276,101.647651 C29.5946087,95.4861575 30.1515799,81.1197819 30.1515799,81.1197819 L14.2796415,80.1990389 Z"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, @"M19.237904, 91.373100L18.390263, 92.770752L21.787786, 95.574753L26.939772, 86.476974L25.333258, 85.716362L21.411831, 92.711571"));



                // The four parts from here on have no white companion and share coordinates with
                // each other; this curve's points reappear in reverse at the start of the third of
                // the four.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 102, 126), false, @"M55.9454379,54.6620839 C74.8894205,56.4670186 88.2097346,54.9858234 86.3334379,51.4072835 C84.2273906,48.2064397 69.8070584,45.113509 55.4058721,43.6044652 C41.6486837,42.1650428 31.3429761,41.729909 25.0561638,45.9298199 C21.9266819,49.8373209 37.0014553,52.8588896 55.9454379,54.6620839"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 217, 87, 106), false, @"M26.286722,46.6937407 C23.9665889,49.6439475 32.7649932,51.9031619 45.6049196,53.4069841 C45.9495456,50.04253 46.4664845,46.6397841 47.0008287,43.5590372 C37.8978308,43.0664658 30.890437,43.5590372 26.286722,46.6937407"));



                // Starts at (86.33, 51.41), the same point as the next part, and both end with the
                // identical run from (54.62, 113.61) back to (86.33, 51.41). Changing a shared
                // point in only one of them makes the two outlines stop lining up.
                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 102, 126), false, @"M86.3334379,51.4071094 C88.2097346,54.9856493 74.8894205,56.4668446 55.9454379,54.6619098 C37.0014553,52.8587156 21.9266819,49.8371469 25.0561638,45.9313864 C23.6637358,46.8625726 23.3347747,49.5047047 23.2111967,52.3731063 C22.8004305,62.0765888 48.9154172,80.00758 46.9886449,96.4469328 C45.0601322,112.888026 45.2167803,115.037587 45.2167803,115.037587 L54.6191502,113.613829 C54.6191502,113.613829 55.3571371,103.410813 56.3144313,96.4069005 C58.4222192,80.9753175 85.4196571,68.6453677 86.9826575,59.7825637 C87.6231743,56.1465861 87.4891531,53.1615687 86.3334379,51.4071094"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 225, 94, 110), false, @"M86.3334379,51.4071094 C87.4438992,53.5235999 83.2387667,54.9055847 75.7005098,55.3093888 C73.7737376,65.0233145 56.3074692,79.3705442 54.3197782,95.9682857 C53.5626455,102.305574 53.2510898,110.317256 52.8403235,113.885353 L54.6191502,113.613829 C54.6191502,113.613829 55.3571371,103.410813 56.3144313,96.4069005 C58.4222192,80.9753175 85.4196571,68.6453677 86.9826575,59.7825637 C87.6231743,56.1465861 87.4891531,53.1615687 86.3334379,51.4071094"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 149, 203, 255), false, @"M78.2799826,61.1654187 C78.2799826,61.1654187 83.548582,87.8043064 91.0502877,93.5654772 C100.332561,90.3907414 110.234464,86.439727 114.524883,84.3563066 C107.138052,76.910298 102.743202,56.2310021 102.743202,56.2310021 L78.2799826,61.1654187 Z"));



                iconParts.Add(new PathIconPart(ColorUtility.CreateColor(255, 255, 255, 255), false, @"M89.892654, 75.128685L89.114639, 77.452301L95.298759, 80.108360L99.815445, 65.124092L97.096733, 64.673294L93.687027, 76.178230"));



                // 0 and 120 here, against 0 and 24 for the smaller icons; the largest coordinate
                // above is about 117.7, still under 120.
                iconResult = new PathIcon(0, 120, iconParts);
                _iconsByKey["EmptyStateFilteredTasks"] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetTextboxIcon()
        {
            PathIcon iconResult = base.CheckForIcon("Textbox");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Closed outline spanning x 1.5 to 22.5 and y 3.45 to 20.55, wider than it is
                // tall.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M1.500646, 3.450803L22.499355, 3.450803L22.499355, 20.549196L1.500646, 20.549196Z"));



                // Uses the shorter constructor with 0 and false and no cap or join. Its path is a
                // compound of several Z-closed subpaths, all inside the first outline, with x from
                // about 5.4 to 18.6 and y from about 9.4 to 14.6.
                iconParts.Add(new PathIconPart(0, false, @"M8.67436523,13.4628906 L6.87651367,13.4628906 L6.5347168,14.4882812 L5.44438477,14.4882812 L7.29692383,9.51171875 L8.24711914,9.51171875 L10.1099121,14.4882812 L9.01958008,14.4882812 L8.67436523,13.4628906 Z M7.15336914,12.6323242 L8.39750977,12.6323242 L7.77202148,10.7695312 L7.15336914,12.6323242 Z M10.3747559,14.4882812 L10.3747559,9.51171875 L12.1179199,9.51171875 C12.7217641,9.51171875 13.1797673,9.62735887 13.4919434,9.85864258 C13.8041194,10.0899263 13.9602051,10.4288715 13.9602051,10.8754883 C13.9602051,11.1193046 13.8975429,11.3340648 13.7722168,11.5197754 C13.6468906,11.705486 13.472576,11.8416337 13.2492676,11.9282227 C13.5044772,11.9920251 13.7055657,12.1207673 13.8525391,12.3144531 C13.9995125,12.508139 14.072998,12.7451158 14.072998,13.0253906 C14.072998,13.5039086 13.9203303,13.8662097 13.6149902,14.1123047 C13.3096502,14.3583997 12.8744332,14.4837239 12.3093262,14.4882812 L10.3747559,14.4882812 Z M11.4001465,12.3212891 L11.4001465,13.6645508 L12.2785645,13.6645508 C12.5201021,13.6645508 12.7086582,13.6070155 12.8442383,13.4919434 C12.9798184,13.3768712 13.0476074,13.2179372 13.0476074,13.0151367 C13.0476074,12.5594053 12.8117699,12.328125 12.3400879,12.3212891 L11.4001465,12.3212891 Z M11.4001465,11.5966797 L12.1589355,11.5966797 C12.6761907,11.5875651 12.9348145,11.3813497 12.9348145,10.9780273 C12.9348145,10.7524403 12.869304,10.5900884 12.7382813,10.4909668 C12.6072585,10.3918452 12.4004734,10.3422852 12.1179199,10.3422852 L11.4001465,10.3422852 L11.4001465,11.5966797 Z M18.5487793,12.8305664 C18.5100421,13.3660509 18.3123716,13.7875961 17.9557617,14.0952148 C17.5991519,14.4028336 17.1291859,14.5566406 16.5458496,14.5566406 C15.9078256,14.5566406 15.4059589,14.3418804 15.0402344,13.9123535 C14.6745099,13.4828266 14.4916504,12.8932329 14.4916504,12.1435547 L14.4916504,11.8393555 C14.4916504,11.3608375 14.5759594,10.9392922 14.7445801,10.574707 C14.9132007,10.2101219 15.1541651,9.9304209 15.4674805,9.7355957 C15.7807958,9.54077051 16.1448059,9.44335937 16.5595215,9.44335937 C17.1337431,9.44335937 17.5963036,9.59716643 17.9472168,9.90478516 C18.29813,10.2124039 18.5009275,10.6442029 18.5556152,11.2001953 L17.5302246,11.2001953 C17.5051594,10.8789046 17.4157234,10.6459154 17.2619141,10.5012207 C17.1081047,10.356526 16.8739762,10.2841797 16.5595215,10.2841797 C16.2177229,10.2841797 15.9619475,10.4066557 15.7921875,10.6516113 C15.6224275,10.896567 15.5352702,11.2765274 15.5307129,11.7915039 L15.5307129,12.1674805 C15.5307129,12.7052436 15.6121737,13.098306 15.7750977,13.3466797 C15.9380216,13.5950533 16.1949364,13.7192383 16.5458496,13.7192383 C16.862583,13.7192383 17.0989901,13.646892 17.2550781,13.5021973 C17.4111661,13.3575025 17.5006021,13.1336278 17.5233887,12.8305664 L18.5487793,12.8305664 Z"));



                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["Textbox"] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetAtIcon()
        {
            PathIcon iconResult = base.CheckForIcon("At");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Closed path of four cubic curves around about (11.95, 11.95), reaching about
                // 3.14 each way, so it forms a near-circle.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M15.0870949,11.9457461 C15.0870949,13.6809221 13.6793404,15.0870949 11.9473278,15.0870949 C10.2121517,15.0870949 8.80439724,13.6809221 8.80439724,11.9457461 C8.80439724,10.2121517 10.2121517,8.80597899 11.9473278,8.80597899 C13.6793404,8.80597899 15.0870949,10.2121517 15.0870949,11.9457461 Z"));



                // Open path: it curves around the outside between 4 and 19.89 on each axis, then
                // ends with a straight segment up to y 9.23 at x 15.09, the right edge of the
                // inner circle.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M15.7898892,18.9037598 C14.6506938,19.5342933 13.3396963,19.8933902 11.9466951,19.8933902 C7.55734819,19.8933902 4,16.336042 4,11.9451134 C4,7.55734819 7.55734819,4 11.9466951,4 C16.336042,4 19.8933902,7.55734819 19.8933902,11.9451134 C19.8933902,11.9451134 20.1369792,15.0880439 17.8007394,15.0880439 C15.4660814,15.0880439 15.0864622,13.4968068 15.0864622,11.9451134 L15.0864622,9.22609089"))
;




                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["At"] = iconResult;
            }
            return iconResult;
        }
        /// <summary>
        /// Same geometry as GetAtIcon, but each part receives color in place of 0, and the cache
        /// key carries that color, so each distinct value gets its own icon.
        /// </summary>
        public PathIcon GetMentionIcon(int color)
        {
            // For example, color 255 gives the key "mention255"; a negative value keeps its minus
            // sign in the key.
            string colorName = color.ToString();
            PathIcon iconResult = base.CheckForIcon("mention" + colorName);
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // The two path strings here are copies of those in GetAtIcon; editing one method
                // leaves the other's shape unchanged.
                iconParts.Add(new PathIconPart(color, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M15.0870949,11.9457461 C15.0870949,13.6809221 13.6793404,15.0870949 11.9473278,15.0870949 C10.2121517,15.0870949 8.80439724,13.6809221 8.80439724,11.9457461 C8.80439724,10.2121517 10.2121517,8.80597899 11.9473278,8.80597899 C13.6793404,8.80597899 15.0870949,10.2121517 15.0870949,11.9457461 Z"));



                iconParts.Add(new PathIconPart(color, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M15.7898892,18.9037598 C14.6506938,19.5342933 13.3396963,19.8933902 11.9466951,19.8933902 C7.55734819,19.8933902 4,16.336042 4,11.9451134 C4,7.55734819 7.55734819,4 11.9466951,4 C16.336042,4 19.8933902,7.55734819 19.8933902,11.9451134 C19.8933902,11.9451134 20.1369792,15.0880439 17.8007394,15.0880439 C15.4660814,15.0880439 15.0864622,13.4968068 15.0864622,11.9451134 L15.0864622,9.22609089"))
;




                // The PathIcon itself still receives 0; only the parts carry the color.
                iconResult = new PathIcon(0, 24, iconParts);
                // Builds the same string as the lookup above: lowercase "mention" followed by
                // colorName.
                _iconsByKey["mention" + colorName] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetListIcon()
        {
            PathIcon iconResult = base.CheckForIcon("List");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Rounded square from 5 to 19 on both axes with corner radius 1; 18.5522847 is 18
                // + 1 × 0.5522847, the usual cubic-curve factor for a quarter circle.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M6,5 L18,5 C18.5522847,5 19,5.44771525 19,6 L19,18 C19,18.5522847 18.5522847,19 18,19 L6,19 C5.44771525,19 5,18.5522847 5,18 L5,6 C5,5.44771525 5.44771525,5 6,5 Z"));



                // Horizontal dividers at y 14.5 and 9.5 run from x 5.5 to 18.5, half a unit inside
                // the square's sides, splitting it into three rows.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5.5,14.5 L18.5,14.5"));



                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5.5,9.5 L18.5,9.5"));



                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["List"] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetGridIcon()
        {
            PathIcon iconResult = base.CheckForIcon("Grid");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Same rounded square as the list icon.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M6,5 L18,5 C18.5522847,5 19,5.44771525 19,6 L19,18 C19,18.5522847 18.5522847,19 18,19 L6,19 C5.44771525,19 5,18.5522847 5,18 L5,6 C5,5.44771525 5.44771525,5 6,5 Z"));



                // A line at y = 12 and, in the next part, a line at x = 12 both reach the square's
                // edges at 5 and 19, dividing it into four equal cells.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5,12 L19,12"));



                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M12,19 L12,5"));



                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["Grid"] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetKanbanIcon()
        {
            PathIcon iconResult = base.CheckForIcon("Kanban");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Same rounded square, but its path starts at the lower-left point (5, 18) rather
                // than on the top edge.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5,18 L5,6 C5,5.44771525 5.44771525,5 6,5 L18,5 C18.5522847,5 19,5.44771525 19,6 L19,18 C19,18.5522847 18.5522847,19 18,19 L6,19 C5.44771525,19 5,18.5522847 5,18 Z"));



                // Vertical lines at x 14.5 and then 9.5, each drawn up and back with Z so it
                // encloses no area, split the square into three columns.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M14.5,18.5 L14.5,5.5 L14.5,18.5 Z"));



                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M9.5,18.5 L9.5,5.5 L9.5,18.5 Z"));



                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["Kanban"] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetTimelineIcon()
        {
            PathIcon iconResult = base.CheckForIcon("Timeline");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Three pill shapes with end radius 2, half their height of 4, each shifted
                // sideways: x 3–14.68, 6.05–21.67 and 4.25–15.93, at y 3.5–7.5, 9.83–13.83 and
                // 16.16–20.16.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5,3.5 L12.6848815,3.5 C13.789451,3.5 14.6848815,4.3954305 14.6848815,5.5 C14.6848815,6.6045695 13.789451,7.5 12.6848815,7.5 L5,7.5 C3.8954305,7.5 3,6.6045695 3,5.5 C3,4.3954305 3.8954305,3.5 5,3.5 Z"));



                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M8.05478122,9.82812451 L19.6696326,9.82812451 C20.7742021,9.82812451 21.6696326,10.723555 21.6696326,11.8281245 C21.6696326,12.932694 20.7742021,13.8281245 19.6696326,13.8281245 L8.05478122,13.8281245 C6.95021172,13.8281245 6.05478122,12.932694 6.05478122,11.8281245 C6.05478122,10.723555 6.95021172,9.82812451 8.05478122,9.82812451 Z"));



                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M6.24848904,16.156249 L13.9333705,16.156249 C15.03794,16.156249 15.9333705,17.0516795 15.9333705,18.156249 C15.9333705,19.2608185 15.03794,20.156249 13.9333705,20.156249 L6.24848904,20.156249 C5.14391954,20.156249 4.24848904,19.2608185 4.24848904,18.156249 C4.24848904,17.0516795 5.14391954,16.156249 6.24848904,16.156249 Z"));

                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["Timeline"] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetSubtaskIcon()
        {
            PathIcon iconResult = base.CheckForIcon("Subtask");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Upper pill from x 3.5 to 20.5 at y 5–10, with end radius 2.5.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M6,5 L18,5 C19.3807119,5 20.5,6.11928813 20.5,7.5 C20.5,8.88071187 19.3807119,10 18,10 L6,10 C4.61928813,10 3.5,8.88071187 3.5,7.5 C3.5,6.11928813 4.61928813,5 6,5 Z"));



                // Lower, shorter pill from x 9.5 to 20.5 at y 14–19.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M12,14 L18,14 C19.3807119,14 20.5,15.1192881 20.5,16.5 C20.5,17.8807119 19.3807119,19 18,19 L12,19 C10.6192881,19 9.5,17.8807119 9.5,16.5 C9.5,15.1192881 10.6192881,14 12,14 Z"));



                // Connector from (9.48, 16.5), just left of the lower pill's edge at 9.5, turning
                // through a corner of radius 3 and ending at y 10, the upper pill's bottom edge.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M9.48494633,16.5 L8.60927788,16.5 C6.95242363,16.5 5.60927788,15.1568542 5.60927788,13.5 L5.60927788,10"));



                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["Subtask"] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetDependencyIcon()
        {
            PathIcon iconResult = base.CheckForIcon("Dependency");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Connector from (8.81, 7.92), the right end of the left pill, down along x 10.42
                // and across at y 16.08 to x 14.57 through a radius-2 corner; it ends with a
                // zero-length segment to the same point.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M8.81486455,7.92012491 C9.70189094,7.92281974 10.419542,8.64265438 10.419542,9.52968486 L10.419542,14.0798751 C10.419542,15.1844446 11.3149725,16.0798751 12.419542,16.0798751 L14.5744171,16.0798751 L14.5744171,16.0798751"));



                // Right pill spanning x 15.19–21.04 at y 13.58–18.58; its left end lies just past
                // the connector's end at 14.57.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M17.6851354,13.5798751 L18.5437287,13.5798751 C19.9244406,13.5798751 21.0437287,14.6991632 21.0437287,16.0798751 C21.0437287,17.460587 19.9244406,18.5798751 18.5437287,18.5798751 L17.6851354,18.5798751 C16.3044236,18.5798751 15.1851354,17.460587 15.1851354,16.0798751 C15.1851354,14.6991632 16.3044236,13.5798751 17.6851354,13.5798751 Z"));



                // Left pill spanning x 2.96–8.81 at y 5.42–10.42; its right end point (8.81, 7.92)
                // is where the connector starts.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5.45627128,5.42012491 L6.31486455,5.42012491 C7.69557643,5.42012491 8.81486455,6.53941303 8.81486455,7.92012491 C8.81486455,9.30083678 7.69557643,10.4201249 6.31486455,10.4201249 L5.45627128,10.4201249 C4.07555941,10.4201249 2.95627128,9.30083678 2.95627128,7.92012491 C2.95627128,6.53941303 4.07555941,5.42012491 5.45627128,5.42012491 Z"));



                // Arrowhead whose tip (14.57, 16.09) sits almost on the connector's end point,
                // pointing toward the right pill.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M12.346759, 13.844993L14.574417, 16.087099L12.346759, 18.314756"));



                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["Dependency"] = iconResult;
            }
            return iconResult;
        }
        /// <summary>
        /// Builds one icon per theme name. The theme is resolved from contextId first, its Name
        /// becomes part of the key, and its WarningColor is used for the single part.
        /// </summary>
        public PathIcon GetMediumPriorityIcon(string contextId)
        {
            CPTheme currentTheme = ThemeManager.Theme(contextId);
            // For a theme named Dark the key is "MediumPriorityDark". WarningColor is read only on
            // the building branch, so a returned cached icon carries the color that theme name had
            // when its entry was built.
            PathIcon iconResult = base.CheckForIcon("MediumPriority" + currentTheme.Name);
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Closed square from 7 to 17 on both axes, passed with a square cap and false,
                // unlike the round-capped outlines elsewhere.
                iconParts.Add(new PathIconPart(currentTheme.WarningColor.Color, false, CPStrokeCap.Square, CPStrokeJoin.Round, @"M7.000000,7.000000L17.000000, 7.000000L17.000000, 17.000000L7.000000, 17.000000Z"));




                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["MediumPriority" + currentTheme.Name] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetPriorityIcon()
        {
            PathIcon iconResult = base.CheckForIcon("Priority");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Circle of radius 8 centered on (12, 12), built from four cubic curves; 16.418278
                // is 12 + 8 × 0.5522847.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M12,20 C16.418278,20 20,16.418278 20,12 C20,7.581722 16.418278,4 12,4 C7.581722,4 4,7.581722 4,12 C4,16.418278 7.581722,20 12,20 Z"));



                // Two subpaths through the short constructor with 0 and false: a tapered bar from
                // y 7.33 to 14 and a round dot spanning y 15.33 to 17.33, both centered near x =
                // 12.
                iconParts.Add(new PathIconPart(0, false, @"M12.7792208,14 L11.2207792,14 L11,7.33333333 L13,7.33333333 L12.7792208,14 Z M11.996904,15.3333333 C12.2982471,15.3333333 12.5407628,15.4273215 12.7244582,15.6153005 C12.9081537,15.8032796 13,16.0437144 13,16.336612 C13,16.6251381 12.9081537,16.863387 12.7244582,17.0513661 C12.5407628,17.2393452 12.2982471,17.3333333 11.996904,17.3333333 C11.6996889,17.3333333 11.4592372,17.2393452 11.2755418,17.0513661 C11.0918463,16.863387 11,16.6251381 11,16.336612 C11,16.048086 11.0918463,15.8087441 11.2755418,15.6185792 C11.4592372,15.4284143 11.6996889,15.3333333 11.996904,15.3333333 Z"));




                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["Priority"] = iconResult;
            }
            return iconResult;
        }
        public PathIcon GetInsertBeforeIcon()
        {
            PathIcon iconResult = base.CheckForIcon("InsertBefore");
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Small arrowhead with its tip at (7.59, 5.17); its last point repeats the
                // previous one.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M5.302790, 2.909868L7.590132, 5.174020L5.302790, 7.423582L5.302790, 7.423582"));



                // Shaft along y 5.15 from x 3 to the arrowhead's tip.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M3,5.15 L7.590132,5.15"));



                // Two stacked closed rectangles from x 3 to 21, covering y 9.5–14.5 and, in the
                // next part, 14.5–19.5, so they share the edge at y 14.5; the arrow sits above
                // both.
                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M3.000000, 9.500000L21.000000, 9.500000L21.000000, 14.500000L3.000000, 14.500000Z"));



                iconParts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, @"M3.000000, 14.500000L21.000000, 14.500000L21.000000, 19.500000L3.000000, 19.500000Z"));




                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["InsertBefore"] = iconResult;
            }
            return iconResult;
        }

        /// <summary>
        /// Same per-theme caching as GetMediumPriorityIcon, with its own key prefix and the theme's
        /// ErrorColor.
        /// </summary>
        public PathIcon GetHighPriorityIcon(string contextId)
        {
            CPTheme currentTheme = ThemeManager.Theme(contextId);
            PathIcon iconResult = base.CheckForIcon("HighPriority" + currentTheme.Name);
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Open path with no Z: from (19, 15) left to (5, 15), then up to (11.98, 7); no
                // segment is drawn from (11.98, 7) back to (19, 15).
                iconParts.Add(new PathIconPart(currentTheme.ErrorColor.Color, false, CPStrokeCap.Square, CPStrokeJoin.Round, @"M19.000000, 15.000000L5.000000, 15.000000L11.977374, 7.000000"));




                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["HighPriority" + currentTheme.Name] = iconResult;
            }
            return iconResult;
        }
        /// <summary>
        /// Per-theme like the other two priority getters, using SuccessColor.
        /// </summary>
        public PathIcon GetLowPriorityIcon(string contextId)
        {
            CPTheme currentTheme = ThemeManager.Theme(contextId);
            PathIcon iconResult = base.CheckForIcon("LowPriority" + currentTheme.Name);
            if (iconResult == null)
            {


                CPList iconParts = new CPList();



                // Open V from (19, 9) down to (11.98, 17) and up to (5, 9), with no segment
                // joining (5, 9) and (19, 9).
                iconParts.Add(new PathIconPart(currentTheme.SuccessColor.Color, false, CPStrokeCap.Square, CPStrokeJoin.Round, @"M19.000000, 9.000000L11.977374, 17.000000L5.000000, 9.000000"));



                iconResult = new PathIcon(0, 24, iconParts);
                _iconsByKey["LowPriority" + currentTheme.Name] = iconResult;
            }
            return iconResult;
        }
    }

}
