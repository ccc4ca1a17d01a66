/*
 * Public chart events are relayed from the inner Implementation object, which is subscribed to
 * only while a given public event has listeners. Each public event keeps its own backing delegate
 * field. The first handler added hooks a private forwarder onto the matching Implementation event,
 * and removing the last handler unhooks it. Each forwarder drops the Implementation's sender and
 * calls a protected virtual On method, which raises the public event with this chart as sender, so
 * derived charts can intercept any event. PropertyChanged is stored and raised locally, the
 * toolbar, zoom and transition calls pass straight through to Implementation, and SetInnerProperty
 * records which property a setter is currently applying.
 */
using System;
using System.Collections.Concurrent;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Controls.Toolbar;

namespace Infragistics.Reveal.Controls.Charts
{
	public abstract partial class XamDomainChart : Control, INotifyPropertyChanged, IToolbarTarget, IWidgetExternalObject
	{
		/// <summary>
		/// Occurs when an updating style has been generated to set the instance
		/// resource that will be used to render callouts in this <see cref="XamDomainChart"/>.
		/// </summary>
		public event CalloutRenderStyleUpdatingEventHandler CalloutRenderStyleUpdating
		{
			add
			{
				// Capture whether the backing delegate was empty before this add, because only the
				// change from no handlers to some handlers should hook the forwarder onto
				// Implementation. For example, adding A subscribes, adding B does nothing more,
				// removing A leaves B and keeps the hook, and removing B unhooks.
				bool addingHandler = _calloutRenderStyleUpdating == null;
				this._calloutRenderStyleUpdating += value;

				// The second test matters when a null handler is added to an empty event:
				// addingHandler is true, but the delegate stays null, so no forwarder is attached
				// that would have nothing to call.
				if (addingHandler && this._calloutRenderStyleUpdating != null)
					this.Implementation.CalloutRenderStyleUpdating += OnCalloutRenderStyleUpdating;
			}
			remove
			{
				// Capture whether any handler existed, so the forwarder is detached only on the
				// change from some handlers to none.
				bool removingHandler = _calloutRenderStyleUpdating != null;
				this._calloutRenderStyleUpdating -= value;

				// Removing a handler that was never added leaves the delegate unchanged and
				// non-null, so the Implementation hook stays in place for the remaining
				// subscribers.
				if (removingHandler && this._calloutRenderStyleUpdating == null)
					this.Implementation.CalloutRenderStyleUpdating -= OnCalloutRenderStyleUpdating;
			}
		}

		/// <summary>
		/// Occurs when the updating style is being generated to set the instance resource
		/// that will be used to style callouts in this <see cref="XamDomainChart"/>.
		/// </summary>
		public event CalloutStyleUpdatingEventHandler CalloutStyleUpdating
		{
			add
			{
				// Same first-subscriber and last-subscriber rule as CalloutRenderStyleUpdating,
				// applied to the style event and its own backing field.
				bool addingHandler = _calloutStyleUpdating == null;
				this._calloutStyleUpdating += value;

				if (addingHandler && this._calloutStyleUpdating != null)
					this.Implementation.CalloutStyleUpdating += OnCalloutStyleUpdating;
			}
			remove
			{
				// Detach only when this removal empties the delegate; a non-empty result keeps the
				// existing forwarder.
				bool removingHandler = _calloutStyleUpdating != null;
				this._calloutStyleUpdating -= value;

				if (removingHandler && this._calloutStyleUpdating == null)
					this.Implementation.CalloutStyleUpdating -= OnCalloutStyleUpdating;
			}
		}

