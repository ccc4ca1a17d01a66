/*
 * Keeps a platform scrollbar in step with a ScrollInfo in both directions. Property-change
 * notifications from the info push single values to the bar, or fully reinitialize it when the
 * property name is empty. Value changes on the bar are written back to the info's Offset.
 * Assigning ScrollBar moves the value callback from the old bar to the new one and initializes the
 * new bar. External actions can take over the enabled and visible state, as
 * ScrollBarVisibilityCoordinator does for visibility.
 */
using System;
using Infragistics.CalcEngine;
using Infragistics.Calculations;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.DragDrop;

namespace Infragistics.Controls.Primitives
{
	internal class ScrollBarInfoMediator
	{
		#region Member Variables 

		private ScrollInfo _scrollInfo;
		private IPlatformScrollBarAdapter _scrollBar;
		/// <summary>
		/// Set while values are pushed into the bar, so offset callbacks raised during that push
		/// are not written back to the info.
		/// </summary>
		private bool _isInitializing;
		private Action _scrollBarVisibilityAction;
		private Action _scrollBarIsEnabledAction;

		#endregion //Member Variables

		#region Constructor

		internal ScrollBarInfoMediator(ScrollInfo scrollInfo)
		{

			_scrollInfo = scrollInfo;
			// Subscribes at once. Dispose is the only place in this class that removes the
			// handler.
			_scrollInfo.PropertyChanged += OnScrollInfoPropertyChanged;
		}

		#endregion //Constructor

		#region Properties

		#region Public Properties

		#region IsInitializingScrollBar

		public bool IsInitializingScrollBar
		{
			get { return _isInitializing; }
		}

		#endregion //IsInitializingScrollBar	
    
		#endregion //Public Properties	
	
		#region Internal Properties

		internal IPlatformScrollBarAdapter ScrollBar
		{
			get { return _scrollBar; }
			set
			{
				if (value != _scrollBar)
				{
					IPlatformScrollBarAdapter oldValue = _scrollBar;
					_scrollBar = value;
                    // The old bar loses its callback first, so it can no longer write offsets. The
                    // new bar is initialized before it gets the callback.
                    if (oldValue != null)
					    oldValue.SetOnValueChangeCallback(null);
				    if (_scrollBar != null)
				    {
				        InitializeScrollBar();

				        _scrollBar.SetOnValueChangeCallback(OnScrollBarOffsetChanged);
				    }
					
					OnScrollBarChanged(oldValue, value);
				}
			}
		}

		#region ScrollBarIsEnabledAction

		/// <summary>
		/// When set, this action is called instead of SetIsEnabled on the bar.
		/// </summary>
		internal Action ScrollBarIsEnabledAction
		{
			get { return _scrollBarIsEnabledAction; }
			set { _scrollBarIsEnabledAction = value; }
		}

		#endregion //ScrollBarIsEnabledAction

		#region ScrollBarVisibilityAction

		/// <summary>
		/// When set, this action is called instead of SetIsVisible. ScrollBarVisibilityCoordinator
		/// uses it to defer one shared visibility decision across mediators.
		/// </summary>
		internal Action ScrollBarVisibilityAction
		{
			get { return _scrollBarVisibilityAction; }
			set { _scrollBarVisibilityAction = value; }
		}

		#endregion //ScrollBarVisibilityAction

		#region ScrollInfo

	    internal ScrollInfo ScrollInfo
		{
			get { return _scrollInfo; }
		}

		#endregion //ScrollInfo	

		#endregion //Internal Properties

		#endregion //Properties

		#region Methods

		#region Public Methods



		#region Dispose

		public virtual void Dispose()
		{
			_scrollInfo.PropertyChanged -= OnScrollInfoPropertyChanged;
			// Goes through the setter, so the bar's callback is cleared and OnScrollBarChanged
			// runs with a null new value.
			this.ScrollBar = null;
		}

		#endregion //Dispose	
    
		#endregion //Public Methods	
    
		#region Private Methods

		#region InitializeScrollBar

