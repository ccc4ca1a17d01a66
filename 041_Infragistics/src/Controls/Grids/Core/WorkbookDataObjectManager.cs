/*
 * Moves workbook data between the workbook and data objects through an ordered list of
 * serialization providers. Copying snapshots the selected sheets in a save context, lets each
 * provider with save formats write into a fresh data object, then places it on the clipboard.
 * Pasting asks providers in list order for a preferred format, lets a Pasting handler swap the
 * data object or format, and hands the load to the first provider listing that format. Exceptions
 * from clipboard access, save-context creation and loading are reported through Error instead of
 * being thrown, and the entry points then return false or null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class WorkbookDataObjectManager
    {
        #region Private Members

        /// <summary>
        /// List order is priority: it decides which provider names the paste format, which one
        /// loads it, and the order in which providers save.
        /// </summary>
        private IList<WorkbookSerializationProviderBase> _providers;        

        #endregion Private Members

        #region Constructor

        internal WorkbookDataObjectManager(Workbook workbook)
        {
            CoreUtilities.ValidateNotNull(workbook, "workbook");
            this.Workbook = workbook;
            _providers = new List<WorkbookSerializationProviderBase>();
            // The IGExcel provider needs both the load and save functions for the workbook's
            // current format family (BIFF8 for the 2003 format, XLSX otherwise); the BIFF8
            // provider needs only the BIFF8 load function.
            bool supportsIGExcelFormat = workbook.CurrentFormat.Is2003Format()
                ? Workbook._LoadBIFF8Func != null && Workbook._SaveBIFF8Func != null
                : Workbook._LoadXLSXFunc != null && Workbook._SaveXLSXFunc != null;
            if (supportsIGExcelFormat)
            {
                _providers.Add(new IGExcelSerializationProvider());
            }

            if (Workbook._LoadBIFF8Func != null)
            {
                _providers.Add(new BIFF8SerializationProvider());
            }

            // The text providers are always added and come last, so tab- then comma-separated data
            // is used only when no binary provider claims the data.
            _providers.Add(new TSVWorkbookSerializationProvider());
            _providers.Add(new CSVWorkbookSerializationProvider());
        }

        #endregion Constructor

        #region Public Properties

        public Workbook Workbook { get; private set; }

        #endregion Public Properties

        #region Internal Members

        /// <summary>
        /// The save context caches each answer, so this is raised at most once per format during a
        /// single copy.
        /// </summary>
        internal event EventHandler<WorkbookDataObjectSettingDataEventArgs> SettingData;

        internal event EventHandler<WorkbookDataObjectPastingEventArgs> Pasting;

        internal event EventHandler<WorkbookDataObjectCopyingEventArgs> Copying;

        /// <summary>
        /// Raised before the save context is built, so anything handlers change is seen when the
        /// context reads the selected sheets and selection.
        /// </summary>
        internal event EventHandler<EventArgs> BeforeCopying;

        internal event EventHandler<WorkbookSerializationErrorEventArgs> Error;

        /// <summary>
        /// Returns false when no data object is produced, which covers nothing saved, a cancelled
        /// Copying and a declined large-cell-count prompt, or when setting the clipboard throws.
        /// </summary>
        internal bool CopyToClipboard(Func<bool> shouldProcessLargeCellCount)
        {
            IDataObject dataObject = this.CreateDataObject(false, shouldProcessLargeCellCount);
            if (dataObject == null)
            {
                return false;
            }

            try
            {
                return ClipboardHelper.SetDataObject(dataObject, true);
            }
            catch (Exception ex)
            {
                RaiseSerializationError(false, ex);
                return false;
            }
        }

        /// <summary>
        /// Only checks that one of these formats is present, not that a provider can parse it; a
        /// null data object yields false.
        /// </summary>
        internal static bool HasAnyPasteFormat(IDataObject dataObject)
        {
            return dataObject != null &&
                (dataObject.GetDataPresent(DataFormats.Text) ||
                dataObject.GetDataPresent(DataFormats.UnicodeText) ||
                dataObject.GetDataPresent(DataFormats.StringFormat) ||
                dataObject.GetDataPresent(DataFormats.CommaSeparatedValue) ||
                dataObject.GetDataPresent("IGExcel") ||
                dataObject.GetDataPresent("BIFF8"));
        }

        internal bool PerformPaste(WorkbookSerializationLoadOptions loadOptions)
        {
            IDataObject obj = null;
            try
            {
                obj = ClipboardHelper.GetDataObject();
            }
            catch (Exception ex)
            {
                RaiseSerializationError(true, ex);
                return false;
            }
            return this.PerformPaste(loadOptions, obj);
        }

        internal bool PerformPaste(WorkbookSerializationLoadOptions loadOptions, IDataObject dataObject, WorksheetCell dragDropTargetCell = null)
        {
            // Drag-drop is inferred solely from a target cell being passed.
            bool isDragDrop = dragDropTargetCell != null;

            if (dataObject == null)
            {
                return false;
            }

            var context = new WorkbookDataObjectLoadContext(this.Workbook, dataObject, loadOptions);

            // The format is chosen before Pasting is raised so handlers see it and may replace it
            // through FormatToApply.
            var preferredLoadFormat = this.GetPreferredLoadFormat(context);
            if (string.IsNullOrEmpty(preferredLoadFormat))
            {
                return false;
            }

            context.Format = preferredLoadFormat;

            var pasting = this.Pasting;
            if (pasting != null)
            {
                var args = new WorkbookDataObjectPastingEventArgs(dataObject, preferredLoadFormat, isDragDrop);
                pasting(this, args);
                if (args.Cancel)
                {
                    return false;
                }
                dataObject = args.DataObject;
                if (dataObject == null)
                {
                    return false;
                }
                context.DataObject = dataObject;
                preferredLoadFormat = args.FormatToApply;
                context.Format = preferredLoadFormat;
            }

            // Rechecked after the event because the handler may have supplied a blank format or a
            // data object that lacks it.
            if (string.IsNullOrWhiteSpace(preferredLoadFormat) || !context.GetDataPresent(preferredLoadFormat))
            {
                return false;
            }

            // With overlapping formats the earliest provider in the list wins.
            var provider = this.GetProvider(preferredLoadFormat, true);
            if (provider == null)
            {
                return false;
            }

            try
            {
                return provider.Load(context);
            }
            catch (Exception ex)
            {
                RaiseSerializationError(true, ex);
                return false;
            }
        }

        #endregion Internal Members

        #region Private Members

        private IDataObject CreateDataObject(bool isDragDrop, Func<bool> shouldProcessLargeCellCount)
        {
            IDataObject dataObject = ClipboardHelper.CreateDataObject();
            if (dataObject == null)
            {
                return null;
            }

            var beforeCopying = this.BeforeCopying;
            if (beforeCopying != null)
            {
                beforeCopying(this, EventArgs.Empty);
            }

            // Starts unset so the caller's prompt runs at most once per copy, however many
            // providers ask; later providers reuse the stored answer.
            bool? processLargeCellCountResponse = SpreadsheetUtilities.NullBool;

            Func<bool> shouldProcessLargeCellCountCallback = () =>
                {
                    if (processLargeCellCountResponse.HasValue == false)
                    {
                        processLargeCellCountResponse = shouldProcessLargeCellCount();
                    }

                    return processLargeCellCountResponse.Value;
                };

            bool dataWasAdded;
            WorkbookDataObjectSaveContext context;
            try
            {
                // Each format a provider wants to write is filtered through SettingData via
                // ShouldAddFormat.
                context = new WorkbookDataObjectSaveContext(this.Workbook, dataObject, f => this.ShouldAddFormat(dataObject, f), shouldProcessLargeCellCountCallback);
            }
            catch (Exception ex)
            {
                RaiseSerializationError(true, ex);
                return null;
            }

            int dataAddedCount = 0;
            foreach(var provider in this._providers) 
            {
                // we want to ignore providers that are not saving data
                if (provider.SupportedSaveFormats.Count > 0)
                {
                    // Providers whose save format list is empty are skipped.
                    dataWasAdded = provider.Save(context);

                    if (dataWasAdded)
                    {
                        dataAddedCount++;
                    }
                    else if (processLargeCellCountResponse == false)
                    {
                        // A provider that saved nothing aborts the whole copy only if the
                        // large-cell-count question was asked and answered no; if the question was
                        // never asked, the provider is simply skipped. Example: first provider
                        // asks, user says no, it returns false, and null is returned at once.
                        return null;    
                    }
                }
            }
            
            // If no provider saved anything, Copying is not raised.
            if (dataAddedCount == 0)
            {
                return null;
            }

            var copying = this.Copying;
            if (copying != null)
            {
                // Raised only after every provider has written, so handlers see the complete data
                // object.
                var args = new WorkbookDataObjectCopyingEventArgs(dataObject, isDragDrop);
                copying(this, args);
                if (args.Cancel)
                {
                    return null;
                }
            }

            return dataObject;
        }

        /// <summary>
        /// The first non-null answer stops the search, including an empty string, which
        /// PerformPaste then treats as no usable format.
        /// </summary>
        private string GetPreferredLoadFormat(WorkbookDataObjectLoadContext context)
        {
            foreach (var provider in this._providers)
            {
                var preferredLoadFormat = provider.GetPreferredLoadFormat(context);
                if (preferredLoadFormat != null)
                {
                    return preferredLoadFormat;
                }
            }

            return null;
        }

        private WorkbookSerializationProviderBase GetProvider(string format, bool isLoading)
        {
            foreach (var provider in this._providers)
            {
                // The isLoading flag picks which list is matched, so a provider that can only save
                // is never chosen for a load.
                var supportedFormats = isLoading ? provider.SupportedLoadFormats : provider.SupportedSaveFormats;
                if (supportedFormats.Contains(format))
                {
                    return provider;
                }
            }

            return null;
        }

        private void RaiseSerializationError(bool isLoading, Exception exception)
        {
            // With no handler attached the exception is dropped, and callers still return their
            // failure value.
            var error = this.Error;
            if (error != null)
            {
                var args = new WorkbookSerializationErrorEventArgs(isLoading, exception);
                error(this, args);
            }
        }

        private bool ShouldAddFormat(IDataObject dataObject, string clipboardFormat)
        {
            // We use this to determine if we should add to the clipboard
            // at all based on what the user is doing. 
            var settingData = this.SettingData;
            if (settingData != null)
            {
                var args = new WorkbookDataObjectSettingDataEventArgs(dataObject, clipboardFormat, false);
                settingData(this, args);
                // With several handlers they share one args object, so the last value written to
                // Cancel decides; with none the format is always added.
                return !args.Cancel;
            }

            return true;
        }

        #endregion Private Members
    }
}
