/*
 * Holds CSS specificity as three counts (IDs, classes, types). These add component-wise and
 * compare lexicographically from IDs down to types. Combinators and sequences build their own
 * specificity by adding their parts with the + operator.
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    internal struct SelectorSpecificity : IComparable<SelectorSpecificity>
    {
        /// <summary>
        /// All three counts are zero, the same as default(SelectorSpecificity).
        /// </summary>
        public static readonly SelectorSpecificity Zero = new SelectorSpecificity();
        /// <summary>
        /// A sentinel with every count at int.MaxValue; ToString prints it as "Highest".
        /// </summary>
        public static readonly SelectorSpecificity Highest = new SelectorSpecificity(int.MaxValue, int.MaxValue, int.MaxValue);

        public SelectorSpecificity(int idSelectorCount, int classSelectorCount, int typeSelectorCount)
        {
            this.IdSelectorCount = idSelectorCount;
            this.ClassSelectorCount = classSelectorCount;
            this.TypeSelectorCount = typeSelectorCount;
        }

        public readonly int IdSelectorCount;

        public readonly int ClassSelectorCount;

        public readonly int TypeSelectorCount;

        public override bool Equals(object obj)
        {
            // The cast yields null for anything other than a boxed SelectorSpecificity, so such
            // objects are never equal.
            SelectorSpecificity? other = obj as SelectorSpecificity?;
            return other != null
                && this.IdSelectorCount == other.Value.IdSelectorCount
                && this.ClassSelectorCount == other.Value.ClassSelectorCount
                && this.TypeSelectorCount == other.Value.TypeSelectorCount;
        }

        public override int GetHashCode()
        {
            // Weights the counts by 10000, 100 and 1, so 1:2:3 hashes to 10203. Equal values
            // always hash alike; counts of 100 or more can collide, which only affects hashing.
            return this.IdSelectorCount * 10000 + this.ClassSelectorCount * 100 + this.TypeSelectorCount;
        }

        public override string ToString()
        {
            if (this.Equals(SelectorSpecificity.Highest))
                return "Highest";

            return string.Format("{0}:{1}:{2}", this.IdSelectorCount, this.ClassSelectorCount, this.TypeSelectorCount);
        }

        public static SelectorSpecificity operator +(SelectorSpecificity a, SelectorSpecificity b)
        {
            // Adds each count separately. For example, 0:1:0 plus 1:0:1 gives 1:1:1.
            return new SelectorSpecificity(a.IdSelectorCount + b.IdSelectorCount,
                                           a.ClassSelectorCount + b.ClassSelectorCount,
                                           a.TypeSelectorCount + b.TypeSelectorCount);
        }

        /// <summary>
        /// Compares IDs first, then classes only on a tie, then types. For example, 0:2:0 is
        /// greater than 0:1:9, because the class count decides before types are compared.
        /// </summary>
        public int CompareTo(SelectorSpecificity other)
        {
            int result = this.IdSelectorCount.CompareTo(other.IdSelectorCount);
            if (result != 0)
                return result;

            result = this.ClassSelectorCount.CompareTo(other.ClassSelectorCount);
            if (result != 0)
                return result;

            result = this.TypeSelectorCount.CompareTo(other.TypeSelectorCount);
            if (result != 0)
                return result;

            return 0;
        }
    }
}
