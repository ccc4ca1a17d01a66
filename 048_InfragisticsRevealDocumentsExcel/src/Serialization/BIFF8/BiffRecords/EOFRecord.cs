/*
 * Ends a workbook or worksheet section during loading. LoadAsync pops the section's context. For
 * the workbook, it waits until formats are verified and then runs the post-settings processing.
 * Otherwise it removes invalid shapes from the worksheet, pops two more context entries, advances
 * the worksheet index and clears the shared formula state. Load and Save do nothing.
 */
using System;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class EOFRecord : Biff8RecordBase
    {
        #region Base Overrides

        public override BIFF8RecordType Type { get { return BIFF8RecordType.EOF; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
        }

        public override WorkItem LoadAsync(WorkbookLoadManagerExcel2003 loadManager)
        {
            var context = loadManager.ContextStack.Pop();

            return Async.If(context is Workbook, () =>
            {
                return loadManager.VerifyFormatsLoaded().Then(() =>
                {
                    // Process now unknown formats that the Formats Manager couldn't handle
                    loadManager.OnAfterLoadGlobalSettings();
                });
            }, () =>
            {
                var worksheet = context as Worksheet;

                if (worksheet != null)
                {
                    worksheet.Shapes.RemoveInvalidShapes();
                }

                loadManager.ContextStack.Pop(); // remove WorkbookCookie
                loadManager.ContextStack.Pop(); // remove Section
                loadManager.NextWorksheetIndex++;

                // Shared formula state belongs to one worksheet, so it is cleared before the next
                // section's records are read.
                loadManager.SharedFormulasInCurrentWorksheet.Clear();
                loadManager.PendingSharedFormulaRoots.Clear();

                return null;
            });
        }

        public override bool IsAsyncLoadingSupported { get { return true; } }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
        }

        #endregion
    }
}
