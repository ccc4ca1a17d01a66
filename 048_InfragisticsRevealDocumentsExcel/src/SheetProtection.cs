/*
 * Holds a sheet's protection settings and links them to the owning sheet and workbook. The
 * constructor creates a WorkbookPasswordInfo with OnIsProtectedChanged as its callback, which
 * forwards to the sheet. The explicit interface members expose the sheet, its workbook and this
 * object as change context, and property change events reach listeners through
 * RaisePropertyChanged.
 */
using System.ComponentModel;
using Infragistics.Reveal.Documents.OOXml;

namespace Infragistics.Reveal.Documents.Excel
{
    /// <summary>
    /// Represents sheet protection settings when a sheet has been protected
    /// </summary>
    public abstract class SheetProtection : IChangeInfoContext, IWorkbookProvider, ISheetProvider, System.ComponentModel.INotifyPropertyChanged, IRaisePropChangeEvent
    {
        private Sheet _sheet;

        internal readonly WorkbookPasswordInfo PasswordInfo;

        internal SheetProtection( Sheet sheet ) 
        {
            _sheet = sheet;

            // The callback is the virtual OnIsProtectedChanged, so an override that skips the base
            // call stops the sheet from being told.
            this.PasswordInfo = new WorkbookPasswordInfo( this.OnIsProtectedChanged );
        }

        internal Sheet Sheet
        {
            get { return _sheet; }
        }

        internal virtual void OnIsProtectedChanged()
        {
            _sheet.OnIsProtectedChanged();
        }

        internal void RaisePropertyChanged(string propname)
        {
            // With no subscribers the call does nothing.
            if (PropertyChanged != null)
                PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propname));
        }

        #region IChangeInfoContext Members

        Workbook IWorkbookProvider.Workbook
        {
            get { return _sheet.Workbook; }
        }

        Sheet ISheetProvider.Sheet
        {
            get { return _sheet; }
        }

        object IChangeInfoContext.Source
        {
            get { return this; }
        }

        /// <summary>
        /// Event raised when a property has changed.
        /// </summary>
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Lets code that only sees IRaisePropChangeEvent raise events without a public method.
        /// </summary>
        void IRaisePropChangeEvent.RaisePropertyChanged(string property)
        {
            this.RaisePropertyChanged(property);
        }
        #endregion
    }
}
