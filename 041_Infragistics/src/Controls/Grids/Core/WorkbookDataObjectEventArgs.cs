/*
 * Defines the argument types the workbook data-object manager passes to handlers during copy,
 * paste, per-format data setting and serialization errors. The copy, paste and setting-data
 * arguments share a base with a Cancel flag that handlers set and a drag-drop flag fixed at
 * construction. The error arguments derive straight from EventArgs and have no Cancel flag.
 */
using System;
using System.Windows.Forms;

namespace Infragistics.Controls.Grids.Core
{
    internal abstract class WorkbookDataObjectEventArgs : EventArgs
    {
        internal WorkbookDataObjectEventArgs(bool isDragDrop)
        {
            this.IsDragDrop = isDragDrop;
        }

        /// <summary>
        /// The raiser reads this after handlers return: in the manager a cancelled Copying discards
        /// the built data object, a cancelled Pasting ends the paste with false, and a cancelled
        /// SettingData leaves that one format out.
        /// </summary>
        public bool Cancel { get; set; }

        public bool IsDragDrop { get; private set; }
    }

    // Event args for when the serialization provider is adding data to the data object using the SetData
    // method.
    internal class WorkbookDataObjectSettingDataEventArgs : WorkbookDataObjectEventArgs
    {
        internal WorkbookDataObjectSettingDataEventArgs(IDataObject dataObject, string format, bool isDragDrop)
            : base(isDragDrop)
        {
            CoreUtilities.ValidateNotNull(dataObject, "dataObject");
            CoreUtilities.ValidateNotNull(format, "format");
            this.DataObject = dataObject;
            this.Format = format;
        }

        /// <summary>
        /// Handlers get the data object being filled, so they can inspect what earlier formats
        /// already placed in it.
        /// </summary>
        public IDataObject DataObject { get; private set; }

        public string Format { get; private set; }
    }

    internal class WorkbookDataObjectCopyingEventArgs : WorkbookDataObjectEventArgs
    {
        internal WorkbookDataObjectCopyingEventArgs(IDataObject dataObject, bool isDragDrop)
            : base(isDragDrop)
        {
            CoreUtilities.ValidateNotNull(dataObject, "dataObject");
            this.DataObject = dataObject;
        }

        public IDataObject DataObject { get; private set; }
    }

    // The following can be changed during the event:
    // - DataObject
    // - FormatToApply
    internal class WorkbookDataObjectPastingEventArgs : WorkbookDataObjectEventArgs
    {
        IDataObject _dataObject;
        string _formatToApply;

        internal WorkbookDataObjectPastingEventArgs(IDataObject dataObject, string formatToApply, bool isDragDrop)
            : base(isDragDrop)
        {
            // The constructor stores both values as given; only later assignments through the
            // DataObject setter reject null.
            _dataObject = dataObject;
            _formatToApply = formatToApply;
        }

        public IDataObject DataObject
        {
            get { return _dataObject; }
            set
            {
                // Assigning the instance already held is a no-op, so setting the current value
                // never throws.
                if (_dataObject != value)
                {
                    if (value == null)
                    {
                        throw new ArgumentNullException();
                    }

                    _dataObject = value;
                }
            }
        }

        public string FormatToApply
        {
            get { return _formatToApply; }
            // After Pasting returns, the manager rejects a blank format or one the data object
            // does not contain, so a bad value here ends the paste with false rather than failing.
            set
            {
                // No validation here.  The Paste operation will do nothing if we don't know how to parse the format string.
                _formatToApply = value;
            }
        }
    }

    internal class WorkbookSerializationErrorEventArgs: EventArgs
    {
        /// <summary>
        /// IsLoading is true for errors raised on the paste or load path and false for clipboard
        /// failures while copying.
        /// </summary>
        internal WorkbookSerializationErrorEventArgs(bool isLoading, Exception exception)
        {
            this.IsLoading = isLoading;
            this.Exception = exception;
        }

        public Exception Exception { get; private set; }

        public bool IsLoading { get; private set; }
    }
}