		/// <summary>
		/// Occurs when filter-string errors are being parsed for various auxiliary lists-of-items/properties that can support filtering,
		/// so they might be surfaced in the UI to the user.
		/// </summary>
		public event FilterStringErrorsParsingEventHandler FilterStringErrorsParsing
		{
			add
			{
				// The Implementation raises filter-string errors to this chart only while at least
				// one outside handler is registered here.
				bool addingHandler = _filterStringErrorsParsing == null;
				this._filterStringErrorsParsing += value;

				if (addingHandler && this._filterStringErrorsParsing != null)
					this.Implementation.FilterStringErrorsParsing += OnFilterStringErrorsParsing;
			}
			remove
			{
				// A removal that leaves any handler in place keeps the Implementation
				// subscription.
				bool removingHandler = _filterStringErrorsParsing != null;
				this._filterStringErrorsParsing -= value;

				if (removingHandler && this._filterStringErrorsParsing == null)
					this.Implementation.FilterStringErrorsParsing -= OnFilterStringErrorsParsing;
			}
		}

		/// <summary>
		/// System hook. Occurs when a shift to a new selected set from that set when we are moving focus away from a once
		/// focused series.
		/// </summary>
		public event SeriesViewerSelectedSeriesItemsChangedEventHandler FocusedSeriesItemsChanged
		{
			add
			{
				// Same hook-on-first-handler rule; the focused and selected item events share one
				// args type but use separate backing fields and forwarders.
				bool addingHandler = _focusedSeriesItemsChanged == null;
				this._focusedSeriesItemsChanged += value;

				if (addingHandler && this._focusedSeriesItemsChanged != null)
					this.Implementation.FocusedSeriesItemsChanged += OnFocusedSeriesItemsChanged;
			}
			remove
			{
				// Unhook only when the last focused-items handler goes away.
				bool removingHandler = _focusedSeriesItemsChanged != null;
				this._focusedSeriesItemsChanged -= value;

				if (removingHandler && this._focusedSeriesItemsChanged == null)
					this.Implementation.FocusedSeriesItemsChanged -= OnFocusedSeriesItemsChanged;
			}
		}

		/// <summary>
		/// Occurs for a pointer press over the plot area. It is relayed from Implementation under
		/// the same first-subscriber and last-subscriber rule as the events above.
		/// </summary>
		public event DomainChartPlotAreaPointerEventHandler PlotAreaPointerDown
		{
			add
			{
				// Each of the five plot-area pointer events has its own backing field, so
				// subscribing to one hooks only that Implementation event.
				bool addingHandler = _plotAreaPointerDown == null;
				this._plotAreaPointerDown += value;

				if (addingHandler && this._plotAreaPointerDown != null)
					this.Implementation.PlotAreaPointerDown += OnPlotAreaPointerDown;
			}
			remove
			{
				// Unhooks this one pointer event from Implementation once its last handler is
				// removed.
				bool removingHandler = _plotAreaPointerDown != null;
				this._plotAreaPointerDown -= value;

				if (removingHandler && this._plotAreaPointerDown == null)
					this.Implementation.PlotAreaPointerDown -= OnPlotAreaPointerDown;
			}
		}

		/// <summary>
		/// Occurs when the pointer enters the plot area. It is relayed from Implementation only
		/// while it has handlers.
		/// </summary>
		public event DomainChartPlotAreaPointerEventHandler PlotAreaPointerEnter
		{
			add
			{
				// Hooks the enter forwarder on the first handler.
				bool addingHandler = _plotAreaPointerEnter == null;
				this._plotAreaPointerEnter += value;

				if (addingHandler && this._plotAreaPointerEnter != null)
					this.Implementation.PlotAreaPointerEnter += OnPlotAreaPointerEnter;
			}
			remove
			{
				bool removingHandler = _plotAreaPointerEnter != null;
				this._plotAreaPointerEnter -= value;

				if (removingHandler && this._plotAreaPointerEnter == null)
					this.Implementation.PlotAreaPointerEnter -= OnPlotAreaPointerEnter;
			}
		}

		/// <summary>
		/// Occurs when the pointer leaves the plot area. It is relayed from Implementation only
		/// while it has handlers.
		/// </summary>
		public event DomainChartPlotAreaPointerEventHandler PlotAreaPointerLeave
		{
			add
			{
				// Hooks the leave forwarder on the first handler.
				bool addingHandler = _plotAreaPointerLeave == null;
				this._plotAreaPointerLeave += value;

				if (addingHandler && this._plotAreaPointerLeave != null)
					this.Implementation.PlotAreaPointerLeave += OnPlotAreaPointerLeave;
			}
			remove
			{
				bool removingHandler = _plotAreaPointerLeave != null;
				this._plotAreaPointerLeave -= value;

				if (removingHandler && this._plotAreaPointerLeave == null)
					this.Implementation.PlotAreaPointerLeave -= OnPlotAreaPointerLeave;
			}
		}

