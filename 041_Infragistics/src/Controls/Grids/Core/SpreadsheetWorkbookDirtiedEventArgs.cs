using System;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Portable.Runtime;
using Infragistics.Controls.Grids.Primitives;

using System.Windows;
#if WPF
#else
#endif

namespace Infragistics.Controls.Grids.Core
{
    [WpfWidget]
    [WFWidget]
    [TSWidget]
    [DontObfuscate]
    [JsonAPIIgnore]
    internal class SpreadsheetWorkbookDirtiedEventArgs : EventArgs, IWidgetInternalObject
    {
        #region Constructor

        internal SpreadsheetWorkbookDirtiedEventArgs()
        {
        }

        #endregion Constructor

        #region Internal

		internal virtual global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetWorkbookDirtiedEventArgs CreateExternalObject()
        {
            return new global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetWorkbookDirtiedEventArgs( this );
        }

        internal global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetWorkbookDirtiedEventArgs ExternalObject;

        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                return this.ExternalObject ?? this.CreateExternalObject();
            }
        }

        #endregion Internal

    }
}
