/*
 * Lazily builds vector icons from path-data parts and caches each one under a string key, so a
 * repeated call can return the stored PathIcon instead of building a new one. Every getter follows
 * the same steps: ask CheckForIcon for its key, and only when that yields null fill a CPList with
 * PathIconPart objects, wrap them in a PathIcon, and store it in _iconsByKey. Each getter passes
 * the same key string to CheckForIcon and to _iconsByKey. The numeric PathIcon argument matches
 * the coordinate range its paths use: 24 for the small glyphs and 120 for the empty-state picture.
 */
using Infragistics.ML;
using Infragistics.UTILITY;

namespace Infragistics
{

    /// <summary>
    /// Declares no fields of its own; _iconsByKey and CheckForIcon come from PathIconsBase.
    /// </summary>
    public class EMIcons : PathIconsBase
    {

        #region Swap

        public PathIcon GetSwapIcon()
        {
            // A non-null result skips all of the part construction below.
            PathIcon icon = this.CheckForIcon("Swap");

            if (null == icon)
            {
                CPList iconParts = new CPList();

                // Right-pointing arrow head that goes with the shaft at y≈17.23 in the next part;
                // its last point repeats the one before it.
                iconParts.Add(new PathIconPart(null, true,
                           CPStrokeCap.Round, CPStrokeJoin.Round,
                           "M13.316311, 13.007636L17.476717, 17.168043L13.316311, 21.355433L13.316311, 21.355433"));

                iconParts.Add(new PathIconPart(null, true,
                           CPStrokeCap.Round, CPStrokeJoin.Round,
                           "M17.1593134,17.2318214 L7.15931337,17.2318214 L17.1593134,17.2318214 Z"));

                // Left-pointing head for the upper shaft at y≈7.17, so the two arrows face
                // opposite ways.
                iconParts.Add(new PathIconPart(null, true,
                           CPStrokeCap.Round, CPStrokeJoin.Round,
                           "M10.683689, 11.296633L6.523283, 7.109244L10.683689, 2.948837L10.683689, 2.948837"));

                iconParts.Add(new PathIconPart(null, true,
                           CPStrokeCap.Round, CPStrokeJoin.Round,
                           "M6.84068663,7.17302219 L16.8406866,7.17302219"));

                // The 24 matches the 0–24 coordinate space that all four parts are drawn in.
                icon = new PathIcon(null, 24, iconParts);
                this._iconsByKey["Swap"] = icon;
            }
            return icon;
        }

        #endregion // Swap

        #region Plug