		/// <summary>
		/// Occurs as the pointer moves over the plot area. Implementation raises it to the chart
		/// only while this event has subscribers.
		/// </summary>
		public event DomainChartPlotAreaPointerEventHandler PlotAreaPointerMove
		{
			add
			{
				// Hooks the move forwarder on the first handler.
				bool addingHandler = _plotAreaPointerMove == null;
				this._plotAreaPointerMove += value;

				if (addingHandler && this._plotAreaPointerMove != null)
					this.Implementation.PlotAreaPointerMove += OnPlotAreaPointerMove;
			}
			remove
			{
				bool removingHandler = _plotAreaPointerMove != null;
				this._plotAreaPointerMove -= value;

				if (removingHandler && this._plotAreaPointerMove == null)
					this.Implementation.PlotAreaPointerMove -= OnPlotAreaPointerMove;
			}
		}

		/// <summary>
		/// Occurs when a pointer press is released over the plot area. It follows the same
		/// subscribe-on-demand rule.
		/// </summary>
		public event DomainChartPlotAreaPointerEventHandler PlotAreaPointerUp
		{
			add
			{
				// Hooks the pointer-up forwarder on the first handler.
				bool addingHandler = _plotAreaPointerUp == null;
				this._plotAreaPointerUp += value;

				if (addingHandler && this._plotAreaPointerUp != null)
					this.Implementation.PlotAreaPointerUp += OnPlotAreaPointerUp;
			}
			remove
			{
				bool removingHandler = _plotAreaPointerUp != null;
				this._plotAreaPointerUp -= value;

				if (removingHandler && this._plotAreaPointerUp == null)
					this.Implementation.PlotAreaPointerUp -= OnPlotAreaPointerUp;
			}
		}

		/// <summary>
		/// Copying the delegate to a local first means the null test and the call use the same
		/// delegate instance, even if a handler is removed between them.
		/// </summary>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			var propertyChanged = _propertyChanged;

			if (propertyChanged != null)
				propertyChanged(this, new PropertyChangedEventArgs(propertyName));
		}

		/// <summary>
		/// Unlike the other events, PropertyChanged is not relayed from Implementation. Handlers
		/// are only stored here and are raised when this class or a derived class calls
		/// OnPropertyChanged.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged
		{
			add
			{
				this._propertyChanged += value;
			}
			remove
			{
				this._propertyChanged -= value;
			}
		}

		/// <summary>
		/// System hook. Occurs when a new selected set is validated and accepted.
		/// </summary>
		public event SeriesViewerSelectedSeriesItemsChangedEventHandler SelectedSeriesItemsChanged
		{
			add
			{
				// Same hook-on-first-handler rule for accepted selection changes.
				bool addingHandler = _selectedSeriesItemsChanged == null;
				this._selectedSeriesItemsChanged += value;

				if (addingHandler && this._selectedSeriesItemsChanged != null)
					this.Implementation.SelectedSeriesItemsChanged += OnSelectedSeriesItemsChanged;
			}
			remove
			{
				// Unhook only when the last selection handler goes away.
				bool removingHandler = _selectedSeriesItemsChanged != null;
				this._selectedSeriesItemsChanged -= value;

				if (removingHandler && this._selectedSeriesItemsChanged == null)
					this.Implementation.SelectedSeriesItemsChanged -= OnSelectedSeriesItemsChanged;
			}
		}

