/*
 * Immutable value recording an item's index with the offset and extent it spans, compared by all
 * three fields through Equals and the == and != operators.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel {
    internal struct WorksheetItemPosition : IEquatable<WorksheetItemPosition> {
        public WorksheetItemPosition(int index, long offset, int extent) {
            _index = index;
            _extent = extent;
            _offset = offset;
        } private readonly int _extent;
        private readonly int _index;
        private readonly long _offset;

        public override bool Equals(object obj) {
            return obj is WorksheetItemPosition && Equals((WorksheetItemPosition)obj);
        }

        public override int GetHashCode() {
            // Because + binds tighter than ^, this computes (index + extent hash) XOR offset hash;
            // for example index 2, extent 3 and offset 5 give (2 + 3) ^ 5 = 0.
            return _index + _extent.GetHashCode() ^ _offset.GetHashCode();
        }

        public override string ToString() {
            return string.Format("Index {0}: Offset {1}, Extent {2}", Index, Offset, Extent);
        }
            
        public static bool operator ==(WorksheetItemPosition d1, WorksheetItemPosition d2) {
            return d1.Equals(d2);
        }

        public static bool operator !=(WorksheetItemPosition d1, WorksheetItemPosition d2) {
            return !(d1 == d2);
        }

        

        internal long End {
            // Exclusive end: offset 10 with extent 4 gives 14, the first position past the item.
            get { return _offset + _extent; }
        }

        public int Extent { get { return _extent; } }
        public int Index { get { return _index; } }
        public long Offset { get { return _offset; } }

        /// <summary>
        /// All three fields must match; both operators route through this overload.
        /// </summary>
        public bool Equals(WorksheetItemPosition other) {
            return other._index == _index && other._offset == _offset && other._extent == _extent;
        }
    }
}
