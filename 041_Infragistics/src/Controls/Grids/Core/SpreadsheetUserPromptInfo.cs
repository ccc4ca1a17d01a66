/*
 * Carries what a user prompt needs: the trigger, the message text, an optional exception and
 * context object, and whether cancelling is allowed. The constructor settles the message once. An
 * explicit message is kept as given; otherwise the trigger is mapped to a resource key whose text
 * is looked up, and a trigger with no key falls back to the exception's message. Afterwards a
 * handler may change Message, Caption, DisplayMessage and Cancel, while the trigger, exception,
 * context and AllowCancel keep their constructed values.
 */
using System;
using System.Windows.Forms;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetUserPromptInfo
    {
        #region Constructor

        /// <summary>
        /// Only trigger is required; message, exception and context default to null and allowCancel
        /// to false. DisplayMessage always starts as true.
        /// </summary>
        internal SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger trigger, string message = null, Exception exception = null, object context = null, bool allowCancel = false)
        {
            this.Trigger = trigger;
            this.Exception = exception;
            this.Context = context;
            this.DisplayMessage = true;
            this.AllowCancel = allowCancel;

            // A non-null message, even an empty one, skips the lookup entirely and is stored as
            // given.
            if (message == null)
            {
                string resourceId = null;

                // A trigger without a case leaves resourceId null and falls through to the
                // exception message; adding a case here is what gives a trigger its own resource
                // text.
                switch (trigger)
                {
                    case SpreadsheetUserPromptTrigger.DeletingWorksheets:
                        resourceId = "DeleteWorksheets_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidCommandForMixedCellSelections:
                        resourceId = "InvalidCommand_MixedSelection_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidCommandForOverlappingSelections:
                        resourceId = "InvalidCommand_OverlappingSelection_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidNameBoxValue:
                        resourceId = "InvalidNameBoxValue_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.PasteCellRangeSize:
                        resourceId = "PasteError_CellRangeSize_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.PasteMultipleSourceAndTargetRanges:
                        resourceId = "PasteError_MultipleSourceAndTargetRanges_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.PasteInvalidSourceRanges:
                        resourceId = "PasteError_InvalidSourceRanges_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.PasteInvalidSheetCount:
                        resourceId = "PasteError_InvalidSelectedSheetCount_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.PasteIntersectsMergedCells:
                        resourceId = "PasteError_IntersectsMergedCells_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.PasteMultipleSheetsTables:
                        resourceId = "PasteError_MultipleSheetTables_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.IntersectsMergedCells:
                        resourceId = "Error_IntersectsMergedCells_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.CopyInvalidRanges:
                        resourceId = "CopyError_InvalidSelection_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidCommandForMultipleSelections:
                        resourceId = "InvalidCommand_MultipleSelection_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.TableChangeWithMultipleSelectedSheets:
                        resourceId = "InvalidCommand_TableChangeWithMultipleSheetSelection_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidHyperlinkAddress:
                        resourceId = "Error_InvalidHyperlinkAddress_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidHyperlinkReference:
                        resourceId = "Error_InvalidHyperlinkReference_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidProtectedWorksheetChange:
                        resourceId = "Error_InvalidProtectedWorksheetChange_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.NoSingleAllowedEditRange:
                        resourceId = "Error_NoSingleAllowedEditRange_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidArrayFormulaLockedState:
                        resourceId = "Error_InvalidArrayFormulaLockedState_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.ChangePartOfDataTable:
                        resourceId = "Error_ChangePartOfDataTableError_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.DeletingLockedColumnCells:
                        resourceId = "Error_DeletingLockedColumnCells_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.DeletingLockedRowCells:
                        resourceId = "Error_DeletingLockedRowCells_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.LargePasteOperation:
                        resourceId = "Error_LargePasteOperation_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.InvalidSortOrFilterRange:
                        resourceId = "Error_InvalidSortOrFilterRange_Message";
                        break;

                    case SpreadsheetUserPromptTrigger.LargeCopyOperation:
                        resourceId = "Error_LargeOperation_Message";
                        break;
                }

                // A mapped resource key wins even when an exception was supplied. For example,
                // PasteCellRangeSize with an exception still shows the resource text, while the
                // exception stays available through Exception. With neither a key nor an
                // exception, Message stays null.
                if (resourceId != null)
                    message = SpreadsheetUtilities.GetResourceString(null, resourceId);
                else if (exception != null)
                    message = exception.Message;
            }

            this.Message = message;
        }

        #endregion Constructor

        #region Properties

        #region AllowCancel

        /// <summary>
        /// Set once by the constructor from allowCancel, and false unless the caller requested it.
        /// </summary>
        internal bool AllowCancel { get; private set; }

        #endregion AllowCancel

        #region Cancel

        /// <summary>
        /// Starts as false and can be written by whoever handles the prompt.
        /// </summary>
        internal bool Cancel { get; set; }

        #endregion Cancel

        #region Caption

        /// <summary>
        /// No default is assigned, so it stays null until someone sets it.
        /// </summary>
        internal string Caption { get; set; }

        #endregion Caption

        #region Context

        internal object Context { get; private set; }

        #endregion Context

        #region DisplayMessage

        internal bool DisplayMessage { get; set; }

        #endregion DisplayMessage

        #region DisplayMessageResolved

        /// <summary>
        /// True only when display is requested and there is text. A null or empty Message makes
        /// this false even when DisplayMessage is true.
        /// </summary>
        internal bool DisplayMessageResolved
        {
            get { return this.DisplayMessage && !string.IsNullOrEmpty(this.Message); }
        }

        #endregion DisplayMessageResolved

        #region Exception

        internal Exception Exception { get; private set; }

        #endregion Exception

        #region Message

        /// <summary>
        /// Settable after construction, so a handler may replace the text the constructor chose;
        /// DisplayMessageResolved always reads the current value.
        /// </summary>
        internal string Message { get; set; }

        #endregion Message

        #region Trigger

        internal SpreadsheetUserPromptTrigger Trigger { get; private set; }

        #endregion Trigger

        #endregion Properties
    }

}
