/*
 * Two comparers order SectionData values by start index, for any API taking an
 * IComparer<SectionData>.
 */
using System;
using System.Collections.Generic;


namespace Infragistics.Reveal.Controls.DataSource.Implementation
{
    class SectionDataStartIndexComparer : IComparer<SectionData>
    {
        #region IComparer<SectionData> Members

        public int Compare(SectionData x, SectionData y)
        {
            // Sign follows int.CompareTo: x at 3 and y at 7 gives a negative result.
            return x.SectionStartIndex.CompareTo(y.SectionStartIndex);
        }

        #endregion
    }

    class SectionDataUndisplacedStartIndexComparer : IComparer<SectionData>
    {
        #region IComparer<SectionData> Members

        public int Compare(SectionData x, SectionData y)
        {
            // Reads RealSectionStartIndex from x but SectionStartIndex from y, so swapping the
            // arguments can change the result.
            return x.RealSectionStartIndex.CompareTo(y.SectionStartIndex);
        }

        #endregion
    }
}