		/// <summary>
		/// Occurs when a series is added to the chart.
		/// </summary>
		public event ChartSeriesEventHandler SeriesAdded
		{
			add
			{
				// SeriesAdded and SeriesRemoved share a handler type but are hooked and unhooked
				// independently.
				bool addingHandler = _seriesAdded == null;
				this._seriesAdded += value;

				if (addingHandler && this._seriesAdded != null)
					this.Implementation.SeriesAdded += OnSeriesAdded;
			}
			remove
			{
				// Detach from Implementation's SeriesAdded once no handler remains.
				bool removingHandler = _seriesAdded != null;
				this._seriesAdded -= value;

				if (removingHandler && this._seriesAdded == null)
					this.Implementation.SeriesAdded -= OnSeriesAdded;
			}
		}

		/// <summary>
		/// Occurs when a series is clicked. It is relayed from Implementation under the same
		/// first-subscriber and last-subscriber rule.
		/// </summary>
		public event DomainChartSeriesPointerEventHandler SeriesClick
		{
			add
			{
				// The click and the five series pointer events each keep their own backing field
				// and forwarder.
				bool addingHandler = _seriesClick == null;
				this._seriesClick += value;

				if (addingHandler && this._seriesClick != null)
					this.Implementation.SeriesClick += OnSeriesClick;
			}
			remove
			{
				bool removingHandler = _seriesClick != null;
				this._seriesClick -= value;

				if (removingHandler && this._seriesClick == null)
					this.Implementation.SeriesClick -= OnSeriesClick;
			}
		}

		/// <summary>
		/// Occurs for a pointer press over a series. It is relayed from Implementation only while
		/// it has handlers.
		/// </summary>
		public event DomainChartSeriesPointerEventHandler SeriesPointerDown
		{
			add
			{
				// Hooks the series pointer-down forwarder on the first handler.
				bool addingHandler = _seriesPointerDown == null;
				this._seriesPointerDown += value;

				if (addingHandler && this._seriesPointerDown != null)
					this.Implementation.SeriesPointerDown += OnSeriesPointerDown;
			}
			remove
			{
				bool removingHandler = _seriesPointerDown != null;
				this._seriesPointerDown -= value;

				if (removingHandler && this._seriesPointerDown == null)
					this.Implementation.SeriesPointerDown -= OnSeriesPointerDown;
			}
		}

		/// <summary>
		/// Occurs when the pointer enters a series. It is relayed from Implementation only while it
		/// has handlers.
		/// </summary>
		public event DomainChartSeriesPointerEventHandler SeriesPointerEnter
		{
			add
			{
				// Hooks the series pointer-enter forwarder on the first handler.
				bool addingHandler = _seriesPointerEnter == null;
				this._seriesPointerEnter += value;

				if (addingHandler && this._seriesPointerEnter != null)
					this.Implementation.SeriesPointerEnter += OnSeriesPointerEnter;
			}
			remove
			{
				bool removingHandler = _seriesPointerEnter != null;
				this._seriesPointerEnter -= value;

				if (removingHandler && this._seriesPointerEnter == null)
					this.Implementation.SeriesPointerEnter -= OnSeriesPointerEnter;
			}
		}

		/// <summary>
		/// Occurs when the pointer leaves a series. It is relayed from Implementation only while it
		/// has handlers.
		/// </summary>
		public event DomainChartSeriesPointerEventHandler SeriesPointerLeave
		{
			add
			{
				// Hooks the series pointer-leave forwarder on the first handler.
				bool addingHandler = _seriesPointerLeave == null;
				this._seriesPointerLeave += value;

				if (addingHandler && this._seriesPointerLeave != null)
					this.Implementation.SeriesPointerLeave += OnSeriesPointerLeave;
			}
			remove
			{
				bool removingHandler = _seriesPointerLeave != null;
				this._seriesPointerLeave -= value;

				if (removingHandler && this._seriesPointerLeave == null)
					this.Implementation.SeriesPointerLeave -= OnSeriesPointerLeave;
			}
		}