        public PathIcon GetPlugIcon()
        {
            PathIcon icon = this.CheckForIcon("Plug");

            if (null == icon)
            {
                CPList iconParts = new CPList();

                // Plug body as one closed outline, with rounded corners made from cubic curves.
                iconParts.Add(new PathIconPart(null, true,
                    CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M8.7633057,6.78173713 L17.0565802,15.0750117 L14.3225337,17.8090582 C12.8125615,19.3190304 10.3647859,19.3194035 8.84997471,17.8045923 L6.03372503,14.9883427 C4.52128638,13.475904 4.52235943,11.0226834 6.02925915,9.51578368 L8.7633057,6.78173713 Z"));

                // This part and the next two are short segments drawn out and back along the same
                // line.
                iconParts.Add(new PathIconPart(null, true,
                        CPStrokeCap.Round, CPStrokeJoin.Round,
                        "M10.5785386,8.55461167 L14.1984671,4.95238633 L10.5785386,8.55461167 Z"));

                iconParts.Add(new PathIconPart(null, true,
                    CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M15.246616,13.2110063 L18.8665445,9.60878099 L15.246616,13.2110063 Z"));

                iconParts.Add(new PathIconPart(null, true,
                    CPStrokeCap.Round, CPStrokeJoin.Round,
                    "M4.89923984,19.0210704 L7.37376762,16.5465426 L4.89923984,19.0210704 Z"));

                icon = new PathIcon(null, 24, iconParts);
                this._iconsByKey["Plug"] = icon;
            }
            return icon;
        }

        #endregion // Plug

        #region Contains

        public PathIcon GetContainsIcon()
        {
            PathIcon icon = this.CheckForIcon("Contains");

            if (null == icon)
            {
                CPList iconParts = new CPList();

                // One open stroke: two horizontal lines at y=18 and y=7 joined on the left by
                // curves of radius 4, such as (11,18) to (7,14).
                iconParts.Add(new PathIconPart(null, true,
                           CPStrokeCap.Round, CPStrokeJoin.Round,
                           "M18,18 L11,18 C8.790861,18 7,16.209139 7,14 L7,11 C7,8.790861 8.790861,7 11,7 L18,7"));

                icon = new PathIcon(null, 24, iconParts);
                this._iconsByKey["Contains"] = icon;
            }
            return icon;
        }

        #endregion // Contains

        #region Between

        public PathIcon GetBetweenIcon()
        {
            PathIcon icon = this.CheckForIcon("Between");

            if (null == icon)
            {
                CPList iconParts = new CPList();

                // Left chevron spanning x 5 to 8.89; the next part mirrors it about x≈11.94, since
                // 8.887394 + 15 = 23.887394 and half of that is about 11.94.
                iconParts.Add(new PathIconPart(null, true,
                           CPStrokeCap.Round, CPStrokeJoin.Round,
                           "M8.887394, 16.320000L5.000000, 12.173447L8.887394, 8.000000L8.887394, 8.000000"));

                iconParts.Add(new PathIconPart(null, true,
                           CPStrokeCap.Round, CPStrokeJoin.Round,
                           "M15.000000, 8.000000L18.887394, 12.173447L15.000000, 16.320000"));

                icon = new PathIcon(null, 24, iconParts);
                this._iconsByKey["Between"] = icon;
            }
            return icon;
        }

        #endregion // Between

        #region Empty Noe Data Sources

        public PathIcon GetEmptyNoDataSourcesIcon()
        {
            PathIcon icon = this.CheckForIcon("EmptyNoDataSources");

            if ( null == icon )
			{
                CPList iconParts = new CPList();

                // Uses the overload that takes a color value and a flag but no cap or join, unlike
                // every other part here; the compound path holds three subpaths, each closed with
                // Z.
                iconParts.Add(new PathIconPart(
                            ColorUtility.CreateColor(0xff, 0x69, 0x88, 0xff), false,
                "M24 34.4779C24 28.6911 39.9499 24 59.625 24C79.3001 24 95.25 28.6911 95.25 34.4779V36.4874C94.933 36.8321 94.4918 37.2154 93.8842 37.6312C92.2083 38.7782 89.6523 39.8907 86.3139 40.857C79.664 42.782 70.36 44 60 44C49.64 44 40.336 42.782 33.6861 40.857C30.3477 39.8907 27.7917 38.7782 26.1158 37.6312C24.3752 36.44 24 35.516 24 35V34.4779ZM87.4262 44.6993C90.5019 43.809 93.1776 42.7421 95.25 41.5029V60.4874C94.933 60.8321 94.4918 61.2154 93.8842 61.6312C92.2083 62.7782 89.6523 63.8907 86.3139 64.857C79.664 66.782 70.36 68 60 68C49.64 68 40.336 66.782 33.6861 64.857C30.3477 63.8907 27.7917 62.7782 26.1158 61.6312C24.3752 60.44 24 59.516 24 59V41.0291C26.1583 42.4721 29.1128 43.6974 32.5738 44.6993C39.6772 46.7555 49.3732 48 60 48C70.6268 48 80.3228 46.7555 87.4262 44.6993ZM24 65.0291V84.7721C24 90.5589 39.9499 95.25 59.625 95.25C79.3001 95.25 95.25 90.5589 95.25 84.7721V65.5029C93.1776 66.7421 90.5019 67.809 87.4262 68.6993C80.3228 70.7555 70.6268 72 60 72C49.3732 72 39.6772 70.7555 32.5738 68.6993C29.1128 67.6974 26.1583 66.4721 24 65.0291Z"));

                // The 120 matches the larger coordinate space of this path, whose points run from
                // 24 to 95.25.
                icon = new PathIcon(null, 120, iconParts);
				this._iconsByKey[ "EmptyNoDataSources" ] = icon;
			}
            return icon;
        }

        #endregion // Empty Noe Data Sources
    }
}
