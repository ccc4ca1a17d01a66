/*
 * Base for sort conditions: it stores and validates a direction and leaves cloning, cell
 * comparison, compatibility checks and the sort-by kind to subclasses. Equality and the hash code
 * depend on the direction alone.
 */
namespace Infragistics.Reveal.Documents.Excel.Sorting
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

    public abstract class SortCondition
    {
        private readonly Infragistics.Reveal.Documents.Excel.Sorting.SortDirection _sortDirection;

        internal SortCondition() : this(Infragistics.Reveal.Documents.Excel.Sorting.SortDirection.Ascending)
        {
        }

        /// <summary>
        /// The direction is checked by the enum helper before it is stored, and it cannot change
        /// afterward because the field is read-only.
        /// </summary>
        internal SortCondition(Infragistics.Reveal.Documents.Excel.Sorting.SortDirection sortDirection)
        {
            Utilities.VerifyEnumValue<Infragistics.Reveal.Documents.Excel.Sorting.SortDirection>(sortDirection);
            this._sortDirection = sortDirection;
        }

        public override bool Equals(object obj)
        {
            if (this == obj)
            {
                return true;
            }
            SortCondition condition = obj as SortCondition;
            if (condition == null)
            {
                return false;
            }
            // Any two conditions with the same direction are equal here, even of different
            // subclasses, unless a subclass overrides Equals; IconSortCondition does not.
            return (this._sortDirection == condition._sortDirection);
        }

        public override int GetHashCode() => 
            this._sortDirection.GetHashCode();

        internal abstract SortCondition Clone();
        internal abstract int CompareCells<T>(SortSettings<T>.SortOperation operation, int rowIndexX, int rowIndexY, short columnIndexX, short columnIndexY) where T: class, ISortable;
        internal abstract bool IsAllowedWith(SortCondition condition);

        public SortDirection SortDirection =>
            this._sortDirection;

        internal abstract ST_SortBy SortByValue { get; }
    }
}