		/// <summary>
		/// Occurs as the pointer moves over a series. It is relayed from Implementation only while
		/// it has handlers.
		/// </summary>
		public event DomainChartSeriesPointerEventHandler SeriesPointerMove
		{
			add
			{
				// Hooks the series pointer-move forwarder on the first handler.
				bool addingHandler = _seriesPointerMove == null;
				this._seriesPointerMove += value;

				if (addingHandler && this._seriesPointerMove != null)
					this.Implementation.SeriesPointerMove += OnSeriesPointerMove;
			}
			remove
			{
				bool removingHandler = _seriesPointerMove != null;
				this._seriesPointerMove -= value;

				if (removingHandler && this._seriesPointerMove == null)
					this.Implementation.SeriesPointerMove -= OnSeriesPointerMove;
			}
		}

		/// <summary>
		/// Occurs when a pointer press is released over a series. It is relayed from Implementation
		/// only while it has handlers.
		/// </summary>
		public event DomainChartSeriesPointerEventHandler SeriesPointerUp
		{
			add
			{
				// Hooks the series pointer-up forwarder on the first handler.
				bool addingHandler = _seriesPointerUp == null;
				this._seriesPointerUp += value;

				if (addingHandler && this._seriesPointerUp != null)
					this.Implementation.SeriesPointerUp += OnSeriesPointerUp;
			}
			remove
			{
				bool removingHandler = _seriesPointerUp != null;
				this._seriesPointerUp -= value;

				if (removingHandler && this._seriesPointerUp == null)
					this.Implementation.SeriesPointerUp -= OnSeriesPointerUp;
			}
		}

		/// <summary>
		/// Occurs when a series is removed from the chart.
		/// </summary>
		public event ChartSeriesEventHandler SeriesRemoved
		{
			add
			{
				// Same hook-on-first-handler rule for series removal.
				bool addingHandler = _seriesRemoved == null;
				this._seriesRemoved += value;

				if (addingHandler && this._seriesRemoved != null)
					this.Implementation.SeriesRemoved += OnSeriesRemoved;
			}
			remove
			{
				// Detach from Implementation's SeriesRemoved once no handler remains.
				bool removingHandler = _seriesRemoved != null;
				this._seriesRemoved -= value;

				if (removingHandler && this._seriesRemoved == null)
					this.Implementation.SeriesRemoved -= OnSeriesRemoved;
			}
		}

		/// <summary>
		/// This is the forwarder attached to Implementation. It ignores the Implementation's
		/// sender, so subscribers to the chart event always see the chart itself as sender.
		/// </summary>
		private void OnCalloutRenderStyleUpdating(object sender, CalloutRenderStyleUpdatingEventArgs args)
		{
			this.OnCalloutRenderStyleUpdating(args);
		}

		/// <summary>
		/// Invokes the CalloutRenderStyleUpdating event
		/// </summary>
		protected virtual void OnCalloutRenderStyleUpdating(CalloutRenderStyleUpdatingEventArgs e)
		{
			// A null check is still needed because derived classes can call this protected method
			// directly, even when no handler is registered.
			if (this._calloutRenderStyleUpdating != null)
				this._calloutRenderStyleUpdating(this, e);
		}
		/// <summary>
		/// Forwarder attached to Implementation.CalloutStyleUpdating only while the public event
		/// has handlers.
		/// </summary>
		private void OnCalloutStyleUpdating(object sender, CalloutStyleUpdatingEventArgs args)
		{
			this.OnCalloutStyleUpdating(args);
		}

		/// <summary>
		/// Invokes the CalloutStyleUpdating event
		/// </summary>
		protected virtual void OnCalloutStyleUpdating(CalloutStyleUpdatingEventArgs e)
		{
			if (this._calloutStyleUpdating != null)
				this._calloutStyleUpdating(this, e);
		}
		/// <summary>
		/// Forwarder attached to Implementation.FilterStringErrorsParsing. The same args instance
		/// is passed on, so anything subscribers write to it is visible to the Implementation
		/// afterwards.
		/// </summary>
		private void OnFilterStringErrorsParsing(object sender, FilterStringErrorsParsingEventArgs args)
		{
			this.OnFilterStringErrorsParsing(args);
		}

