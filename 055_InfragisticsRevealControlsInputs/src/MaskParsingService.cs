/*
 * Implements input masking over a format string in which each character listed in MASK_FLAGS marks
 * an editable slot and every other character is a literal fixed at its position. applyMask builds
 * a display string from scratch: it fills slots with prompts, then with the valid characters of an
 * input. parseValueFromMask goes the other way and strips literal and prompt characters.
 * replaceInMask edits an already masked string from a start index and reports a caret position.
 * All three locate literals with getMaskLiterals and check slots with validateCharOnPosition, and
 * applyMask and replaceInMask write single positions with replaceCharAt. The only shared state is
 * the static flag list.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Text.RegularExpressions;

namespace Infragistics.Reveal.Controls.Inputs
{
    /// <summary>
    /// Options for every masking call: Format is the mask, and PromptChar is compared and inserted
    /// as a string, one per empty slot.
    /// </summary>
    class MaskOptions
    {
        public string Format { get; set; }
        public string PromptChar { get; set; }
    }
    /// <summary>
    /// Result of replaceInMask: the edited masked string and the index just after the last input
    /// character it consumed.
    /// </summary>
    class Replaced
    {
        public string Value { get; set; }
        public int End { get; set; }
    }

    class MaskParsingService
    {
        /// <summary>
        /// Each flag marks an editable slot and has its own case in validateCharOnPosition; any
        /// other mask character is treated as a literal.
        /// </summary>
        private static readonly List<char> MASK_FLAGS = new List<char>() { 'C', '&', 'a', 'A', '?', 'L', '9', '0', '#' };

        /// <summary>
        /// Example with Format "(000)" and PromptChar "_": literals {0:"(",4:")"}, slots [1,2,3],
        /// template "(___)". Input "12" gives "(12_)". Input "1a3" gives "(1_3)" because 'a' fails
        /// the '0' flag. Input "(12)" also gives "(12_)" because characters equal to any literal
        /// are dropped before placement.
        /// </summary>
        public string applyMask(string inputVal, MaskOptions maskOptions)
        {
            string displayedVal = "";
            string value = "";
            string mask = maskOptions.Format;
            Dictionary<int, string> maskLiterals = getMaskLiterals(mask);
            List<int> literalKeys = new List<int>(maskLiterals.Keys);
            List<int> nonLiteralIndices = getNonLiteralIndices(mask, literalKeys);
            List<string> literalValues = new List<string>(maskLiterals.Values);

            if (inputVal != null)
            {
                value = inputVal.ToString();
            }

            // One prompt per mask position, so the literal and slot writes below can replace
            // characters by index.
            for (int i = 0; i < mask.Length; i++)
            {
                displayedVal += maskOptions.PromptChar;
            }

            // Place literals in displayedVal
            foreach (KeyValuePair<int, string> literal in maskLiterals)
            {
                displayedVal = this.replaceCharAt(displayedVal, literal.Key, literal.Value);
            }

            // A null or empty input returns only the literal template, e.g. "(___)".
            if (value == "")
            {
                return displayedVal;
            }

            // Place non-literal values in displayedVal 
            List<string> nonLiteralValues = getNonLiteralValues(value, literalValues);
            // Input characters fill slots in order, not by their position in the input; a
            // character failing its slot's flag becomes the prompt, while a prompt character in
            // the input is kept.
            for (int j = 0; j < nonLiteralValues.Count && j < nonLiteralIndices.Count; j++)
            {
                string inputChar = nonLiteralValues[j];

                if (!this.validateCharOnPosition(inputChar, nonLiteralIndices[j], mask) && inputChar != maskOptions.PromptChar)
                {
                    nonLiteralValues[j] = maskOptions.PromptChar;
                }
            }

            // Input longer than the slot list is cut so the placing loop below never indexes past
            // nonLiteralIndices.
            if (nonLiteralValues.Count > nonLiteralIndices.Count)
            {
                nonLiteralValues.RemoveRange(nonLiteralIndices.Count, nonLiteralValues.Count - nonLiteralIndices.Count);
            }

            int nonLiteralValuesCounter = 0;
            foreach (var character in nonLiteralValues)
            {
                displayedVal = this.replaceCharAt(displayedVal, nonLiteralIndices[nonLiteralValuesCounter++], character);
            }

            return displayedVal;
        }

        /// <summary>
        /// Removes every character equal to any mask literal or to the prompt, wherever it appears;
        /// e.g. "(12_)" with mask "(000)" gives "12". A typed character that equals a literal is
        /// removed too.
        /// </summary>
        public string parseValueFromMask(string maskedValue, MaskOptions maskOptions)
        {
            string resultValue = "";
            string mask = maskOptions.Format;

            Dictionary<int, string> maskLiterals = getMaskLiterals(mask);
            HashSet<string> literalValues = new HashSet<string>();

            foreach (string literal in maskLiterals.Values)
            {
                literalValues.Add(literal);
            }

            for (int i = 0; i < maskedValue.Length; i++)
            {
                string currentCharacter = maskedValue[i].ToString();

                if (!literalValues.Contains(currentCharacter) && currentCharacter != maskOptions.PromptChar)
                {
                    resultValue += currentCharacter;
                }
            }
            return resultValue;
        }

        /// <summary>
        /// Writes value into maskedValue from start and returns the result with a caret index. With
        /// mask "(000)" and prompt "_", inserting "12" at start 0, end 0 into "(___)" skips the
        /// unmatched '(', fills slots 1 and 2, and returns "(12_)" with End 3. Deleting with value
        /// "" over start 1, end 3 on "(12_)" writes prompts to 1 and 2 and returns "(___)" with End
        /// 1.
        /// </summary>
        public Replaced replaceInMask(string maskedValue, string value, MaskOptions maskOptions, int start, int end)
        {
            Dictionary<int, string> maskLiterals = getMaskLiterals(maskOptions.Format);

            ObservableCollection<string> valueArray = new ObservableCollection<string>();
            for (int i = 0; i < value.Length; i++)
            {
                valueArray.Add(value[i].ToString());
            }

            int newEnd = start;
            end = Math.Min(end, maskedValue.Length);
            // Continues while inside the selection or while input remains, but never past the end
            // of the masked string.
            for (int i = start; (i < end || valueArray.Count > 0) && i < maskedValue.Length; i++)
            {
                // At a literal position the next input character is consumed only if it equals
                // that literal, so formatted text passes through; otherwise the literal is skipped
                // and the input waits for the next slot.
                if (maskLiterals.ContainsKey(i))
                {
                    if (valueArray.Count > 0 && valueArray[0] == maskedValue[i].ToString())
                    {
                        newEnd = i + 1;
                        valueArray.RemoveAt(0);
                    }
                }
                else
                {
                    // Stops at the first input character that fits neither this slot's flag nor
                    // the prompt; characters already written stay, the rest of the input is
                    // discarded.
                    if (valueArray.Count > 0 && valueArray[0] != null && !this.validateCharOnPosition(valueArray[0].ToString(), i, maskOptions.Format) && valueArray[0].ToString() != maskOptions.PromptChar)
                    {
                        break;
                    }

                    // Once input runs out, slots still inside the selection are cleared to the
                    // prompt.
                    string currentCharacter = maskOptions.PromptChar;

                    if (valueArray.Count > 0)
                    {
                        // newEnd is the caret: one past the last consumed input character.
                        newEnd = i + 1;
                        currentCharacter = valueArray[0];
                        valueArray.RemoveAt(0);
                    }

                    maskedValue = this.replaceCharAt(maskedValue, i, currentCharacter);
                }
            }

            return new Replaced() { Value = maskedValue, End = newEnd };
        }

        /// <summary>
        /// Replaces the one character at index with the given string; index must lie in
        /// 0..Length-1, because Substring(index + 1) needs index + 1 &lt;= Length. Returns null for
        /// a null string.
        /// </summary>
        public string replaceCharAt(string strValue, int index, string character)
        {
            if (strValue != null)
            {
                return strValue.Substring(0, index) + character + strValue.Substring(index + 1);
            }

            return null;
        }

        private bool Test(Regex r, string val)
        {
            return r.IsMatch(val);
        }

        /// <summary>
        /// Tests inputChar against the flag at mask[position]. The patterns are not anchored, so
        /// IsMatch succeeds if any character matches; callers pass one character. Literal positions
        /// reach default and fail.
        /// </summary>
        private bool validateCharOnPosition(string inputChar, int position, string mask)
        {
            string A_z_0_9 = @"[\d\u00C0-\u1FFFa-zA-Z\u2C00-\uD7FF]";
            string A_z_0_9_Space = @"[\d\u00C0-\u1FFFa-zA-Z\u2C00-\uD7FF\u0020]";
            string a_z = @"[\u00C0-\u1FFFa-zA-Z\u2C00-\uD7FF]";
            string a_zSpace = @"[\u00C0-\u1FFFa-zA-Z\u2C00-\uD7FF\u0020]";
            string digits = @"[\d]";
            string DigitsSpace = @"[\d\u0020]";
            string DigitsPlusMinusSpace = @"[\d-\+\s]";

            switch (mask[position])
            {
                case 'C':
                    // 'C' accepts any non-empty string.
                    return inputChar != "";
                case '&':
                    // '&' accepts anything containing no plain space.
                    Regex rNotSpace = new Regex(@"[\u0020]");
                    return !Test(rNotSpace, inputChar);
                case 'a':
                    Regex rA_z_0_9_Space = new Regex(A_z_0_9_Space);
                    return Test(rA_z_0_9_Space, inputChar);
                case 'A':
                    Regex rA_z_0_9 = new Regex(A_z_0_9);
                    return Test(rA_z_0_9, inputChar);
                case '?':
                    Regex rNotDigitANDSpace = new Regex(a_zSpace);
                    return Test(rNotDigitANDSpace, inputChar);
                case 'L':
                    Regex rNotDigit = new Regex(a_z);
                    return Test(rNotDigit, inputChar);
                case '0':
                    Regex rDigit = new Regex(digits);
                    return Test(rDigit, inputChar);
                case '9':
                    Regex rDigitANDSpace = new Regex(DigitsSpace);
                    return Test(rDigitANDSpace, inputChar);
                case '#':
                    Regex r = new Regex(DigitsPlusMinusSpace);
                    return Test(r, inputChar);
                default:
                    return false;
            }
        }

        /// <summary>
        /// Maps each mask index whose character is not a flag to that character, e.g. "(000)" gives
        /// {0:"(",4:")"}.
        /// </summary>
        private Dictionary<int, string> getMaskLiterals(string mask)
        {
            Dictionary<int, string> maskLiterals = new Dictionary<int, string>();
            for (int i = 0; i < mask.Length; i++)
            {
                char currentCharacter = mask[i];
                if (!MASK_FLAGS.Contains(currentCharacter))
                {
                    maskLiterals.Add(i, currentCharacter.ToString());
                }
            }

            return maskLiterals;
        }

        /// <summary>
        /// Returns, in ascending order, the mask indices that are not literal keys; these are the
        /// slots applyMask fills.
        /// </summary>
        private List<int> getNonLiteralIndices(string mask, List<int> literalKeys)
        {
            List<int> nonLiteralIndices = new List<int>();
            for (int i = 0; i < mask.Length; i++)
            {
                if (!literalKeys.Contains(i))
                {
                    nonLiteralIndices.Add(i);
                }
            }

            return nonLiteralIndices;
        }

        /// <summary>
        /// Returns, in input order, the input characters that equal no literal.
        /// </summary>
        private List<string> getNonLiteralValues(string value, List<string> literalValues)
        {
            List<string> nonLiteralValues = new List<string>();
            for (int i = 0; i < value.Length; i++)
            {
                string currentCharacter = value[i].ToString();

                if (!literalValues.Contains(currentCharacter))
                {
                    literalValues.Remove(currentCharacter);
                    nonLiteralValues.Add(currentCharacter);
                }
            }

            return nonLiteralValues;
        }
    }
}
