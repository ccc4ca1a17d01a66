/*
 * Packs a 64-bit flag set into two 32-bit ints, with set tests, bitwise OR helpers and conversion
 * to and from long.
 */
namespace Infragistics.Core
{
    internal struct LongValue
    {
        public int Low;
        public int High;

        public LongValue(int low, int high)
        {
            this.Low = low;
            this.High = high;
        }

        public static LongValue All()
        {
            // -1 has every bit set, so All contains every flag.
            return new LongValue(-1, -1);
        }

        public bool HasAll(LongValue other)
        {
            // True when every bit of other is also set here; an empty other always matches.
            return (other.Low & this.Low) == other.Low &&
                (other.High & this.High) == other.High;
        }

        public bool HasAny(LongValue other)
        {
            return (other.Low & this.Low) != 0 ||
                (other.High & this.High) != 0;
        }

        internal bool IsMatch(LongValue disallowed, LongValue required)
        {
            return !this.HasAny(disallowed) && this.HasAll(required);
        }

        public static LongValue Or(LongValue v1, LongValue v2)
        {
            return new LongValue(v1.Low | v2.Low,
                v1.High | v2.High);
        }

        internal LongValue OrHigh(int high)
        {
            return new LongValue(this.Low, this.High | high);
        }

        internal LongValue OrLow(int low)
        {
            return new LongValue(this.Low | low, this.High);
        }

        internal static LongValue FromLong(long l)
        {
            return new LongValue((int)(l & uint.MaxValue), (int)(l >> 32));
        }

        internal long ToLong()
        {
            // Casting Low to uint stops it from sign-extending; with Low at -1, a plain cast would
            // set all 32 high bits too.
            return (long)this.High << 32 | (uint)this.Low;
        }
    }
}
