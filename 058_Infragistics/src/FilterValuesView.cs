/*
 * Wraps a values-selection view for one filter. It holds the snapshot, hands it and an optional
 * data loader to the inner SelectFilterValuesView, and forwards data-ready, failure and
 * filter-changed notifications to that view. CreateFromField builds a quick-filter snapshot for a
 * field, together with a loader that fetches the field's values, fills the snapshot and reports it
 * through snapshotDataReady. ApplyFilter passes the snapshot as both the original and the edited
 * value, because this view edits it in place rather than on a clone.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class FilterValuesView : RPEditorSettingsContentView
	{
		private double _calcWidth;
		private double _calcHeight;

		private FilterInfoSnapshot _snapshot;
		private SelectFilterValuesView _selectValuesView;

		public FilterValuesView(string contextId, FilterInfoSnapshot snapshot, DoubleObjectBlock loadDataBlock) : base(contextId)
		{
            _snapshot = snapshot;

            // Without a loader there is nothing to fetch, so the snapshot is marked loaded up
            // front. The snapshot must be non-null here.
            if(loadDataBlock == null)
            {
                _snapshot.isLoaded = true;
            }

            string selectValuesText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValues);
            _selectValuesView = new SelectFilterValuesView(ContextId, _snapshot, loadDataBlock, selectValuesText);
            AddSubview(_selectValuesView);
		}

		public static FilterValuesView CreateFromSnapshot(string contextId, FilterInfoSnapshot snapshot, DoubleObjectBlock loadDataBlock)
		{
            return new FilterValuesView(contextId, snapshot, loadDataBlock);
		}

		public static FilterValuesView CreateFromField(string contextId, Field filterField, Widget widget, IDashboardDocument dashboard, ObjectBlock snapshotDataReady)
		{
            var filterInfo = new QuickFilterSnapshot();
            filterInfo.dashboard = dashboard;
            filterInfo.widget = widget;
            filterInfo.filterField = filterField;
            filterInfo.SetFilter(filterField.Filter);

            // This loader fills the passed snapshot asynchronously. On failure the values view
            // that started the load (vc) is told that loading failed.
            return new FilterValuesView(contextId, filterInfo, delegate (object vc, object snap) {
                FiltersUtility.Utility(contextId).GetFilterFieldValues(widget, dashboard, filterField.FieldName, false, delegate (object values) {

                                          
                    FilterInfoSnapshot info = (FilterInfoSnapshot)snap;
                    ValuesResult valuesResult = (ValuesResult) values;

                    // copy incoming values into filter info
                    CPList selectValues = new CPList();
                    // Values are copied into a fresh CPList that replaces info.values. isLoaded
                    // and isTruncated are set only after the copy, so snapshotDataReady receives a
                    // filled snapshot.
                    for( int i = 0; i < valuesResult.Values.Count; i++ )
                    {
                        selectValues.Add(valuesResult.Values[i]);
                    }
                    info.values = selectValues;
                    info.isLoaded = true;
                    info.isTruncated = valuesResult.IsDataTruncated;
                    if (snapshotDataReady != null)
                    {
                        snapshotDataReady(info);
                    }

                }, delegate (ReportPlusError err) {
                    ((SelectFilterValuesView)vc).DataLoadingFailed(err);
                                
                });
            });
		}

		public void DataReady()
		{
			_selectValuesView.DataReady();
		}

		public void DataLoadingFailed(ReportPlusError error)
		{
			_selectValuesView.DataLoadingFailed(error);
		}

		/// <summary>
		/// Refreshes both the grid and the selection summary so they match the snapshot's current
		/// values.
		/// </summary>
		public void FilterUpdated()
		{
			_selectValuesView.UpdateFilterGrid();

			_selectValuesView.UpdateSelectionInfoView();
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			MeasureView(_selectValuesView, 0, 0, w, h);
		}

		public void ApplyFilter(DoubleObjectBlock appliedBlock)
		{
			// filter generation is based on the snapshot
			if(appliedBlock != null)
			{
                // Both arguments are the same snapshot: the edits were made on it directly, so
                // there is no separate original to report.
                appliedBlock(_snapshot, _snapshot);
			}
		}

		public override void CalculateSizeToFit(double limitWidth)
		{
			base.CalculateSizeToFit(limitWidth);

			_calcWidth = limitWidth;

			// Height grows with the number of values: the value count plus twice CELL_SPACING, all
			// times MediumHitSize. With, say, 5 values, CELL_SPACING 1 and MediumHitSize 40, that
			// is (5 + 2) * 40 = 280. _snapshot.values must be non-null here.
			double expandedContainerHeight = (_snapshot.values.Count + FilterEditorViewControllerBase.CELL_SPACING * 2) * CurrentTheme.MediumHitSize;

			// how much height is taken by the controls above and below grid
			double titleHeight = CurrentTheme.MediumHitSize * 2 + FilterEditorViewControllerBase.CELL_SPACING * 2 + CurrentTheme.Padding10;

			// Adds the fixed part around the grid. With the numbers above and a padding of 10,
			// titleHeight is 80 + 2 + 10 = 92, so the total is 372.
			_calcHeight = titleHeight + expandedContainerHeight;
		}

		public override double GetCalculatedWidth()
		{
			return _calcWidth;
		}

		public override double GetCalculatedHeight()
		{
			return _calcHeight;
		}
	}
}
