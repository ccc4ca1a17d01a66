/*
 * Carries the intermediate data for one header cell while the factory lays out a table view: the
 * position item it shows, its spans, tuple index, expansion state and an optional group of
 * expanded children.
 */
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Core
{
    internal class TableViewHeaderCellSource
    {
        /// <summary>
        /// Each source starts with its own pair of span sources, so span arithmetic never meets
        /// null. The factory replaces LevelSpanSource with a shared one.
        /// </summary>
        internal TableViewHeaderCellSource()
        {
            this.HeaderSpanSource = new SpanSource();
            this.LevelSpanSource = new SpanSource();
        }

        public bool IsHeaderCellGroup
        {
            get;
            set;
        }

        public int RowIndex { get; set; }

        public int ColumnIndex { get; set; }

        public SpanSource LevelSpanSource
        {
            get;
            set;
        }

        public SpanSource HeaderSpanSource
        {
            get;
            set;
        }

        public TableViewHeaderCellSource HeaderCellGroup
        {
            get;
            set;
        }

        public PositionItemInfo<string, object> PositionItemInfo { get; set; }

        public PositionItemInfo<string, object> ParentPositionItemInfo { get; set; }

        public int TupleIndex { get; set; }

        public int MemberIndex 
        { 
            get; 
            set; 
        }

        public bool IsExpanded { get; set; }

        public bool IsExpandable { get; set; }

        /// <summary>
        /// Formats the position index and the hierarchy index, such as "5-1".
        /// </summary>
        public override string ToString()
        {
            return string.Format("{0}-{1}", this.PositionItemInfo.PositionIndex, this.PositionItemInfo.PositionItemIndex);
        }
    }
}
