using System;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.CalcEngine;
using System.Diagnostics;

#if !WPF
using System.Drawing;
#endif

namespace Infragistics.Controls.Grids.Core
{
    [DebuggerDisplay("[{StartRowIndex},{StartColumnIndex}-{EndRowIndex},{EndColumnIndex}] {Value}")]
    internal class SpreadsheetCellValueInfo
    {
        #region Member Variables

        internal object TempVisual;

        internal bool IsMergedCell
        {
            get { return this.GetFlag(InternalFlags.IsMergedCell); }
            set { this.SetFlag(InternalFlags.IsMergedCell, value); }
        }

        internal bool ClipRows
        {
            get { return this.GetFlag(InternalFlags.ClipRows); }
            set { this.SetFlag(InternalFlags.ClipRows, value); }
        }
        
        internal global::Infragistics.Documents.Excel.ConditionalFormatting.CellConditionalFormat ConditionalFormat;

        internal Infragistics.Documents.Excel.WorksheetRow RowWithValue;

        internal short ColumnIndexForValue;

        internal int CellValueVersion;

        internal short StartColumnIndex;

        internal int StartRowIndex;

        internal short EndColumnIndex;

        internal int EndRowIndex;

        internal object Value;

        internal object ValueToRender;

        internal short Rotation;

        internal short ValueStartColumnIndex;

        internal short ValueEndColumnIndex;

        internal short? ClipStartColumnIndex;

        internal short? ClipEndColumnIndex;

        internal short BottomIndent;

        internal short TopIndent;

        internal short LeftIndent;

        internal short RightIndent;

        internal int LeftOffset
        {
            get
            {
                int offset = this.LeftIndent;

                switch (this.HorizontalAlignment)
                {
                    case HorizontalCellAlignment.Fill:
                    case HorizontalCellAlignment.General:
                    case HorizontalCellAlignment.Justify:
                    case HorizontalCellAlignment.Distributed:
                    case HorizontalCellAlignment.Left:
                    case HorizontalCellAlignment.Right:
                        offset += this.IconSize + this.IconSpacing;
                        break;
                }

                return offset;
            }
        }

        internal int IconSize;

        internal int IconSpacing;

        internal HorizontalCellAlignment HorizontalAlignment;

        internal VerticalCellAlignment VerticalAlignment;

        internal WorkbookColorInfo ForegroundColorInfo;

        internal Color Foreground;

        internal SpreadsheetText FormattedText;
        internal bool ShrinkToFit
        {
            get { return this.GetFlag(InternalFlags.ShrinkToFit); }
            set { this.SetFlag(InternalFlags.ShrinkToFit, value); }
        }
        internal bool ComputedWrapText
        {
            get { return this.GetFlag(InternalFlags.ComputedWrapText); }
            set { this.SetFlag(InternalFlags.ComputedWrapText, value); }
        }
        internal bool WrapText
        {
            get { return this.GetFlag(InternalFlags.WrapText); }
            set { this.SetFlag(InternalFlags.WrapText, value); }
        }

        internal bool HasHyperlink
        {
            get { return this.GetFlag(InternalFlags.HasHyperlink); }
            set { this.SetFlag(InternalFlags.HasHyperlink, value); }
        }

        internal bool DisplaysHashes
        {
            get { return this.GetFlag(InternalFlags.DisplaysHashes); }
            set { this.SetFlag(InternalFlags.DisplaysHashes, value); }
        }

        internal bool IsInvalidDateTime
        {
            get { return this.GetFlag(InternalFlags.IsInvalidDateTime); }
            set { this.SetFlag(InternalFlags.IsInvalidDateTime, value); }
        }

        internal bool FormattedAsNumber
        {
            get { return this.GetFlag(InternalFlags.FormattedAsNumber); }
            set { this.SetFlag(InternalFlags.FormattedAsNumber, value); }
        }

        // Use accounting underline for text
        internal double ValueHeightForUnderline;

        internal AccountingUnderlineInfo UnderlineInfo;

        internal bool IsGeneralFormat
        {
            get { return this.GetFlag(InternalFlags.IsGeneralFormat); }
            set { this.SetFlag(InternalFlags.IsGeneralFormat, value); }
        }

        #region InternalFlags

        [System.Flags]
        private enum InternalFlags : short
        {
            IsMergedCell = 1,
            ClipRows = 2,
            ShrinkToFit = 4,
            ComputedWrapText = 8,
            WrapText = 16,
            HasHyperlink = 32,
            DisplaysHashes = 64,
            IsInvalidDateTime = 128,
            FormattedAsNumber = 256,
            IsGeneralFormat = 512
        }

        #endregion //InternalFlags

        InternalFlags _flags;

        #endregion //Member Variables

        #region Private/Internal Methods

        #region MemberHelperMethods

        private bool GetFlag(InternalFlags flag)
        {
            return (_flags & flag) != 0;
        }
        
        private void SetFlag(InternalFlags flag, bool set)
        {
            if (set)
            {

                _flags |= flag;
            }
            else
            {
                _flags &= ~flag;
            }
        }

        #endregion //MemberHelperMethods

        #endregion //Private/Internal Methods

    }

	#region AccountingUnderlineInfo
	// Use accounting underline for text
	class AccountingUnderlineInfo
    {
        internal bool IsSingle;
        internal ushort Thickness;
        internal bool ClipToTextArea;

        internal static void Create(ushort underlineHeight, bool isSingle, Worksheet worksheet, SpreadsheetCellValueInfo valueInfo, WorksheetCellFormatData format)
        {
            AccountingUnderlineInfo info = valueInfo.UnderlineInfo;

            if (info == null)
            {
                valueInfo.UnderlineInfo = info = new AccountingUnderlineInfo();
            }

            info.Thickness = underlineHeight;
            info.IsSingle = isSingle;

            // Accounting underline must not be shown into cells with date format.
            // Also shouldn't clip for number that doesn't have '@' in its format's first section. If we assume
            // for simplicity that all VF sections have been expanded to regular 4 then:
            // Date format guarantees date formatting for positive, negative and zero values, so those never clip.
            // #,##0.00_);(#,##0.00) will clip for positive and zero values only.
            // 0.00;(0.00);;"@" will never clip.
            // 0.00_);(0.00) will clip for positive and zero values only.

            bool clip = false;

            if (worksheet != null && !worksheet.DisplayOptions.ShowFormulasInCells)
            {
                if (valueInfo.FormattedAsNumber)
                {
                    clip = true;
                }
                else
                {
                    object value = valueInfo.ValueToRender;

                    if (value != null && Utilities.IsNumber(value))
                    {
                        Workbook workbook = worksheet.Workbook;

                        if ( valueInfo.IsGeneralFormat )
                        {
                            clip = true;
                        }
                        else if (workbook != null)
                        {
                            clip = true;

                            // The first value format section might be a date section, which never clips
                            if ( SpreadsheetUtilities.GetValueFormatter( format, worksheet, valueInfo.RowWithValue, valueInfo.StartColumnIndex, true ) is ValueFormatter vf &&
                                vf.IsValid && 
                                vf.IsDateSection( 0 ) )
                            {
                                clip = false;
                            }
                        }
                    }
                }
            }

            info.ClipToTextArea = clip;
        }
    }

	#endregion AccountingUnderlineInfo
}
