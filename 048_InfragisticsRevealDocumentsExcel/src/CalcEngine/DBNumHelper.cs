/*
 * Converts a non-negative integer into native numeral text for the DBNum styles. GetNativeDigits
 * picks a ten-entry digit table and GetNativeFactors picks a seven-character string of place
 * markers, both keyed on a locale ID and a style number. TranslateNumber returns null unless both
 * lookups succeed. It then walks the decimal digits from least to most significant, inserting each
 * numeral and its place marker at the front of the output. Style 3 digits do not depend on the
 * locale, but its place markers do, so style 3 translates only for the listed locale IDs.
 */
namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    #region NumberHelper

    #region DBNumCache

    internal class DBNumHelper
    {
        #region Mapping

        /// <summary>
        /// Each digit table has ten entries indexed by digit value, so digits[d] is the numeral for
        /// d in 0..9.
        /// </summary>
        static string[] kr1 = { "０", "一", "二", "三", "四", "五", "六", "七", "八", "九" };
        static string[] ch1 = { "○", "一", "二", "三", "四", "五", "六", "七", "八", "九" };
        static string[] tc1 = { "○", "一", "二", "三", "四", "五", "六", "七", "八", "九" };
        static string[] ja1 = { "〇", "一", "二", "三", "四", "五", "六", "七", "八", "九" };
        static string[] kr2 = { "零", "壹", "貳", "參", "四", "伍", "六", "七", "八", "九" };
        static string[] ch2 = { "零", "壹", "贰", "叁", "肆", "伍", "陆", "柒", "捌", "玖" };
        static string[] tc2 = { "零", "壹", "貳", "參", "肆", "伍", "陸", "柒", "捌", "玖" };
        static string[] ja2 = { "〇", "壱", "弐", "参", "四", "伍", "六", "七", "八", "九" };
        static string[] wide = { "０", "１", "２", "３", "４", "５", "６", "７", "８", "９" };

        /// <summary>
        /// Place markers by index: 0 stands in for a dropped digit 1, 1 to 3 are the tens, hundreds
        /// and thousands within a group, and 4, 5 and 6 mark the groups that start at the 5th, 9th
        /// and 13th digit.
        /// </summary>
        const string kr1Num = "一十百千万億兆";
        const string ch1Num = "一十百千万亿兆";
        const string tc1Num = "一十百千萬億兆";
        const string ja1Num = "一十百千万億兆";
        const string kr2Num = "壹拾百阡萬億兆";
        const string ch2Num = "壹拾佰仟万亿兆";
        const string tc2Num = "壹拾佰仟萬億兆";
        const string ja2Num = "壱拾百阡萬億兆";

        #endregion // Mapping

        #region Methods

        /// <summary>
        /// Accepts 4 as well, but GetNativeDigits and GetNativeFactors return null for it, so
        /// TranslateNumber gives null for style 4.
        /// </summary>
        internal static bool IsValidDBNum(int dbNum)
        {
            return dbNum >= 1 && dbNum <= 4;
        }

        /// <summary>
        /// A locale counts as valid when it has a style 1 digit table; style 3 is not used here
        /// because its table ignores the locale.
        /// </summary>
        internal static bool IsValidDBNumLocale(int lcid)
        {
            return GetNativeDigits(lcid, 1) != null;
        }

        internal static string[] GetNativeDigits(int lcid, int dbNum)
        {
            switch (dbNum)
            {
                // Styles 1 and 2 share the locale lookup and differ only in which table of the
                // pair is returned; an unlisted locale breaks out to the null return.
                case 1:
                case 2:
                    {
                        switch (lcid)
                        {
                            case 4:
                            case 2052:
                            case 4100:
                            case 30724:
                                return dbNum == 1 ? ch1 : ch2;

                            case 1028:
                            case 3076:
                            case 5124:
                            case 31748:
                                return dbNum == 1 ? tc1 : tc2;

                            case 18:
                            case 1042:
                                return dbNum == 1 ? kr1 : kr2;

                            case 17:
                            case 1041:
                                return dbNum == 1 ? ja1 : ja2;
                        }
                        break;
                    }

                // Style 3 returns the wide digits for any locale ID, listed or not.
                case 3:
                    return wide;
            }

            return null;
        }

        internal static string GetNativeFactors(int lcid, int dbNum)
        {
            // Styles 1 and 3 share the first factor string of each pair; only style 2 picks the
            // second.
            if (dbNum >= 1 && dbNum <= 3)
            {
                switch (lcid)
                {
                    case 4:
                    case 2052:
                    case 4100:
                    case 30724:
                        return dbNum == 2 ? ch2Num : ch1Num;

                    case 1028:
                    case 3076:
                    case 5124:
                    case 31748:
                        return dbNum == 2 ? tc2Num : tc1Num;

                    case 18:
                    case 1042:
                        return dbNum == 2 ? kr2Num : kr1Num;

                    case 17:
                    case 1041:
                        return dbNum == 2 ? ja2Num : ja1Num;
                }
            }

            return null;
        }

        internal static string TranslateNumber(int lcid, int dbNum, ulong number, int requiredNumberOfDigits = 0)
        {
            string[] digits = GetNativeDigits(lcid, dbNum);
            string factors = GetNativeFactors(lcid, dbNum);

            // Null means no translation exists for this locale and style, and callers get null
            // rather than an exception.
            if (factors == null || digits == null)
            {
                return null;
            }

            // This is a reference comparison against the static tables. For these two tables a
            // digit 1 before a place marker is left out, so in ja1 the number 12 reads as the tens
            // marker followed by two, while in ch1 it reads one, tens marker, two.
            bool digitsDoesHaveManyZeros = digits == wide || digits == ja1;

            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            // n is the 1-based position of the current digit counted from the right. prevFactor is
            // the last group marker written, with 0 meaning none yet, so that each group's marker
            // appears once.
            int n = 1;
            int prevFactor = 0;

            // Zero returns the single zero numeral and skips the padding below, whatever
            // requiredNumberOfDigits is.
            if (number == 0)
            {
                return digits[0] + "";
            }

            bool lastTwoDigitsAreZero = false;
            while (number != 0)
            {
                uint digit = (uint)(number % 10);

                // The flag is set once the number has at least 17 digits, which shows at position
                // 13 as a remainder of 10000 or more. It stays set for all remaining digits.
                if ((n >= 17) || (n == 13 && number >=10000))
                {
                    lastTwoDigitsAreZero = true;
                }

                // In this mode the index 6 marker is written once, and every remaining digit,
                // zeros included, is written plainly with no place markers. For 10^16, the top
                // five digits come out as the numerals for 1, 0, 0, 0, 0, followed by that marker.
                if (lastTwoDigitsAreZero)
                {
                    if (prevFactor != 6)
                    {
                        prevFactor = 6;
                        sb.Insert(0, factors[prevFactor]);
                    }
                    sb.Insert(0, digits[digit]);
                    n++;
                    number = (number - digit) / 10;
                    continue;
                }

                // A zero digit writes nothing, neither numeral nor marker, but still advances n.
                // So 105 in ch1 becomes one, hundreds marker, five, with no zero numeral.
                if (digit > 0)
                {
                    if (n >= 5)
                    {
                        // Group index: positions 5-8 give 4, 9-12 give 5 and 13-16 give 6; for
                        // example, n = 10 gives 4 + 5/4 = 5. The marker goes in before the digit
                        // so that, with front insertion, it ends up after the group's digits.
                        int newFactor = 4 + (n - 5) / 4;

                        if (newFactor != prevFactor)
                        {
                            sb.Insert(0, factors[newFactor]);
                            prevFactor = newFactor;
                        }

                        // This is the position within the group: 0 units, 1 tens, 2 hundreds, 3
                        // thousands. A units digit 1 that these tables drop is written as factors[0].
                        int factor = (n - 5) % 4;

                        if ((factor > 0) || (digitsDoesHaveManyZeros && digit == 1))
                        {
                            sb.Insert(0, factors[factor]);
                        }
                    }
                    else if (n == 2)
                    {
                        // Positions 2 to 4 in the lowest group take the tens, hundreds and
                        // thousands markers directly.
                        sb.Insert(0, factors[1]);
                    }
                    else if (n == 3)
                    {
                        sb.Insert(0, factors[2]);
                    }
                    else if (n == 4)
                    {
                        sb.Insert(0, factors[3]);
                    }

                    // The units digit is always written. Other digits equal to 1 are dropped for
                    // the two flagged tables, where the marker alone, or factors[0] for a group's
                    // units, carries them.
                    if (n == 1 || !digitsDoesHaveManyZeros || digit > 1)
                    {
                        sb.Insert(0, digits[digit]);
                    }
                }

                n++;
                number = (number - digit) / 10;
            }

            // After the loop, n is one more than the digit count, so this prepends
            // (requiredNumberOfDigits minus that count) zero numerals. For example, 7 with 3
            // required yields two zeros before the seven. Padding counts source digits, not output
            // characters.
            for (; n <= requiredNumberOfDigits; n++)
            {
                sb.Insert(0, digits[0]);
            }

            return sb.ToString();
        }
        #endregion // Methods

    }
    #endregion // DBNumCache

    #endregion // NumberHelper
}
