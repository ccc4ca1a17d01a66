/*
 * Converts one data validation rule to and from its record form: a 32-bit flag word, four strings
 * with 16-bit lengths, two length-prefixed formulas and a list of target cell ranges. Load
 * rebuilds the rule from the flags, fills in its messages and formulas, and adds it to the
 * worksheet together with the regions its ranges resolve to. Save takes the rule and a list of
 * pending ranges from the context stack, writes the same layout, and patches each formula's length
 * in after the formula is written.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class DVRecord : Biff8RecordBase
    {
        #region Base Overrides

        public override BIFF8RecordType Type { get { return BIFF8RecordType.DV; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            Worksheet worksheet = loadManager.ContextStack.Get<Worksheet>();

            if (worksheet == null)
                return;

            // Every FromBuffer call below shares this buffer and offset by reference, so the reads
            // must stay in this order.
            byte[] data = new byte[] { };
            int offset = 0;
            var flags = loadManager.CurrentRecordStream.ReadUInt32FromBuffer(ref data, ref offset);

            // Flag layout: bits 0-3 hold the rule type, 4-6 the error style, 7 marks list entries
            // separated by NUL, 8 allows blanks, 9 hides the dropdown, 10-17 are reserved, 18
            // shows the input message, 19 shows the error message, and 20-23 hold the operator.
            // For example, 0x00300281 gives type 1, error style 0, bit 7 set, blanks not allowed,
            // the dropdown suppressed and operator 3.
            DataValidationType dataValidationRuleType = (DataValidationType)(byte)(flags & 0x0F);
            ErrorAlertStyle errorAlertStyle = (ErrorAlertStyle)(byte)((flags & 0x70) >> 4);
            bool prefixFormula1WithAtSign = (flags & 0x80) != 0;
            bool allowBlanks = (flags & 0x100) != 0;
            bool suppressDropdown = (flags & 0x200) != 0;
            uint reserved = (flags & 0x3FC00) >> 10;
            bool showPromptBoxWhenComposingFormula = (flags & 0x40000) != 0;
            bool showErrorMessageForInvalidValue = (flags & 0x80000) != 0;
            DataValidationOperatorType dataValidationOperator = (DataValidationOperatorType)(byte)((flags & 0xF00000) >> 20);

            DataValidationRule rule;
            // The rule class follows the type. Any-value, list and formula types map directly,
            // while the five numeric, date, time and text-length types are split by operator into
            // two-bound or one-bound rules. A type or operator outside these cases returns without
            // adding anything to the worksheet.
            switch (dataValidationRuleType)
            {
                case DataValidationType.AnyValue:
                    rule = new AnyValueDataValidationRule();
                    break;
                case DataValidationType.List:
                    var ddRule = new ListDataValidationRule();
                    // The stored bit means the dropdown is suppressed, so it is inverted here.
                    ddRule.ShowDropdown = !suppressDropdown;
                    rule = ddRule;
                    break;
                case DataValidationType.Formula:
                    rule = new CustomDataValidationRule();
                    break;
                case DataValidationType.WholeNumber:
                case DataValidationType.Decimal:
                case DataValidationType.Date:
                case DataValidationType.Time:
                case DataValidationType.TextLength:
                    switch (dataValidationOperator)
                    {
                        case DataValidationOperatorType.Between:
                        case DataValidationOperatorType.NotBetween:
                            rule = new TwoConstraintDataValidationRule((TwoConstraintDataValidationOperator)dataValidationOperator, (DataValidationCriteria)dataValidationRuleType);
                            break;
                        case DataValidationOperatorType.Equal:
                        case DataValidationOperatorType.NotEqual:
                        case DataValidationOperatorType.GreaterThan:
                        case DataValidationOperatorType.LessThan:
                        case DataValidationOperatorType.GreaterThanOrEqual:
                        case DataValidationOperatorType.LessThanOrEqual:
                            rule = new OneConstraintDataValidationRule((OneConstraintDataValidationOperator)dataValidationOperator, (DataValidationCriteria)dataValidationRuleType);
                            break;
                        default:
                            return;
                    }
                    break;
                default:
                    return;
            }

            rule.AllowNullInternal = allowBlanks;
            rule.ErrorStyle = (DataValidationErrorStyle)errorAlertStyle;
            rule.ShowInputMessage = showPromptBoxWhenComposingFormula;
            rule.ShowErrorMessageForInvalidValue = showErrorMessageForInvalidValue;

            // Each of the four strings is read with a 16-bit length and then decoded, so a lone
            // NUL becomes an empty string.
            var promptBoxTitle = loadManager.CurrentRecordStream.ReadFormattedStringFromBuffer(LengthType.SixteenBit, ref data, ref offset).UnformattedString;
            DecodeDVString(ref promptBoxTitle);
            rule.InputMessageTitle = promptBoxTitle;

            var errorBoxTitle = loadManager.CurrentRecordStream.ReadFormattedStringFromBuffer(LengthType.SixteenBit, ref data, ref offset).UnformattedString;
            DecodeDVString(ref errorBoxTitle);
            rule.ErrorMessageTitle = errorBoxTitle;

            var promptBoxMessage = loadManager.CurrentRecordStream.ReadFormattedStringFromBuffer(LengthType.SixteenBit, ref data, ref offset).UnformattedString;
            DecodeDVString(ref promptBoxMessage);
            rule.InputMessageDescription = promptBoxMessage;

            var errorBoxMessage = loadManager.CurrentRecordStream.ReadFormattedStringFromBuffer(LengthType.SixteenBit, ref data, ref offset).UnformattedString;
            DecodeDVString(ref errorBoxMessage);
            rule.ErrorMessageDescription = errorBoxMessage;

            // Each formula block is a 16-bit byte length, then two skipped bytes, then the formula
            // tokens, which are parsed with the rule's formula type.
            var firstBlockLengthInBytes = loadManager.CurrentRecordStream.ReadUInt16FromBuffer(ref data, ref offset);
            offset += 2; // skip unknown
            var firstFormula = (SingleTargetFormula)(object)loadManager.LoadFormula(rule.FormulaType, firstBlockLengthInBytes, ref data, ref offset);

            rule.SetFormula1(firstFormula);

            // When bit 7 is set, a list stores its entries as one string with NUL separators.
            // Converting the separators to commas restores the form the list rule uses, so
            // "Yes\0No" becomes "Yes,No". Only a formula made of a single string token is changed.
            if (prefixFormula1WithAtSign && firstFormula != null && firstFormula.PostfixTokenList.Length == 1)
            {
                var strToken = firstFormula.PostfixTokenList[0] as StrToken;
                if (strToken != null)
                {
                    firstFormula.PostfixTokenList[0] = new StrToken(strToken.Value.Replace('\0', ','));
                }
            }

            var secondBlockLengthInBytes = loadManager.CurrentRecordStream.ReadUInt16FromBuffer(ref data, ref offset);
            offset += 2; // skip unknown

            var secondFormula = (SingleTargetFormula)(object)loadManager.LoadFormula(rule.FormulaType, secondBlockLengthInBytes, ref data, ref offset);

            rule.SetFormula2(secondFormula);

            // Ranges that do not resolve to a region on this worksheet are skipped, so the rule
            // may be added with fewer regions than the record lists.
            var cellAddressRanges = loadManager.CurrentRecordStream.ReadFormulaCellAddressRangeListFromBuffer(ref data, ref offset);

            var reference = new WorksheetReferenceCollection(worksheet);
            foreach (CellAddressRange range in cellAddressRanges)
            {
                WorksheetRegion targetRegion = range.GetTargetRegion(worksheet, -1, -1, false);
                if (targetRegion != null)
                {
                    reference.Add(targetRegion);
                }
            }

            worksheet.DataValidationRules.AddInternal(rule, reference);
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            // Save needs both the rule and its list of target ranges on the context stack; if
            // either is missing, nothing is written.
            var rule = saveManager.ContextStack.Get<DataValidationRule>();
            var targetRanges = saveManager.ContextStack.Get<List<CellAddressRange>>();

            if (rule == null || targetRanges == null)
                return;

            ListDataValidationRule ddRule = rule as ListDataValidationRule;

            var firstFormula = rule.GetFormula1();

            uint flags = 0;
            // Flags are assembled in the same bit positions that Load decodes: the type fills bits
            // 0-3, the error style starts at bit 4 and the operator starts at bit 20.
            flags |= (byte)rule.ValidationType;
            flags |= (uint)rule.ErrorStyle<<4;
            // For a list rule whose first formula is a single string token, commas become NUL
            // separators and bit 7 is set, which reverses Load. The formula is cloned first so the
            // rule's own formula keeps its commas.
            if (ddRule != null && firstFormula != null && firstFormula.PostfixTokenList.Length == 1 && firstFormula.PostfixTokenList[0] is StrToken)
            {
                firstFormula = firstFormula.Clone();
                StrToken strToken = (StrToken)firstFormula.PostfixTokenList[0];
                firstFormula.PostfixTokenList[0] = new StrToken(strToken.Value.Replace(",", "\0"));
                flags |= 1<<7;
            }
            if (rule.AllowNullInternal)
                flags |= 1<<8;
            if (ddRule != null && !ddRule.ShowDropdown)
                flags |= 1<<9;
            if (rule.ShowInputMessage)
                flags |= 1<<18;
            if (rule.ShowErrorMessageForInvalidValue)
                flags |= 1<<19;
            flags |= (uint)(byte)rule.OperatorType << 20;
            saveManager.CurrentRecordStream.Write(flags);

            var promptBoxTitle = rule.InputMessageTitle;
            EncodeDVString(ref promptBoxTitle);
            // Empty or null strings are written as a single NUL so that Load can turn them back
            // into empty strings.
            saveManager.CurrentRecordStream.Write((string)promptBoxTitle, LengthType.SixteenBit); // strInputTitle
            var errorBoxTitle = rule.ErrorMessageTitle;
            EncodeDVString(ref errorBoxTitle);
            saveManager.CurrentRecordStream.Write((string)errorBoxTitle, LengthType.SixteenBit); // strErrorTitle
            var promptBoxMessage = rule.InputMessageDescription;
            // Carriage returns are stripped from the two message bodies before encoding, but not
            // from the titles.
            promptBoxMessage = Utilities.RemoveCarriageReturns(promptBoxMessage);
            EncodeDVString(ref promptBoxMessage);
            saveManager.CurrentRecordStream.Write((string)promptBoxMessage, LengthType.SixteenBit); // strInputMessage
            var errorBoxMessage = rule.ErrorMessageDescription;
            errorBoxMessage = Utilities.RemoveCarriageReturns(errorBoxMessage);
            EncodeDVString(ref errorBoxMessage);
            saveManager.CurrentRecordStream.Write((string)errorBoxMessage, LengthType.SixteenBit); // strErrorMessage

            // The length field is first written as a placeholder because the formula's byte length
            // is only known after SaveFormula runs. The stream then seeks back to fill in the
            // length and returns to the end.
            long positionBeforeFirstFormula = saveManager.CurrentRecordStream.Position;
            saveManager.CurrentRecordStream.Write((UInt16)0); // placeholder cchFormula1
            saveManager.CurrentRecordStream.Write((UInt16)0); // unused

            if (firstFormula != null)
            {
                int firstFormulaLength = saveManager.SaveFormula(firstFormula, false, false, false);

                long positionAfterFirstFormula = saveManager.CurrentRecordStream.Position;
                saveManager.CurrentRecordStream.Position = positionBeforeFirstFormula;
                saveManager.CurrentRecordStream.Write(firstFormulaLength);
                saveManager.CurrentRecordStream.Position = positionAfterFirstFormula;
            }

            long positionBeforeSecondFormula = saveManager.CurrentRecordStream.Position;
            saveManager.CurrentRecordStream.Write((UInt16)0); // placeholder cchFormula2
            saveManager.CurrentRecordStream.Write((UInt16)0); // unused

            // Formula 2 is taken from the rule unchanged; only formula 1 gets the separator
            // conversion.
            var secondFormula = rule.GetFormula2();
            if (secondFormula != null)
            {
                int secondFormulaLength = saveManager.SaveFormula(secondFormula, false, false, false);

                long positionAfterSecondFormula = saveManager.CurrentRecordStream.Position;
                saveManager.CurrentRecordStream.Position = positionBeforeSecondFormula;
                saveManager.CurrentRecordStream.Write(secondFormulaLength);
                saveManager.CurrentRecordStream.Position = positionAfterSecondFormula;
            }

            // The range writer may stop before the end of the list when the record is full. The
            // written ranges are removed from the shared list, so afterward it holds only the
            // ranges still unwritten.
            int numberOfRangesWritten = saveManager.CurrentRecordStream.Write(targetRanges, false); // sref - remember that this might not write all regions if the entire list of ranges does not fit
            targetRanges.RemoveRange(0, numberOfRangesWritten);
        }

        #endregion

        #region Utility Method

        /// <summary>
        /// Turns the single-NUL placeholder written by EncodeDVString back into an empty string.
        /// Any other value, including a longer string that contains NULs, is left as it is.
        /// </summary>
        private static void DecodeDVString(ref string promptBoxTitle)
        {
            if (promptBoxTitle.Length == 1 && promptBoxTitle[0] == 0)
                promptBoxTitle = string.Empty;
        }

        /// <summary>
        /// Replaces null or empty text with a one-character NUL string, which DecodeDVString turns
        /// back into an empty string on load.
        /// </summary>
        private static void EncodeDVString(ref string promptBoxTitle)
        {
            if (string.IsNullOrEmpty(promptBoxTitle))
            {
                promptBoxTitle = "\0";
            }
        }

        #endregion
    }
}