		/// <summary>
		/// Invokes the FilterStringErrorsParsing event.
		/// </summary>
		protected virtual void OnFilterStringErrorsParsing(FilterStringErrorsParsingEventArgs e)
		{
			if (this._filterStringErrorsParsing != null)
				this._filterStringErrorsParsing(this, e);
		}

		/// <summary>
		/// Forwarder for focus-change notifications from Implementation.
		/// </summary>
		private void OnFocusedSeriesItemsChanged(object sender, SeriesViewerSelectedSeriesItemsChangedEventArgs e)
		{
			this.OnFocusedSeriesItemsChanged(e);
		}

		/// <summary>
		/// Invokes the FocusedSeriesItemsChanged event
		/// </summary>
		protected virtual void OnFocusedSeriesItemsChanged(SeriesViewerSelectedSeriesItemsChangedEventArgs e)
		{
			if (this._focusedSeriesItemsChanged != null)
				this._focusedSeriesItemsChanged(this, e);
		}

		/// <summary>
		/// Forwarder for plot-area pointer-down. A derived class that overrides the protected
		/// method below without calling base will stop the public event from being raised.
		/// </summary>
		private void OnPlotAreaPointerDown(object sender, DomainChartPlotAreaPointerEventArgs args)
		{
			this.OnPlotAreaPointerDown(args);
		}

		/// <summary>
		/// Raises PlotAreaPointerDown with this chart as sender, and does nothing when there are no
		/// handlers.
		/// </summary>
		protected virtual void OnPlotAreaPointerDown(DomainChartPlotAreaPointerEventArgs e)
		{
			if (this._plotAreaPointerDown != null)
				this._plotAreaPointerDown(this, e);
		}

		/// <summary>
		/// Forwarder for plot-area pointer-enter.
		/// </summary>
		private void OnPlotAreaPointerEnter(object sender, DomainChartPlotAreaPointerEventArgs args)
		{
			this.OnPlotAreaPointerEnter(args);
		}

		/// <summary>
		/// Raises PlotAreaPointerEnter when it has handlers.
		/// </summary>
		protected virtual void OnPlotAreaPointerEnter(DomainChartPlotAreaPointerEventArgs e)
		{
			if (this._plotAreaPointerEnter != null)
				this._plotAreaPointerEnter(this, e);
		}

		/// <summary>
		/// Forwarder for plot-area pointer-leave.
		/// </summary>
		private void OnPlotAreaPointerLeave(object sender, DomainChartPlotAreaPointerEventArgs args)
		{
			this.OnPlotAreaPointerLeave(args);
		}

		/// <summary>
		/// Raises PlotAreaPointerLeave when it has handlers.
		/// </summary>
		protected virtual void OnPlotAreaPointerLeave(DomainChartPlotAreaPointerEventArgs e)
		{
			if (this._plotAreaPointerLeave != null)
				this._plotAreaPointerLeave(this, e);
		}

		/// <summary>
		/// Forwarder for plot-area pointer-move.
		/// </summary>
		private void OnPlotAreaPointerMove(object sender, DomainChartPlotAreaPointerEventArgs args)
		{
			this.OnPlotAreaPointerMove(args);
		}

		/// <summary>
		/// Raises PlotAreaPointerMove when it has handlers.
		/// </summary>
		protected virtual void OnPlotAreaPointerMove(DomainChartPlotAreaPointerEventArgs e)
		{
			if (this._plotAreaPointerMove != null)
				this._plotAreaPointerMove(this, e);
		}

		/// <summary>
		/// Forwarder for plot-area pointer-up.
		/// </summary>
		private void OnPlotAreaPointerUp(object sender, DomainChartPlotAreaPointerEventArgs args)
		{
			this.OnPlotAreaPointerUp(args);
		}

		/// <summary>
		/// Raises PlotAreaPointerUp when it has handlers.
		/// </summary>
		protected virtual void OnPlotAreaPointerUp(DomainChartPlotAreaPointerEventArgs e)
		{
			if (this._plotAreaPointerUp != null)
				this._plotAreaPointerUp(this, e);
		}

