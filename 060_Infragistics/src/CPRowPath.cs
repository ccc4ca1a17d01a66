/*
 * Mutable row and section pair; IsRowEqual compares both fields and dereferences its argument.
 */
using System.Windows.Controls;

namespace Infragistics
{
    public class CPRowPath
    {
        public int RowIndex;
        public int SectionIndex;
        public CPRowPath(int row, int section)
        {
            RowIndex = row;
            SectionIndex = section;
        }
        public bool IsRowEqual(CPRowPath path)
        {
            return RowIndex == path.RowIndex && SectionIndex == path.SectionIndex;
        }
    }
}