		private void InitializeScrollBar()
		{
            IPlatformScrollBarAdapter sb = _scrollBar;
			if (sb == null)
				return;

			// Guards against reentry: a nested call made while initializing returns at once.
			if(_isInitializing)
				return;

		    try
		    {
		        this._isInitializing = true;

		        // An infinite viewport is replaced by Maximum. For example, Maximum 500 with an
		        // infinite Viewport passes 500 to the bar.
		        double viewport = double.IsInfinity(_scrollInfo.Viewport) ? _scrollInfo.Maximum : _scrollInfo.Viewport;

		        sb.Initialize(
		            _scrollInfo.Minimum,
		            _scrollInfo.Maximum,
		            viewport,
		            _scrollInfo.Offset,
		            _scrollInfo.LargeChangeResolved,
		            _scrollInfo.SmallChange);

		        // These run inside the try, so the flag stays set while the actions run. The
		        // finally block clears the flag even if Initialize throws.
		        this.UpdateScrollBarIsEnabled();
		        this.UpdateScrollBarVisibility();
		    }
		    finally
		    {
		        this._isInitializing = false;
		    }
		}

		#endregion //InitializeScrollBar	

		#region OnScrollBarChanged

		protected virtual void OnScrollBarChanged(IPlatformScrollBarAdapter oldValue, IPlatformScrollBarAdapter newValue) { }

		#endregion //OnScrollBarChanged

		#region OnScrollBarOffsetChanged

		private void OnScrollBarOffsetChanged(double newOffset)
		{
			// Ignores bar changes made during initialization.
			if (this._scrollBar == null || this._isInitializing)
				return;

			this._scrollInfo.Offset = newOffset;
		}

		#endregion //OnScrollBarOffsetChanged	

		#region OnScrollInfoPropertyChanged
		private void OnScrollInfoPropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			if (this.ScrollBar == null)
				return;

			// A null or empty name covers any number of changed properties, so the whole bar is
			// reinitialized.
			if (string.IsNullOrEmpty(e.PropertyName))
			{
				this.InitializeScrollBar();
				return;
			}

			switch (e.PropertyName)
			{
				case "Minimum":
					this.ScrollBar.SetMinimum(this._scrollInfo.Minimum);
					break;
				case "Maximum":
				// Both names update the bar's maximum from Maximum.
				case "ScrollableExtent":
					this.ScrollBar.SetMaximum(this._scrollInfo.Maximum);
					break;
				case "Extent":
					// Names that only break, and any name not listed, leave the bar unchanged.
					break;
				case "Viewport":
					// Uses the same infinite-viewport substitution as InitializeScrollBar.
					this.ScrollBar.SetViewportSize(double.IsInfinity(this._scrollInfo.Viewport) ? this._scrollInfo.Maximum : this._scrollInfo.Viewport);
					break;
				case "Offset":
					this.ScrollBar.SetValue(this._scrollInfo.Offset);
					break;
				case "LargeChange":
					break;
				case "ScrollBarVisibility":
					break;
				case "ComputedScrollBarIsEnabled":
					this.UpdateScrollBarIsEnabled();
					break;
				case "LargeChangeResolved":
					this.ScrollBar.SetLargeChange(this._scrollInfo.LargeChangeResolved);
					break;
                case "SmallChange":
                    this.ScrollBar.SetSmallChange(this._scrollInfo.SmallChange);
					break;
				case "IsRangeChangeSuspended":
					break;
				case "ComputedScrollBarVisibility":
					this.UpdateScrollBarVisibility();
					break;
			}
		}
        #endregion //OnScrollInfoPropertyChanged	

		#region UpdateScrollBarIsEnabled
		private void UpdateScrollBarIsEnabled()
		{
			// An external action takes priority and skips the direct bar update.
			if (this._scrollBarIsEnabledAction != null)
			{
				this._scrollBarIsEnabledAction();
				return;
			}

            var sb = _scrollBar;
			if (sb != null)
                sb.SetIsEnabled(_scrollInfo.ComputedScrollBarIsEnabled);
		}
		#endregion //UpdateScrollBarIsEnabled	

		#region UpdateScrollBarVisibility
		private void UpdateScrollBarVisibility()
		{
			if (this._scrollBarVisibilityAction != null)
			{
				this._scrollBarVisibilityAction();
				return;
			}

            var sb = _scrollBar;
			if (sb != null)
                sb.SetIsVisible(_scrollInfo.ComputedScrollBarVisibility);
		}

		#endregion //UpdateScrollBarVisibility

		#endregion //Private Methods

		#endregion //Methods
	}
}
