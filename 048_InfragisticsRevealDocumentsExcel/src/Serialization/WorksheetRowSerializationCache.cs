/*
 * Holds per-row values that are fixed when the object is built, for use alongside a WorksheetRow
 * during serialization.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization
{
    internal class WorksheetRowSerializationCache
    {
        public readonly bool HasCollapseIndicator;
        public readonly bool HasData;
        public readonly ushort FirstCell;
        public readonly ushort FirstCellInUndefinedTail;

        /// <summary>
        /// Every argument is optional, so a parameterless call yields false flags and zero cell
        /// indexes. The fields are readonly, so later code cannot change them.
        /// </summary>
        public WorksheetRowSerializationCache(bool hasData = false, bool hasCollapseIndicator = false, ushort firstCell = 0, ushort firstCellInUndefinedTail = 0)
        {
            HasCollapseIndicator = hasCollapseIndicator;
            HasData = hasData;
            FirstCell = firstCell;
            FirstCellInUndefinedTail = firstCellInUndefinedTail;
        }
    }
}
