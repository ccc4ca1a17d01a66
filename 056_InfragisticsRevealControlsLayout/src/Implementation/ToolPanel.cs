/*
 * Builds a toolbar-style panel of tool actions: it owns the action collection, turns user style
 * settings into resolved "Actual" values and pushes them to every action, and feeds the actions to
 * a ListPanel that sizes and draws the rows. Collection or item changes call QueueRefresh, which
 * runs DoRefresh once through the execution context. DoRefresh rebuilds the id, parent/child and
 * radio-channel maps, measures every action into a shared measurement context, and binds the list
 * as the list panel's source. The list panel then calls back for each row's height, width and
 * content, and each callback measures the action again. InitializeListPanel must run before
 * anything that touches _listPanel, such as sizing, RowHeight or ActualRowHeight.
 */
using Infragistics.Reveal.Controls.Layouts.ExportData;
using Infragistics.Reveal.Controls.Layouts.Grids.ExportData;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System;
using System.Collections.Specialized;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using System.Runtime.Versioning;
using Infragistics.Reveal;


namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	#region Class ToolPanel Definition
	/// <summary>
	/// Implementation object behind the XamToolPanel wrapper. It raises PropertyChanged for every
	/// style property and reacts to those changes in PropertyUpdatedOverride.
	/// </summary>
	[WpfWidget("XamToolPanel")]
	[Widget("ToolPanel")]
	[WidgetElement]
	[UwpWidget("XamToolPanel")]
	[WidgetDependencyProperty]
	[XamWrapper]
	[MainWidget("ToolPanel")]
	internal class ToolPanel : IWidgetInternalObject, INotifyPropertyChanged
	{
		/// <summary>
		/// The wrapper element, if one has been assigned. It is read by the interface getter below.
		/// </summary>
		internal XamToolPanel ExternalObject;
		
		#region Protected Methods

		/// <summary>
		/// Creates a wrapper bound to this panel. It then calls OnImplementation_PropertyChanged
		/// with an empty property name before returning the element.
		/// </summary>
		internal virtual XamToolPanel CreateExternalObject()
		{
			XamToolPanel element = new XamToolPanel(this);
			element.OnImplementation_PropertyChanged(String.Empty);
			return element;
		}

		#endregion
		
		#region IWidgetInternalObject Members
		/// <summary>
		/// Returns the assigned wrapper when there is one. Otherwise it calls CreateExternalObject,
		/// which builds a new element on that call.
		/// </summary>
		object IWidgetInternalObject.ExternalObject
		{
			get
			{
				return ExternalObject ?? CreateExternalObject();
			}
		}
		#endregion

		#region Properties
		/// <summary>
		/// The platform view. The constructor creates it with Model set to this panel, and theme
		/// defaults, container handling, sizing and orientation changes go through it.
		/// </summary>
		internal ToolPanelView View { get; set; }

		internal NativeUIGrid Grid { get; set; }

		internal object Owner { get; set; }

		/// <summary>
		/// Holds the context whose OnItemChanged events are re-raised as OnContextChanged.
		/// </summary>
		private ToolPanelContext _context;
		internal ToolPanelContext Context
		{
			get
			{
				return _context;
			}
			set
			{
				// Assigning the same instance returns early, so the handler is never attached
				// twice. A new instance is hooked only after the old one has been unhooked.
				if (value == _context) return;
				if (_context != null) _context.OnItemChanged -= OnContextItemChanged;
				_context = value;
				if (_context != null) _context.OnItemChanged += OnContextItemChanged;
			}
		}
		#endregion



		#region Methods
		private bool _ignoreSchemaChange;

		#endregion

		#region JavaScript Implementation

		#region SRProvider
		/// <summary>
		/// The list panel that lays out one row per action. It is null until InitializeListPanel is
		/// called.
		/// </summary>
		private ListPanel _listPanel;

		internal const string DEFAULT_FONT_NAME = "'Segoe UI', Verdana";
		/// <summary>
		/// Key used in _radioMap for radio actions whose Channel is null. A radio whose Channel is
		/// the literal text "null" therefore lands in the same group as those with no channel.
		/// </summary>
		internal const string DEFAULT_NULL_CHANNEL = "null";
		private SRProvider _sr;
		/// <summary>
		/// Created lazily on first read and given the "Layouts" bundle id. Later reads return the
		/// same instance.
		/// </summary>
		private SRProvider SRProvider
		{
			get
			{
				if (_sr == null)
				{
					_sr = new SRProvider();
					_sr.SetBundleId("Layouts");
				}
				return _sr;
			}
		}
		#endregion

		/// <summary>
		/// Shared context that DoRefresh fills with the largest icon and label spans over all
		/// actions. Vertical rows are drawn with it so that their columns line up.
		/// </summary>
		private ToolActionMeasurementContext _measurementContext = new ToolActionMeasurementContext();

		/// <summary>
		/// Wires the panel to its list panel. It forwards row updates and refreshes, and answers
		/// per-item size requests from the action measurements.
		/// </summary>
		internal void InitializeListPanel (ListPanel panel)
		{
			this._listPanel = panel;

			_listPanel.RowUpdating += _listPanel_RowUpdating;
			_listPanel.ContentRefreshed += _listPanel_ContentRefreshed;

			// The cast only holds while ToolPanelOrientation and ListPanelOrientation share
			// underlying values. PropertyUpdatedOverride uses the same cast when Orientation
			// changes.
			_listPanel.Orientation = (ListPanelOrientation)this.Orientation;
			// Turns on custom row heights before the height handler is attached. This lets each
			// row take the height computed in _listPanel_ItemHeightRequested instead of one fixed
			// height.
			this._listPanel.IsCustomRowHeightEnabled = true;
			this._listPanel.ItemHeightRequested += _listPanel_ItemHeightRequested;
			_listPanel.ItemWidthRequested += _listPanel_ItemWidthRequested;
		}

		#region ContentRefreshed
		/// <summary>
		/// Re-raises the list panel's refresh as this panel's ContentRefreshed event. It passes a
		/// new, empty argument object.
		/// </summary>
		private void _listPanel_ContentRefreshed(object sender, ListPanelContentRefreshedEventArgs args)
		{
			if (this.ContentRefreshed != null)
				this.ContentRefreshed(this, new ToolPanelContentRefreshedEventArgs());
		}
		#endregion

		#region ItemHeightRequested

		/// <summary>
		/// Measures the row's action on its own, using the current orientation and _maximumWidth,
		/// and reports its height.
		/// </summary>
		private void _listPanel_ItemHeightRequested(object sender, ListPanelTemplateHeightRequestedEventArgs args)
		{
			ToolAction action = (ToolAction)args.DataItem;
			ToolActionMeasurementContext itemMesurements = new ToolActionMeasurementContext();
			PopulateMeasurements(itemMesurements);
			action.CollectMeasurements(this, itemMesurements);

			// A hidden action gets height 0, so it takes no space in the list. A visible action
			// with a NaN DesiredHeight falls back to the list panel's ActualRowHeight. For
			// example, NaN with a row height of 28 gives 28.
			if(action.Visibility == System.Windows.Visibility.Visible)
			{
				if (!double.IsNaN(itemMesurements.DesiredHeight))
				{
					args.Height = itemMesurements.DesiredHeight;
				}
				else
				{
					args.Height = this._listPanel.ActualRowHeight;
				}
			}
			else
			{
				args.Height = 0;
			}
		}
		#endregion

		#region ItemWidthRequested

		/// <summary>
		/// Measures the row's action on its own, the same way as the height handler, and reports
		/// its width.
		/// </summary>
		private void _listPanel_ItemWidthRequested(object sender, ListPanelTemplateWidthRequestedEventArgs args)
		{
			ToolAction action = (ToolAction)args.DataItem;
			ToolActionMeasurementContext itemMesurements = new ToolActionMeasurementContext();
			PopulateMeasurements(itemMesurements);
			action.CollectMeasurements(this, itemMesurements);

			if (action.Visibility == System.Windows.Visibility.Visible)
			{
				// A visible action with a NaN DesiredWidth leaves args.Width untouched, so the
				// list panel keeps its own value. A hidden action is forced to 0.
				if (!double.IsNaN(itemMesurements.DesiredWidth))
				{
					args.Width = itemMesurements.DesiredWidth;
				}
			}
			else{
				args.Width = 0;
			}
		}
		#endregion

		#region RowUpdating
		/// <summary>
		/// Lets the action fill its row. The measurement context it receives depends on the
		/// orientation.
		/// </summary>
		private void _listPanel_RowUpdating(object sender, ListPanelTemplateItemUpdatingEventArgs args)
		{
			ToolAction action = (ToolAction)args.Model.RowObject;

			ListPanel panel = (ListPanel)sender;
			// Vertical rows share _measurementContext, so every row sees the same merged icon and
			// label spans. These spans are only current after DoRefresh has run.
			if (this.Orientation == ToolPanelOrientation.Vertical)
			{
				action.OnUpdatingRow(panel, this, args, this._measurementContext);
			}
			else if (this.Orientation == ToolPanelOrientation.Horizontal)
			{
				// Horizontal rows are measured one by one, so each item keeps its own width
				// instead of the shared maximum.
				ToolActionMeasurementContext itemMesurements = new ToolActionMeasurementContext();
				PopulateMeasurements(itemMesurements);
				action.CollectMeasurements(this, itemMesurements);
				action.OnUpdatingRow(panel, this, args, itemMesurements);
			}
		}
		#endregion

		#region INotifyPropertyChanged
		[WidgetHighFrequencyEvent]
		public event PropertyChangedEventHandler PropertyChanged;
		#endregion

		#region SizeChanged

		/// <summary>
		/// Records the new width as the available width for later measurements, queues a refresh,
		/// and passes the size to the list panel. It needs InitializeListPanel to have run first.
		/// </summary>
		internal void OnActualSizeChanged (System.Windows.Size size)
		{
			_maximumWidth = size.Width;

			QueueRefresh();
			_listPanel.NotifySizeChanged(size);
		
		}

		#endregion

		#region ContentRefreshed


		/// <summary>
		/// Occurs when the item was refreshed.
		/// </summary>
		public event ToolPanelContentRefreshedEventHandler ContentRefreshed;

		
		#endregion

		#region Actions
		/// <summary>
		/// Property name that PropertyUpdatedOverride matches to rewire collection and item
		/// handlers when the Actions instance is replaced.
		/// </summary>
		internal const string ActionsPropertyName = "Actions";

		[DontObfuscate]
		[WidgetDependencyProperty(false)]
		[LogicalChildren]
		[JsonAPITreatAsCollection]
		[TSSuppressWidgetMember]
		public ToolActionCollection Actions
		{
			get
			{
				return _actions;
			}
			// Internal set. Assigning a different instance makes PropertyUpdatedOverride unhook
			// the old collection and its items, hook the new ones, re-theme them and queue a
			// refresh.
			internal set
			{
				ToolActionCollection oldValue = _actions;
				_actions = value;
				if (oldValue != _actions)
				{
					this.OnPropertyChanged(ActionsPropertyName, oldValue, _actions);
				}
			}
		}
		#endregion

		#region ShowOnHover

		internal const string ShowOnHoverPropertyName = "ShowOnHover";
		/// <summary>
		/// Raises PropertyChanged only when the value actually flips. This panel keeps the value
		/// and does not act on it itself.
		/// </summary>
		public bool ShowOnHover
		{
			get
			{
				return _showOnHover;
			}
			set
			{
				bool oldValue = _showOnHover;
				_showOnHover = value;
				if (oldValue != _showOnHover)
				{
					this.OnPropertyChanged(ShowOnHoverPropertyName, oldValue, _showOnHover);
				}
			}
		}
		#endregion

		



		/// <summary>
		/// Created by the field initializer, so the Actions setter never runs for this first
		/// collection. The constructor therefore hooks its CollectionChanged directly.
		/// </summary>
		private ToolActionCollection _actions = new ToolActionCollection();
		private bool _showOnHover = true;
		/// <summary>
		/// Set when a DoRefresh is pending. It stops more queue entries and lets a queued DoRefresh
		/// skip itself when a synchronous refresh has already run.
		/// </summary>
		private bool _refreshQueued = false;
		/// <summary>
		/// Maps a parent action's Id to its child actions, in collection order. It is rebuilt by
		/// BuildRelationships.
		/// </summary>
		private Dictionary<string, List<ToolAction>> _childrenMap = new Dictionary<string, List<ToolAction>>();
		/// <summary>
		/// Maps a radio channel name to the radio actions in it. Null channels are stored under
		/// DEFAULT_NULL_CHANNEL.
		/// </summary>
		private Dictionary<string, List<ToolAction>> _radioMap = new Dictionary<string, List<ToolAction>>();
		/// <summary>
		/// Maps action Id to action. Actions with a null Id are left out, and for duplicate Ids the
		/// later action wins.
		/// </summary>
		private Dictionary<string, ToolAction> _actionMap = new Dictionary<string, ToolAction>();
		/// <summary>
		/// Width offered to actions as AvailableWidth. It stays unbounded until OnActualSizeChanged
		/// supplies the real width.
		/// </summary>
		private double _maximumWidth = double.PositiveInfinity;

		/// <summary>
		/// Hooks the initial collection, creates and initializes the view, then resolves every
		/// Actual style value once. At that point no user values are set, so the theme defaults
		/// apply.
		/// </summary>
		public ToolPanel()
		{
			Actions.CollectionChanged += Actions_CollectionChanged;
			View = new ToolPanelView()
			{
				Model = this
			};

			// Runs after Model is set, so the view can already reach this panel.
			View.OnInit();

			// Runs after the view exists, because the defaults for the cell and subtitle text
			// styles come from View.
			UpdateToolPanelTheme();
		}

		/// <summary>
		/// Keeps item wiring in step with the collection. Removed items are unhooked, cleaned up
		/// and detached. Added items are hooked and given this panel's execution context and owner.
		/// </summary>
		private void Actions_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			if (e.OldItems != null)
			{
				foreach (var item in e.OldItems)
				{
					if (item is INotifyPropertyChanged)
					{
						((INotifyPropertyChanged)item).PropertyChanged -= Item_propertyChanged;
					}
					((ToolAction)item).CleanUp();
					((ToolAction)item).ExecutionContext = null;
					((ToolAction)item).SetOwner(null);
				}
			}

			// Added items get the current ExecutionContext. If it is null at that moment, they are
			// later refreshed only through BuildRelationships setting the owner again.
			if (e.NewItems != null)
			{
				foreach (var item in e.NewItems)
				{
					if (item is INotifyPropertyChanged)
					{
						((INotifyPropertyChanged)item).PropertyChanged += Item_propertyChanged;
					}
					((ToolAction)item).ExecutionContext = this.ExecutionContext;
					((ToolAction)item).SetOwner(this);
				}
			}


			// Re-themes the whole tree, not just the added items, and then schedules a refresh and
			// notifies the view.
			UpdateTheme(Actions);

			OnActionsUpdated();
		}

		/// <summary>
		/// Handles the collection's reset notification. Each current item is detached while it is
		/// still in the list, because a reset reports no OldItems to the changed handler.
		/// </summary>
		private void Actions_CollectionResetting(object sender, EventArgs e)
		{
			for (var i = 0; i < Actions.Count; i++)
			{

				if (Actions[i] != null)
				{
					((INotifyPropertyChanged)Actions[i]).PropertyChanged -= Item_propertyChanged;
				}
				Actions[i].CleanUp();
				Actions[i].ExecutionContext = null;
				Actions[i].SetOwner(null);
			}
		}

		/// <summary>
		/// Schedules a deferred rebuild and tells the view right away that the actions changed.
		/// </summary>
		private void OnActionsUpdated()
		{
			QueueRefresh();
			View.OnActionsChanged();
		}

		/// <summary>
		/// Coalesces refresh requests. The first call sets the flag and enqueues DoRefresh, and
		/// later calls do nothing until it runs. ExecutionContext must be set before this is
		/// called.
		/// </summary>
		protected void QueueRefresh()
		{
			if (this._refreshQueued)
				return;

			this._refreshQueued = true;
			this.ExecutionContext.EnqueueAction(this.DoRefresh);
		}

		/// <summary>
		/// Runs a refresh now. Setting the flag first makes DoRefresh run and also makes any queued
		/// copy find the flag cleared and return.
		/// </summary>
		public void Refresh()
		{
			this._refreshQueued = true;
			this.DoRefresh();
		}


		/// <summary>
		/// Rebuilds state in a fixed order. First the maps, because actions may query children
		/// while they are measured. Then a fresh shared context, which MeasureAction merges every
		/// action into. Last, the list panel is bound.
		/// </summary>
		private void DoRefresh()
		{
			// A queued call that arrives after Refresh or FlushRefresh has already run finds the
			// flag cleared and does nothing.
			if (!this._refreshQueued)
				return;

			this._refreshQueued = false;

			BuildRelationships();

			ResetMeasurements();

			for (var i = 0; i < this._actions.Count; i++)
			{
				MeasureAction(this._actions[i]);
			}

			// Panel
			EnsureDataSource();

		}
		#region Relations

		/// <summary>
		/// Three passes over the actions. The first fills the id map. The second needs that
		/// finished map so a parent is found whether it comes before or after its child. The third
		/// groups radios by channel.
		/// </summary>
		private void BuildRelationships()
		{
			_childrenMap.Clear();
			_radioMap.Clear();
			_actionMap.Clear();
			for (var i = 0; i < this._actions.Count; i++)
			{
				// Sets the owner again on every refresh, so items that were added without an owner
				// are attached here.
				this._actions[i].SetOwner(this);
				if (this._actions[i].Id != null)
				{
					this._actionMap[this._actions[i].Id] = this._actions[i];
				}
			}

			// A child whose ParentId matches no known Id is left out of _childrenMap. The same
			// happens when ParentId is null.
			for (var i = 0; i < this._actions.Count; i++)
			{
				if (this._actions[i].ParentId != null &&
					_actionMap.ContainsKey(this._actions[i].ParentId))
				{
					if (!_childrenMap.ContainsKey(this._actions[i].ParentId))
					{
						_childrenMap[this._actions[i].ParentId] = new List<ToolAction>();
					}

					_childrenMap[this._actions[i].ParentId].Add(this._actions[i]);

				}
			}



			// Only actions of type Radio are cast to ToolActionRadio. A radio group is simply all
			// radios that share one channel string.
			for (var i = 0; i < this._actions.Count; i++)
			{
				if (this._actions[i].ToolActionType == ToolActionType.Radio)
				{
					string channel = ((ToolActionRadio)this._actions[i]).Channel;
					if (channel == null)
					{
						channel = DEFAULT_NULL_CHANNEL;
					}

					if (!_radioMap.ContainsKey(channel))
					{
						_radioMap[channel] = new List<ToolAction>();
					}

					_radioMap[channel].Add(this._actions[i]);
				}
			}

		}

		/// <summary>
		/// Answers from the maps built by the last refresh. Changes still waiting in the queue are
		/// not reflected yet. An action without an Id never has children.
		/// </summary>
		internal bool HasChildren(ToolAction action)
		{
			if (action.Id == null)
				return false;
			return this._childrenMap.ContainsKey(action.Id);
		}

		/// <summary>
		/// Returns null when the Id is unknown. The id must not be null, since
		/// Dictionary.ContainsKey throws on a null key.
		/// </summary>
		internal ToolAction GetAction(string id)
		{
			if (_actionMap.ContainsKey(id))
			{
				return _actionMap[id];
			}
			return null;
		}


		/// <summary>
		/// Returns the list held in the map itself, not a copy. It returns null when the action has
		/// no Id or no children.
		/// </summary>
		internal List<ToolAction> GetChildren(ToolAction action)
		{
			if (action.Id == null)
				return null;
			if (_childrenMap.ContainsKey(action.Id))
			{
				return _childrenMap[action.Id];
			}
			return null;
		}

		#endregion

		#region Measurements
		/// <summary>
		/// Measures one action with a fresh context. It also folds the action's icon and label
		/// spans into the shared context as a side effect, then returns the per-item result.
		/// </summary>
		private ToolActionMeasurementContext MeasureAction(ToolAction toolAction)
		{
			ToolActionMeasurementContext itemMesurements = new ToolActionMeasurementContext();
			PopulateMeasurements(itemMesurements);
			toolAction.CollectMeasurements(this, itemMesurements);
			MergeMeasurements(this._measurementContext, itemMesurements);
			return itemMesurements;
		}

		/// <summary>
		/// Seeds a context with the panel's orientation and current available width before an
		/// action adds its own figures.
		/// </summary>
		private void PopulateMeasurements(ToolActionMeasurementContext itemMesurements)
		{
			itemMesurements.Orientation = Orientation;
			itemMesurements.AvailableWidth = _maximumWidth;
		}

		/// <summary>
		/// Merges by taking the largest value, with NaN meaning "not reported". For example, the
		/// shared IconSpan goes NaN, then 16, then 24 for items reporting 16 and 24, and stays 24
		/// when an item reports NaN.
		/// </summary>
		private void MergeMeasurements(ToolActionMeasurementContext context, ToolActionMeasurementContext itemMesurements)
		{
			if (!double.IsNaN(itemMesurements.IconSpan))
			{
				if (double.IsNaN(context.IconSpan))
				{
					context.IconSpan = itemMesurements.IconSpan;
				}
				else
				{
					context.IconSpan = Math.Max(context.IconSpan, itemMesurements.IconSpan);
				}
			}

			if (!double.IsNaN(itemMesurements.LabelSpan))
			{
				if (double.IsNaN(context.LabelSpan))
				{
					context.LabelSpan = itemMesurements.LabelSpan;
				}
				else
				{
					context.LabelSpan = Math.Max(context.LabelSpan, itemMesurements.LabelSpan);
				}
			}
		}

		/// <summary>
		/// Replaces the shared context instead of clearing it. Spans from removed or shrunk actions
		/// would otherwise stay as stale maximums.
		/// </summary>
		private void ResetMeasurements()
		{
			this._measurementContext = new ToolActionMeasurementContext();
			this._measurementContext.Orientation = Orientation;
			this._measurementContext.AvailableWidth = _maximumWidth;
		}
		#endregion

		#region GetDesiredSize
		/// <summary>
		/// Computes the panel's natural size from per-action measurements. Because it calls
		/// MeasureAction, it also grows the shared spans as it goes.
		/// </summary>
		[UwpSuppressWidgetMember]
		[JsonAPISuppressWidgetMember]
		public Size GetDesiredSize()
		{
			double desiredWidth = 0;
			double desiredHeight = 0;
			// Vertical layout: the width is the largest DesiredWidth over every action, hidden
			// ones included. The height adds up the visible rows. For example, visible heights 30
			// and NaN with a row height of 28, plus one hidden row, give 58.
			if (Orientation == ToolPanelOrientation.Vertical)
			{
				for (var i = 0; i < Actions.Count; i++)
				{
					ToolActionMeasurementContext context = this.MeasureAction(this.Actions[i]);
					desiredWidth = Math.Max(context.DesiredWidth, desiredWidth);

					if (Actions[i].Visibility == Visibility.Visible)
					{

						if (!double.IsNaN(context.DesiredHeight))
						{
							desiredHeight += context.DesiredHeight;
						}
						else
						{
							desiredHeight += this.ActualRowHeight;
						}
					}
				}
			}
			else if (this.Orientation == ToolPanelOrientation.Horizontal)
			{
				// Horizontal layout: the width adds up the non-NaN widths of visible items, and
				// the height is the tallest visible item. For example, widths 40 and 60 with
				// heights 20 and NaN (row 28) give a size of 100 × 28.
				for (var i = 0; i < Actions.Count; i++)
				{
					ToolActionMeasurementContext context = this.MeasureAction(this.Actions[i]);
					if (Actions[i].Visibility == Visibility.Visible)
					{
						if (!double.IsNaN(context.DesiredWidth))
						{
							desiredWidth += context.DesiredWidth;
						}
					}

					if (Actions[i].Visibility == Visibility.Visible)
					{
						if (!double.IsNaN(context.DesiredHeight))
						{
							desiredHeight = Math.Max(desiredHeight, context.DesiredHeight);
						}
						else
						{
							desiredHeight = Math.Max(desiredHeight, this.ActualRowHeight);
						}
					}
				}
			}

			return new Size(desiredWidth, desiredHeight);
		}
		#endregion

		/// <summary>
		/// Assigns the source only when the instance differs, so a refresh does not rebind the list
		/// panel each time with the same collection.
		/// </summary>
		private void EnsureDataSource()
		{
			if(this._listPanel.ItemsSource != this.Actions)
			{
				this._listPanel.ItemsSource = this.Actions;
			}
		}

		/// <summary>
		/// Runs a pending refresh now instead of waiting for the queue, then has the list panel
		/// flush its own pending work. This order lets the list panel see the rebuilt maps and
		/// measurements.
		/// </summary>
		internal void FlushRefresh()
		{
			if (_refreshQueued)
			{
				DoRefresh();
			}

			if (this._listPanel != null)
			{
				this._listPanel.FlushRefresh();
			}
		}

		/// <summary>
		/// Asks the list panel to lay out again. It does nothing before InitializeListPanel has
		/// run.
		/// </summary>
		internal void RefreshLayout()
		{
			if (this._listPanel != null)
			{
				this._listPanel.RefreshLayout();
			}
		}

		/// <summary>
		/// Deselects the other radios in the toolAction's channel by calling ExclusiveSelect on
		/// each one whose Id differs. A radio with the same Id as toolAction, including a null Id,
		/// is skipped.
		/// </summary>
		internal void RadioSelectExclusive(ToolAction toolAction) {

			string channel = ((ToolActionRadio)toolAction).Channel;
			if (channel == null ) {
				channel = DEFAULT_NULL_CHANNEL;
			}

			string id = ((ToolActionRadio)toolAction).Id;
			// The group comes from the last BuildRelationships. A radio added since then is not
			// yet in any channel list.
			if (_radioMap != null && _radioMap.ContainsKey(channel) ) {
				for (var i = 0; i < _radioMap[channel].Count; i++)
				{
					if (_radioMap[channel][i].Id != id)
					{
						((ToolActionRadio)_radioMap[channel][i]).ExclusiveSelect();
					}
				}
			}
		}
		#endregion


		/// <summary>
		/// Any item property change schedules a refresh, except ExecutionContext. That property is
		/// assigned by this class itself, so assigning it does not trigger a refresh.
		/// </summary>
		private void Item_propertyChanged(object sender, PropertyChangedEventArgs e)
		{
			if (e.PropertyName == "ExecutionContext")
				return;
			this.OnActionsUpdated();
		}

		/// <summary>
		/// Calls CleanUp on each top-level action but leaves them in the collection and still
		/// hooked.
		/// </summary>
		private void CleanUpActions()
		{
			for (var i = 0; i < Actions.Count; i++)
			{
				Actions[i].CleanUp();
			}
		}


		/// <summary>
		/// Unhooks item change handlers and clears each action's ExecutionContext, for use before
		/// the collection is emptied. Owners and the collection handlers stay in place.
		/// </summary>
		internal void PreActionsClear()
		{
			for (var i = 0; i < Actions.Count; i++)
			{
				if (Actions[i] != null)
				{
					((INotifyPropertyChanged)Actions[i]).PropertyChanged -= Item_propertyChanged;
				}
				Actions[i].ExecutionContext = null;
			}
		}
		#region NotifySizeChanged
		/// <summary>
		/// Forwards the new size to the view, which handles platform sizing.
		/// </summary>
		[SuppressWidgetMember]
		[DontObfuscate]
		public void NotifySizeChanged(Size size)
		{
			View.NotifySizeChanged(size);
		}
		#endregion

		#region ProvideContainer
		/// <summary>
		/// Passing null detaches the view from its container. UpdateBackground only applies colour
		/// while a container is present.
		/// </summary>
		public void ProvideContainer(object container)
		{
			View.OnContainerProvided(container);
		}
		#endregion

		#region Destroy
		/// <summary>
		/// Tear-down: detaches from the container first, then cleans up every top-level action.
		/// </summary>
		[SuppressWidgetMember]
		[DontObfuscate]
		public void Destroy()
		{
			ProvideContainer(null);
			CleanUpActions();
		}
		#endregion


		#region Dimensions


		#region CellTextStyle

		/// <summary>
		/// Property name that triggers a full theme recompute. ActualCellTextStyle then falls back
		/// to the view's default when this is null.
		/// </summary>
		internal const string CellTextStylePropertyName = "CellTextStyle";

		[WidgetDefaultString("null")]
		[WidgetFontProperty("Cell", "text", "Verdana", 13, false, false)]
		public FontInfo CellTextStyle
		{
			get
			{
				return _cellTextStyle;
			}
			set
			{
				FontInfo oldValue = _cellTextStyle;
				_cellTextStyle = value;
				if (oldValue != _cellTextStyle)
				{
					this.OnPropertyChanged(CellTextStylePropertyName, oldValue, _cellTextStyle);
				}
			}
		}
		private FontInfo _cellTextStyle = null;
		#endregion

		#region ActualCellTextStyle

		internal const string ActualCellTextStylePropertyName = "ActualCellTextStyle";

		/// <summary>
		/// Resolved cell font, set only by UpdateToolPanelTheme. Its change re-themes all actions.
		/// </summary>
		[SuppressWidgetMember]
		public FontInfo ActualCellTextStyle
		{
			get
			{
				return _actualCellTextStyle;
			}
			private set
			{
				FontInfo oldValue = _actualCellTextStyle;
				_actualCellTextStyle = value;
				if (oldValue != _actualCellTextStyle)
				{
					this.OnPropertyChanged(ActualCellTextStylePropertyName, oldValue, _actualCellTextStyle);
				}
			}
		}
		private FontInfo _actualCellTextStyle = null;
		#endregion

		#region ActualSubtitleTextStyle

		/// <summary>
		/// Resolved subtitle font, produced by UpdateToolPanelTheme from SubtitleTextStyle or the
		/// view default.
		/// </summary>
		internal const string ActualSubtitleTextStylePropertyName = "ActualSubtitleTextStyle";

		[SuppressWidgetMember]
		public FontInfo ActualSubtitleTextStyle
		{
			get
			{
				return _actualSubtitleTextStyle;
			}
			internal set
			{
				FontInfo oldValue = _actualSubtitleTextStyle;
				_actualSubtitleTextStyle = value;
	
				if (oldValue != _actualSubtitleTextStyle)
				{
					this.OnPropertyChanged(ActualSubtitleTextStylePropertyName, oldValue, _actualSubtitleTextStyle);
				}
			}
		}
		private FontInfo _actualSubtitleTextStyle = null;
		#endregion

		#region SubtitleTextStyle

		internal const string SubtitleTextStylePropertyName = "SubtitleTextStyle";

		[WidgetDefaultString("null")]
		[WidgetFontProperty("Subtitle", "text", "Verdana", 10, false, false)]
		public FontInfo SubtitleTextStyle
		{
			get
			{
				return _subtitleTextStyle;
			}
			set
			{
				FontInfo oldValue = _subtitleTextStyle;
				_subtitleTextStyle = value;

				if (oldValue != _subtitleTextStyle)
				{
					this.OnPropertyChanged(SubtitleTextStylePropertyName, oldValue, _subtitleTextStyle);
				}
			}
		}
		private FontInfo _subtitleTextStyle = null;
		#endregion


		/// <summary>
		/// Uses the user's cell style when it is set, otherwise asks the view for its default. It
		/// does not read ActualCellTextStyle.
		/// </summary>
		internal FontInfo GetFont()
		{
			if (this.CellTextStyle == null)
				return this.View.GetDefaultCellTextStyle();
			return this.CellTextStyle;
		}
		#endregion

		#region PropertyChanged

		/// <summary>
		/// Raises PropertyChanged first, so listeners see the new value, and then runs the internal
		/// reaction. Every style setter goes through here only when its value actually changed.
		/// </summary>
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			if (PropertyChanged != null)
			{
				PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}

			PropertyUpdatedOverride(propertyName, oldValue, newValue);
		}

		/// <summary>
		/// Sends each changed property to its reaction. User-facing style inputs recompute the
		/// Actual values. Actual values re-theme the action tree. The resolved background goes to
		/// the native wrapper. Orientation and Actions rewire the list panel or the collection.
		/// </summary>
		protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			switch (propertyName)
			{
				// Each input here recomputes all Actual values. Each Actual value that changes as
				// a result comes back through the second group and re-themes the actions.
				case BaseThemePropertyName:
				case TextColorPropertyName:
				case BackgroundColorPropertyName:
				case SubmenuBackgroundColorPropertyName:
				case GroupHeaderTextColorPropertyName:
				case GroupHeaderBackgroundColorPropertyName:
				case SeparatorBackgroundColorPropertyName:
				case HoverBackgroundColorPropertyName:
				case IconFillPropertyName:
				case IconStrokePropertyName:
				case ToolTipTextColorPropertyName:
				case ToolTipBackgroundColorPropertyName:
				case ToolTipCornerRadiusPropertyName:
				case ToolTipElevationPropertyName:
				case SeparatorHorizontalPaddingLeftPropertyName:
				case SeparatorHorizontalPaddingRightPropertyName:
				case SeparatorHorizontalPaddingTopPropertyName:
				case SeparatorHorizontalPaddingBottomPropertyName:
				case SeparatorVerticalPaddingLeftPropertyName:
				case SeparatorVerticalPaddingRightPropertyName:
				case SeparatorVerticalPaddingTopPropertyName:
				case SeparatorVerticalPaddingBottomPropertyName:
				case CellTextStylePropertyName:
				case HighlightRadiusPropertyName:
				case HighlightWidthPropertyName:
				case HighlightColorPropertyName:
				case UncheckedBackgroundColorPropertyName:
				case UncheckedBorderColorPropertyName:
				case CheckedBackgroundColorPropertyName:
				case CheckedBorderColorPropertyName:
				case SubtitleTextColorPropertyName:
				case GroupHeaderSubtitleTextColorPropertyName:
				case SubtitleTextStylePropertyName:
				case DropdownDelayPropertyName:
					UpdateToolPanelTheme();
					break;

				// Resolved values are pushed down the whole action tree. One recompute can
				// therefore walk the tree once per changed value.
				case ActualTextColorPropertyName:
				case ActualIconFillPropertyName:
				case ActualIconStrokePropertyName:
				case ActualSubmenuBackgroundColorPropertyName:
				case ActualGroupHeaderTextColorPropertyName:
				case ActualGroupHeaderBackgroundColorPropertyName:
				case ActualSeparatorBackgroundColorPropertyName:
				case ActualHoverBackgroundColorPropertyName:
				case ActualToolTipTextColorPropertyName:
				case ActualToolTipBackgroundColorPropertyName:
				case ActualToolTipCornerRadiusPropertyName:
				case ActualToolTipElevationPropertyName:
				case ActualSeparatorHorizontalPaddingLeftPropertyName:
				case ActualSeparatorHorizontalPaddingRightPropertyName:
				case ActualSeparatorHorizontalPaddingTopPropertyName:
				case ActualSeparatorHorizontalPaddingBottomPropertyName:
				case ActualSeparatorVerticalPaddingLeftPropertyName:
				case ActualSeparatorVerticalPaddingRightPropertyName:
				case ActualSeparatorVerticalPaddingTopPropertyName:
				case ActualSeparatorVerticalPaddingBottomPropertyName:
				case ActualCellTextStylePropertyName:
				case ActualHighlightRadiusPropertyName:
				case ActualHighlightWidthPropertyName:
				case ActualHighlightColorPropertyName:
				case ActualUncheckedBackgroundColorPropertyName:
				case ActualUncheckedBorderColorPropertyName:
				case ActualCheckedBackgroundColorPropertyName:
				case ActualCheckedBorderColorPropertyName:
				case ActualSubtitleTextColorPropertyName:
				case ActualGroupHeaderSubtitleTextColorPropertyName:
				case ActualSubtitleTextStylePropertyName:
				case ActualDropdownDelayPropertyName:
					UpdateTheme(Actions);
					break;

				// The background alone goes to the native wrapper instead of to the actions.
				case ActualBackgroundColorPropertyName:
					UpdateBackground();
					break;

				// Ignored until the list panel exists. InitializeListPanel reads Orientation
				// itself, so the value is still applied later.
				case OrientationPropertyName:
					if (_listPanel != null)
					{
						_listPanel.Orientation = (ListPanelOrientation)Orientation;
						View.OnOrientationChanged();
					}
					break;

				// Unhooks the old collection and its items before hooking the new ones, so the old
				// collection's events no longer reach this panel.
				case ActionsPropertyName:
					if (oldValue != null)
					{
						ToolActionCollection oldActions = (ToolActionCollection)oldValue;
						oldActions.CollectionChanged -= Actions_CollectionChanged;
						oldActions.CollectionResetting -= Actions_CollectionResetting;
						foreach (ToolAction action in oldActions)
						{
							if (action != null)
							{
								((INotifyPropertyChanged)action).PropertyChanged -= Item_propertyChanged;
							}
							action.ExecutionContext = null;
							action.SetOwner(null);
						}
					}

					// Items in the new collection get this panel's context and owner right away.
					// Later additions go through Actions_CollectionChanged.
					if (newValue != null)
					{
						ToolActionCollection newActions = (ToolActionCollection)newValue;
						newActions.CollectionChanged += Actions_CollectionChanged;
						newActions.CollectionResetting += Actions_CollectionResetting;
						foreach (ToolAction action in newActions)
						{
							if (action != null)
							{
								((INotifyPropertyChanged)action).PropertyChanged += Item_propertyChanged;
							}
							action.ExecutionContext = this.ExecutionContext;
							action.SetOwner(this);
						}
					}

					// Re-themes the new tree and queues a rebuild of the maps and measurements.
					UpdateTheme(Actions);
					QueueRefresh();
					break;
			}
		}
		#endregion

		#region Theme

		/// <summary>
		/// Resolves each Actual style value: the user's value when set (non-null, or non-NaN for
		/// numbers), otherwise a default picked by whether the base theme is dark and whether
		/// separators get a horizontal inset.
		/// </summary>
		private void UpdateToolPanelTheme()
		{
			bool isDarkTheme;
			bool hasSeparatorHorizontalInset;
			// Light and classic themes get light colours and no separator inset. Material and
			// Fluent light get light colours with an inset. Material and Fluent dark get dark
			// colours with an inset.
			switch (BaseTheme)
			{
				case BaseControlTheme.Default:
				case BaseControlTheme.LightTheme:
				case BaseControlTheme.ClassicLight:
					isDarkTheme = false;
					hasSeparatorHorizontalInset = false;
					break;
				case BaseControlTheme.MaterialLight:
				case BaseControlTheme.FluentLight:
					isDarkTheme = false;
					hasSeparatorHorizontalInset = true;
					break;
				case BaseControlTheme.MaterialDark:
				case BaseControlTheme.FluentDark:
					isDarkTheme = true;
					hasSeparatorHorizontalInset = true;
					break;
				// Any other BaseTheme returns early, so every Actual value keeps whatever it held
				// before.
				default:
					return;
			}

			// Each assignment goes through a private setter. It raises PropertyChanged and
			// re-themes actions only if the resulting brush is a different reference.
			ActualTextColor = TextColor ?? (isDarkTheme ? BrushUtil.FromArgb(255, 255, 255, 255) : BrushUtil.FromArgb(255, 24, 29, 31));
			ActualSubtitleTextColor = SubtitleTextColor ?? (isDarkTheme ? BrushUtil.FromArgb(102, 255, 255, 255) : BrushUtil.FromArgb(102, 24, 29, 31));
			ActualDisabledTextColor = DisabledTextColor ?? (isDarkTheme ? BrushUtil.FromArgb(102, 255, 255, 255) : BrushUtil.FromArgb(102, 0, 0, 0));
			ActualBackgroundColor = BackgroundColor ?? (isDarkTheme ? BrushUtil.FromArgb(255, 55, 63, 86) : BrushUtil.FromArgb(255, 255, 255, 255));
			ActualSubmenuBackgroundColor = SubmenuBackgroundColor ?? (isDarkTheme ? BrushUtil.FromArgb(255, 55, 63, 86) : BrushUtil.FromArgb(255, 255, 255, 255));
			ActualGroupHeaderBackgroundColor = GroupHeaderBackgroundColor ?? (isDarkTheme ? BrushUtil.FromArgb(255, 44, 50, 70) : BrushUtil.FromArgb(255, 237, 239, 245));
			ActualGroupHeaderTextColor = GroupHeaderTextColor ?? (isDarkTheme ? BrushUtil.FromArgb(255, 255, 255, 255) : BrushUtil.FromArgb(255, 142, 143, 147));
			ActualGroupHeaderSubtitleTextColor = GroupHeaderSubtitleTextColor ?? (isDarkTheme ? BrushUtil.FromArgb(102, 255, 255, 255) : BrushUtil.FromArgb(102, 142, 143, 147));
			ActualSeparatorBackgroundColor = SeparatorBackgroundColor ?? (isDarkTheme ? BrushUtil.FromArgb(255, 44, 50, 70) : BrushUtil.FromArgb(255, 237, 239, 245));
			// The group header separator default is the same brush for dark and light themes.
			ActualGroupHeaderSeparatorBackgroundColor = GroupHeaderSeparatorBackgroundColor ?? BrushUtil.FromArgb(25, 0, 0, 0);
			ActualHoverBackgroundColor = HoverBackgroundColor ?? (isDarkTheme ? BrushUtil.FromArgb(25, 105, 136, 255) : BrushUtil.FromArgb(51, 178, 191, 220));
			ActualToolTipTextColor = ToolTipTextColor ?? (isDarkTheme ? BrushUtil.FromArgb(255, 255, 255, 255) : BrushUtil.FromArgb(255, 0, 0, 0));
			ActualIconFill = IconFill ?? (isDarkTheme ? BrushUtil.FromArgb(255, 255, 255, 255) : BrushUtil.FromArgb(255, 0, 0, 0));
			ActualIconStroke = IconStroke ?? (isDarkTheme ? BrushUtil.FromArgb(255, 255, 255, 255) : BrushUtil.FromArgb(255, 0, 0, 0));
			ActualToolTipBackgroundColor = ToolTipBackgroundColor ?? (isDarkTheme ? BrushUtil.FromArgb(255, 44, 50, 70) : BrushUtil.FromArgb(255, 237, 239, 245));
			// Numeric inputs use NaN for "not set". For example, a NaN ToolTipCornerRadius
			// resolves to 8, while an explicit 0 is kept as 0.
			ActualToolTipCornerRadius = double.IsNaN(ToolTipCornerRadius) ? 8 : ToolTipCornerRadius;
			ActualToolTipElevation = double.IsNaN(ToolTipElevation) ? 4 : ToolTipElevation;
			ActualSeparatorVerticalPaddingLeft = double.IsNaN(SeparatorVerticalPaddingLeft) ? 0 : SeparatorVerticalPaddingLeft;
			ActualSeparatorVerticalPaddingRight = double.IsNaN(SeparatorVerticalPaddingRight) ? 0 : SeparatorVerticalPaddingRight;
			ActualSeparatorVerticalPaddingTop = double.IsNaN(SeparatorVerticalPaddingTop) ? 0 : SeparatorVerticalPaddingTop;
			ActualSeparatorVerticalPaddingBottom = double.IsNaN(SeparatorVerticalPaddingBottom) ? 0 : SeparatorVerticalPaddingBottom;
			// The left and right separator padding defaults to 5 converted by
			// DeviceUtils.ToPixelUnits, but only for inset themes, and to 0 otherwise. Top and
			// bottom always default to 10 converted the same way.
			ActualSeparatorHorizontalPaddingLeft = !double.IsNaN(SeparatorHorizontalPaddingLeft) ? SeparatorHorizontalPaddingLeft : (hasSeparatorHorizontalInset ? DeviceUtils.ToPixelUnits(5) : 0);
			ActualSeparatorHorizontalPaddingRight = !double.IsNaN(SeparatorHorizontalPaddingRight) ? SeparatorHorizontalPaddingRight : (hasSeparatorHorizontalInset ? DeviceUtils.ToPixelUnits(5) : 0);
			ActualSeparatorHorizontalPaddingTop = !double.IsNaN(SeparatorHorizontalPaddingTop) ? SeparatorHorizontalPaddingTop : DeviceUtils.ToPixelUnits(10);
			ActualSeparatorHorizontalPaddingBottom = !double.IsNaN(SeparatorHorizontalPaddingBottom) ? SeparatorHorizontalPaddingBottom : DeviceUtils.ToPixelUnits(10);
			// Font defaults come from the view, so View must already exist when this runs, as the
			// constructor ensures.
			ActualCellTextStyle = CellTextStyle ?? View.GetDefaultCellTextStyle();
			ActualSubtitleTextStyle = SubtitleTextStyle ?? View.GetDefaultSubtitleTextStyle();
			ActualHighlightColor = HighlightColor ?? BrushUtil.FromArgb(255, 110, 137, 247);
			ActualHighlightRadius = double.IsNaN(HighlightRadius) ? 6 : HighlightRadius;
			ActualHighlightWidth = double.IsNaN(HighlightWidth) ? 1 : HighlightWidth;
			ActualMenuArrowStroke = MenuArrowStroke ?? (isDarkTheme ? BrushUtil.FromArgb(255, 255, 255, 255) : BrushUtil.FromArgb(255, 0, 0, 0));
			// The checked and unchecked colours have no theme default here. A null user value
			// stays null in the Actual value.
			ActualUncheckedBackgroundColor = UncheckedBackgroundColor;
			ActualUncheckedBorderColor = UncheckedBorderColor;
			ActualCheckedBackgroundColor = CheckedBackgroundColor;
			ActualCheckedBorderColor = CheckedBorderColor;
			// -1 is the "not set" value for the delay and resolves to 500. Any other value,
			// including 0, is used as given.
			ActualDropdownDelay = DropdownDelay == -1 ? 500 : DropdownDelay;
		}

		/// <summary>
		/// Depth-first walk: each action re-themes itself, then its own nested Actions are walked
		/// the same way.
		/// </summary>
		private void UpdateTheme(ToolActionCollection actions)
		{
			for (var i = 0; i < actions.Count; i++)
			{
				actions[i].UpdateTheme();
				UpdateTheme(actions[i].Actions);
			}
		}

		/// <summary>
		/// Applies the resolved background to the view's wrapper only while a container has been
		/// provided.
		/// </summary>
		private void UpdateBackground()
		{
			if (View.Container != null)
			{
				NativeUI.SetBackgroundColor(View.Wrapper, ActualBackgroundColor);
			}
		}

		#region BaseTheme

		internal const string BaseThemePropertyName = "BaseTheme";

		/// <summary>
		/// Starts at the enum's default value. This value decides which branch UpdateToolPanelTheme
		/// takes.
		/// </summary>
		private BaseControlTheme _baseTheme;
		public BaseControlTheme BaseTheme
		{
			get
			{
				return _baseTheme;
			}
			set
			{
				BaseControlTheme oldValue = _baseTheme;
				_baseTheme = value;
				if (oldValue != _baseTheme)
				{
					this.OnPropertyChanged(BaseThemePropertyName, oldValue, value);
				}
			}
		}

		#endregion

		#region BackgroundColor

		internal const string BackgroundColorPropertyName = "BackgroundColor";

		private Brush _BackgroundColor;
		public Brush BackgroundColor
		{
			get
			{
				return _BackgroundColor;
			}
			set
			{
				var oldValue = _BackgroundColor;
				_BackgroundColor = value;
				if (oldValue != _BackgroundColor)
				{
					this.OnPropertyChanged(BackgroundColorPropertyName, oldValue, value);
				}
			}
		}
		#endregion

		#region ActualBackgroundColor

		internal const string ActualBackgroundColorPropertyName = "ActualBackgroundColor";
		private Brush _actualBackgroundColor;
		public Brush ActualBackgroundColor
		{
			get
			{
				return _actualBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualBackgroundColor;
				_actualBackgroundColor = value;
				if (oldValue != _actualBackgroundColor)
				{
					this.OnPropertyChanged(ActualBackgroundColorPropertyName, oldValue, _actualBackgroundColor);
				}
			}
		}
		#endregion

		#region SubmenuBackgroundColor

		internal const string SubmenuBackgroundColorPropertyName = "SubmenuBackgroundColor";

		private Brush _submenuBackgroundColor;
		public Brush SubmenuBackgroundColor
		{
			get
			{
				return _submenuBackgroundColor;
			}
			set
			{
				var oldValue = _submenuBackgroundColor;
				_submenuBackgroundColor = value;
				if (oldValue != _submenuBackgroundColor)
				{
					this.OnPropertyChanged(SubmenuBackgroundColorPropertyName, oldValue, _submenuBackgroundColor);
				}
			}
		}
		#endregion

		#region ActualSubmenuBackgroundColor

		internal const string ActualSubmenuBackgroundColorPropertyName = "ActualSubmenuBackgroundColor";

		private Brush _actualSubmenuBackgroundColor;
		public Brush ActualSubmenuBackgroundColor
		{
			get
			{
				return _actualSubmenuBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualSubmenuBackgroundColor;
				_actualSubmenuBackgroundColor = value;
				if (oldValue != _actualSubmenuBackgroundColor)
				{
					this.OnPropertyChanged(ActualSubmenuBackgroundColorPropertyName, oldValue, _actualSubmenuBackgroundColor);
				}
			}
		}
		#endregion




		#region GroupHeaderBackgroundColor

		internal const string GroupHeaderBackgroundColorPropertyName = "GroupHeaderBackgroundColor";

		private Brush _groupHeaderBackgroundColor;
		public Brush GroupHeaderBackgroundColor
		{
			get
			{
				return _groupHeaderBackgroundColor;
			}
			set
			{
				var oldValue = _groupHeaderBackgroundColor;
				_groupHeaderBackgroundColor = value;
				if (oldValue != _groupHeaderBackgroundColor)
				{
					this.OnPropertyChanged(GroupHeaderBackgroundColorPropertyName, oldValue, _groupHeaderBackgroundColor);
				}
			}
		}
		#endregion

		#region ActualGroupHeaderBackgroundColor
		internal const string ActualGroupHeaderBackgroundColorPropertyName = "ActualGroupHeaderBackgroundColor";

		private Brush _actualGroupHeaderBackgroundColor;
		public Brush ActualGroupHeaderBackgroundColor
		{
			get
			{
				return _actualGroupHeaderBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualGroupHeaderBackgroundColor;
				_actualGroupHeaderBackgroundColor = value;
				if (oldValue != _actualGroupHeaderBackgroundColor)
				{
					this.OnPropertyChanged(ActualGroupHeaderBackgroundColorPropertyName, oldValue, _actualGroupHeaderBackgroundColor);
				}
			}
		}
		#endregion

		#region SeparatorBackgroundColor

		internal const string SeparatorBackgroundColorPropertyName = "SeparatorBackgroundColor";

		private Brush _separatorBackgroundColor;
		public Brush SeparatorBackgroundColor
		{
			get
			{
				return _separatorBackgroundColor;
			}
			set
			{
				var oldValue = _separatorBackgroundColor;
				_separatorBackgroundColor = value;
				if (oldValue != _separatorBackgroundColor)
				{
					this.OnPropertyChanged(SeparatorBackgroundColorPropertyName, oldValue, _separatorBackgroundColor);
				}
			}
		}
		#endregion

		#region ActualSeparatorBackgroundColor

		internal const string ActualSeparatorBackgroundColorPropertyName = "ActualSeparatorBackgroundColor";

		private Brush _actualSeparatorBackgroundColor;
		public Brush ActualSeparatorBackgroundColor
		{
			get
			{
				return _actualSeparatorBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualSeparatorBackgroundColor;
				_actualSeparatorBackgroundColor = value;
				if (oldValue != _actualSeparatorBackgroundColor)
				{
					this.OnPropertyChanged(ActualSeparatorBackgroundColorPropertyName, oldValue, _actualSeparatorBackgroundColor);
				}
			}
		}
		#endregion

		#region GroupHeaderSeparatorBackgroundColor

		internal const string GroupHeaderSeparatorBackgroundColorPropertyName = "GroupHeaderSeparatorBackgroundColor";

		private Brush _groupHeaderSeparatorBackgroundColor;
		public Brush GroupHeaderSeparatorBackgroundColor
		{
			get
			{
				return _groupHeaderSeparatorBackgroundColor;
			}
			set
			{
				var oldValue = _groupHeaderSeparatorBackgroundColor;
				_groupHeaderSeparatorBackgroundColor = value;
				if (oldValue != _groupHeaderSeparatorBackgroundColor)
				{
					this.OnPropertyChanged(GroupHeaderSeparatorBackgroundColorPropertyName, oldValue, _groupHeaderSeparatorBackgroundColor);
				}
			}
		}
		#endregion

		#region ActualGroupHeaderSeparatorBackgroundColor

		internal const string ActualGroupHeaderSeparatorBackgroundColorPropertyName = "ActualGroupHeaderSeparatorBackgroundColor";

		private Brush _actualGroupHeaderSeparatorBackgroundColor;
		public Brush ActualGroupHeaderSeparatorBackgroundColor
		{
			get
			{
				return _actualGroupHeaderSeparatorBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualGroupHeaderSeparatorBackgroundColor;
				_actualGroupHeaderSeparatorBackgroundColor = value;
				if (oldValue != _actualGroupHeaderSeparatorBackgroundColor)
				{
					this.OnPropertyChanged(ActualGroupHeaderSeparatorBackgroundColorPropertyName, oldValue, _actualGroupHeaderSeparatorBackgroundColor);
				}
			}
		}
		#endregion

		#region HoverBackgroundColor

		internal const string HoverBackgroundColorPropertyName = "HoverBackgroundColor";

		private Brush _hoverBackgroundColor;
		public Brush HoverBackgroundColor
		{
			get
			{
				return _hoverBackgroundColor;
			}
			set
			{
				var oldValue = _hoverBackgroundColor;
				_hoverBackgroundColor = value;
				if (oldValue != _hoverBackgroundColor)
				{
					this.OnPropertyChanged(HoverBackgroundColorPropertyName, oldValue, _hoverBackgroundColor);
				}
			}
		}
		#endregion

		#region ActualHoverBackgroundColor

		internal const string ActualHoverBackgroundColorPropertyName = "ActualHoverBackgroundColor";

		private Brush _actualHoverBackgroundColor;
		public Brush ActualHoverBackgroundColor
		{
			get
			{
				return _actualHoverBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualHoverBackgroundColor;
				_actualHoverBackgroundColor = value;
				if (oldValue != _actualHoverBackgroundColor)
				{
					this.OnPropertyChanged(ActualHoverBackgroundColorPropertyName, oldValue, _actualHoverBackgroundColor);
				}
			}
		}
		#endregion

		#region TextColor

		internal const string TextColorPropertyName = "TextColor";

		/// <summary>
		/// Backing field for TextColor. It is internal rather than private, so code elsewhere in
		/// the assembly can read or write it without raising PropertyChanged.
		/// </summary>
		internal Brush _textColor;
		public Brush TextColor
		{
			get
			{
				return _textColor;
			}
			set
			{
				var oldValue = _textColor;
				_textColor = value;
				if (oldValue != _textColor)
				{
					this.OnPropertyChanged(TextColorPropertyName, oldValue, _textColor);
				}
			}
		}
		#endregion

		#region ActualTextColor

		internal const string ActualTextColorPropertyName = "ActualTextColor";

		private Brush _actualTextColor;
		public Brush ActualTextColor
		{
			get
			{
				return _actualTextColor;
			}
			private set
			{
				Brush oldValue = _actualTextColor;
				_actualTextColor = value;
				if (oldValue != _actualTextColor)
				{
					this.OnPropertyChanged(ActualTextColorPropertyName, oldValue, _actualTextColor);
				}
			}
		}
		#endregion

		#region ActulSubtitleTextColor

		internal const string ActualSubtitleTextColorPropertyName = "ActualSubtitleTextColor";

		private Brush _actualSubtitleTextColor;
		public Brush ActualSubtitleTextColor
		{
			get
			{
				return _actualSubtitleTextColor;
			}
			private set
			{
				Brush oldValue = _actualSubtitleTextColor;
				_actualSubtitleTextColor = value;
				if (oldValue != _actualSubtitleTextColor)
				{
					this.OnPropertyChanged(ActualSubtitleTextColorPropertyName, oldValue, _actualSubtitleTextColor);
				}
			}
		}
		#endregion

		#region SubtitleTextColor

		internal const string SubtitleTextColorPropertyName = "SubtitleTextColor";

		private Brush _subtitleTextColor;
		public Brush SubtitleTextColor
		{
			get
			{
				return _subtitleTextColor;
			}
			set
			{
				var oldValue = _subtitleTextColor;
				_subtitleTextColor = value;
				if (oldValue != _subtitleTextColor)
				{
					this.OnPropertyChanged(SubtitleTextColorPropertyName, oldValue, _subtitleTextColor);
				}
			}
		}
		#endregion

		#region DisabledTextColor

		internal const string DisabledTextColorPropertyName = "DisabledTextColor";

		internal Brush _disabledTextColor;
		public Brush DisabledTextColor
		{
			get
			{
				return _disabledTextColor;
			}
			set
			{
				var oldValue = _disabledTextColor;
				_disabledTextColor = value;
				if (oldValue != _disabledTextColor)
				{
					this.OnPropertyChanged(DisabledTextColorPropertyName, oldValue, _disabledTextColor);
				}
			}
		}
		#endregion

		#region ActualDisabledTextColor

		internal const string ActualDisabledTextColorPropertyName = "ActualDisabledTextColor";

		private Brush _actualDisabledTextColor;
		public Brush ActualDisabledTextColor
		{
			get
			{
				return _actualDisabledTextColor;
			}
			private set
			{
				Brush oldValue = _actualDisabledTextColor;
				_actualDisabledTextColor = value;
				if (oldValue != _actualDisabledTextColor)
				{
					this.OnPropertyChanged(ActualDisabledTextColorPropertyName, oldValue, _actualDisabledTextColor);
				}
			}
		}
		#endregion

		#region GroupHeaderTextColor

		internal const string GroupHeaderTextColorPropertyName = "GroupHeaderTextColor";

		private Brush _groupHeaderTextColor;
		public Brush GroupHeaderTextColor
		{
			get
			{
				return _groupHeaderTextColor;
			}
			set
			{
				var oldValue = _groupHeaderTextColor;
				_groupHeaderTextColor = value;
				if (oldValue != _groupHeaderTextColor)
				{
					this.OnPropertyChanged(GroupHeaderTextColorPropertyName, oldValue, _groupHeaderTextColor);
				}
			}
		}
		#endregion

		#region ActualGroupHeaderTextColor

		internal const string ActualGroupHeaderTextColorPropertyName = "ActualGroupHeaderTextColor";

		private Brush _actualGroupHeaderTextColor;
		public Brush ActualGroupHeaderTextColor
		{
			get
			{
				return _actualGroupHeaderTextColor;
			}
			private set
			{
				Brush oldValue = _actualGroupHeaderTextColor;
				_actualGroupHeaderTextColor = value;
				if (oldValue != _actualGroupHeaderTextColor)
				{
					this.OnPropertyChanged(ActualGroupHeaderTextColorPropertyName, oldValue, _actualGroupHeaderTextColor);
				}
			}
		}
		#endregion

		#region GroupHeaderSubtitleTextColor

		internal const string GroupHeaderSubtitleTextColorPropertyName = "GroupHeaderSubtitleTextColor";

		private Brush _groupHeaderSubtitleTextColor;
		public Brush GroupHeaderSubtitleTextColor
		{
			get
			{
				return _groupHeaderSubtitleTextColor;
			}
			set
			{
				var oldValue = _groupHeaderSubtitleTextColor;
				_groupHeaderSubtitleTextColor = value;
				if (oldValue != _groupHeaderSubtitleTextColor)
				{
					this.OnPropertyChanged(GroupHeaderSubtitleTextColorPropertyName, oldValue, _groupHeaderSubtitleTextColor);
				}
			}
		}
		#endregion

		#region ActualGroupHeaderSubtitleTextColor

		internal const string ActualGroupHeaderSubtitleTextColorPropertyName = "ActualGroupHeaderSubtitleTextColor";

		private Brush _actualGroupHeaderSubtitleTextColor;
		public Brush ActualGroupHeaderSubtitleTextColor
		{
			get
			{
				return _actualGroupHeaderSubtitleTextColor;
			}
			private set
			{
				Brush oldValue = _actualGroupHeaderSubtitleTextColor;
				_actualGroupHeaderSubtitleTextColor = value;
				if (oldValue != _actualGroupHeaderSubtitleTextColor)
				{
					this.OnPropertyChanged(ActualGroupHeaderSubtitleTextColorPropertyName, oldValue, _actualGroupHeaderSubtitleTextColor);
				}
			}
		}
		#endregion

		#region ToolTipTextColor

		internal const string ToolTipTextColorPropertyName = "ToolTipTextColor";

		private Brush _toolTipTextColor;
		public Brush ToolTipTextColor
		{
			get
			{
				return _toolTipTextColor;
			}
			set
			{
				var oldValue = _toolTipTextColor;
				_toolTipTextColor = value;
				if (oldValue != _toolTipTextColor)
				{
					this.OnPropertyChanged(ToolTipTextColorPropertyName, oldValue, _toolTipTextColor);
				}
			}
		}
		#endregion

		#region ActualToolTipTextColor

		internal const string ActualToolTipTextColorPropertyName = "ActualToolTipTextColor";

		private Brush _actualToolTipTextColor;
		public Brush ActualToolTipTextColor
		{
			get
			{
				return _actualToolTipTextColor;
			}
			private set
			{
				Brush oldValue = _actualToolTipTextColor;
				_actualToolTipTextColor = value;
				if (oldValue != _actualToolTipTextColor)
				{
					this.OnPropertyChanged(ActualToolTipTextColorPropertyName, oldValue, _actualToolTipTextColor);
				}
			}
		}
		#endregion

		#region ToolTipBackgroundColor

		internal const string ToolTipBackgroundColorPropertyName = "ToolTipBackgroundColor";

		private Brush _toolTipBackgroundColor;
		public Brush ToolTipBackgroundColor
		{
			get
			{
				return _toolTipBackgroundColor;
			}
			set
			{
				var oldValue = _toolTipBackgroundColor;
				_toolTipBackgroundColor = value;
				if (oldValue != _toolTipBackgroundColor)
				{
					this.OnPropertyChanged(ToolTipBackgroundColorPropertyName, oldValue, _toolTipBackgroundColor);
				}
			}
		}
		#endregion

		#region ActualToolTipBackgroundColor

		internal const string ActualToolTipBackgroundColorPropertyName = "ActualToolTipBackgroundColor";

		private Brush _actualToolTipBackgroundColor;
		public Brush ActualToolTipBackgroundColor
		{
			get
			{
				return _actualToolTipBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualToolTipBackgroundColor;
				_actualToolTipBackgroundColor = value;
				if (oldValue != _actualToolTipBackgroundColor)
				{
					this.OnPropertyChanged(ActualToolTipBackgroundColorPropertyName, oldValue, _actualToolTipBackgroundColor);
				}
			}
		}
		#endregion

		#region ToolTipCornerRadius

		internal const string ToolTipCornerRadiusPropertyName = "ToolTipCornerRadius";

		/// <summary>
		/// NaN means "not set". Because NaN never equals itself, assigning NaN again still counts
		/// as a change and raises PropertyChanged.
		/// </summary>
		private double _toolTipCornerRadius = double.NaN;
		public double ToolTipCornerRadius
		{
			get
			{
				return _toolTipCornerRadius;
			}
			set
			{
				double oldValue = _toolTipCornerRadius;
				_toolTipCornerRadius = value;
				if (oldValue != _toolTipCornerRadius)
				{
					this.OnPropertyChanged(ToolTipCornerRadiusPropertyName, oldValue, _toolTipCornerRadius);
				}
			}
		}
		#endregion

		#region ActualToolTipCornerRadius

		internal const string ActualToolTipCornerRadiusPropertyName = "ActualToolTipCornerRadius";

		private double _actualToolTipCornerRadius = double.NaN;
		public double ActualToolTipCornerRadius
		{
			get
			{
				return _actualToolTipCornerRadius;
			}
			private set
			{
				double oldValue = _actualToolTipCornerRadius;
				_actualToolTipCornerRadius = value;
				if (oldValue != _actualToolTipCornerRadius)
				{
					this.OnPropertyChanged(ActualToolTipCornerRadiusPropertyName, oldValue, _actualToolTipCornerRadius);
				}
			}
		}
		#endregion

		#region ToolTipElevation

		internal const string ToolTipElevationPropertyName = "ToolTipElevation";

		private double _toolTipElevation = double.NaN;
		public double ToolTipElevation
		{
			get
			{
				return _toolTipElevation;
			}
			set
			{
				double oldValue = _toolTipElevation;
				_toolTipElevation = value;
				if (oldValue != _toolTipElevation)
				{
					this.OnPropertyChanged(ToolTipElevationPropertyName, oldValue, _toolTipElevation);
				}
			}
		}
		#endregion

		#region ActualToolTipElevation

		internal const string ActualToolTipElevationPropertyName = "ActualToolTipElevation";

		private double _actualToolTipElevation = double.NaN;
		public double ActualToolTipElevation
		{
			get
			{
				return _actualToolTipElevation;
			}
			private set
			{
				double oldValue = _actualToolTipElevation;
				_actualToolTipElevation = value;
				if (oldValue != _actualToolTipElevation)
				{
					this.OnPropertyChanged(ActualToolTipElevationPropertyName, oldValue, _actualToolTipElevation);
				}
			}
		}
		#endregion




		#region IconFill

		internal const string IconFillPropertyName = "IconFill";

		private Brush _iconFill;
		public Brush IconFill
		{
			get
			{
				return _iconFill;
			}
			set
			{
				var oldValue = _iconFill;
				_iconFill = value;
				if (oldValue != _iconFill)
				{
					this.OnPropertyChanged(IconFillPropertyName, oldValue, _iconFill);
				}
			}
		}
		#endregion

		#region ActualIconFill

		internal const string ActualIconFillPropertyName = "ActualIconFill";

		private Brush _actualIconFill;
		public Brush ActualIconFill
		{
			get
			{
				return _actualIconFill;
			}
			private set
			{
				Brush oldValue = _actualIconFill;
				_actualIconFill = value;
				if (oldValue != _actualIconFill)
				{
					this.OnPropertyChanged(ActualIconFillPropertyName, oldValue, _actualIconFill);
				}
			}
		}
		#endregion

		#region IconStroke

		internal const string IconStrokePropertyName = "IconStroke";

		private Brush _iconStroke;
		public Brush IconStroke
		{
			get
			{
				return _iconStroke;
			}
			set
			{
				var oldValue = _iconStroke;
				_iconStroke = value;
				if (oldValue != _iconStroke)
				{
					this.OnPropertyChanged(IconStrokePropertyName, oldValue, _iconStroke);
				}
			}
		}
		#endregion

		#region ActualIconStroke

		internal const string ActualIconStrokePropertyName = "ActualIconStroke";

		private Brush _actualIconStroke;
		public Brush ActualIconStroke
		{
			get
			{
				return _actualIconStroke;
			}
			private set
			{
				Brush oldValue = _actualIconStroke;
				_actualIconStroke = value;
				if (oldValue != _actualIconStroke)
				{
					this.OnPropertyChanged(ActualIconStrokePropertyName, oldValue, _actualIconStroke);
				}
			}
		}
		#endregion





		#region SeparatorVerticalPaddingLeft

		internal const string SeparatorVerticalPaddingLeftPropertyName = "SeparatorVerticalPaddingLeft";

		private double _separatorVerticalPaddingLeft = double.NaN;
		public double SeparatorVerticalPaddingLeft
		{
			get
			{
				return _separatorVerticalPaddingLeft;
			}
			set
			{
				double oldValue = _separatorVerticalPaddingLeft;
				_separatorVerticalPaddingLeft = value;
				if (oldValue != _separatorVerticalPaddingLeft)
				{
					this.OnPropertyChanged(SeparatorVerticalPaddingLeftPropertyName, oldValue, _separatorVerticalPaddingLeft);
				}
			}
		}
		#endregion

		#region ActualSeparatorVerticalPaddingLeft
		internal const string ActualSeparatorVerticalPaddingLeftPropertyName = "ActualSeparatorVerticalPaddingLeft";

		private double _actualSeparatorVerticalPaddingLeft = double.NaN;
		public double ActualSeparatorVerticalPaddingLeft
		{
			get
			{
				return _actualSeparatorVerticalPaddingLeft;
			}
			private set
			{
				double oldValue = _actualSeparatorVerticalPaddingLeft;
				_actualSeparatorVerticalPaddingLeft = value;
				if (oldValue != _actualSeparatorVerticalPaddingLeft)
				{
					this.OnPropertyChanged(ActualSeparatorVerticalPaddingLeftPropertyName, oldValue, _actualSeparatorVerticalPaddingLeft);
				}
			}
		}
		#endregion

		#region SeparatorVerticalPaddingRight

		internal const string SeparatorVerticalPaddingRightPropertyName = "SeparatorVerticalPaddingRight";

		private double _separatorVerticalPaddingRight = double.NaN;
		public double SeparatorVerticalPaddingRight
		{
			get
			{
				return _separatorVerticalPaddingRight;
			}
			set
			{
				double oldValue = _separatorVerticalPaddingRight;
				_separatorVerticalPaddingRight = value;
				if (oldValue != _separatorVerticalPaddingRight)
				{
					this.OnPropertyChanged(SeparatorVerticalPaddingRightPropertyName, oldValue, _separatorVerticalPaddingRight);
				}
			}
		}
		#endregion

		#region ActualSeparatorVerticalPaddingRight
		internal const string ActualSeparatorVerticalPaddingRightPropertyName = "ActualSeparatorVerticalPaddingRight";

		private double _actualSeparatorVerticalPaddingRight = double.NaN;
		public double ActualSeparatorVerticalPaddingRight
		{
			get
			{
				return _actualSeparatorVerticalPaddingRight;
			}
			private set
			{
				double oldValue = _actualSeparatorVerticalPaddingRight;
				_actualSeparatorVerticalPaddingRight = value;
				if (oldValue != _actualSeparatorVerticalPaddingRight)
				{
					this.OnPropertyChanged(ActualSeparatorVerticalPaddingRightPropertyName, oldValue, _actualSeparatorVerticalPaddingRight);
				}
			}
		}
		#endregion

		#region SeparatorVerticalPaddingTop

		internal const string SeparatorVerticalPaddingTopPropertyName = "SeparatorVerticalPaddingTop";

		private double _separatorVerticalPaddingTop = double.NaN;
		public double SeparatorVerticalPaddingTop
		{
			get
			{
				return _separatorVerticalPaddingTop;
			}
			set
			{
				double oldValue = _separatorVerticalPaddingTop;
				_separatorVerticalPaddingTop = value;
				if (oldValue != _separatorVerticalPaddingTop)
				{
					this.OnPropertyChanged(SeparatorVerticalPaddingTopPropertyName, oldValue, _separatorVerticalPaddingTop);
				}
			}
		}
		#endregion

		#region ActualSeparatorVerticalPaddingTop

		internal const string ActualSeparatorVerticalPaddingTopPropertyName = "ActualSeparatorVerticalPaddingTop";

		private double _actualSeparatorVerticalPaddingTop = double.NaN;
		public double ActualSeparatorVerticalPaddingTop
		{
			get
			{
				return _actualSeparatorVerticalPaddingTop;
			}
			private set
			{
				double oldValue = _actualSeparatorVerticalPaddingTop;
				_actualSeparatorVerticalPaddingTop = value;
				if (oldValue != _actualSeparatorVerticalPaddingTop)
				{
					this.OnPropertyChanged(ActualSeparatorVerticalPaddingTopPropertyName, oldValue, _actualSeparatorVerticalPaddingTop);
				}
			}
		}
		#endregion

		#region SeparatorVerticalPaddingBottom

		internal const string SeparatorVerticalPaddingBottomPropertyName = "SeparatorVerticalPaddingBottom";

		private double _separatorVerticalPaddingBottom = double.NaN;
		public double SeparatorVerticalPaddingBottom
		{
			get
			{
				return _separatorVerticalPaddingBottom;
			}
			set
			{
				double oldValue = _separatorVerticalPaddingBottom;
				_separatorVerticalPaddingBottom = value;
				if (oldValue != _separatorVerticalPaddingBottom)
				{
					this.OnPropertyChanged(SeparatorVerticalPaddingBottomPropertyName, oldValue, _separatorVerticalPaddingBottom);
				}
			}
		}
		#endregion

		#region ActualSeparatorVerticalPaddingBottom

		internal const string ActualSeparatorVerticalPaddingBottomPropertyName = "ActualSeparatorVerticalPaddingBottom";

		private double _actualSeparatorVerticalPaddingBottom = double.NaN;
		public double ActualSeparatorVerticalPaddingBottom
		{
			get
			{
				return _actualSeparatorVerticalPaddingBottom;
			}
			private set
			{
				double oldValue = _actualSeparatorVerticalPaddingBottom;
				_actualSeparatorVerticalPaddingBottom = value;
				if (oldValue != _actualSeparatorVerticalPaddingBottom)
				{
					this.OnPropertyChanged(ActualSeparatorVerticalPaddingBottomPropertyName, oldValue, _actualSeparatorVerticalPaddingBottom);
				}
			}
		}
		#endregion

		#region SeparatorHorizontalPaddingLeft

		internal const string SeparatorHorizontalPaddingLeftPropertyName = "SeparatorHorizontalPaddingLeft";

		private double _separatorHorizontalPaddingLeft = double.NaN;
		public double SeparatorHorizontalPaddingLeft
		{
			get
			{
				return _separatorHorizontalPaddingLeft;
			}
			set
			{
				double oldValue = _separatorHorizontalPaddingLeft;
				_separatorHorizontalPaddingLeft = value;
				if (oldValue != _separatorHorizontalPaddingLeft)
				{
					this.OnPropertyChanged(SeparatorHorizontalPaddingLeftPropertyName, oldValue, _separatorHorizontalPaddingLeft);
				}
			}
		}
		#endregion

		#region ActualSeparatorHorizontalPaddingLeft
		internal const string ActualSeparatorHorizontalPaddingLeftPropertyName = "ActualSeparatorHorizontalPaddingLeft";

		private double _actualSeparatorHorizontalPaddingLeft = double.NaN;
		public double ActualSeparatorHorizontalPaddingLeft
		{
			get
			{
				return _actualSeparatorHorizontalPaddingLeft;
			}
			private set
			{
				double oldValue = _actualSeparatorHorizontalPaddingLeft;
				_actualSeparatorHorizontalPaddingLeft = value;
				if (oldValue != _actualSeparatorHorizontalPaddingLeft)
				{
					this.OnPropertyChanged(ActualSeparatorHorizontalPaddingLeftPropertyName, oldValue, _actualSeparatorHorizontalPaddingLeft);
				}
			}
		}
		#endregion

		#region SeparatorHorizontalPaddingRight

		internal const string SeparatorHorizontalPaddingRightPropertyName = "SeparatorHorizontalPaddingRight";

		private double _separatorHorizontalPaddingRight = double.NaN;
		public double SeparatorHorizontalPaddingRight
		{
			get
			{
				return _separatorHorizontalPaddingRight;
			}
			set
			{
				double oldValue = _separatorHorizontalPaddingRight;
				_separatorHorizontalPaddingRight = value;
				if (oldValue != _separatorHorizontalPaddingRight)
				{
					this.OnPropertyChanged(SeparatorHorizontalPaddingRightPropertyName, oldValue, _separatorHorizontalPaddingRight);
				}
			}
		}
		#endregion

		#region ActualSeparatorHorizontalPaddingRight
		internal const string ActualSeparatorHorizontalPaddingRightPropertyName = "ActualSeparatorHorizontalPaddingRight";

		private double _actualSeparatorHorizontalPaddingRight = double.NaN;
		public double ActualSeparatorHorizontalPaddingRight
		{
			get
			{
				return _actualSeparatorHorizontalPaddingRight;
			}
			private set
			{
				double oldValue = _actualSeparatorHorizontalPaddingRight;
				_actualSeparatorHorizontalPaddingRight = value;
				if (oldValue != _actualSeparatorHorizontalPaddingRight)
				{
					this.OnPropertyChanged(ActualSeparatorHorizontalPaddingRightPropertyName, oldValue, _actualSeparatorHorizontalPaddingRight);
				}
			}
		}
		#endregion

		#region SeparatorHorizontalPaddingTop

		internal const string SeparatorHorizontalPaddingTopPropertyName = "SeparatorHorizontalPaddingTop";

		private double _separatorHorizontalPaddingTop = double.NaN;
		public double SeparatorHorizontalPaddingTop
		{
			get
			{
				return _separatorHorizontalPaddingTop;
			}
			set
			{
				double oldValue = _separatorHorizontalPaddingTop;
				_separatorHorizontalPaddingTop = value;
				if (oldValue != _separatorHorizontalPaddingTop)
				{
					this.OnPropertyChanged(SeparatorHorizontalPaddingTopPropertyName, oldValue, _separatorHorizontalPaddingTop);
				}
			}
		}
		#endregion

		#region ActualSeparatorHorizontalPaddingTop

		internal const string ActualSeparatorHorizontalPaddingTopPropertyName = "ActualSeparatorHorizontalPaddingTop";

		private double _actualSeparatorHorizontalPaddingTop = double.NaN;
		public double ActualSeparatorHorizontalPaddingTop
		{
			get
			{
				return _actualSeparatorHorizontalPaddingTop;
			}
			private set
			{
				double oldValue = _actualSeparatorHorizontalPaddingTop;
				_actualSeparatorHorizontalPaddingTop = value;
				if (oldValue != _actualSeparatorHorizontalPaddingTop)
				{
					this.OnPropertyChanged(ActualSeparatorHorizontalPaddingTopPropertyName, oldValue, _actualSeparatorHorizontalPaddingTop);
				}
			}
		}
		#endregion

		#region SeparatorHorizontalPaddingBottom

		internal const string SeparatorHorizontalPaddingBottomPropertyName = "SeparatorHorizontalPaddingBottom";

		private double _separatorHorizontalPaddingBottom = double.NaN;
		public double SeparatorHorizontalPaddingBottom
		{
			get
			{
				return _separatorHorizontalPaddingBottom;
			}
			set
			{
				double oldValue = _separatorHorizontalPaddingBottom;
				_separatorHorizontalPaddingBottom = value;
				if (oldValue != _separatorHorizontalPaddingBottom)
				{
					this.OnPropertyChanged(SeparatorHorizontalPaddingBottomPropertyName, oldValue, _separatorHorizontalPaddingBottom);
				}
			}
		}
		#endregion

		#region ActualSeparatorHorizontalPaddingBottom

		internal const string ActualSeparatorHorizontalPaddingBottomPropertyName = "ActualSeparatorHorizontalPaddingBottom";

		private double _actualSeparatorHorizontalPaddingBottom = double.NaN;
		public double ActualSeparatorHorizontalPaddingBottom
		{
			get
			{
				return _actualSeparatorHorizontalPaddingBottom;
			}
			private set
			{
				double oldValue = _actualSeparatorHorizontalPaddingBottom;
				_actualSeparatorHorizontalPaddingBottom = value;
				if (oldValue != _actualSeparatorHorizontalPaddingBottom)
				{
					this.OnPropertyChanged(ActualSeparatorHorizontalPaddingBottomPropertyName, oldValue, _actualSeparatorHorizontalPaddingBottom);
				}
			}
		}
		#endregion
		#endregion

		#region Orientation

		internal const string OrientationPropertyName = "Orientation";

		/// <summary>
		/// Static default read once by each new instance's field initializer. Changing it affects
		/// only panels created afterwards.
		/// </summary>
		internal static ToolPanelOrientation DefaultOrientation;

		private ToolPanelOrientation _Orientation = DefaultOrientation;
		public ToolPanelOrientation Orientation
		{
			get
			{
				return _Orientation;
			}
			set
			{
				var oldValue = _Orientation;
				_Orientation = value;
				if (oldValue != _Orientation)
				{
					this.OnPropertyChanged(OrientationPropertyName, oldValue, value);
				}
			}
		}
		#endregion

		#region OnToolExecuted

		/// <summary>
		/// Raises OnCommand for the executed action first. For a radio action it then deselects the
		/// others in its channel, so handlers run before that happens.
		/// </summary>
		internal void OnToolCommandExecuting(ToolAction toolAction, ToolCommandEventArgs args)
		{
			if (OnCommand != null)
			{
				OnCommand(this, args);
			}

			if (toolAction.ToolActionType == ToolActionType.Radio)
			{
				this.RadioSelectExclusive(toolAction);
			}


		}

		/// <summary>
		/// The command of the action was executed.
		/// </summary>
		public event ToolCommandEventHandler OnCommand;
		#endregion





		#region RowHeight

		/// <summary>
		/// Stored on the list panel rather than in this class. It needs InitializeListPanel to have
		/// run before it is read or set.
		/// </summary>
		[TreatAsDP]
		[WidgetDefaultNumber(-1)]
		public int RowHeight
		{
			get
			{
				return this._listPanel.RowHeight;
			}
			set
			{
				this._listPanel.RowHeight = value;
			}
		}

		/// <summary>
		/// Row height as resolved by the list panel. Measurements use it as the fallback height for
		/// actions that report NaN.
		/// </summary>
		public double ActualRowHeight
		{
			get
			{
				return this._listPanel.ActualRowHeight;
			}
		}

		#endregion
		#region Highlight

		#region HighlightWidth
		internal const string HighlightWidthPropertyName = "HighlightWidth";
		public double HighlightWidth
		{
			get
			{
				return _highlightWidth;
			}
			set
			{
				var oldValue = _highlightWidth;
				_highlightWidth = value;
				if (oldValue != _highlightWidth)
				{
					this.OnPropertyChanged(HighlightWidthPropertyName, oldValue, _highlightWidth);
				}
			}
		}
		private double _highlightWidth = double.NaN;

		/// <summary>
		/// Protected setter, set by UpdateToolPanelTheme from HighlightWidth, with 1 when that is
		/// NaN.
		/// </summary>
		public double ActualHighlightWidth
		{
			get
			{
				return _actualHighlightWidth;
			}
			protected set
			{
				var oldValue = _actualHighlightWidth;
				_actualHighlightWidth = value;
				if (oldValue != _actualHighlightWidth)
				{
					this.OnPropertyChanged(ActualHighlightWidthPropertyName, oldValue, _actualHighlightWidth);
				}
			}
		}

		internal const string ActualHighlightWidthPropertyName = "ActualHighlightWidth";
		private double _actualHighlightWidth = double.NaN;


		#endregion

		#region HighlightRadius

		internal const string HighlightRadiusPropertyName = "HighlightRadius";
		public double HighlightRadius
		{
			get
			{
				return _highlightRadius;
			}
			set
			{
				var oldValue = _highlightRadius;
				_highlightRadius = value;
				if (oldValue != _highlightRadius)
				{
					this.OnPropertyChanged(HighlightRadiusPropertyName, oldValue, _highlightRadius);
				}
			}
		}
		private double _highlightRadius = double.NaN;

		public double ActualHighlightRadius
		{
			get
			{
				return _actualHighlightRadius;
			}
			protected set
			{
				var oldValue = _actualHighlightRadius;
				_actualHighlightRadius = value;
				if (oldValue != _actualHighlightRadius)
				{
					this.OnPropertyChanged(ActualHighlightRadiusPropertyName, oldValue, _actualHighlightRadius);
				}
			}
		}

		internal const string ActualHighlightRadiusPropertyName = "ActualHighlightRadius";
		private double _actualHighlightRadius = double.NaN;

		#endregion

		#region HighlightColor

		internal const string HighlightColorPropertyName = "HighlightColor";

		private Brush _highlightColor;
		public Brush HighlightColor
		{
			get
			{
				return _highlightColor;
			}
			set
			{
				var oldValue = _highlightColor;
				_highlightColor = value;
				if (oldValue != _highlightColor)
				{
					this.OnPropertyChanged(HighlightColorPropertyName, oldValue, _highlightColor);
				}
			}
		}

		public Brush ActualHighlightColor
		{
			get
			{
				return _actualHighlightColor;
			}
			protected set
			{
				var oldValue = _actualHighlightColor;
				_actualHighlightColor = value;
				if (oldValue != _actualHighlightColor)
				{
					this.OnPropertyChanged(ActualHighlightColorPropertyName, oldValue, _actualHighlightColor);
				}
			}
		}

		internal const string ActualHighlightColorPropertyName = "ActualHighlightColor";
		private Brush _actualHighlightColor;

		#endregion
		#endregion

		#region MenuArrowStroke
		/// <summary>
		/// Gets or sets the color that will be used for the stroke of the decoration arrow
		/// that appears for items which have an associated dropdown.
		/// </summary>
		internal const string MenuArrowStrokePropertyName = "MenuArrowStroke";

		private Brush _menuArrowStroke;
		public Brush MenuArrowStroke
		{
			get
			{
				return _menuArrowStroke;
			}
			set
			{
				var oldValue = _menuArrowStroke;
				_menuArrowStroke = value;
				if (oldValue != _menuArrowStroke)
				{
					this.OnPropertyChanged(MenuArrowStrokePropertyName, oldValue, _menuArrowStroke);
				}
			}
		}
		
		public Brush ActualMenuArrowStroke
		{
			get
			{
				return _actualMenuArrowStroke;
			}
			protected set
			{
				var oldValue = _actualMenuArrowStroke;
				_actualMenuArrowStroke = value;
				if (oldValue != _actualMenuArrowStroke)
				{
					this.OnPropertyChanged(ActualMenuArrowStrokePropertyName, oldValue, _actualMenuArrowStroke);
				}
			}
		}
		/// <summary>
		/// Gets the value that will be used for the stroke of the decoration arrow
		/// that appears for items which have an associated dropdown.
		/// </summary>
		internal const string ActualMenuArrowStrokePropertyName = "ActualMenuArrowStroke";

		private Brush _actualMenuArrowStroke;
		#endregion

		#region Unchecked Line

		#region UncheckedBackgroundColor

		internal const string UncheckedBackgroundColorPropertyName = "UncheckedBackgroundColor";

		private Brush _uncheckedBackgroundColor;
		public Brush UncheckedBackgroundColor
		{
			get
			{
				return _uncheckedBackgroundColor;
			}
			set
			{
				var oldValue = _uncheckedBackgroundColor;
				_uncheckedBackgroundColor = value;
				if (oldValue != _uncheckedBackgroundColor)
				{
					this.OnPropertyChanged(UncheckedBackgroundColorPropertyName, oldValue, _uncheckedBackgroundColor);
				}
			}
		}
		#endregion

		#region ActualUncheckedBackgroundColor

		internal const string ActualUncheckedBackgroundColorPropertyName = "ActualUncheckedBackgroundColor";

		private Brush _actualUncheckedBackgroundColor;
		public Brush ActualUncheckedBackgroundColor
		{
			get
			{
				return _actualUncheckedBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualUncheckedBackgroundColor;
				_actualUncheckedBackgroundColor = value;
				if (oldValue != _actualUncheckedBackgroundColor)
				{
					this.OnPropertyChanged(ActualUncheckedBackgroundColorPropertyName, oldValue, _actualUncheckedBackgroundColor);
				}
			}
		}
		#endregion


		#region CheckedBackgroundColor

		internal const string CheckedBackgroundColorPropertyName = "CheckedBackgroundColor";

		private Brush _checkedBackgroundColor;
		public Brush CheckedBackgroundColor
		{
			get
			{
				return _checkedBackgroundColor;
			}
			set
			{
				var oldValue = _checkedBackgroundColor;
				_checkedBackgroundColor = value;
				if (oldValue != _checkedBackgroundColor)
				{
					this.OnPropertyChanged(CheckedBackgroundColorPropertyName, oldValue, _checkedBackgroundColor);
				}
			}
		}
		#endregion

		#region ActualCheckedBackgroundColor

		internal const string ActualCheckedBackgroundColorPropertyName = "ActualCheckedBackgroundColor";

		private Brush _actualCheckedBackgroundColor;
		public Brush ActualCheckedBackgroundColor
		{
			get
			{
				return _actualCheckedBackgroundColor;
			}
			private set
			{
				Brush oldValue = _actualCheckedBackgroundColor;
				_actualCheckedBackgroundColor = value;
				if (oldValue != _actualCheckedBackgroundColor)
				{
					this.OnPropertyChanged(ActualCheckedBackgroundColorPropertyName, oldValue, _actualCheckedBackgroundColor);
				}
			}
		}
		#endregion


		#region UncheckedBorderColor

		internal const string UncheckedBorderColorPropertyName = "UncheckedBorderColor";

		private Brush _uncheckedBorderColor;
		public Brush UncheckedBorderColor
		{
			get
			{
				return _uncheckedBorderColor;
			}
			set
			{
				var oldValue = _uncheckedBorderColor;
				_uncheckedBorderColor = value;
				if (oldValue != _uncheckedBorderColor)
				{
					this.OnPropertyChanged(UncheckedBorderColorPropertyName, oldValue, _uncheckedBorderColor);
				}
			}
		}
		#endregion

		#region ActualUncheckedBorderColor

		internal const string ActualUncheckedBorderColorPropertyName = "ActualUncheckedBorderColor";

		private Brush _actualUncheckedBorderColor;
		public Brush ActualUncheckedBorderColor
		{
			get
			{
				return _actualUncheckedBorderColor;
			}
			private set
			{
				Brush oldValue = _actualUncheckedBorderColor;
				_actualUncheckedBorderColor = value;
				if (oldValue != _actualUncheckedBorderColor)
				{
					this.OnPropertyChanged(ActualUncheckedBorderColorPropertyName, oldValue, _actualUncheckedBorderColor);
				}
			}
		}
		#endregion


		#region CheckedBorderColor

		internal const string CheckedBorderColorPropertyName = "CheckedBorderColor";

		private Brush _checkedBorderColor;
		public Brush CheckedBorderColor
		{
			get
			{
				return _checkedBorderColor;
			}
			set
			{
				var oldValue = _checkedBorderColor;
				_checkedBorderColor = value;
				if (oldValue != _checkedBorderColor)
				{
					this.OnPropertyChanged(CheckedBorderColorPropertyName, oldValue, _checkedBorderColor);
				}
			}
		}
		#endregion

		#region ActualCheckedBorderColor

		internal const string ActualCheckedBorderColorPropertyName = "ActualCheckedBorderColor";

		private Brush _actualCheckedBorderColor;
		public Brush ActualCheckedBorderColor
		{
			get
			{
				return _actualCheckedBorderColor;
			}
			private set
			{
				Brush oldValue = _actualCheckedBorderColor;
				_actualCheckedBorderColor = value;
				if (oldValue != _actualCheckedBorderColor)
				{
					this.OnPropertyChanged(ActualCheckedBorderColorPropertyName, oldValue, _actualCheckedBorderColor);
				}
			}
		}
		#endregion


		#endregion

		#region DropdownDelay
		/// <summary>
		/// Gets or sets the quasimodal stating delay in milliseconds.
		/// </summary>
		internal const string DropdownDelayPropertyName = "DropdownDelay";
		/// <summary>
		/// -1 means "use the default". UpdateToolPanelTheme turns it into 500 for
		/// ActualDropdownDelay.
		/// </summary>
		private int _dropdownDelay = -1;
		public int DropdownDelay
		{
			get
			{
				return this._dropdownDelay;
			}
			set
			{
				var oldValue = this._dropdownDelay;
				this._dropdownDelay = value;
				if (oldValue != this._dropdownDelay)
				{
					this.OnPropertyChanged(ToolPanel.DropdownDelayPropertyName, oldValue, this._dropdownDelay);
				}
			}
		}

		/// <summary>
		/// Gets the value of the quasimodal starting delay in milliseconds.
		/// </summary>
		internal const string ActualDropdownDelayPropertyName = "ActualDropdownDelay";
		/// <summary>
		/// Starts at 500, matching what UpdateToolPanelTheme produces for the default -1.
		/// </summary>
		private int _actualDropdownDelay = 500;
		public int ActualDropdownDelay
		{
			get
			{
				return this._actualDropdownDelay;
			}
			private set
			{
				var oldValue = this._actualDropdownDelay;
				this._actualDropdownDelay = value;
				if (oldValue != this._actualDropdownDelay)
				{
					this.OnPropertyChanged(ToolPanel.ActualDropdownDelayPropertyName, oldValue, this._actualDropdownDelay);
				}
			}
		}
		#endregion

		#region NestedActions
		/// <summary>
		/// Plain auto-property with no change notification, so setting it triggers no refresh here.
		/// </summary>
		public NestedActionMode NestedActionMode { get; set; }
		#endregion

		#region ExecutionContext
		/// <summary>
		/// Scheduler that QueueRefresh posts DoRefresh to. Actions are also handed this context as
		/// they join.
		/// </summary>
		internal IExecutionContext ExecutionContext { get; set; }
		#endregion

		#region
		/// <summary>
		/// Re-raises the context's item change with the original sender, not this panel.
		/// </summary>
		private void OnContextItemChanged(object sender, ToolPanelContextChangedEventArgs args)
		{
			if (OnContextChanged != null)
			{
				OnContextChanged(sender, args);
			}
		}
		internal event ToolPanelContextChangedEventHandler OnContextChanged;
		#endregion
		#region
		internal event DrillDownRequestedEventHandler DrillDownRequested;

		internal event DrillDownRequestedEventHandler DrillUpRequested;

		/// <summary>
		/// Raises DrillDownRequested with the requesting action. Nothing happens when no handler is
		/// attached.
		/// </summary>
		internal void RequestDrillDown(ToolAction requester)
		{
			if (DrillDownRequested != null)
			{
				DrillDownRequested(this, new DrillDownRequestedEventArgs()
				{
					Action = requester
				});
			}
		}

		/// <summary>
		/// Raises DrillUpRequested. It uses the same argument type as drill-down, carrying the
		/// requesting action.
		/// </summary>
		internal void RequestDrillUp(ToolAction requester)
		{
			if (DrillUpRequested != null)
			{
				DrillUpRequested(this, new DrillDownRequestedEventArgs()
				{
					Action = requester
				});
			}
		}




		#endregion

		#region CloseSubmenus

		/// <summary>
		/// Asks each top-level action to close its submenu.
		/// </summary>
		public void CloseSubmenus()
		{
			for (var i = 0; i < this.Actions.Count; i++)
			{
				this.Actions[i].CloseSubmenu();
			}
		}
		#endregion

		#region ExportVisualData

		/// <summary>
		/// Collects the list panel's visual data and each action's data in collection order. For an
		/// action whose dropdown is currently shown, it also adds that dropdown's panel data to
		/// DropdownMenus.
		/// </summary>
		[JAVASuppressWidgetMember]
		public ToolPanelVisualData ExportVisualData()
		{
			ToolPanelVisualData data = new ToolPanelVisualData();

			data.ListPanel = this._listPanel.ExportVisualData();

			for(var i = 0; i < this.Actions.Count; i++)
			{
				ToolAction action = this.Actions[i];
				NativeUIToolPanel dropdown = action.GetDropdownShown();
				data.Actions.Add(action.ExportVisualData());

				if (dropdown != null)
				{
					ToolPanelDropdownMenuVisualData dropdownData = new ToolPanelDropdownMenuVisualData()
					{
						ToolPanelVisualData = (ToolPanelVisualData)dropdown.ExportVisualData()
					};
					data.DropdownMenus.Add(dropdownData);
				}
			}

			return data;
		}

		/// <summary>
		/// Serializes the result of ExportVisualData.
		/// </summary>
		public string ExportSerializedVisualData()
		{
			return this.ExportVisualData().Serialize();
		}
		#endregion

	}
	#endregion
}
