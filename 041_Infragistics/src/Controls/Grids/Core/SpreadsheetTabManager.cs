/*
 * Keeps a list of tab objects in step with a workbook's worksheets and window options, and exposes
 * derived views of the selected, visible and z-ordered tabs. Workbook change notifications arrive
 * through NotifyChange and are queued, and a deferred operation later runs VerifyState.
 * VerifyState turns the queued changes into invalidation flags, then rebuilds the tabs, the active
 * tab, the selection, per-tab state and tab-area settings, in that order. Execute performs scroll,
 * activate, add, delete and select actions: it calls VerifyState first, then writes into the
 * workbook, whose notifications return through the same queue. Scroll calculations use
 * ActualWidth, ExtraAvailableWidth and InterTabSpacing, which this class does not set itself.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Collections;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetTabManager : PropertyChangeNotifierExtended
    {

		#region Constants
		
		/// <summary>
		/// Added to every tab's width when fitting tabs into the strip. A negative value makes
		/// neighbouring tabs overlap, so with -1 an 80-wide tab uses 79 units of the available
		/// width.
		/// </summary>
		internal const double DefaultInterTabSpacing			= -1;

		#endregion Constants

		#region SelectedTabsCollection class

		/// <summary>
		/// Writes each membership change into both the worksheet's IsTabSelected and the tab's
		/// IsSelected, so adding or removing an item keeps the workbook flag and the view flag
		/// equal.
		/// </summary>
		private class SelectedTabsCollection : ObservableCollectionExtended<SpreadsheetTabInfo>
		{
			#region Member Variables
			
			private readonly SpreadsheetTabManager	_owner;

			#endregion Member Variables

			#region Constructor

			internal SelectedTabsCollection( SpreadsheetTabManager owner )
			{
				_owner = owner;
			}

			#endregion Constructor

			#region Base Class Overrides

				#region NotifyItemsChanged

			protected override bool NotifyItemsChanged
			{
				get { return true; }
			}
	
				#endregion NotifyItemsChanged	
    
				#region OnItemAdded

			protected override void OnItemAdded( SpreadsheetTabInfo itemAdded )
			{
				itemAdded.Worksheet.IsTabSelected = true;
				itemAdded.IsSelected = true;
				base.OnItemAdded( itemAdded );
			}

				#endregion OnItemAdded

				#region OnItemRemoved

			protected override void OnItemRemoved( SpreadsheetTabInfo itemRemoved )
			{
				// The worksheet flag is cleared only while the owner still has a workbook; the
				// tab's own flag is cleared in every case.
				if ( _owner.Workbook != null )
					itemRemoved.Worksheet.IsTabSelected = false;
				itemRemoved.IsSelected = false;
				base.OnItemRemoved( itemRemoved );
			}

				#endregion OnItemRemoved	
    
			#endregion Base Class Overrides
		}

        #endregion SelectedTabsCollection class

		#region VisibleTabsCollection class

		/// <summary>
		/// A lazily rebuilt filter over the tab list. Dirty marks it stale, and VerifyList then
		/// refills it with only the Visible tabs, in tab order.
		/// </summary>
		private class VisibleTabsCollection : LazyReadOnlyNotifyCollection<SpreadsheetTabInfo>
		{
			#region Member Variables
			
			private readonly IList<SpreadsheetTabInfo> _tabs;

			#endregion Member Variables

			#region Constructor

			internal VisibleTabsCollection( IList<SpreadsheetTabInfo> tabs )
			{
				_tabs = tabs;
			}

			#endregion Constructor

			#region Base Class Overrides

				#region VerifyList

			protected override void VerifyList( IList<SpreadsheetTabInfo> list )
			{
				list.Clear( );
				foreach ( SpreadsheetTabInfo tab in _tabs )
				{
					if ( tab.Visibility == WorksheetVisibility.Visible )
						list.Add( tab );
				}
			}

				#endregion VerifyList	
    
				#region Dirty

			internal void Dirty( )
			{
				this.DirtyCollection( );
			}

				#endregion Dirty	
    
			#endregion Base Class Overrides
		}

		#endregion VisibleTabsCollection class

		#region ZIndexTabsCollection class

		/// <summary>
		/// A lazily rebuilt copy of the tab list sorted by ascending ZIndex. OrderBy is stable, so
		/// tabs with equal ZIndex keep their tab order.
		/// </summary>
		private class ZIndexTabsCollection : LazyReadOnlyNotifyCollection<SpreadsheetTabInfo>
		{
			#region Member Variables

			private readonly IList<SpreadsheetTabInfo> _tabs;

			#endregion Member Variables

			#region Constructor

			internal ZIndexTabsCollection( IList<SpreadsheetTabInfo> tabs )
			{
				_tabs = tabs;
			}

			#endregion Constructor

			#region Base Class Overrides

				#region VerifyList

			protected override void VerifyList( IList<SpreadsheetTabInfo> list )
			{
				list.Clear( );
				foreach ( SpreadsheetTabInfo tab in _tabs.OrderBy( t => t.ZIndex ) )
				{
					list.Add( tab );
				}
			}

				#endregion VerifyList	
    
				#region Dirty

			internal void Dirty( )
			{
				this.DirtyCollection( );
			}

				#endregion Dirty	
    
			#endregion Base Class Overrides
		}

		#endregion ZIndexTabsCollection class

		#region InternalFlags enum

		/// <summary>
		/// The first five values are invalidation markers that VerifyState consumes.
		/// IsNextItemOutOfView, IsPreviousItemOutOfView and ReverseZIndex are stored state that
		/// raises property notifications when it changes.
		/// </summary>
		[Flags]
		private enum InternalFlags
		{
			TabsChanged				= 1,
			ActiveChanged			= 2,
			SelectedChanged			= 4,
			TabAreaChanged			= 8,
			TabItemStateChanged		= 16,
			IsNextItemOutOfView		= 32,
			IsPreviousItemOutOfView	= 64,

			SelectedWorksheetChanged= 128,
			
			ReverseZIndex			= 256,

			Workbook				= TabsChanged | ActiveChanged | SelectedChanged | TabAreaChanged, // The invalidations necessary due to a workbook change.
		}

		#endregion InternalFlags enum

		#region Member Variables
		
		private readonly	Spreadsheet						_spreadsheet;

		private				Workbook						_workbook;
		/// <summary>
		/// Runs VerifyState later, so a burst of workbook changes is handled in one pass.
		/// </summary>
		private				DeferredOperation				_deferredValidationOperation;

		/// <summary>
		/// Changes collected by NotifyChange; ProcessPendingChanges drains them.
		/// </summary>
		private				List<ChangeInfo>				_pendingChanges;
		/// <summary>
		/// The writable tab list. Callers only see it through the _tabs wrapper.
		/// </summary>
		private				ObservableCollectionExtended<SpreadsheetTabInfo>	
															_tabsSource;
		private				ReadOnlyNotifyCollection<SpreadsheetTabInfo>	
															_tabs;
		private				SpreadsheetTabInfo				_activeTab;
		/// <summary>
		/// The writable selection; _selectedTabs is its read-only view.
		/// </summary>
		private				SelectedTabsCollection			_selectedSheets;
		private				ReadOnlyNotifyCollection<SpreadsheetTabInfo>	
															_selectedTabs;
		private				VisibleTabsCollection			_visibleTabs;
		private				SpreadsheetTabInfo				_tabInEdit;

		private				ZIndexTabsCollection			_zIndexOrderedTabs;

		private				ScrollBars						_scrollBars;
		private				bool							_isVisible;
		private				int								_width;
		private				int								_firstVisibleTabIndex;

		private				double							_actualWidth;
		private				double							_extraAvailableWidth;
		
		private				double							_interTabSpacing		= DefaultInterTabSpacing;
		private				InternalFlags					_flags;

		#endregion Member Variables

		#region Constructor

		internal SpreadsheetTabManager( Spreadsheet spreadsheet )
		{
			_spreadsheet									= spreadsheet;

			// Registers this object as a listener on the tab list, so changes to the list reach
			// OnSubObjectPropertyChanged with _tabsSource as the sender, and the derived views get
			// dirtied there.
			PropertyChangeListenerList.ManageListenerHelper( ref _tabsSource, new ObservableCollectionExtended<SpreadsheetTabInfo>( ), this, false );
			_tabs											= new ReadOnlyNotifyCollection<SpreadsheetTabInfo>( _tabsSource );
			_deferredValidationOperation					= new DeferredOperation( VerifyState );

			_pendingChanges									= new List<ChangeInfo>( );
			PropertyChangeListenerList.ManageListenerHelper(		ref _selectedSheets, new SelectedTabsCollection( this ), this, false );
			_selectedTabs									= new ReadOnlyNotifyCollection<SpreadsheetTabInfo>( _selectedSheets );
			// Both derived views read the same read-only wrapper, so they always hold the same tab
			// objects as Tabs.
			_visibleTabs									= new VisibleTabsCollection( _tabs );
			_zIndexOrderedTabs								= new ZIndexTabsCollection( _tabs );
		}

		#endregion Constructor

		#region Base Class Overrides

			#region OnSubObjectPropertyChanged

		/// <summary>
		/// Routes the manager's own FirstVisibleTabIndex and Width changes back into the workbook
		/// window options. Structural changes to the tab list dirty both derived views, a tab's
		/// ZIndex dirties only the z-ordered view, and a tab's Visibility dirties both. The
		/// write-back returns later as a window-options change, but UpdateFromWindowOptions then
		/// assigns the same value, and the equality checks in the setters stop the loop.
		/// </summary>
		internal override void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
		{
			switch( property )
			{
				case "FirstVisibleTabIndex":
					// The sender check limits this to the manager's own property, not a sub-object
					// that raises a change with the same name.
					if ( ( sender == this ) && ( _workbook != null ) )
						_workbook.WindowOptions.FirstVisibleTabIndex = this.FirstVisibleTabIndex;
					break;
				case "Width":
					if ( ( sender == this ) && ( _workbook != null ) )
					{
						_workbook.WindowOptions.TabBarWidth = this.Width;
					}
					break;
				case "Add":
				case "Remove":
				case "Replace":
				case "Move":
				case "Reset":
					if ( sender == _tabsSource )
					{
						_visibleTabs.Dirty( );
						_zIndexOrderedTabs.Dirty( );
					}
					break;
				case "ZIndex":
					if ( sender is SpreadsheetTabInfo )
						_zIndexOrderedTabs.Dirty( );
					break;
				case "Visibility":
					if ( sender is SpreadsheetTabInfo )
					{
						_visibleTabs.Dirty( );
						_zIndexOrderedTabs.Dirty( );
					}
					break;
            }

			base.OnSubObjectPropertyChanged(sender, property, extraInfo);
		}

			#endregion OnSubObjectPropertyChanged
	
		#endregion Base Class Overrides

		#region Properties

			#region ActiveTab

		public SpreadsheetTabInfo ActiveTab
		{
			get { return _activeTab; }
			// The old tab is cleared before the new one is flagged, so this setter leaves at most
			// one tab marked active. The workbook is told only when the new value is non-null.
			private set
			{
				if ( _activeTab != value )
				{
					if ( _activeTab != null )
						_activeTab.IsActive = false;
					_activeTab = value;
					if ( _activeTab != null )
						_activeTab.IsActive = true;

					OnPropertyChanged( "ActiveTab" );

					if ( ( _workbook != null ) && ( value != null ) )
						_workbook.WindowOptions.SetSelectedSheet( value.Worksheet, false );
				}
			}
		}

			#endregion ActiveTab

			#region ActualWidth

		internal double ActualWidth
		{
			get
			{
				return _actualWidth;
			}
			set
			{
				if ( _actualWidth != value )
				{
					_actualWidth = value;
					this.OnPropertyChanged( "ActualWidth" );
				}
			}
		}

			#endregion ActualWidth

			#region ExtraAvailableWidth	

		internal double ExtraAvailableWidth
		{
			get
			{
				return _extraAvailableWidth;
			}
			set
			{
				if ( _extraAvailableWidth != value )
				{
					_extraAvailableWidth = value;
					this.OnPropertyChanged( "ExtraAvailableWidth" );
				}
			}
		}
	
			#endregion ExtraAvailableWidth	

			#region FirstVisibleTabIndex

		public int FirstVisibleTabIndex
		{
			get
			{
				return _firstVisibleTabIndex;
			}
			set
			{
				if ( _firstVisibleTabIndex != value )
				{
					_firstVisibleTabIndex = value;
					this.OnPropertyChanged( "FirstVisibleTabIndex" );
				}
			}
		}

			#endregion FirstVisibleTabIndex

			#region InterTabSpacing

		internal double InterTabSpacing
		{
			get
			{
				return _interTabSpacing;
			}
			set
			{
				// NaN is rejected because NaN never compares equal, so it would raise a
				// notification on every assignment and corrupt the width arithmetic.
				if ( !double.IsNaN( value ))
					if ( _interTabSpacing != value )
					{
						_interTabSpacing = value;
						OnPropertyChanged( "InterTabSpacing" );
					}
			}
		}

			#endregion InterTabSpacing

			#region IsNextItemOutOfView

		internal bool IsNextItemOutOfView
		{
			get { return GetFlag( InternalFlags.IsNextItemOutOfView ); }
			// SetNotificationFlag raises a notification named after the flag, which matches this
			// property's name.
			set { SetNotificationFlag( InternalFlags.IsNextItemOutOfView, value ); }
		}

			#endregion IsNextItemOutOfView

			#region IsPreviousItemOutOfView

		internal bool IsPreviousItemOutOfView
		{
			get { return GetFlag( InternalFlags.IsPreviousItemOutOfView ); }
			set { SetNotificationFlag( InternalFlags.IsPreviousItemOutOfView, value ); }
		}

			#endregion IsPreviousItemOutOfView

			#region IsVisible

		public bool IsVisible
		{
			get
			{
				return _isVisible;
			}
			private set
			{
				if ( _isVisible != value )
				{
					_isVisible = value;
					OnPropertyChanged( "IsVisible" );
				}
			}
		}
	
			#endregion IsVisible	

			#region ReverseZIndex

        internal bool ReverseZIndex 
        {
			get { return GetFlag( InternalFlags.ReverseZIndex ); }
			set
			{
				// The value only reaches the tabs when VerifyState runs, so a real change queues
				// the per-tab state pass.
				if( SetNotificationFlag( InternalFlags.ReverseZIndex, value ) )
					this.QueueInvalidation( InternalFlags.TabItemStateChanged );
			}
        }
        
			#endregion ReverseZIndex

			#region SelectedTabs

		internal ReadOnlyNotifyCollection<SpreadsheetTabInfo> SelectedTabs
		{
			get { return _selectedTabs; }
		}

			#endregion SelectedTabs

			#region ScrollBars

		internal ScrollBars ScrollBars
		{
			get { return _scrollBars; }
			private set
			{
				if ( _scrollBars != value )
				{
					_scrollBars = value;
					OnPropertyChanged( "ScrollBars" );
				}
			}
		}

			#endregion ScrollBars

			#region TabInEdit

		internal SpreadsheetTabInfo TabInEdit
		{
			get { return _tabInEdit; }
			private set
			{
				if ( value != _tabInEdit )
				{
					var oldEdit = _tabInEdit;
					_tabInEdit = value;
					if ( oldEdit != null )
						oldEdit.IsEditing = false;
					if ( _tabInEdit != null )
						_tabInEdit.IsEditing = true;
					OnPropertyChanged( "TabInEdit" );
				}
			}
		}

			#endregion TabInEdit

			#region Tabs

		public ReadOnlyNotifyCollection<SpreadsheetTabInfo> Tabs
		{
			get { return _tabs; }
		}

			#endregion Tabs

			#region VisibleTabs

		public IList<SpreadsheetTabInfo> VisibleTabs
		{
			get { return _visibleTabs; }
		}

			#endregion VisibleTabs

			#region Width

		public int Width
		{
			get
			{
				return _width;
			}
			private set
			{
				if ( _width != value )
				{
					_width = value;
					this.OnPropertyChanged( "Width" );
				}
			}
		}

			#endregion Width

			#region Workbook

		internal Workbook Workbook
		{
			get { return _workbook; }
			set
			{
				if ( _workbook != value )
				{
					// Nothing is rebuilt here. The four workbook-related invalidations are queued,
					// and tabs, active tab, selection and tab area are rebuilt on the next
					// VerifyState.
					_workbook = value;
					QueueInvalidation( InternalFlags.Workbook );
				}
			}
		}

			#endregion Workbook

			#region ZIndexOrderedTabs

		internal IList<SpreadsheetTabInfo> ZIndexOrderedTabs
		{
			get { return _zIndexOrderedTabs; }
		}

			#endregion ZIndexOrderedTabs

		#endregion Properties

		#region Methods

			#region Public Methods

				#region BringIntoView

		/// <summary>
		/// A target left of the first visible tab becomes the first visible tab. Otherwise, if the
		/// target lies past the last tab that fully fits in ActualWidth plus ExtraAvailableWidth,
		/// scrolling picks the first index that lets the target be the last tab shown. A target
		/// that already fits leaves the scroll position unchanged.
		/// </summary>
		internal void BringIntoView( int index )
		{
			if ( index < this.FirstVisibleTabIndex )
			{
				this.FirstVisibleTabIndex = index;
				return;
			}

			int lastFullyVisibleTab				= GetLastFullyVisibleTab( this.ActualWidth + this.ExtraAvailableWidth );
			if ( lastFullyVisibleTab < index )
				this.FirstVisibleTabIndex		= GetFirstVisibleTabForLastIndex( index );
		}

				#endregion BringIntoView

				#region Execute

		internal void Execute( SheetTabAction action )
		{
			if ( _workbook == null )
				return;

			// Flushes queued workbook changes so the indexes below refer to the current tabs.
			VerifyState( );

			int firstVisible					= _firstVisibleTabIndex;
			// With no active tab the value is -1. ActivateNext then starts searching at 0, and
			// AddNewSheet inserts at position 0.
			int active							= _activeTab != null ? _activeTab.Index : -1;

			switch( action )
			{
				case SheetTabAction.ScrollNext:
					// The fallback is the current first index, so scrolling past the last visible
					// tab, or before the first one, leaves the position as it is.
					this.FirstVisibleTabIndex	= this.GetVisibleTab( firstVisible + 1, true, firstVisible );
					break;
				case SheetTabAction.ScrollPrevious:
					this.FirstVisibleTabIndex	= this.GetVisibleTab( firstVisible - 1, false, firstVisible );
					break;
				case SheetTabAction.ScrollFirst:
					this.FirstVisibleTabIndex	= this.GetVisibleTab( 0, true, firstVisible );
					break;
				case SheetTabAction.ScrollLast:
					{
						// Scroll-to-last only moves forward, unless the current first index is
						// beyond the end of the list; in that case it is reset.
						int newFirstIndex			= this.GetFirstVisibleTabForLastIndex( this.Tabs.Count - 1 );

						if ( ( FirstVisibleTabIndex < newFirstIndex ) || ( FirstVisibleTabIndex >= this.Tabs.Count ) )
							FirstVisibleTabIndex	= newFirstIndex;
					}
					break;
				case SheetTabAction.ActivateNextOutOfView:
					// The search starts one past the last tab that fits in ActualWidth alone,
					// without the extra width.
					this.ActivateAdjacent(	this.GetLastFullyVisibleTab( ActualWidth ) + 1, true );
					break;
				case SheetTabAction.ActivatePreviousOutOfView:
					this.ActivateAdjacent(	this.FirstVisibleTabIndex - 1, false );
					break;
				case SheetTabAction.ActivateNext:
					this.ActivateAdjacent( active + 1, true );
					break;
				case SheetTabAction.ActivatePrevious:
					this.ActivateAdjacent( active - 1, false  );
					break;
				case SheetTabAction.ActivateAndSelectNext:
					this.ActivateAdjacent( active + 1, true , true );
					break;
				case SheetTabAction.ActivateAndSelectPrevious:
					this.ActivateAdjacent( active - 1, false , true );
					break;
				case SheetTabAction.AddNewSheet:
					AddNewSheets(1, active + 1);
					break;
				case SheetTabAction.InsertNewSheets:
					// Inserts as many sheets as are selected, at least one, at the active tab's
					// position, so they go before the active sheet.
					AddNewSheets(Math.Max(_selectedSheets.Count, 1), Math.Max(active, 0));
					break;
				case SheetTabAction.SelectAllSheets:
					// Updates are batched so listeners see one change. Hidden tabs are never
					// selected. The flag is only set, not queued, so the next VerifyState
					// reconciles the active tab with this selection.
					this._selectedSheets.BeginUpdate();
					this._selectedSheets.Clear();
					foreach (SpreadsheetTabInfo tab in this._tabs)
					{
						if (tab.Visibility == WorksheetVisibility.Visible)
							this._selectedSheets.Add(tab);
					}
					this._selectedSheets.EndUpdate();
					SetFlag(InternalFlags.SelectedChanged, true);
					break;
				case SheetTabAction.UnselectSheets:
					// The selection is reduced to the active tab, or emptied when there is none.
					var prevSelected = this._activeTab;
					this._selectedSheets.BeginUpdate();
					this._selectedSheets.Clear();
					if (prevSelected != null)
						this._selectedSheets.Add(prevSelected);
					this._selectedSheets.EndUpdate();
					SetFlag(InternalFlags.SelectedChanged, true);
					break;
				case SheetTabAction.DeleteWorksheets:
					WorksheetCollection wb = this._workbook.Worksheets;
					// The selected worksheets are copied to an array first, so the delete loop
					// does not enumerate a collection that removals may alter.
					Worksheet[] currentlySelected = this._selectedTabs.Select(t => t.Worksheet).ToArray();

					int updatedTabIndex = active;
					int adjustedActiveIndex = updatedTabIndex;
					// Counts deleted sheets that come before the active one. For example, with
					// sheets 0 to 6, active 4, and 1 and 4 deleted, the adjusted index is 3. After
					// removal that position holds the old sheet 5, the sheet that followed the
					// active one.
					foreach (Worksheet toDelete in currentlySelected)
					{
						if (toDelete.Index < updatedTabIndex)
							adjustedActiveIndex--;
					}

					foreach (Worksheet toDelete in currentlySelected)
					{
						wb.Remove(toDelete);
					}
					if (wb.Count > 0)
					{
						// Prefers the first visible sheet at or after that position. If there is
						// none, it searches backward. If no visible sheet remains, the selected
						// worksheet is not changed here.
						Worksheet newTab = wb.Skip(adjustedActiveIndex).FirstOrDefault(w =>
							(WorksheetVisibility) w.DisplayOptions.Visibility == WorksheetVisibility.Visible);

						if (newTab == null)
						{
							for (int i = adjustedActiveIndex - 1; i >= 0; i--)
							{
								if ((WorksheetVisibility) wb[i].DisplayOptions.Visibility == WorksheetVisibility.Visible)
								{
									newTab = wb[i];
									break;
								}
							}
						}
						if (newTab != null)
							this._workbook.WindowOptions.SelectedWorksheet = newTab;
					}
					break;
			}
		}

				#endregion Execute

				#region GetLastFullyVisibleTab
	
		internal int GetLastFullyVisibleTab( )
		{
			return GetLastFullyVisibleTab( ActualWidth );
		}

				#endregion GetLastFullyVisibleTab	

				#region GetVisibleTab

		/// <summary>
		/// Walks from startIndex in the given direction and returns the first Visible tab. An
		/// out-of-range start, or no match, returns the fallback. For tabs [V, H, H, V], start 1
		/// going forward gives 3, start 2 going backward gives 0, and start 4 gives the fallback.
		/// </summary>
		internal int GetVisibleTab( int startIndex, bool next, int fallback )
		{
			if ( ( startIndex >= 0 ) && ( startIndex < _tabs.Count ) )
			{
				int end			= next ? _tabs.Count : -1;
				int inc			= next ? 1 : -1;

				int i			= startIndex;
				while( i != end )
				{
					if ( _tabs[ i ].Visibility == WorksheetVisibility.Visible )
						return i;

					i += inc;
				}
			}

			return fallback;
		}

				#endregion GetVisibleTab

				#region IsSelectedTabsSource

		/// <summary>
		/// Accepts either the writable selection or its read-only view as the sender.
		/// </summary>
		internal bool IsSelectedTabsSource( object sender )
		{
			return sender == this._selectedSheets || sender == _selectedTabs;
		}

				#endregion IsSelectedTabsSource

				#region IsTabsSource

		/// <summary>
		/// Accepts either the writable tab list or its read-only wrapper as the sender.
		/// </summary>
		internal bool IsTabsSource( object sender )
		{
			return sender == this._tabs || sender == this._tabsSource;
		}

				#endregion IsTabsSource

				#region NotifyChange

		internal void NotifyChange( ChangeInfo change )
		{
			// Changes that cannot affect tabs are dropped. All changes queued before the deferred
			// run are processed together.
			if ( IsPotentialChange( change.ChangeType ) )
			{
				_pendingChanges.Add( change );
				_deferredValidationOperation.StartAsyncOperation( );
			}
		}

				#endregion NotifyChange

				#region OnEnterEdit

		internal void OnEnterEdit( SpreadsheetTabInfo tabInEdit )
		{
			this.TabInEdit		= tabInEdit;
		}

				#endregion OnEnterEdit	
    
				#region OnExitEdit

		internal void OnExitEdit(  )
		{
			this.TabInEdit		= null;
		}

				#endregion OnExitEdit	

				#region VerifyState

		internal void VerifyState( )
		{
			// The deferred run is cancelled because this call does its work now.
			this._deferredValidationOperation.CancelPendingOperation( );

			ProcessPendingChanges( );

			// We want to allow operations on the tab lists without notification until we're complete.
			this._tabsSource.BeginUpdate();
			this._selectedSheets.BeginUpdate();

			if (GetFlag(InternalFlags.TabsChanged))
			{
				SetFlag(InternalFlags.TabsChanged, false);
				// Rebuilding the tabs can change tab instances and positions, so the active tab,
				// the selection and per-tab state are all recomputed afterwards.
				SetFlag(InternalFlags.ActiveChanged |
				        InternalFlags.SelectedChanged |
				        InternalFlags.TabItemStateChanged, true);

				// Update the tabs from the workbook worksheets.
				VerifyTabs();
			}

			if ( GetFlag( InternalFlags.ActiveChanged ) )
			{
				if ( _workbook != null )
				{
					_spreadsheet.VerifySelectedSheet();
					// The active tab is the one whose worksheet is the workbook's selected
					// worksheet. It is null when none matches.
					ActiveTab = _tabs.FirstOrDefault(t => t.Worksheet == _workbook.WindowOptions.SelectedWorksheet);
				}
				else
					ActiveTab = null;

				// Ensure that the active tab is included in the list of selected tabs.
				SetFlag( InternalFlags.SelectedChanged, true );
				SetFlag( InternalFlags.ActiveChanged, false );
			}

			if ( GetFlag( InternalFlags.SelectedChanged ) )
			{
				SetFlag( InternalFlags.SelectedChanged, false );

				// If any tab's IsSelected differs from its worksheet's IsTabSelected, the
				// worksheets win, and the selection is rebuilt from them in tab order.
				bool out_of_sync = false;
				foreach ( var tab in _tabs )
				{
					if ( tab.IsSelected != tab.Worksheet.IsTabSelected )
					{
						out_of_sync = true;
						break;
					}
				}

				if ( out_of_sync )
				{
					// Sync the Worksheet.IsTabSelected state.
					var selected = _tabs.Where( t => t.Worksheet.IsTabSelected).ToArray();
					this._selectedSheets.ReInitialize( selected );
				}
				else
				{
					// When the flags already agree, the selection is only re-sorted by worksheet
					// index, and ReInitialize runs only if that order differs, which avoids
					// needless notifications.
					var selected = _selectedSheets.OrderBy( t => t.Worksheet.Index ).ToArray();
					if ( !CoreUtilities.AreEqual( selected, _selectedSheets ) )
						_selectedSheets.ReInitialize( selected );
				}

				// Verify that the active has been included in the selected.
				if ( ( _activeTab != null ) && !_selectedSheets.Contains( _activeTab ) )
				{
					// An active tab that is missing from the selection collapses the selection to
					// that tab alone.
					_selectedSheets.Clear( );
					if ( _activeTab != null )
						_selectedSheets.Add( _activeTab );
				}
			}

			if ( GetFlag(InternalFlags.TabItemStateChanged ) )
			{
				// Indexes are reassigned by position after any rebuild. Execute and the scroll
				// code rely on these values matching positions in _tabs.
				int index = 0;
				foreach ( var tab in _tabs )
				{
					tab.VerifyState();
					tab.Index = index++;
					tab.ReverseZIndex = this.ReverseZIndex;
				}
				SetFlag(InternalFlags.TabItemStateChanged, false );
			}

			// UpdateFromWindowOptions clears this flag itself.
			if ( this.GetFlag(InternalFlags.TabAreaChanged) )
				this.UpdateFromWindowOptions();

			// Releases the notifications batched during this pass.
			this._tabsSource.EndUpdate();
			this._selectedSheets.EndUpdate();
		}

				#endregion VerifyState	
    
			#endregion Public Methods

			#region Private Methods

				#region ActivateAdjacent

		private void ActivateAdjacent( int startIndex, bool next, bool addToSelection = false )
		{
			// Only Visible tabs can be activated. If none exists in that direction, nothing
			// happens.
			int index = this.GetVisibleTab( startIndex, next, -1 );
            if (index < 0)
                return;

			// The workbook's selected sheet is changed rather than ActiveTab itself. ActiveTab
			// follows when the resulting notification is processed by VerifyState.
			_workbook.WindowOptions.SetSelectedSheet(_tabs[index].Worksheet, false);

			if (addToSelection)
			{
				var tab = _tabs[index];
				if (!tab.IsSelected)
				{
					// Extends the selection without clearing the tabs already selected.
					_selectedSheets.Add(tab);
					this.QueueInvalidation(InternalFlags.SelectedChanged);
				}
			}

			this.BringIntoView( index );
		}

				#endregion ActivateAdjacent	

                #region AddNewSheets

        /// <summary>
        /// Adds the new sheets at the given index.
        /// </summary>
        private void AddNewSheets(int count, int insertIndex)
        {
            // Each new sheet gets an id one higher than the largest existing id. With ids 1, 2 and
            // 5, two new sheets get 6 and 7.
            int next = 0;

            var sheets = this._workbook.Sheets;
            var worksheets = this._workbook.Worksheets;
            foreach (Sheet sheet in sheets)
            {
                next = Math.Max(next, (int)sheet.SheetId);
            }

            // Keeps the worksheet-position index for the activation after insertion, because
            // insertIndex is converted to a position among all sheets.
            int retVal = insertIndex;


            // The counter is incremented before each lookup, so the first candidate name is built
            // with 2. It keeps rising across the loop, so no two new sheets try the same number.
            int ctr = 1;

            // We want the Sheet inde for the SheetCollection
            if (insertIndex >= 0 && insertIndex < worksheets.Count)
                insertIndex = worksheets[insertIndex].SheetIndex;
            else if (insertIndex > 0 && insertIndex == worksheets.Count)
            {
                // Inserting at the end of the worksheets places the new sheet right after the last
                // worksheet in the full sheet list.
                insertIndex = worksheets[insertIndex - 1].SheetIndex + 1;
            }

            for (int i = 0; i < count; i++)
            {
                next++;

                string name = null;
                do
                {
                    ctr++;
                    // Keeps generating names until one is not already used by a sheet.
                    name = _spreadsheet.GetResourceString("NewSheetName", ctr);
                } while (sheets.Exists(name));

				sheets.Insert( insertIndex, name, (ushort)next, SheetType.Worksheet );
				// Advancing the position keeps several new sheets in creation order.
				insertIndex++;
            }

            // Flushes the insert notifications so the new tabs exist in _tabs before
            // ActivateAdjacent indexes into it.
            this.VerifyState();

            this.ActivateAdjacent(retVal, true);
        }

                #endregion AddNewSheets	
    
				#region GetFirstVisibleTabForLastIndex

		/// <summary>
		/// Walks left from the given index and fits tabs into ActualWidth. The starting tab counts
		/// without spacing, later ones with it, and the walk stops at the first tab that will not
		/// fit. Zero-width tabs are passed over. With width 200, spacing -1 and tabs 3 to 5 at 80,
		/// 70 and 60, starting at 5: 60 leaves 140, 69 leaves 71, then 79 does not fit, so the
		/// result is 4.
		/// </summary>
		private int GetFirstVisibleTabForLastIndex( int newFirstIndex )
		{
			double available			= this.ActualWidth;

			int activeTab				= newFirstIndex;

			for ( int i = newFirstIndex; i >= 0; i-- )
			{
				double width			= Tabs[ i ].ActualWidth;
				if ( activeTab != newFirstIndex )
					width				= Math.Max( width + InterTabSpacing, 0 );

				if ( width > available )
					break;

				if ( width > 0 )
				{
					available			-= width;
					newFirstIndex		= i;
				}
			}

			return newFirstIndex;
		}

				#endregion GetFirstVisibleTabForLastIndex	
    
				#region GetFlag

		private bool GetFlag( InternalFlags flag )
		{
			return ( _flags & flag ) != 0;
		}

				#endregion GetFlag	
    
				#region GetLastFullyVisibleTab

		/// <summary>
		/// Subtracts each tab's width plus spacing, starting at the first visible tab. It returns
		/// the tab before the one that overflows, but never less than the first visible index, and
		/// the last index if all tabs fit. With 150 available, spacing -1 and widths 80, 70, 60
		/// from index 0: 79 leaves 71, 69 leaves 2, then 59 overflows, so the result is 1. An empty
		/// list gives -1.
		/// </summary>
		private int GetLastFullyVisibleTab( double available )
		{
			int		count				= _tabs.Count;

			int		i					= FirstVisibleTabIndex;
			for ( ; i < count; i++ )
			{
				double width			= Math.Max( _tabs[ i ].ActualWidth + InterTabSpacing, 0 );
				
				// See if we crossed the boundary of the given amount of available space.
				if ( width > available )
					return Math.Max( i - 1, FirstVisibleTabIndex );

				available				-= width;
			}

			return Math.Min( i, count - 1 );
		}

				#endregion GetLastFullyVisibleTab	
    
				#region HasTabsCollectionChanged

		/// <summary>
		/// Compares counts first, then worksheet identity at each position, so a reorder counts as
		/// a change even when the count is unchanged.
		/// </summary>
		private bool HasTabsCollectionChanged( )
		{
			int newCount			= _workbook != null ? _workbook.Worksheets.Count : 0;
			if ( _tabsSource.Count != newCount )
				return true;

			// Then make sure that the items are all the same. 
			if ( newCount == 0 )
				return false;

			WorksheetCollection wbTabs = _workbook.Worksheets;
			for ( int i = 0, count = _tabsSource.Count; i < count; i++ )
				if ( _tabsSource[ i ].Worksheet != wbTabs[ i ] )
					return true;

			return false;
		}

                #endregion HasTabsCollectionChanged

				#region IsPotentialChange

		private static bool IsPotentialChange( ExcelChangeAction changeType )
		{
			switch( changeType )
			{
				case ExcelChangeAction.WorksheetCreate:
				case ExcelChangeAction.WorksheetDelete:
				case ExcelChangeAction.WorksheetPropertyChanged:
				case ExcelChangeAction.WorksheetDisplayOptionsChanged:
				case ExcelChangeAction.WorksheetMoved:
				case ExcelChangeAction.WorkbookWindowOptionsChanged:
				case ExcelChangeAction.WorkbookReset:
				case ExcelChangeAction.WorksheetCopied:
					return true;
			}

			return false;
		}

				#endregion IsPotentialChange	
    
				#region ProcessPendingChanges

		private void ProcessPendingChanges( )
		{
			bool tabsChanged				= false;
			bool itemStateChanged			= false;
			bool selectedChanged			= false;
			bool tabAreaChanged				= false;
			bool invalidZIndex				= false;

			// Folds the queued changes into local booleans, so repeated changes set each flag
			// once.
			foreach ( ChangeInfo change in _pendingChanges )
			{
				switch( change.ChangeType )
				{
					case ExcelChangeAction.WorksheetCreate:
					case ExcelChangeAction.WorksheetDelete:
					case ExcelChangeAction.WorksheetCopied:
						// Creating, deleting or copying a sheet forces a full tab rebuild.
						invalidZIndex = tabsChanged   = true;
						break;
					case ExcelChangeAction.WorksheetDisplayOptionsChanged:
						switch( change.Name )
						{
							case "Reset":
							case "Visibility":
								selectedChanged = 
								itemStateChanged = 
								invalidZIndex = true;
								break;
							case "TabColorInfo":
								itemStateChanged = true;
								break;
							case "IsTabSelected":
								selectedChanged = true;
								break;
						}
						break;
					case ExcelChangeAction.WorksheetMoved:
						if ( change.Name == "WorksheetMoved" )
							invalidZIndex = tabsChanged = true;
						break;
					case ExcelChangeAction.WorksheetPropertyChanged:
					case ExcelChangeAction.WorkbookReset:
						switch( change.Name )
						{
							case "Name":
							case "IsProtected":
								itemStateChanged = true;
								break;
							case "IsTabSelected":
								selectedChanged = true;
								break;
							case "TabColorInfo":
								itemStateChanged = true;
								break;
						}
						break;
					case ExcelChangeAction.WorkbookWindowOptionsChanged:
						switch( change.Name )
						{
							case "Reset":
								// A full window-options reset affects both the selection and the
								// tab-area settings.
								selectedChanged = selectedChanged = 
								tabAreaChanged = true;
								break;
							case "SelectedSheet":
								selectedChanged = true;
								SetFlag( InternalFlags.SelectedWorksheetChanged, true );
								break;
							case "ScrollBars":
							case "TabBarVisible":
							case "TabBarWidth":
							case "FirstVisibleTabIndex":
								tabAreaChanged = true;
								break;
						}
						break;
				}
			}

			// The queue is emptied before the flags are applied. Flags are only ever set here, so
			// earlier invalidations that have not yet been processed are kept.
			_pendingChanges.Clear();

			if ( tabsChanged )
				SetFlag( InternalFlags.TabsChanged, true );
			if ( selectedChanged )
				SetFlag( InternalFlags.ActiveChanged | InternalFlags.SelectedChanged, true );
			if ( itemStateChanged )
				SetFlag( InternalFlags.TabItemStateChanged, true );
			if ( tabAreaChanged )
				SetFlag( InternalFlags.TabAreaChanged, true );
			if ( invalidZIndex )
				_visibleTabs.Dirty( );
		}

				#endregion ProcessPendingChanges	
    
				#region QueueInvalidation

		/// <summary>
		/// Schedules a run only when some bit of the flag is not already set. If all its bits are
		/// set, a run is taken to be pending already.
		/// </summary>
		private void QueueInvalidation( InternalFlags flag )
		{
			if ( ( _flags & flag ) != flag )
			{
				SetFlag( flag, true );
				_deferredValidationOperation.StartAsyncOperation( );
			}
		}

				#endregion QueueInvalidation	

				#region SetFlag

		private void SetFlag( InternalFlags flag, bool set )
		{
			if ( set )
				_flags |= flag;
			else
				_flags &= ~flag;
		}

				#endregion SetFlag	
    
				#region SetNotificationFlag

		/// <summary>
		/// Returns whether the flags actually changed. Since the notification name is the flag's
		/// name, this suits only single flags named like a property.
		/// </summary>
		private bool SetNotificationFlag( InternalFlags flag, bool set )
		{
			var newFlags			= _flags;
			if ( set )
				newFlags			|= flag;
			else
				newFlags			&= ~flag;

			if ( newFlags == _flags )
				return false;

			_flags					= newFlags;
			OnPropertyChanged( flag.ToString( ) );

            return true;
        }

				#endregion SetNotificationFlag

				#region UpdateFromWindowOptions

		private void UpdateFromWindowOptions( )
		{
			SetFlag( InternalFlags.TabAreaChanged, false );

			// Without a workbook the tab strip is hidden and has no scroll bars; Width and
			// FirstVisibleTabIndex keep their last values.
			ScrollBars = _workbook != null ? _workbook.WindowOptions.ScrollBars : 0;
			IsVisible = _workbook != null ? _workbook.WindowOptions.TabBarVisible : false;
			if ( _workbook != null )
			{
				Width = _workbook.WindowOptions.TabBarWidth;
				FirstVisibleTabIndex = _workbook.WindowOptions.FirstVisibleTabIndex;
			}
		}

				#endregion UpdateFromWindowOptions	
    
				#region VerifyTabs

		private void VerifyTabs( )
		{
			_tabsSource.BeginUpdate( );

			if ( HasTabsCollectionChanged( ) )
			{
				// Existing tab objects are reused for worksheets that are still present, so their
				// state and identity survive the rebuild. New worksheets get new tabs, and tabs
				// for removed worksheets are dropped.
				Dictionary< Worksheet, SpreadsheetTabInfo > tabMapping = new Dictionary<Worksheet, SpreadsheetTabInfo>();
				foreach ( var tab in _tabsSource )
					tabMapping[ tab.Worksheet ]				= tab;

				_tabsSource.Clear( );

				if ( _workbook != null )
				{
					foreach ( var worksheet in _workbook.Worksheets )
					{
						SpreadsheetTabInfo tab;
						if ( !tabMapping.TryGetValue( worksheet, out tab ) )
							tab									= new SpreadsheetTabInfo( worksheet );

						// The tab order follows the workbook's worksheet order.
						_tabsSource.Add( tab );
					}
				}
			}

			_tabsSource.EndUpdate( );
		}

				#endregion VerifyTabs	
    
			#endregion Private Methods

		#endregion Methods
	}
}
