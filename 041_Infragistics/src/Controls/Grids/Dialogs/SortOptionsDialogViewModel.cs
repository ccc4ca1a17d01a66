/*
 * Holds an editable copy of the parent sort dialog's case-sensitivity and orientation settings for
 * the sort options dialog. The constructor snapshots both values from the SortDialogViewModel, and
 * bindings change only the local copies. ApplyOptions writes them back, so nothing reaches the
 * parent until it runs. Every display string is looked up through the parent's GetResourceString,
 * and IsSortingColumns and IsSortingRows are two boolean views over the single SortOrientation
 * field.
 */
namespace Infragistics.Controls.Grids.Dialogs
{
    using Infragistics.Controls.Grids.Core;
    using Infragistics.Documents.Excel;
    using Infragistics.Portable.Runtime;
    using System;
    using System.ComponentModel;

    /// <summary>
    /// A ViewModel to handle the Sort Dialog Options.
    /// </summary>
    /// <exclude/>
    [WpfWidget("SpreadsheetSortOptionsDialogViewModel")]
    internal class SortOptionsDialogViewModel: INotifyPropertyChanged
    {
        #region Constructors

        /// <summary>
        /// Throws ArgumentNullException for a null parent, because the text properties and
        /// AllowSortingLeftToRight read through it.
        /// </summary>
        public SortOptionsDialogViewModel(SortDialogViewModel sortDialogViewModel)
        {
            if (sortDialogViewModel == null)
                throw new ArgumentNullException("sortDialogViewModel");

            this.sortDialogViewModel = sortDialogViewModel;

            // Both values go through the setters, which return early when the value equals the
            // field's default. A parent value of false, for example, leaves the field unchanged
            // and raises no notification.
            this.CaseSensitive = this.sortDialogViewModel.CaseSensitive;
            this.SortOrientation = this.sortDialogViewModel.SortOrientation;
        }

        #endregion Constructors

        #region Events

        public event PropertyChangedEventHandler PropertyChanged;

        #endregion // Events

        #region Methods

        /// <summary>
        /// Forwards to the parent view model so both dialogs share one resource lookup, passing
        /// args through unchanged.
        /// </summary>
        private string GetResourceString(string resourceName, params object[] args)
        {
            return this.sortDialogViewModel.GetResourceString(resourceName, args);
        }

        /// <summary>
        /// This is the only place local edits reach the parent; without this call the edited values
        /// stay in this object.
        /// </summary>
        public void ApplyOptions()
        {
            this.sortDialogViewModel.CaseSensitive = this.CaseSensitive;
            this.sortDialogViewModel.SortOrientation = this.SortOrientation;
        }

        protected void OnPropertyChanged(string propertyName)
        {
            PropertyChangedEventHandler handler = this.PropertyChanged;
            if (handler != null)
                handler(this, new PropertyChangedEventArgs(propertyName));
        }

        #endregion // Methods

        #region Properties

        /// <summary>
        /// Read live from the parent rather than snapshotted, so each get reflects the parent's
        /// current value.
        /// </summary>
        public bool AllowSortingLeftToRight
        {
            get { return this.sortDialogViewModel.AllowSortingLeftToRight; }
        }

        /// <summary>
        /// Uses the SortDialog_Cancel key, unlike SortOptionsDialogCancelButtonText, which uses
        /// SortOptionsDialog_Cancel.
        /// </summary>
        public string CancelButtonText
        {
            get
            {
                return this.GetResourceString("SortDialog_Cancel");
            }
        }

        public bool CaseSensitive
        {
            get { return this.caseSensitive; }
            set
            {
                if (value == this.caseSensitive)
                    return;

                this.caseSensitive = value;

                this.OnPropertyChanged("CaseSensitive");
            }
        }

        /// <summary>
        /// Setting true selects Columns and setting false selects Rows. For example, setting false
        /// while Columns is current switches to Rows and raises SortOrientation and then
        /// IsSortingColumns.
        /// </summary>
        public bool IsSortingColumns
        {
            get
            {
                return WorksheetSortType.Columns == this.SortOrientation;
            }
            set
            {
                var isSortingColumns = value ? WorksheetSortType.Columns : WorksheetSortType.Rows;
                if(this.sortOrientation == isSortingColumns)
                    return;

                this.SortOrientation = isSortingColumns;

                this.OnPropertyChanged("IsSortingColumns");
            }
        }

        /// <summary>
        /// Works the other way round from IsSortingColumns: true selects Rows and false selects
        /// Columns, and a change raises SortOrientation and then IsSortingRows.
        /// </summary>
        public bool IsSortingRows
        {
            get
            {
                return WorksheetSortType.Rows == this.SortOrientation;
            }
            set
            {
                var isSortingRows = value ? WorksheetSortType.Rows : WorksheetSortType.Columns;
                if (this.sortOrientation == isSortingRows)
                    return;

                this.SortOrientation = isSortingRows;
                this.OnPropertyChanged("IsSortingRows");
            }
        }

        /// <summary>
        /// Uses the same resource key as SortOptionsDialogOkButtonText, so both return the same
        /// text.
        /// </summary>
        public string OkButtonText
        {
            get
            {
                return this.GetResourceString("SortOptionsDialog_OK");
            }
        }

        public string SortOptionsDialogCaseSensitiveText
        {
            get
            {
                return this.GetResourceString("SortOptionsDialog_CaseSensitive");
            }
        }

        public string SortOptionsDialogCancelButtonText
        {
            get
            {
                return this.GetResourceString("SortOptionsDialog_Cancel");
            }
        }

        public string SortOptionsDialogSortLeftToRightText
        {
            get
            {
                return this.GetResourceString("SortOptionsDialog_SortLeftToRight");
            }
        }

        public string SortOptionsDialogSortTopToBottomText
        {
            get
            {
                return this.GetResourceString("SortOptionsDialog_SortTopToBottom");
            }
        }

        public string SortOptionsDialogTitle
        {
            get
            {
                return this.GetResourceString("SortOptionsDialog_Title");
            }
        }

        public string SortOptionsDialogOkButtonText
        {
            get
            {
                return this.GetResourceString("SortOptionsDialog_OK");
            }
        }

        public string SortOptionsDialogOrientationText
        {
            get
            {
                return this.GetResourceString("SortOptionsDialog_Orientation");
            }
        }

        /// <summary>
        /// Holds the orientation that IsSortingColumns and IsSortingRows read and write; an equal
        /// value returns without raising PropertyChanged.
        /// </summary>
        public WorksheetSortType SortOrientation
        {
            get
            {
                return this.sortOrientation;
            }
            set
            {
                if (value == this.sortOrientation)
                    return;

                this.sortOrientation = value;
                this.OnPropertyChanged("SortOrientation");
            }
        }

        #endregion Properties

        #region Fields

        private SortDialogViewModel sortDialogViewModel;
        private bool caseSensitive;
        private WorksheetSortType sortOrientation;

        #endregion Fields
    }
}
