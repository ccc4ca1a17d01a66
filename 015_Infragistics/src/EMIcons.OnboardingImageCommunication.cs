/*
 * Builds one composite vector icon on first request and caches it by name, so that later requests
 * can be answered from the cache instead of being rebuilt. The single method asks the inherited
 * CheckForIcon for the name "OnboardingImageCommunication" and returns the result directly when it
 * is not null. Otherwise it adds more than a hundred PathIconPart entries to a CPList, one by one.
 * Each part pairs a colour with a drawing string. The list is wrapped in a PathIcon, stored in the
 * inherited _iconsByKey under the same name, and returned. The shared state is that inherited
 * store, and the lookup and the store both use one literal key.
 */
using Infragistics.Controls.Interactions;

namespace Infragistics
{
    /// <summary>
    /// CheckForIcon and _iconsByKey are not declared in this class; they come from PathIconsBase.
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        /// <summary>
        /// Gets its result in one of two ways: it returns what the lookup finds, or it builds the
        /// icon once and then records it. No arguments are involved, so every call asks for the
        /// same key.
        /// </summary>
        public PathIcon GetOnboardingImageCommunicationIcon()
        {
            // The key literal here must match the one used when storing below. Otherwise the icon
            // is stored under a name that this lookup never asks for.
            var onboardingImageCommunicationIcon = CheckForIcon("OnboardingImageCommunication");

            // Only a null lookup leads to construction. A non-null result skips the whole block,
            // and none of the parts below are created.
            if (onboardingImageCommunicationIcon == null)
            {
                // Parts are appended in the order written, so the sequence of the Add calls below
                // is the sequence the list holds.
                var parts = new CPList();
                // Every colour literal in this list has its top bit set, so it exceeds
                // int.MaxValue (0x7FFFFFFF). Casting such a constant to int is a compile-time
                // error unless it is wrapped in unchecked. Inside unchecked the bits are kept and
                // the int comes out negative.
                parts.Add(new PathIconPart(unchecked((int)0xFFBABCC3), false, "R17, 129, 320, 146, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF2F3972), false, "R17, 78, 320, 23, 2, 0"));
                // The M/L/Z strings list corner points directly. This one runs from 17,97 across
                // to 337,97, down to 337,103, back to 17,103, and is closed by Z: a band 320 wide
                // and 6 high.
                parts.Add(new PathIconPart(unchecked((int)0xFFBABCC3), false, "M17, 97 L337, 97 L337, 103 L17, 103Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M17, 103 L337, 103 L337, 133 L17, 133Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "R147, 92, 110, 11, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFAFB1BA), false, "R29, 122, 27, 4, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFAFB1BA), false, "R90, 122, 27, 4, 2, 0"));
                // The path starts at 66,122 and ends at 66,122 again through its last C segment,
                // without a closing Z. Each C segment lists two control points followed by its end
                // point, e.g. 81.105,122 82,122.895 ending at 82,124.
                parts.Add(new PathIconPart(unchecked((int)0xFF010202), false, "M66,122 L80,122 C81.105,122 82,122.895 82,124 C82,125.105 81.105,126 80,126 L66,126 C64.895,126 64,125.105 64,124 C64,122.895 64.895,122 66,122 "));
                parts.Add(new PathIconPart(unchecked((int)0xFF506AD3), false, "M64, 131 L82, 131 L82, 133 L64, 133Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "R27, 137, 150, 138, 3, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "R17, 137, 8, 138, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M20, 266 L25, 266 L25, 275 L20, 275Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M17, 137 L21, 137 L21, 146 L17, 146Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M27, 266 L33, 266 L33, 275 L27, 275Z"));
                // Parts that pass true also use the longer constructor, which adds a CPStrokeCap
                // and a CPStrokeJoin before the string. This string gives M and then a second
                // coordinate pair, with no L letter, running from x 27.4955 to 176.5 at a fixed y
                // of 153.5.
                parts.Add(new PathIconPart(unchecked((int)0xFFB9B9B9), true, CPStrokeCap.Round, CPStrokeJoin.Round, "M27.4955,153.5, 176.5, 153.5"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R33, 143, 58, 5, 2.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFC4C5C8), false, "R33, 160, 144, 115, 5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFC4C5C8), false, "M33, 178 L177, 178 L177, 275 L33, 275Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFB9B9B9), true, CPStrokeCap.Round, CPStrokeJoin.Round, "M33.4955,180.5, 182.5, 180.5"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R39, 168, 78, 5, 2.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "R39, 187, 134, 19, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "R39, 207, 134, 19, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "R39, 227, 134, 19, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFAFB1BA), false, "R56, 195, 86, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFAFB1BA), false, "R56, 215, 86, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFAFB1BA), false, "R56, 234, 86, 3, 1.5, 0"));
                // 0xFFFFFFFF has all 32 bits set, so the unchecked cast yields -1. The same value
                // appears in several parts further down.
                parts.Add(new PathIconPart(unchecked((int)0xFFFFFFFF), false, "M250, 170 L337, 170 L337, 198 L250, 198Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFE9EBF4), false, "M268, 203 L330, 203 L330, 213 L268, 213Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFDADEE9), false, "R262, 191, 74, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R271, 207, 53, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R289, 238, 39, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R289, 231, 44, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R289, 243, 27, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFDADEE9), false, "R249, 186, 74, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFDADEE9), false, "R249, 171, 41, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFDADEE9), false, "R249, 176, 32, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFDADEE9), false, "R262, 186, 74, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFDADEE9), false, "R249, 191, 74, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R293, 231, 44, 3, 1.5, 0"));
                // 0xBFFFFFFF differs from the other colours in its top byte. Under the unchecked
                // cast it becomes 3221225471 - 4294967296 = -1073741825. The O-prefixed string
                // carries three numbers rather than the R form's six.
                parts.Add(new PathIconPart(unchecked((int)0xBFFFFFFF), false, "O236.5,175.902, 2.86897"));
                // This R string uses fractional values throughout, with the same colour as the O
                // part just above. The two parts are added next to each other.
                parts.Add(new PathIconPart(unchecked((int)0xBFFFFFFF), false, "R231.3, 179.489, 10.4, 5.91724, 2.95862, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFE9EBF3), false, "M109, 116 L337, 116 L337, 276 L109, 276Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFFFFFFF), false, "R109, 99, 228, 20, 3, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFFFFFFF), false, "R114, 124, 111, 151, 3, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFE9EBF3), false, "M114, 158 L225, 158 L225, 180 L114, 180Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "O125,189.5, 7"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "O125,211.5, 7"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "O125,233.5, 7"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "O125,255.5, 7"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R136, 185, 32, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF819EFF), false, "R120, 131, 32, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R125, 147, 32, 3, 1.5, 0"));
                // This is the only stroke part that passes CPStrokeCap.Flat. The other true parts
                // pass CPStrokeCap.Round, and this one is also the only stroke part written with
                // an R string instead of an M string.
                parts.Add(new PathIconPart(unchecked((int)0xFFD8DAE1), true, CPStrokeCap.Flat, CPStrokeJoin.Round, "R120.25, 140.25, 98.5, 15.5, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R136, 207, 38, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R136, 229, 43, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R136, 251, 32, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R136, 191, 23, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R136, 213, 53, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R136, 235, 52, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R136, 257, 54, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R198, 188, 11, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R198, 210, 11, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R198, 232, 11, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8D8D8), false, "R198, 254, 11, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R136, 171, 53, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R136, 165, 42, 3, 1.5, 0"));
                // From here on, several entries reuse coordinates from earlier parts with a
                // different colour. For example, R289, 231 … and R289, 238 … appear both above and
                // below. Every entry stays in the list as a separate part.
                parts.Add(new PathIconPart(unchecked((int)0xFFF6F7FA), false, "R227, 124, 110, 151, 5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD9DDE6), false, "R283, 226, 53, 27, 2.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFFFFFFF), false, "R245, 167, 92, 55, 2, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD9DDE6), false, "R250, 176, 52.3908, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD9DDE6), false, "R250, 191, 86, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD9DDE6), false, "R250, 199, 87, 19, 2.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD9DDE6), false, "R250, 171, 41.5172, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD9DDE6), false, "R250, 186, 86, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF818285), false, "R256, 207, 68, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFAEAFB1), false, "R232, 159, 45, 3, 1.5, 0"));
                // This part and the next share colour, cap, join and x range (233.01 to 336.5).
                // They differ only in y: 148.5 against 261.5.
                parts.Add(new PathIconPart(unchecked((int)0xFFD8DAE1), true, CPStrokeCap.Round, CPStrokeJoin.Round, "M233.01,148.5, 336.5, 148.5"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD8DAE1), true, CPStrokeCap.Round, CPStrokeJoin.Round, "M233.01,261.5, 336.5, 261.5"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD9DDE6), false, "M332, 226 L337, 226 L337, 253 L332, 253Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFD9DDE6), false, "M332, 199 L337, 199 L337, 218 L332, 218Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFF818285), false, "R289, 231, 47, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF818285), false, "R289, 238, 39, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFF818285), false, "R289, 243, 27, 3, 1.5, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFFFFFFF), false, "R227, 124, 110, 20, 3, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFF6F7FA), false, "M227, 140 L337, 140 L337, 147 L227, 147Z"));
                // Like the other M stroke strings, this one has only a start pair and an end pair,
                // here at y 140.5 from x 227.495 to 336.505.
                parts.Add(new PathIconPart(unchecked((int)0xFFE1E2E4), true, CPStrokeCap.Round, CPStrokeJoin.Round, "M227.495,140.5, 336.505, 140.5"));
                parts.Add(new PathIconPart(unchecked((int)0xFF747578), false, "R233, 130, 58, 5, 2.5, 0"));
                // This R string is the last one in the list with a corner-style value other than
                // the recurring 1.5, 2, 2.5, 3 and 5: here it is 1.
                parts.Add(new PathIconPart(unchecked((int)0xFFE9EBF4), false, "R109, 275, 228, 3, 1, 0"));
                parts.Add(new PathIconPart(unchecked((int)0xFFFFFFFF), false, "M332, 103 L337, 103 L337, 109 L332, 109Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFF6F7FA), false, "M332, 269 L337, 269 L337, 275 L332, 275Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFFFFFFF), false, "M332, 124 L337, 124 L337, 130 L332, 130Z"));
                // This is a longer outline that mixes L and C segments and closes with Z. It
                // starts at 52.3333,194.672 and ends with an L back to that same point before the
                // Z.
                parts.Add(new PathIconPart(unchecked((int)0xFF008E4E), false, "M52.3333,194.672 L52.3369,201.046 C52.3369,201.574 51.9129,202 51.3807,202 L44.9597,202 C44.4312,202 44.0036,201.574 44.0036,201.046 L44,192.954 C44,192.427 44.4252,192 44.9561,192 L49.3948,192 L52.3333,194.672 Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFF69B39B), false, "M52.3368,194.644 L50.1442,194.644 C49.7403,194.644 49.4137,194.347 49.4137,193.982 L49.4125,192 L52.3368,194.644 Z"));
                // These six rectangles are written with no space before L, e.g. 196.664L47.1711,
                // whereas the earlier M/L strings put a space there. Both spellings occur in the
                // same list.
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M46.0173, 196.664L47.1711, 196.664L47.1711, 195.625L46.0173, 195.625Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M46.0173, 198.049L47.1711, 198.049L47.1711, 197.01L46.0173, 197.01Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M46.0173, 199.434L47.1711, 199.434L47.1711, 198.395L46.0173, 198.395Z"));
                // The last three small rectangles share the x span 47.5008 to 50.303 and reuse the
                // y bands of the three before them in reverse order.
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M47.5008, 199.434L50.303, 199.434L50.303, 198.395L47.5008, 198.395Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M47.5008, 198.049L50.303, 198.049L50.303, 197.01L47.5008, 197.01Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M47.5008, 196.664L50.303, 196.664L50.303, 195.625L47.5008, 195.625Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCE5200), false, "M52.597,214.059 L52.6006,220.434 C52.6006,220.961 52.1765,221.388 51.6444,221.388 L45.2234,221.388 C44.6948,221.388 44.2672,220.961 44.2672,220.434 L44.2637,212.342 C44.2637,211.815 44.6889,211.388 45.2198,211.388 L49.6585,211.388 L52.597,214.059 Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCE9D82), false, "M52.6004,214.032 L50.4078,214.032 C50.004,214.032 49.6774,213.735 49.6774,213.37 L49.6762,211.388 L52.6004,214.032 Z"));
                // One string holds two subpaths: the first closes with Z and is followed directly
                // by a second M starting at 46.761,215.251, which closes again with Z.
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M48.1719,217.329 L48.1719,215.944 L48.4305,215.944 C48.7179,215.944 49.1478,216.253 49.1478,216.622 C49.1478,217.025 48.9186,217.329 48.5829,217.329 L48.1719,217.329 ZM46.761,215.251 L46.761,215.944 L47.2901,215.944 L47.2901,219.408 L48.1719,219.408 L48.1719,218.022 L48.743,218.022 C49.346,218.022 50.0424,217.485 50.0424,216.633 C50.0424,215.739 49.4065,215.307 48.701,215.251 L46.761,215.251 Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCE5200), false, "M52.597,233.059 L52.6006,239.434 C52.6006,239.961 52.1765,240.388 51.6444,240.388 L45.2234,240.388 C44.6948,240.388 44.2672,239.961 44.2672,239.434 L44.2637,231.342 C44.2637,230.815 44.6889,230.388 45.2198,230.388 L49.6585,230.388 L52.597,233.059 Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCE9D82), false, "M52.6004,233.032 L50.4078,233.032 C50.004,233.032 49.6774,232.735 49.6774,232.37 L49.6762,230.388 L52.6004,233.032 Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCCCCCC), false, "M48.1719,236.329 L48.1719,234.944 L48.4305,234.944 C48.7179,234.944 49.1478,235.253 49.1478,235.622 C49.1478,236.025 48.9186,236.329 48.5829,236.329 L48.1719,236.329 ZM46.761,234.251 L46.761,234.944 L47.2901,234.944 L47.2901,238.408 L48.1719,238.408 L48.1719,237.022 L48.743,237.022 C49.346,237.022 50.0424,236.485 50.0424,235.633 C50.0424,234.739 49.4065,234.307 48.701,234.251 L46.761,234.251 Z"));
                parts.Add(new PathIconPart(unchecked((int)0xFFCACCDF), false, "M132,169 C132,172.866 128.866,176 125,176 C121.134,176 118,172.866 118,169 C118,165.134 121.134,162 125,162 C128.866,162 132,165.134 132,169 "));
                parts.Add(new PathIconPart(unchecked((int)0xFFFEFEFE), false, "M128.155,168.021 C128.155,169.763 126.743,171.175 125.001,171.175 C123.257,171.175 121.846,169.763 121.846,168.021 C121.846,166.279 123.257,164.867 125.001,164.867 C126.743,164.867 128.155,166.279 128.155,168.021 "));
                parts.Add(new PathIconPart(unchecked((int)0xFFFEFEFE), false, "M119.864,173.743 C119.864,173.743 120.654,172.208 123.152,172.208 L125.003,172.208 L125.003,175.99 C125.003,175.99 122.251,176.277 119.864,173.743 "));
                parts.Add(new PathIconPart(unchecked((int)0xFFFEFEFE), false, "M130.136,173.743 C130.136,173.743 129.346,172.208 126.848,172.208 L124.997,172.208 L124.997,175.99 C124.997,175.99 127.749,176.277 130.136,173.743 "));
                parts.Add(new PathIconPart(unchecked((int)0xFFCACCDF), false, "M243,176.5 C243,180.09 240.09,183 236.5,183 C232.91,183 230,180.09 230,176.5 C230,172.91 232.91,170 236.5,170 C240.09,170 243,172.91 243,176.5 "));
                parts.Add(new PathIconPart(unchecked((int)0xFFFEFEFE), false, "M239.429,175.591 C239.429,177.208 238.118,178.52 236.5,178.52 C234.882,178.52 233.571,177.208 233.571,175.591 C233.571,173.973 234.882,172.662 236.5,172.662 C238.118,172.662 239.429,173.973 239.429,175.591 "));
                parts.Add(new PathIconPart(unchecked((int)0xFFFEFEFE), false, "M231.731,180.904 C231.731,180.904 232.464,179.479 234.784,179.479 L236.503,179.479 L236.503,182.991 C236.503,182.991 233.947,183.257 231.731,180.904 "));
                parts.Add(new PathIconPart(unchecked((int)0xFFFEFEFE), false, "M241.269,180.904 C241.269,180.904 240.536,179.479 238.216,179.479 L236.497,179.479 L236.497,182.991 C236.497,182.991 239.053,183.257 241.269,180.904 "));
                // The finished list is passed to the PathIcon constructor together with the two
                // leading numbers, and the parts cannot change after this point in this method.
                onboardingImageCommunicationIcon = new PathIcon(0, 355, parts);
                _iconsByKey["OnboardingImageCommunication"] = onboardingImageCommunicationIcon;
            }

            // The returned value is either the object found by the lookup or the one just built
            // and stored.
            return onboardingImageCommunicationIcon;
        }
    }
}
