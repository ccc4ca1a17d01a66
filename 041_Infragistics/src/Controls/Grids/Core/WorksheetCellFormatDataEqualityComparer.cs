/*
 * Shared comparer that treats two WorksheetCellFormatData values as equal when their
 * EqualsInternal check agrees, and hashes each with its own GetHashCode.
 */
using System.Collections.Generic;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class WorksheetCellFormatDataEqualityComparer : IEqualityComparer<WorksheetCellFormatData>
    {
        internal static readonly WorksheetCellFormatDataEqualityComparer Instance = new WorksheetCellFormatDataEqualityComparer();

        private WorksheetCellFormatDataEqualityComparer()
        {
        }

        /// <summary>
        /// The same instance, or two nulls, compare equal without calling EqualsInternal; a single
        /// null compares unequal.
        /// </summary>
        public bool Equals(WorksheetCellFormatData x, WorksheetCellFormatData y)
        {
            return
                ReferenceEquals(x, y) ||
                (
                    x != null && y != null && 
                    x.EqualsInternal(y)
                );
        }

        public int GetHashCode(WorksheetCellFormatData obj)
        {
            return obj.GetHashCode();
        }
    }
}
