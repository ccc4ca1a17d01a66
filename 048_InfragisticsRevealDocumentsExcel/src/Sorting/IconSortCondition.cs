/*
 * Sorts rows by the conditional-format icon of a cell: CompareCells asks a helper whether each
 * cell's format matches the stored icon set and index, and places matching cells before the rest,
 * or after them when descending. Public constructors check the enum and index range and store the
 * set in its internal form, while the internal constructor and Clone copy stored values without
 * checks. IsAllowedWith rejects a second condition on the same set and index.
 */
namespace Infragistics.Reveal.Documents.Excel.Sorting
{
    using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
    using System;

    public sealed class IconSortCondition : SortCondition
    {
        /// <summary>
        /// Null means no icon index was given; values set through the public constructors lie
        /// within the range of the set's icons.
        /// </summary>
        private readonly uint? _iconIndex;
        private readonly ST_IconSetType _iconSet;

        /// <summary>
        /// Takes values already in internal form and skips all validation, so callers must pass a
        /// valid set and index; a false ascending flag always yields Descending.
        /// </summary>
        internal IconSortCondition(bool ascending, ST_IconSetType iconSetInternal, uint? iconIndex) : base(ascending ? Infragistics.Reveal.Documents.Excel.Sorting.SortDirection.Ascending : Infragistics.Reveal.Documents.Excel.Sorting.SortDirection.Descending)
        {
            this._iconIndex = iconIndex;
            this._iconSet = iconSetInternal;
        }

        public IconSortCondition(FormatConditionIconSet iconSet, int? iconIndex) : this(iconSet, iconIndex, Infragistics.Reveal.Documents.Excel.Sorting.SortDirection.Ascending)
        {
        }

        public IconSortCondition(FormatConditionIconSet iconSet, int? iconIndex, Infragistics.Reveal.Documents.Excel.Sorting.SortDirection sortDirection) : base(sortDirection)
        {
            Utilities.VerifyEnumValue<FormatConditionIconSet>(iconSet);
            this._iconSet = Utilities.FromFormatConditionIconSet(iconSet);
            if (!iconIndex.HasValue)
            {
                this._iconIndex = null;
            }
            else
            {
                FormatConditionIcon[] icons = IconSetConditionalFormat.GetIcons(iconSet, false);
                // For example, if GetIcons returns three icons, indexes 0 to 2 are kept, while 3
                // or -1 throw.
                if ((iconIndex.Value < 0) || (iconIndex.Value >= icons.Length))
                {
                    throw new ArgumentOutOfRangeException("iconIndex");
                }
                this._iconIndex = new uint?((uint) iconIndex.Value);
            }
        }

        internal override SortCondition Clone()
        {
            // Direction travels as a flag, so only Ascending stays Ascending; the fields are
            // reused without revalidation.
            IconSortCondition clone = new IconSortCondition(base.SortDirection == Infragistics.Reveal.Documents.Excel.Sorting.SortDirection.Ascending, this._iconSet, this._iconIndex);
            return clone;
        }

        internal override int CompareCells<T>(SortSettings<T>.SortOperation operation, int rowIndexX, int rowIndexY, short columnIndexX, short columnIndexY)
        {
            bool matchesX = Utilities.CompareIconsForSortOrFilter(operation.GetConditionalFormat(rowIndexX, columnIndexX), this._iconSet, this._iconIndex);
            bool matchesY = Utilities.CompareIconsForSortOrFilter(operation.GetConditionalFormat(rowIndexY, columnIndexY), this._iconSet, this._iconIndex);
            // Two matching or two non-matching cells compare equal, so this condition leaves their
            // relative order undecided.
            if (matchesX == matchesY)
            {
                return 0;
            }
            // Ascending puts a match first: X matching and Y not gives -1, and descending flips
            // that to 1, moving matches last.
            int result = matchesX ? -1 : 1;
            if (base.SortDirection == Infragistics.Reveal.Documents.Excel.Sorting.SortDirection.Descending)
            {
                result *= -1;
            }
            return result;
        }

        internal override bool IsAllowedWith(SortCondition condition)
        {
            IconSortCondition other = condition as IconSortCondition;
            if ((other != null) && (other._iconSet == this._iconSet))
            {
                uint? otherIndex = other._iconIndex;
                uint? thisIndex = this._iconIndex;
                // Returns false only for the same index, including both null; a null index and an
                // index of 0 differ because HasValue differs, even though GetValueOrDefault gives
                // 0 for both.
                return (otherIndex.GetValueOrDefault() != thisIndex.GetValueOrDefault()) || (otherIndex.HasValue != thisIndex.HasValue);
            }
            return true;
        }

        internal override ST_SortBy SortByValue =>
            ST_SortBy.icon;

        public int? IconIndex
        {
            get
            {
                uint? index = this._iconIndex;
                if (!index.HasValue)
                {
                    return null;
                }
                index = this._iconIndex;
                return new int?((int) index.Value);
            }
        }

        public FormatConditionIconSet IconSet =>
            Utilities.ToFormatConditionIconSet(this._iconSet);

        internal uint? IconIndexInternal =>
            this._iconIndex;

        internal ST_IconSetType IconSetInternal =>
            this._iconSet;
    }
}
