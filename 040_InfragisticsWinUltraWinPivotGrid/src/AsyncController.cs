/*
 * Posts grid work to the grid's UI thread with Control.BeginInvoke. Each public method wraps a
 * target method in a delegate and queues it, then returns before that target runs.
 * ProcessDataSourceChanged is the one exception: it runs inline when the caller is already on the
 * UI thread. The only state is the grid reference, which Dispose clears, so Dispose must come
 * after the last call.
 */
namespace Infragistics.Win.UltraWinPivotGrid
{
	using System;
	using System.Windows.Forms;
	using Infragistics.Olap.Core.Data;
	using Infragistics.Win.UltraWinPivotGrid.Data;
	using Infragistics.Win.UltraWinPivotGrid.UIElements;
	using Infragistics.Win.UltraWinPivotGrid.Metrics;
	using Infragistics.Win.UltraWinPivotGrid.SortedColumns;
	using Infragistics.Olap;

	internal class AsyncController
	{
		private UltraPivotGrid grid;

		internal AsyncController(UltraPivotGrid grid)
		{
			this.grid = grid;
		}

		/// <summary>
		/// Redraws PivotGrid's control element. (async)
		/// </summary>
		public void DirtyControlElement(bool invalidate = true, bool update = true)
		{
			// The Dirty method is bound to the ControlElement read now, on the calling thread; the
			// call itself runs later on the UI thread.
			AsyncController.DirtyControlElementDelegate d = new AsyncController.DirtyControlElementDelegate(grid.ControlElement.Dirty);
			grid.BeginInvoke(d, invalidate, update);
		}

		/// <summary>
		/// Informs UIElement tree to re-measure its positions. (async)
		/// </summary>
		public void DirtyScrollManager()
		{
			MethodInvoker d = new MethodInvoker(grid.ScrollManager.Dirty);
			// A null argument array means the delegate is invoked with no arguments, which matches
			// MethodInvoker.
			grid.BeginInvoke(d, null);
		}

		public void ShowMessage(string message)
		{
			AsyncController.ShowMessageDelegate d = new AsyncController.ShowMessageDelegate(ShowMessageAsync);
			// The caller is not blocked while the message box stays open, because the box is shown
			// later from the UI thread.
			grid.BeginInvoke(d, message);
		}

		private void ShowMessageAsync(string message)
		{
			MessageBox.Show(message);
		}

		/// <summary>
		/// Notifies PivotGrid subscribers (async) of one of the standard events.
		/// </summary>
		/// <param name="id">Event ID</param>
		/// <param name="args">Event args</param>
		public void RaiseEvent(UltraPivotGridEventIds id, EventArgs args)
		{
			RaiseEventDelegate d = new RaiseEventDelegate(RaiseEventAsync);
			grid.BeginInvoke(d, id, args);
		}

		private void RaiseEventAsync(UltraPivotGridEventIds id, EventArgs args)
		{
			grid.RaiseEvent(id, args);
		}

		public void ProcessDataSourceChanged(DataSourceChangeType trigger, Infragistics.Olap.Core.Data.Result result)
		{
			// On the UI thread the update runs synchronously, so the grid is already rebuilt when
			// this call returns; from any other thread it is only queued.
			if (this.grid.InvokeRequired == false)
			{
				this.ProcessDataSourceChanged_Async(trigger, result);
				return;
			}

			UpdateDataSourceDelegate d = new UpdateDataSourceDelegate(ProcessDataSourceChanged_Async);
			grid.BeginInvoke(d, trigger, result);
		}

		internal void ProcessDataSourceChanged_Async(DataSourceChangeType trigger, Infragistics.Olap.Core.Data.Result result)
		{
			// First process any incoming data
			OlapDataView dataView = this.grid.DataView;
			// The data view sizes and grid data are reset first. Metrics, scroll manager, sorted
			// columns, drop areas and the UI element are then rebuilt, so the Initialize events
			// below fire only after every layout object reflects the new result.
			dataView.ResetSizeAndPositionInfo(true);

			grid.ResetData();

			grid.Metrics.OnDataSourceChanged(trigger);

			grid.ScrollManager.Dirty();

			SortedColumnsCollection sortedColumnsColl = grid.SortedColumns;
			sortedColumnsColl.OnDataSourceChanged(trigger);

			grid.SyncDropAreas(grid.OlapData);

			UltraPivotGridUIElement pivotGridUIElement = grid.UIElement;

			pivotGridUIElement.Dirty(false, false);

			// Fire events only if the dataview has some data in it
			if (!dataView.IsEmpty)
			{
				// Column and row events depend on the view having columns or rows; drop area item
				// events fire whenever the view is not empty.
				if (dataView.HasColumns)
					grid.RaiseInitializeColumn();

				if (dataView.HasRows)
					grid.RaiseInitializeRow();

				grid.RaiseInitializeDropAreaItem();
			}

			// Make sure that the control redraws
			grid.Refresh();
		}

		public void InitializeDataSource()
		{
			InitializeDataSourceDelegate d = new InitializeDataSourceDelegate(InitializeDataSourceAsync);
			grid.BeginInvoke(d);
		}

		private void InitializeDataSourceAsync()
		{
			// Control.Refresh invalidates the control and repaints it at once, so the dirtied
			// element tree is redrawn straight away.
			grid.UIElement.Dirty(false, false);
			grid.Refresh();
		}

		internal void Dispose()
		{
			this.grid = null;
		}

		internal delegate void InvalidateControlElementDelegate(bool update);
		/// <summary>
		/// Each delegate's signature matches the method it wraps, as BeginInvoke needs for the
		/// arguments it passes on.
		/// </summary>
		internal delegate void DirtyControlElementDelegate(bool invalidate, bool update);

		internal delegate void UpdateDataSourceDelegate(DataSourceChangeType trigger, Result result);
		
		internal delegate void InitializeDataSourceDelegate();

		internal delegate void ShowMessageDelegate(string message);

		internal delegate void RaiseEventDelegate(UltraPivotGridEventIds id, EventArgs args);
	}
}
