/*
 * Builds a set of named vector icons and keeps them in the shared _iconsByKey store, one
 * parameterless getter per icon on this part of the EMIcons class. Each getter except
 * GetTaskFilterColorIcon first asks CheckForIcon for its key. When that returns null, the getter
 * fills a new CPList with PathIconPart entries made from SVG-style path strings. It then wraps the
 * list in a PathIcon, stores it under the same key and returns it. GetTaskFilterColorIcon has no
 * key of its own and forwards to GetTaskListColorIcon. The color icons use the three-argument part
 * constructor, while the date and Open icons use the overload that also takes round stroke cap and
 * join values.
 */
namespace Infragistics
{
    public partial class EMIcons : Infragistics.PathIconsBase 
    {
        /// <summary>
        /// Returns a PathIcon named "TaskColor" 
        /// </summary>
        public Infragistics.PathIcon GetTaskColorIcon()
        {
            // The key string here and the one written to _iconsByKey below are the same literal.
            // If one is renamed without the other, the lookup and the store stop referring to the
            // same entry.
            Infragistics.PathIcon  result = CheckForIcon("TaskColor");
            if (result == null)
            {
                // The icon is assembled only on this branch, so the path parsing and allocation
                // happen only when CheckForIcon has nothing for the key.
                Infragistics.CPList icon0 = new Infragistics.CPList();
				// The outer body is a rounded rectangle running from x 3 to 25 and y 4 to 28, with
				// corners of about 1.5 units.
				icon0.Add(new Infragistics.PathIconPart(-215240, false, "M25 5.50131C25 4.66695 24.2958 4 23.4272 4H4.5728C3.69871 4 3 4.67216 3 5.50131V26.4987C3 27.333 3.70417 28 4.5728 28H23.4272C24.3013 28 25 27.3278 25 26.4987V5.50131Z"));
				// This is a plain rectangle from (6,5) to (22,25), inset by 3 units left and right
				// and 1 unit top from the outer body, with a 3-unit margin below.
				icon0.Add(new Infragistics.PathIconPart(-1, false, "M6 5H22V25H6V5Z"));
				// This is a rounded bar from x 8 to 20 and y about 2.98 to 6. It straddles the top
				// edge of the body at y 4.
				icon0.Add(new Infragistics.PathIconPart(-7434349, false, "M8.52798 2.97637H19.472C19.7636 2.97637 20 3.21081 20 3.5V5.47637C20 5.76556 19.7636 6 19.472 6H8.52798C8.23639 6 8 5.76556 8 5.47637V3.5C8 3.21081 8.23639 2.97637 8.52798 2.97637Z"));
				// This is an arc centred on x 14 whose top reaches y 0, the lowest y used in this
				// icon. It sits above the bar and uses the same first argument as the bar.
				icon0.Add(new Infragistics.PathIconPart(-7434349, false, "M10.362 3.7417C10.362 1.74186 11.9953 0 14 0C16.0046 0 17.638 1.74186 17.638 3.7417C17.638 4.06387 17.3768 4.32503 17.0546 4.32503C16.7325 4.32503 16.4713 4.06387 16.4713 3.7417C16.4713 2.39528 15.3694 1.16667 14 1.16667C12.6305 1.16667 11.5286 2.39528 11.5286 3.7417C11.5286 4.06387 11.2675 4.32503 10.9453 4.32503C10.6231 4.32503 10.362 4.06387 10.362 3.7417Z"));
				// This is the outline of a tick shape spanning roughly x 10 to 18 and y 12 to
				// 18.1, drawn as a filled outline rather than a stroke.
				icon0.Add(new Infragistics.PathIconPart(-10044566, false, "M17.784 12.3876C18.1777 12.7768 18.1814 13.4116 17.7921 13.8053L13.8211 17.8221C13.6328 18.0126 13.376 18.1198 13.1082 18.1198C12.8403 18.1198 12.5836 18.0126 12.3953 17.8221L10.208 15.6097C9.81878 15.2159 9.82242 14.5812 10.2161 14.192C10.6099 13.8027 11.2446 13.8064 11.6338 14.2001L13.1082 15.6914L16.3663 12.3957C16.7556 12.002 17.3903 11.9983 17.784 12.3876Z"));
				// The paths in this icon reach from y 0 at the arc top to y 28 at the body bottom,
				// and 0 and 28 are the two numbers passed here.
				result = new Infragistics.PathIcon(0, 28, icon0);
				// The value is assigned through the indexer rather than added, under the same key
				// that was checked above.
				_iconsByKey["TaskColor"] = result;
			}
			return result;
        }
        /// <summary>
        /// Returns a PathIcon named "TaskFilterColor" 
        /// </summary>
        public Infragistics.PathIcon GetTaskFilterColorIcon()
        {
            // No "TaskFilterColor" entry is ever checked or stored. Callers get whatever
            // GetTaskListColorIcon returns, which is the object cached under "TaskListColor", so
            // the two getters hand out the same instance.
            return GetTaskListColorIcon();
        }
        /// <summary>
        /// Returns a PathIcon named "TaskListColor" 
        /// </summary>
        public Infragistics.PathIcon GetTaskListColorIcon()
        {
            Infragistics.PathIcon  result = CheckForIcon("TaskListColor");
            if (result == null)
            {
                Infragistics.CPList icon0 = new Infragistics.CPList();
				// The first two parts repeat the body and inner rectangle of the TaskColor icon
				// character for character. Edit them together if the two icons must stay matched.
				icon0.Add(new Infragistics.PathIconPart(-215240, false, "M25 5.50131C25 4.66695 24.2958 4 23.4272 4H4.5728C3.69871 4 3 4.67216 3 5.50131V26.4987C3 27.333 3.70417 28 4.5728 28H23.4272C24.3013 28 25 27.3278 25 26.4987V5.50131Z"));
				icon0.Add(new Infragistics.PathIconPart(-1, false, "M6 5H22V25H6V5Z"));
				// This is the first of two smaller ticks, about x 8.1 to 12.7 and y 8.8 to 12.2.
				// It is vertically aligned with the first text bar at y about 10.5.
				icon0.Add(new Infragistics.PathIconPart(-10044566, false, "M12.5656 8.95343C12.7885 9.17371 12.7905 9.53292 12.5702 9.75575L10.3229 12.029C10.2163 12.1368 10.071 12.1975 9.91942 12.1975C9.76783 12.1975 9.62254 12.1368 9.51596 12.029L8.27813 10.7769C8.05785 10.5541 8.05991 10.1949 8.28273 9.97459C8.50556 9.75431 8.86477 9.75637 9.08505 9.97919L9.91942 10.8232L11.7633 8.95803C11.9836 8.7352 12.3428 8.73314 12.5656 8.95343Z"));
				// This is the same tick moved down by about 4.93 units, since 13.8848 minus
				// 8.95343 gives 4.93137. It lines up with the second bar at y about 15.4.
				icon0.Add(new Infragistics.PathIconPart(-10044566, false, "M12.5656 13.8848C12.7885 14.1051 12.7905 14.4643 12.5702 14.6871L10.3229 16.9604C10.2163 17.0682 10.071 17.1289 9.91942 17.1289C9.76783 17.1289 9.62254 17.0682 9.51596 16.9604L8.27813 15.7083C8.05785 15.4855 8.05991 15.1263 8.28273 14.906C8.50556 14.6857 8.86477 14.6878 9.08505 14.9106L9.91942 15.7546L11.7633 13.8894C11.9836 13.6666 12.3428 13.6645 12.5656 13.8848Z"));
				// This is a ring centred near (10.42, 21.09). The first subpath is the inner
				// circle, running x 9.47 to 11.38. The second is the outer circle, running x 8.33
				// to 12.52.
				icon0.Add(new Infragistics.PathIconPart(-9860865, false, "M10.4241 20.1157C9.90147 20.1157 9.4667 20.5461 9.4667 21.0908C9.4667 21.6354 9.90147 22.0658 10.4241 22.0658C10.9468 22.0658 11.3816 21.6354 11.3816 21.0908C11.3816 20.5461 10.9468 20.1157 10.4241 20.1157ZM8.33203 21.0908C8.33203 19.9318 9.26258 18.9811 10.4241 18.9811C11.5857 18.9811 12.5162 19.9318 12.5162 21.0908C12.5162 22.2498 11.5857 23.2004 10.4241 23.2004C9.26258 23.2004 8.33203 22.2498 8.33203 21.0908Z"));
				// The three bars share the x range 13.9146 to 20.1143 and a height of 1.13465,
				// which is 11.0608 minus 9.92615. Only their y offsets differ.
				icon0.Add(new Infragistics.PathIconPart(-6113537, false, "M13.9146 10.4935C13.9146 10.1802 14.1686 9.92615 14.4819 9.92615H19.5469C19.8603 9.92615 20.1143 10.1802 20.1143 10.4935C20.1143 10.8068 19.8603 11.0608 19.5469 11.0608H14.4819C14.1686 11.0608 13.9146 10.8068 13.9146 10.4935Z"));
				icon0.Add(new Infragistics.PathIconPart(-6113537, false, "M13.9146 15.4248C13.9146 15.1114 14.1686 14.8574 14.4819 14.8574H19.5469C19.8603 14.8574 20.1143 15.1114 20.1143 15.4248C20.1143 15.7381 19.8603 15.9921 19.5469 15.9921H14.4819C14.1686 15.9921 13.9146 15.7381 13.9146 15.4248Z"));
				icon0.Add(new Infragistics.PathIconPart(-6113537, false, "M13.9146 21.1839C13.9146 20.8706 14.1686 20.6166 14.4819 20.6166H19.5469C19.8603 20.6166 20.1143 20.8706 20.1143 21.1839C20.1143 21.4972 19.8603 21.7512 19.5469 21.7512H14.4819C14.1686 21.7512 13.9146 21.4972 13.9146 21.1839Z"));
				// The bar and the arc are the same path strings as in TaskColor. Here they are
				// added after the list rows instead of right after the inner rectangle.
				icon0.Add(new Infragistics.PathIconPart(-7434349, false, "M8.52798 2.97637H19.472C19.7636 2.97637 20 3.21081 20 3.5V5.47637C20 5.76556 19.7636 6 19.472 6H8.52798C8.23639 6 8 5.76556 8 5.47637V3.5C8 3.21081 8.23639 2.97637 8.52798 2.97637Z"));
				icon0.Add(new Infragistics.PathIconPart(-7434349, false, "M10.362 3.7417C10.362 1.74186 11.9953 0 14 0C16.0046 0 17.638 1.74186 17.638 3.7417C17.638 4.06387 17.3768 4.32503 17.0546 4.32503C16.7325 4.32503 16.4713 4.06387 16.4713 3.7417C16.4713 2.39528 15.3694 1.16667 14 1.16667C12.6305 1.16667 11.5286 2.39528 11.5286 3.7417C11.5286 4.06387 11.2675 4.32503 10.9453 4.32503C10.6231 4.32503 10.362 4.06387 10.362 3.7417Z"));
				result = new Infragistics.PathIcon(0, 28, icon0);
				_iconsByKey["TaskListColor"] = result;
			}

			

			// This return is reached both on the cached path and after building, so callers,
			// including GetTaskFilterColorIcon, always get the object for "TaskListColor".
			return result;
        }
        /// <summary>
        /// Returns a PathIcon named "WidgetColor" 
        /// </summary>
        public Infragistics.PathIcon GetWidgetColorIcon()
        {
            Infragistics.PathIcon  result = CheckForIcon("WidgetColor");
            if (result == null)
            {
                Infragistics.CPList icon0 = new Infragistics.CPList();
				// This is a rounded square from 1.75 to 22.25 on both axes, with corner radius
				// 2.25. It matches the 0 to 24 range passed to the constructor below.
				icon0.Add(new Infragistics.PathIconPart(-7434349, false, "M1.75 4C1.75 2.75736 2.75736 1.75 4 1.75H20C21.2426 1.75 22.25 2.75736 22.25 4V20C22.25 21.2426 21.2426 22.25 20 22.25H4C2.75736 22.25 1.75 21.2426 1.75 20V4Z"));
				// This is the same square inset by 0.5 on every side, from 2.25 to 21.75, so the
				// previous part shows as a 0.5-wide rim around it.
				icon0.Add(new Infragistics.PathIconPart(-526345, false, "M4 2.25C3.0335 2.25 2.25 3.0335 2.25 4V20C2.25 20.9665 3.0335 21.75 4 21.75H20C20.9665 21.75 21.75 20.9665 21.75 20V4C21.75 3.0335 20.9665 2.25 20 2.25H4Z"));
				// This is a quarter wedge with its corner at (13.1509, 4.97415) and a radius of
				// 5.952, which is 19.1029 minus 13.1509.
				icon0.Add(new Infragistics.PathIconPart(-26699, false, "M13.1509 4.97415C16.4382 4.97415 19.1029 7.63882 19.1029 10.9262H13.1509V4.97415Z"));
				// This is a three-quarter disc centred at (11.786, 12.2155) with a radius of about
				// 6.43, which is 12.2155 minus 5.78302. Its missing quarter is the upper right,
				// where the wedge above sits offset.
				icon0.Add(new Infragistics.PathIconPart(-7700762, false, "M11.786 5.78302C10.5138 5.78302 9.27015 6.16028 8.21232 6.8671C7.1545 7.57391 6.33003 8.57853 5.84317 9.75393C5.3563 10.9293 5.22892 12.2227 5.47712 13.4705C5.72532 14.7183 6.33796 15.8644 7.23756 16.764C8.13717 17.6636 9.28333 18.2763 10.5311 18.5245C11.7789 18.7727 13.0723 18.6453 14.2477 18.1584C15.4231 17.6716 16.4277 16.8471 17.1345 15.7893C17.8413 14.7314 18.2186 13.4878 18.2186 12.2155H11.786V5.78302Z"));
				result = new Infragistics.PathIcon(0, 24, icon0);
				_iconsByKey["WidgetColor"] = result;
			}
			return result;
        }
        /// <summary>
        /// Returns a PathIcon named "OrganizationColor" 
        /// </summary>
        public Infragistics.PathIcon GetOrganizationColorIcon()
        {
            Infragistics.PathIcon  result = CheckForIcon("OrganizationColor");
            if (result == null)
            {
                Infragistics.CPList icon0 = new Infragistics.CPList();
				// The low block spans x 2.13 to 9.25 and y 13.55 to 22.63. Its right edge touches
				// the tall block added next.
				icon0.Add(new Infragistics.PathIconPart(-2958337, false, "M2.12726 13.5465H9.25349V22.6252H2.12726V13.5465Z"));
				// The tall block runs from x 9.25 to 21.09 and from y 1.56 down to the shared base
				// line at 22.6253, with rounded top corners.
				icon0.Add(new Infragistics.PathIconPart(-2958337, false, "M9.25354 2.57974C9.25354 2.018 9.70892 1.56262 10.2707 1.56262H20.0759C20.6377 1.56262 21.0931 2.018 21.0931 2.57974V22.6253H9.25354V2.57974Z"));
				// This part fills a narrow strip from x about 20 to 22.07 along the tall block's
				// right side. The outline added last covers the same strip.
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M22.0726 3.00889C22.0726 2.64174 21.8747 2.30309 21.5549 2.12282L20.2297 1.37592L20.0056 22.6253H22.0726V3.00889Z"));
				// This is a door rectangle 3.145 wide by 4.539 high, from (13.64, 18.09) to
				// (16.79, 22.63). The next two parts add its left and top edges.
				icon0.Add(new Infragistics.PathIconPart(-11641973, false, "M13.6421 22.6252H16.7871V18.0859H13.6421V22.6252Z"));
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M14.401 18.4517L13.6421 18.0859V22.6202H14.401V18.4517Z"));
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M13.9755 18.6093L13.6421 18.0859L16.783 18.0859V18.6093L13.9755 18.6093Z"));
				// This is the same door shape and trim for the low block, moved left by 9.65
				// units, since 13.6421 minus 3.98828 gives 9.65382.
				icon0.Add(new Infragistics.PathIconPart(-11641973, false, "M3.98828 22.6252H7.13327V18.0859H3.98828V22.6252Z"));
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M4.74721 18.4517L3.98828 18.0859V22.6202H4.74721V18.4517Z"));
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M4.32173 18.6093L3.98828 18.0859L7.12924 18.0859V18.6093L4.32173 18.6093Z"));
				// This is a pill-shaped band from x 10.91 to 19.03 and y 4.41 to 7.17. The part
				// after it adds an edge shape along its upper left. The same pair repeats at y
				// 8.65 and y 13.20.
				icon0.Add(new Infragistics.PathIconPart(-1, false, "M10.9124 5.78931C10.9124 5.02773 11.5298 4.41034 12.2914 4.41034H17.6494C18.411 4.41034 19.0284 5.02773 19.0284 5.78931V5.78931C19.0284 6.5509 18.411 7.16829 17.6494 7.16829H12.2914C11.5298 7.16829 10.9124 6.5509 10.9124 5.78931V5.78931Z"));
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M12.1643 4.1561C11.3325 4.1561 10.6581 4.83041 10.6581 5.66221C10.6581 6.49402 11.3325 7.16833 12.1643 7.16833H12.2914C11.6702 7.16833 11.1667 6.55094 11.1667 5.78935C11.1667 5.1682 11.6702 4.66466 12.2914 4.66466H17.6494C18.411 4.66466 19.0284 5.1682 19.0284 5.78935C19.0284 4.88733 18.2971 4.1561 17.3951 4.1561H12.1643Z"));
				icon0.Add(new Infragistics.PathIconPart(-1, false, "M10.9124 10.0266C10.9124 9.26503 11.5298 8.64764 12.2914 8.64764H17.6494C18.411 8.64764 19.0284 9.26503 19.0284 10.0266V10.0266C19.0284 10.7882 18.411 11.4056 17.6494 11.4056H12.2914C11.5298 11.4056 10.9124 10.7882 10.9124 10.0266V10.0266Z"));
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M12.1643 8.39334C11.3325 8.39334 10.6581 9.06765 10.6581 9.89946C10.6581 10.7313 11.3325 11.4056 12.1643 11.4056H12.2914C11.6702 11.4056 11.1667 10.7882 11.1667 10.0266C11.1667 9.40544 11.6702 8.9019 12.2914 8.9019H17.6494C18.411 8.9019 19.0284 9.40544 19.0284 10.0266C19.0284 9.12457 18.2971 8.39334 17.3951 8.39334H12.1643Z"));
				icon0.Add(new Infragistics.PathIconPart(-1, false, "M10.9124 14.5761C10.9124 13.8145 11.5298 13.1971 12.2914 13.1971H17.6494C18.411 13.1971 19.0284 13.8145 19.0284 14.5761V14.5761C19.0284 15.3377 18.411 15.9551 17.6494 15.9551H12.2914C11.5298 15.9551 10.9124 15.3377 10.9124 14.5761V14.5761Z"));
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M12.1643 12.9429C11.3325 12.9429 10.6581 13.6172 10.6581 14.449C10.6581 15.2808 11.3325 15.9551 12.1643 15.9551H12.2914C11.6702 15.9551 11.1667 15.3377 11.1667 14.5761C11.1667 13.955 11.6702 13.4514 12.2914 13.4514H17.6494C18.411 13.4514 19.0284 13.955 19.0284 14.5761C19.0284 13.6741 18.2971 12.9429 17.3951 12.9429H12.1643Z"));
				// Each of these pairs is a circle of radius 0.509 with a 0.6476-wide rectangle
				// starting just below its centre. For example, the circle is centred at (13.0389,
				// 10.2597) and the rectangle runs from y 10.3905 to 11.4056.
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M12.53 10.2597C12.53 9.97865 12.7578 9.75079 13.0389 9.75079C13.32 9.75079 13.5478 9.97865 13.5478 10.2597C13.5478 10.5408 13.32 10.7687 13.0389 10.7687C12.7578 10.7687 12.53 10.5408 12.53 10.2597Z"));
				// This path separates coordinates with commas and uses explicit L commands, which
				// SVG path syntax accepts just like the space-separated form used elsewhere.
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M12.7151, 10.3905 L13.3627, 10.3905 L13.3627, 11.4056 L12.7151, 11.4056Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M12.7525 6.02242C12.7525 5.74134 12.9804 5.51349 13.2614 5.51349C13.5425 5.51349 13.7704 5.74134 13.7704 6.02242C13.7704 6.30349 13.5425 6.53135 13.2614 6.53135C12.9804 6.53135 12.7525 6.30349 12.7525 6.02242Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M12.9376, 6.15317 L13.5852, 6.15317 L13.5852, 7.16828 L12.9376, 7.16828Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M15.7692 6.02242C15.7692 5.74134 15.9971 5.51349 16.2782 5.51349C16.5592 5.51349 16.7871 5.74134 16.7871 6.02242C16.7871 6.30349 16.5592 6.53135 16.2782 6.53135C15.9971 6.53135 15.7692 6.30349 15.7692 6.02242Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M15.9543, 6.15317 L16.6019, 6.15317 L16.6019, 7.16828 L15.9543, 7.16828Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M14.6124 10.2597C14.6124 9.97865 14.8403 9.75079 15.1214 9.75079C15.4024 9.75079 15.6303 9.97865 15.6303 10.2597C15.6303 10.5408 15.4024 10.7687 15.1214 10.7687C14.8403 10.7687 14.6124 10.5408 14.6124 10.2597Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M14.7975, 10.3905 L15.4451, 10.3905 L15.4451, 11.4056 L14.7975, 11.4056Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M16.6953 10.2597C16.6953 9.97865 16.9232 9.75079 17.2042 9.75079C17.4853 9.75079 17.7132 9.97865 17.7132 10.2597C17.7132 10.5408 17.4853 10.7687 17.2042 10.7687C16.9232 10.7687 16.6953 10.5408 16.6953 10.2597Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M16.8804, 10.3905 L17.528, 10.3905 L17.528, 11.4056 L16.8804, 11.4056Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M13.2614 14.8093C13.2614 14.5282 13.4893 14.3004 13.7703 14.3004C14.0514 14.3004 14.2793 14.5282 14.2793 14.8093C14.2793 15.0904 14.0514 15.3182 13.7703 15.3182C13.4893 15.3182 13.2614 15.0904 13.2614 14.8093Z"));
				icon0.Add(new Infragistics.PathIconPart(-7168567, false, "M13.4465, 14.9401 L14.0941, 14.9401 L14.0941, 15.9552 L13.4465, 15.9552Z"));
				// This is one outline path covering both blocks and the right-hand strip. Its
				// verticals at x 2.38 and x 9.51 give the walls a width of about 0.5 units.
				icon0.Add(new Infragistics.PathIconPart(-6771201, false, "M10.2706 1.30835C9.56845 1.30835 8.99923 1.87757 8.99923 2.57975V13.2923H2.12727C1.98683 13.2923 1.87299 13.4061 1.87299 13.5466V22.6253H2.38155V13.8008H8.99923V22.6253H9.50779V2.57975C9.50779 2.15844 9.84932 1.81691 10.2706 1.81691H20.0759C20.1265 1.81691 20.1763 1.81968 20.2249 1.82504L20.0056 22.6253H22.0726V3.00888C22.0726 2.64173 21.8747 2.30308 21.5549 2.12281L20.6417 1.60811C20.4203 1.42109 20.1341 1.30835 19.8216 1.30835H10.2706Z"));
				result = new Infragistics.PathIcon(0, 24, icon0);
				_iconsByKey["OrganizationColor"] = result;
			}
			return result;
        }
		/// <summary>
        /// Returns a PathIcon named "EndDate" 
        /// </summary>
		public Infragistics.PathIcon GetEndDateIcon()
        {
			Infragistics.PathIcon result = CheckForIcon("EndDate");
			if (result == null)
			{
				Infragistics.CPList icon0 = new Infragistics.CPList();
				// These two short segments at x 7.67 and x 16.39 each run 1.5 units, from y
				// 3.19366 to 4.69366. They use the stroke overload with round caps and joins.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M7.67383 3.19366V4.69366"));
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M16.3867 3.19366V4.69366"));
				// The header box runs from x 5 to 19 and y 5 to 9.5. The body starts at y 9, so
				// the two parts overlap by half a unit.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M5.93333 5H18.0667C18.5821 5 19 5.44772 19 6V9.5H5V6C5 5.44772 5.41787 5 5.93333 5Z"));
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M19 9V18.3054C19 18.8577 18.5821 19.3054 18.0667 19.3054H5.93333C5.41787 19.3054 5 18.8577 5 18.3054V9V9"));
				// This is an arrow head pointing right, with its tip at (18.1232, 14.5348). Its
				// arms reach back to x 15.208 at y 11.6 and 17.45.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M15.208 11.6007L18.1232 14.5348L15.208 17.4501"));
				// This shaft goes from x 17.79 left to 12 and back again before closing, so it
				// strokes a single horizontal line about 5.79 long.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M17.7916 14.5254H12H17.7916Z"));

				result = new Infragistics.PathIcon(0, 24, icon0);
				_iconsByKey["EndDate"] = result;
			}
			return result;
		}
		/// <summary>
        /// Returns a PathIcon named "StartDate" 
        /// </summary>
		public Infragistics.PathIcon GetStartDateIcon()
        {
			Infragistics.PathIcon result = CheckForIcon("StartDate");
			if (result == null)
			{
				Infragistics.CPList icon0 = new Infragistics.CPList();
				// These two segments end at 3.19363 and 4.69363 instead of EndDate's 3.19366 and
				// 4.69366. The other frame parts are identical to EndDate's.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M7.67383 3.19363V4.69363"));
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M16.3867 3.19363V4.69363"));
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M5.93333 5H18.0667C18.5821 5 19 5.44772 19 6V9.5H5V6C5 5.44772 5.41787 5 5.93333 5Z"));
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M19 9V18.3054C19 18.8577 18.5821 19.3054 18.0667 19.3054H5.93333C5.41787 19.3054 5 18.8577 5 18.3054V9V9"));
				// The arrow is EndDate's arrow moved exactly 7 units left: 15.208 becomes 8.208,
				// 18.1232 becomes 11.1232, and the shaft ends move from 17.7916 and 12 to 10.7916
				// and 5.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M8.20801 11.6007L11.1232 14.5348L8.20801 17.4501"));
				// Its shaft now starts at x 5, on the frame's left edge, while EndDate's shaft
				// ends at x 12, inside the frame.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M10.7916 14.5254H5H10.7916Z"));

				result = new Infragistics.PathIcon(0, 24, icon0);
				_iconsByKey["StartDate"] = result;
			}
			return result;
        }
		/// <summary>
        /// Returns a PathIcon named "Open" 
        /// </summary>
		public Infragistics.PathIcon GetOpenIcon()
        {
			Infragistics.PathIcon result = CheckForIcon("Open");
			if (result == null)
			{
				Infragistics.CPList icon0 = new Infragistics.CPList();
				// This is the back outline. It rises from (7.03, 36.22) to a rounded corner, then
				// runs along a tab whose edge slopes from x 19.75 to 22.43. It stops at (39.22,
				// 20.51), where the front panel's top edge begins.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M7.03357 36.2159V12.0261C7.03357 10.722 8.128 9.66077 9.47239 9.66077H19.7549L22.4286 12.8335H36.7806C38.1254 12.8335 39.2189 13.8943 39.2189 15.1988V20.5054"));
				// The front panel is a slanted quadrilateral with its top from x 10.61 to 42.88 at
				// y 20.51. Its lower corners sit at x 7.03 and 39.22, so its top is shifted about
				// 3.6 units right of its base.
				icon0.Add(new Infragistics.PathIconPart(0, true, Infragistics.CPStrokeCap.Round, Infragistics.CPStrokeJoin.Round, "M9.47239 38.5812C8.128 38.5812 7.03357 37.52 7.03357 36.2159L10.6102 22.8707C10.6102 21.5666 11.7047 20.5054 13.0491 20.5054H40.4445C41.7894 20.5054 42.8829 21.5662 42.8829 22.8707L39.2189 36.2159C39.2189 37.52 38.1254 38.5812 36.7806 38.5812H9.47239Z"));

				// This is the only icon here passed 48. Its paths reach x 42.88 and y 38.58,
				// beyond the 24 and 28 ranges the other icons stay within.
				result = new Infragistics.PathIcon(0, 48, icon0);
				_iconsByKey["Open"] = result;
			}
			return result;
		}
    }
}