		/// <summary>
		/// Forwarder for accepted selection changes from Implementation.
		/// </summary>
		private void OnSelectedSeriesItemsChanged(object sender, SeriesViewerSelectedSeriesItemsChangedEventArgs e)
		{
			this.OnSelectedSeriesItemsChanged(e);
		}

		/// <summary>
		/// Invokes the SelectedSeriesItemsChanged event
		/// </summary>
		protected virtual void OnSelectedSeriesItemsChanged(SeriesViewerSelectedSeriesItemsChangedEventArgs e)
		{
			if (this._selectedSeriesItemsChanged != null)
				this._selectedSeriesItemsChanged(this, e);
		}

		/// <summary>
		/// Forwarder for series additions reported by Implementation.
		/// </summary>
		private void OnSeriesAdded(object sender, ChartSeriesEventArgs args)
		{
			this.OnSeriesAdded(args);
		}

		/// <summary>
		/// Invokes the SeriesAdded event
		/// </summary>
		protected virtual void OnSeriesAdded(ChartSeriesEventArgs e)
		{
			if (this._seriesAdded != null)
				this._seriesAdded(this, e);
		}

		/// <summary>
		/// Forwarder for series clicks.
		/// </summary>
		private void OnSeriesClick(object sender, DomainChartSeriesPointerEventArgs args)
		{
			this.OnSeriesClick(args);
		}

		/// <summary>
		/// Raises SeriesClick with this chart as sender when it has handlers.
		/// </summary>
		protected virtual void OnSeriesClick(DomainChartSeriesPointerEventArgs e)
		{
			if (this._seriesClick != null)
				this._seriesClick(this, e);
		}

		/// <summary>
		/// Forwarder for series pointer-down.
		/// </summary>
		private void OnSeriesPointerDown(object sender, DomainChartSeriesPointerEventArgs args)
		{
			this.OnSeriesPointerDown(args);
		}

		/// <summary>
		/// Raises SeriesPointerDown when it has handlers.
		/// </summary>
		protected virtual void OnSeriesPointerDown(DomainChartSeriesPointerEventArgs e)
		{
			if (this._seriesPointerDown != null)
				this._seriesPointerDown(this, e);
		}

		/// <summary>
		/// Forwarder for series pointer-enter.
		/// </summary>
		private void OnSeriesPointerEnter(object sender, DomainChartSeriesPointerEventArgs args)
		{
			this.OnSeriesPointerEnter(args);
		}

		/// <summary>
		/// Raises SeriesPointerEnter when it has handlers.
		/// </summary>
		protected virtual void OnSeriesPointerEnter(DomainChartSeriesPointerEventArgs e)
		{
			if (this._seriesPointerEnter != null)
				this._seriesPointerEnter(this, e);
		}

		/// <summary>
		/// Forwarder for series pointer-leave.
		/// </summary>
		private void OnSeriesPointerLeave(object sender, DomainChartSeriesPointerEventArgs args)
		{
			this.OnSeriesPointerLeave(args);
		}

		/// <summary>
		/// Raises SeriesPointerLeave when it has handlers.
		/// </summary>
		protected virtual void OnSeriesPointerLeave(DomainChartSeriesPointerEventArgs e)
		{
			if (this._seriesPointerLeave != null)
				this._seriesPointerLeave(this, e);
		}

		/// <summary>
		/// Forwarder for series pointer-move.
		/// </summary>
		private void OnSeriesPointerMove(object sender, DomainChartSeriesPointerEventArgs args)
		{
			this.OnSeriesPointerMove(args);
		}

		/// <summary>
		/// Raises SeriesPointerMove when it has handlers.
		/// </summary>
		protected virtual void OnSeriesPointerMove(DomainChartSeriesPointerEventArgs e)
		{
			if (this._seriesPointerMove != null)
				this._seriesPointerMove(this, e);
		}

		/// <summary>
		/// Forwarder for series pointer-up.
		/// </summary>
		private void OnSeriesPointerUp(object sender, DomainChartSeriesPointerEventArgs args)
		{
			this.OnSeriesPointerUp(args);
		}

