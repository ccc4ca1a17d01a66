    /*
     * Builds vector icons for three onboarding images on demand and keeps each one for reuse.
     * Every public method follows the same path. It asks CheckForIcon for an icon stored under a
     * string key, and only when that returns null does it build the icon. Building means
     * assembling a CPList of PathIconPart entries, wrapping them in a new PathIcon, and storing
     * the result in _iconsByKey under that same key. The methods share only that store, so they
     * can be called in any order.
     */
    using System.Windows;
    using System.Windows.Controls;
    using Infragistics;

    namespace Infragistics
    {
        /// <summary>
        /// EMIcons declares no fields and is not partial, so CheckForIcon and _iconsByKey must come
        /// from PathIconsBase.
        /// </summary>
        public class EMIcons : PathIconsBase
        {
            /// <summary>
            /// Looks up "OnboardingDepartmentSales" and, on a miss, builds a nine-part icon and
            /// stores it under the same key before returning it.
            /// </summary>
            public PathIcon GetOnboardingDepartmentSalesIcon()
            {
                    PathIcon icon = CheckForIcon("OnboardingDepartmentSales");
                    // A null lookup result is the only trigger for building. Any non-null icon is
                    // returned as it is, and its parts are not checked.
                    if (icon == null)
                    {
                        #region Paths
                        CPList parts = new CPList();
                        // unchecked is required because literals such as 0xff6b8af5 exceed
                        // int.MaxValue, and a checked cast of that constant would not compile. The
                        // path traces one shape. It moves to (56.8104, 26.725), goes vertically
                        // (V) to y 53.995 and horizontally (H) to x 52.9404. It then draws a line
                        // to (53.7904, 26.725) and closes (Z) back to the start.
                        parts.Add(new PathIconPart(unchecked((int)0xff6b8af5), false, "M56.8104 26.725V53.995H52.9404L53.7904 26.725H56.8104Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xff6b8af5), false, "M49.6504 29.745V54.005H45.7804L46.6304 29.745H49.6504Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xff8aa7db), false, "M42.4905 34.235V53.995H38.6205L39.4705 34.235H42.4905Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xff8aa7db), false, "M35.3304 37.065V53.995H31.4604L32.3104 37.065H35.3304Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xffc2d3f0), false, "M28.1704 39.795V53.905H24.3004L25.1504 39.795H28.1704Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xffc2d3f0), false, "M21.0104 42.625V53.905H17.1504L17.9904 42.625H21.0104Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xffc2d3f0), false, "M13.8505 45.535V53.985H9.99048L10.8305 45.535H13.8505Z"));
                        // This part mixes C cubic curves with straight segments. It is added after
                        // the seven bar-like parts, so it sits later in the list.
                        parts.Add(new PathIconPart(unchecked((int)0xfff57284), false, "M8.39044 38.965C24.1104 36.245 39.0404 28.835 50.6504 17.895C51.7304 16.855 53.3104 18.475 52.2004 19.525C43.2104 27.855 32.1104 33.725 20.3504 37.045C16.4504 38.165 12.4804 39.005 8.43044 39.425C8.30044 39.435 8.19044 39.345 8.17044 39.215C8.16044 39.085 8.25044 38.975 8.38044 38.955H8.39044V38.965Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xfff57284), false, "M56.5105 10.995L56.8305 25.415L51.2105 18.695L42.3605 17.655L56.5105 10.995Z"));
                        #endregion
                        // The PathIcon is created only after every part has been added, so the
                        // stored icon holds the full list.
                        icon = new PathIcon(0, 65, parts);
                        // This key must match the one given to CheckForIcon above. If they
                        // differed, the lookup would miss and the icon would be rebuilt on every
                        // call.
                        _iconsByKey["OnboardingDepartmentSales"] = icon;
                    }
                    return icon;
            }
            /// <summary>
            /// Uses the same lookup-then-build pattern as the sales icon under the key
            /// "OnboardingDepartmentSelfEmployed". On a miss it builds seven parts.
            /// </summary>
            public PathIcon GetOnboardingDepartmentSelfEmployedIcon()
            {
                PathIcon icon = CheckForIcon("OnboardingDepartmentSelfEmployed");
                    if (icon == null)
                    {
                        #region Paths
                        CPList parts = new CPList();
                        parts.Add(new PathIconPart(unchecked((int)0xff6b8af5), false, "M53.1294 45.425H5.17938L6.21938 16.295H51.6894L53.1294 45.425Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xff9fcde0), false, "M57.1294 44.695H1.22937V48.295H57.1294V44.695Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xffc2d3f0), false, "M51.2293 43.295H6.82935L7.94935 17.555H50.1793L51.2293 43.295Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xfff57284), false, "M58.6594 48.705H51.7094C51.2194 48.705 50.8094 48.385 50.7494 47.955L49.5494 39.435C49.4794 38.925 49.9294 38.475 50.5094 38.475H59.8594C60.4394 38.475 60.8894 38.925 60.8194 39.435L59.6194 47.955C59.5594 48.385 59.1494 48.705 58.6594 48.705Z"));
                        // Four C curves through the points (55.2394, 40.805), (49.5394, 39.145),
                        // (55.2394, 37.485) and (60.9394, 39.145) enclose a closed shape. Its
                        // centre is (55.2394, 39.145), its half-width is 60.9394 − 55.2394 = 5.7
                        // and its half-height is 40.805 − 39.145 = 1.66.
                        parts.Add(new PathIconPart(unchecked((int)0xffd16272), false, "M55.2394 40.805C58.3874 40.805 60.9394 40.0618 60.9394 39.145C60.9394 38.2282 58.3874 37.485 55.2394 37.485C52.0913 37.485 49.5394 38.2282 49.5394 39.145C49.5394 40.0618 52.0913 40.805 55.2394 40.805Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xfff57284), false, "M59.9828 42.6382C59.9829 42.6381 59.983 42.638 59.5194 42.265C59.0558 41.892 59.0559 41.8919 59.056 41.8918L59.057 41.8906L59.059 41.8881L59.0657 41.8799L59.0892 41.8513C59.1094 41.827 59.1383 41.7927 59.175 41.7501C59.2483 41.665 59.3533 41.5465 59.4822 41.4102C59.7375 41.1401 60.098 40.7878 60.501 40.4854C60.8894 40.1939 61.3854 39.896 61.9053 39.8237C62.178 39.7857 62.4743 39.8075 62.7601 39.9411C63.0471 40.0752 63.2763 40.3 63.4496 40.5889C64.1435 41.7454 63.605 43.094 62.854 44.1018C62.0737 45.149 60.8894 46.0882 59.7566 46.5807L59.2822 45.4894C60.2194 45.0818 61.2401 44.2761 61.8998 43.3907C62.5888 42.466 62.7253 41.6947 62.4292 41.2011C62.355 41.0775 62.2917 41.0357 62.2563 41.0192C62.2197 41.0021 62.1637 40.9892 62.0694 41.0023C61.8553 41.0321 61.5581 41.1799 61.2153 41.4372C60.887 41.6835 60.5782 41.983 60.3469 42.2277C60.2326 42.3486 60.14 42.4532 60.0765 42.5269C60.0448 42.5636 60.0205 42.5925 60.0046 42.6117L59.9871 42.6329L59.9828 42.6382Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xffbbbbbb), false, "M56.6794 36.045C55.3194 36.305 54.6494 34.455 55.1694 33.375C55.3094 32.945 55.6094 32.385 55.8194 32.125C56.0094 31.935 56.1294 31.535 56.2894 30.895L56.3994 30.835C56.6294 31.235 56.8594 31.695 56.8194 32.195C56.8194 33.145 56.0694 33.935 56.0794 34.845C56.0894 35.285 56.3594 35.705 56.7294 35.935L56.6694 36.045H56.6794Z"));
                        #endregion
                        // The same constructor arguments are used here as in the other two
                        // methods.
                        icon = new PathIcon(0, 65, parts);
                        _iconsByKey["OnboardingDepartmentSelfEmployed"] = icon;
                    }
                    return icon;
            }
            /// <summary>
            /// Uses the same lookup-then-build pattern under the key "OnboardingExcelPowerpt". On a
            /// miss it builds ten parts.
            /// </summary>
            public PathIcon GetOnboardingExcelPowerptIcon()
            {
                    PathIcon icon = CheckForIcon("OnboardingExcelPowerpt");
                    if (icon == null)
                    {
                        #region Paths
                        CPList parts = new CPList();
                        // Here the numbers are separated by a comma and a space. Path markup
                        // accepts commas, whitespace or both between coordinates, so these parse
                        // like the compact strings above. L draws straight lines between absolute
                        // points.
                        parts.Add(new PathIconPart(unchecked((int)0xff43a047), false, "M10, 10.6901L10.5675, 13.6854L10.5266, 38L30, 37.7145L28.8804, 10Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xff388e3c), false, "M10, 12.2342L10.5926, 15.0972L10.5744, 25L17, 12Z"));
                        // Four C curves pass through (15.5, 10), (18, 12.5), (15.5, 15) and back
                        // to (13, 12.5). Together they bound a 5-by-5 box starting at (13, 10).
                        // The string ends with a space and has no Z.
                        parts.Add(new PathIconPart(unchecked((int)0xffff6a84), false, "M13,12.5 C13,11.1193 14.1193,10 15.5,10 C16.8807,10 18,11.1193 18,12.5 C18,13.8807 16.8807,15 15.5,15 C14.1193,15 13,13.8807 13,12.5 "));
                        parts.Add(new PathIconPart(unchecked((int)0xffe15e6e), false, "M14.9056,10.4909 C16.3495,10.4909 17.52,11.2889 17.52,12.2733 C17.52,12.5323 17.4371,12.778 17.2915,13 C17.7297,12.6812 18,12.2539 18,11.7825 C18,10.798 16.8295,10 15.3856,10 C14.3217,10 13.4081,10.434 13,11.0559 C13.477,10.7089 14.1533,10.4909 14.9056,10.4909 "));
                        parts.Add(new PathIconPart(unchecked((int)0xffffffff), false, "M16.2499, 20.3494L18.6688, 26.0046L16, 31.6111L18.2193, 31.719L19.9185, 27.501L21.558, 31.8813L24, 32L21.182, 25.8091L23.8495, 20L21.5844, 20.1041L19.9835, 24.4531L18.5181, 20.2453Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xffd14f32), false, "M27, 22.2475L28.1959, 55L55, 54.7525L53.8041, 22Z"));
                        // This single string holds two M subpaths, so one PathIconPart carries two
                        // figures. The second figure starts at (46.3355, 35.519).
                        parts.Add(new PathIconPart(unchecked((int)0xffffffff), false, "M42.1886,39.1096 C41.9582,39.1754 41.2324,39.1096 41.2324,39.1096 L40.4432,39.1096 L40.4432,34.3339 C40.4432,34.3339 42.8864,33.7976 43.2456,35.2968 C43.9053,38.0493 43.1154,38.8452 42.1886,39.1096 M46.3355,35.519 C45.7285,30.3244 38,31.8156 38,31.8156 L38,47 L40.3714,47 L40.3714,41.6459 L42.3099,41.4834 C42.3099,41.4834 47.0239,41.4096 46.3355,35.519 "));
                        parts.Add(new PathIconPart(unchecked((int)0xffba4531), false, "M53.4184, 22.0771L45.2894, 22.1541L54, 38.4382Z"));
                        parts.Add(new PathIconPart(unchecked((int)0xffff6a84), false, "M44.5513,22.0889 C44.5513,20.3829 45.8929,18.9999 47.5479,18.9999 C49.2028,18.9999 50.5445,20.3829 50.5445,22.0889 C50.5445,23.7948 49.2028,25.1778 47.5479,25.1778 C45.8929,25.1778 44.5513,23.7948 44.5513,22.0889 "));
                        parts.Add(new PathIconPart(unchecked((int)0xffe15e6e), false, "M47.8959,24.2635 C46.2409,24.2635 44.8993,22.8805 44.8993,21.1745 C44.8993,20.9268 44.9306,20.687 44.984,20.4559 C44.6966,20.9301 44.5279,21.4886 44.5279,22.089 C44.5279,23.7949 45.8695,25.1779 47.5245,25.1779 C48.939,25.1779 50.1217,24.1663 50.4363,22.8074 C49.9068,23.6806 48.9686,24.2635 47.8959,24.2635 "));
                        #endregion
                        icon = new PathIcon(0, 65, parts);
                        // The value is stored only on a miss, and it is stored under the same key
                        // that was looked up.
                        _iconsByKey["OnboardingExcelPowerpt"] = icon;
                    }
                    return icon;
            }
        }
    }
