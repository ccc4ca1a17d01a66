using Infragistics.Documents.Excel;
using System;
#if !INFRA_WPF
using System.Windows.Forms;
using Infragistics.Controls.Grids;
#endif

namespace Infragistics.Controls.Grids.Core
{
	internal partial class SpreadsheetPaneManager : Infragistics.PropertyChangeNotifierExtended, ISpreadsheetPaneOwner
	{
		#region InternalFlags enum

		[Flags]
		private enum InternalFlags
		{
			HasVerticalScrollBar = 1,
			HasHorizontalScrollBar = HasVerticalScrollBar << 1,
			HasScrollBarChanged = HasHorizontalScrollBar << 1,
			HasPaneSettingsChanged = HasScrollBarChanged << 1,
			HasUsedRangeChanged = HasPaneSettingsChanged << 1,
			HasRangeSizesChanged = HasUsedRangeChanged << 1,
			IsInitializingScrollInfo = HasRangeSizesChanged << 1,
			HasSingleSelectionWithAllRowsAndColumns = IsInitializingScrollInfo << 1,
			IsVerifyingState = HasSingleSelectionWithAllRowsAndColumns << 1,
			HasSelectionChanged = IsVerifyingState << 1,
			HasActiveCellChanged = HasSelectionChanged << 1,
			HasFrozenPanes = HasActiveCellChanged << 1,
			HasResourceProviderChanged = HasFrozenPanes << 1,
			HadCellValueChanged = HasResourceProviderChanged << 1,
			IsVerifyPaneInfo = HadCellValueChanged << 1,
			ProcessingPendingChanges = IsVerifyPaneInfo << 1,
			HasPendingChangeNotifications = ProcessingPendingChanges << 1,
			HasZoomChanged = HasPendingChangeNotifications << 1,
			SkipNextScrollSnapshot = HasZoomChanged << 1,
			IsSelectionZoom = SkipNextScrollSnapshot << 1,
			IsUpdatingExcelScrollOffsets = IsSelectionZoom << 1,
			NeedsExcelSelectionUpdate = IsUpdatingExcelScrollOffsets << 1,
			HasHeaderPropertiesChanged = NeedsExcelSelectionUpdate << 1,
			HasActiveTableChanged = HasHeaderPropertiesChanged << 1,

			// Perform certain actions lazily (mainly because VerifyState can be expensive and it requires
			// all of the state that we want to verify to be up-to-date).
			VerifyActiveCellPane = HasActiveTableChanged << 1,
			VerifyActiveCellInputMessage = VerifyActiveCellPane << 1,
			HasValidationRulesChanged = VerifyActiveCellInputMessage << 1,
			VerifyDropDownButtons = HasValidationRulesChanged << 1,
			VerifyChartState = VerifyDropDownButtons << 1,

			InitialFlags = HasPaneSettingsChanged | HasUsedRangeChanged | HasActiveCellChanged
				| VerifyActiveCellPane | VerifyActiveCellInputMessage | VerifyDropDownButtons,
		}

		#endregion InternalFlags enum

		#region ProtectedActionResult enum

		private enum ProtectedActionResult
		{
			SkipOperation,
			ContinueWithoutValidation,
			ReverifyProtection,
		}

		#endregion ProtectedActionResult enum

    }

    internal class SortTargetResult
    {
        #region Private Members

        internal readonly WorksheetTable Table;
        internal readonly WorksheetRegionAddress RegionAddress;
        internal readonly Worksheet Worksheet;
        internal readonly WorksheetCellAddress TargetCell;
        internal readonly int HeaderHeightRemoved;
        internal readonly SortContext SortContext;
        internal readonly bool HasHeadersAboveRegion;

        #endregion Private Members

        internal SortTargetResult( WorksheetTable table, Worksheet worksheet, WorksheetRegionAddress regionAddress, WorksheetCellAddress targetCell, int headerHeightRemoved, SortContext sortContext )
        {
            this.Table = table;
            this.RegionAddress = regionAddress;
            this.TargetCell = targetCell;
            this.HeaderHeightRemoved = headerHeightRemoved;
            this.Worksheet = worksheet;
            this.SortContext = sortContext;
            this.HasHeadersAboveRegion = this.HeaderHeightRemoved > 0;
        }
    }
}