		/// <summary>
		/// Raises SeriesPointerUp when it has handlers.
		/// </summary>
		protected virtual void OnSeriesPointerUp(DomainChartSeriesPointerEventArgs e)
		{
			if (this._seriesPointerUp != null)
				this._seriesPointerUp(this, e);
		}

		/// <summary>
		/// Forwarder for series removals reported by Implementation.
		/// </summary>
		private void OnSeriesRemoved(object sender, ChartSeriesEventArgs args)
		{
			this.OnSeriesRemoved(args);
		}

		/// <summary>
		/// Invokes the SeriesRemoved event
		/// </summary>
		protected virtual void OnSeriesRemoved(ChartSeriesEventArgs e)
		{
			if (this._seriesRemoved != null)
				this._seriesRemoved(this, e);
		}
		/// <summary>
		/// Returns how the owner tool should handle a given tool command of the target.
		/// </summary>
		/// <param name="command">The command that will be executed.</param>
		/// <returns>The state that indicates how the command should be handled.</returns>
		/// <remarks>Used by <see cref="Tool"/> objects to determine how they should execute a tool command.</remarks>
		public ToolCommandExecutionState OnToolCommandExecuting(ToolCommand command)
		{
			// The chart makes no decision of its own here; the returned state comes entirely from
			// Implementation.
			return this.Implementation.OnToolCommandExecuting(command);
		}

		/// <summary>
		/// Removes the given command availability changed listener.
		/// </summary>
		/// <param name="listener">The command availability changed listener to remove.</param>
		public void RemoveCommandAvailabilityListener(ICommandAvailabilityListener listener)
		{
			// Removal is handled by Implementation, which holds the listener registrations.
			this.Implementation.RemoveCommandAvailabilityListener(listener);
		}

		/// <summary>
		/// Removes the given command state changed listener.
		/// </summary>
		/// <param name="listener">The command state changed listener to remove.</param>
		public void RemoveCommandStateChangedListener(ICommandStateChangedListener listener)
		{
			// Like availability listeners, state-changed listeners are held and removed by
			// Implementation.
			this.Implementation.RemoveCommandStateChangedListener(listener);
		}

		/// <summary>
		/// Replays the entry transition through Implementation.
		/// </summary>
		public void ReplayTransitionIn()
		{
			this.Implementation.ReplayTransitionIn();
		}

		/// <summary>
		/// Resets the zoom level to 0%.
		/// </summary>
		public void ResetZoom()
		{
			// Passes straight through to Implementation, which resets the zoom itself.
			this.Implementation.ResetZoom();
		}

		/// <summary>
		/// Runs a setter while _innerPropertyBeingSet names the property being applied, then
		/// restores the previous name. For example, if the setter for "A" triggers SetInnerProperty
		/// for "B", the field reads "B" inside the inner call, "A" after it returns, and its
		/// earlier value once the outer call finishes.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamDomainChart
		{
			// Saving the old name instead of clearing it lets nested calls unwind to the outer
			// property rather than losing it.
			string oldPropertyName = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			try
			{
				setter.Invoke(d, newValue);
			}
			finally
			{
				// Restoring the name in finally keeps it correct even when the setter throws, so a
				// failed set does not leave a stale property name marked as in progress.
				d._innerPropertyBeingSet = oldPropertyName;
			}
		}

		/// <summary>
		/// Zooms the axes in.
		/// </summary>
		/// <param name="percentage">The percentage by which the zooming will be increased.</param>
		public void ZoomIn(double percentage)
		{
			// The percentage is passed to Implementation unchanged, with no range check at this
			// level.
			this.Implementation.ZoomIn(percentage);
		}

		/// <summary>
		/// Zooms the axes out.
		/// </summary>
		/// <param name="percentage">The percentage by which the zooming will be decreased.</param>
		public void ZoomOut(double percentage)
		{
			// The percentage is passed to Implementation unchanged, as in ZoomIn.
			this.Implementation.ZoomOut(percentage);
		}
	}
}
