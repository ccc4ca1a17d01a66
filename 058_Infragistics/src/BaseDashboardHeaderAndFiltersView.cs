/*
 * Builds the band shown above a dashboard layout: a header view supplied by a subclass and a
 * global-filters grid wrapped in its own container. SetDashboardView has to come first, because
 * LoadGlobalFiltersView dereferences _dashboardView directly. It then creates both subviews and
 * calls the DashboardChanged hook. The editing and empty-state flags are kept here and pushed to
 * the header and grid when they change or when subviews are rebuilt. Measuring and placing share
 * one layout chain: header height, an optional subclass row, then the filter row. Filter changes
 * are recorded as undo/redo pairs on the layout view before they are applied.
 */
using Infragistics.ReportPlus.DashboardModel.Dashboard;
using Infragistics.DashboardModel.DashboardState;
using Infragistics.ReportPlus.DashboardModel.DashboardData;
using Infragistics.ReportPlus.DashboardModel.Widget;
using System.Windows.Controls;
using Infragistics.DependencyInjection;

namespace Infragistics
{
  public abstract class BaseDashboardHeaderAndFiltersView : CPViewBase
  {
    protected GlobalFiltersView _globalFiltersGrid;
    /// <summary>
    /// Holds the filter grid so the whole row can be hidden or shown at once. It is replaced each
    /// time LoadGlobalFiltersView runs.
    /// </summary>
    private CPViewBase _globalFiltersContainer;

    protected BaseDashboardHeaderView _headerView;
    protected bool _isEmptyState;
    protected bool _isEditing;
    [Weak]
    protected DashboardHeaderDelegate _delegate;
    [Weak]
    protected DashboardLayoutView _dashboardView;
    [Weak]
    protected CPViewBase _parentView;
    /// <summary>
    /// Handed to every GlobalFiltersView this class creates.
    /// </summary>
    private readonly IDataClientFactory dataClientFactory;

    public BaseDashboardHeaderAndFiltersView( IDataClientFactory dataClientFactory, string contextId ) : base( contextId )
    {
      this.dataClientFactory = dataClientFactory;
    }

    public DashboardHeaderDelegate Delegate
    {
      get
      {
        return _delegate;
      }
      set
      {
        _delegate = value;
      }
    }

    /// <summary>
    /// Stays null until SetDashboardView supplies a layout view. Both the header and the filter
    /// grid take their document from here.
    /// </summary>
    protected IDashboardDocument Dashboard
    {
      get
      {
        if( _dashboardView != null )
        {
          return _dashboardView.DashboardDocument;
        }

        return null;
      }
    }

    /// <summary>
    /// Stores the views and then rebuilds the header and filter grid from scratch, so the rebuild
    /// always sees the new layout view.
    /// </summary>
    public void SetDashboardView( DashboardLayoutView view, CPViewBase parentView )
    {
      _dashboardView = view;
      _parentView = parentView;

      LoadSubviews();
      DashboardChanged();
    }

    /// <summary>
    /// Pushes the current document into the existing subviews without recreating them, unlike
    /// SetDashboardView.
    /// </summary>
    public void UpdateDashboard()
    {
      if( _headerView != null )
      {
        _headerView.Dashboard = Dashboard;
      }

      if( _globalFiltersGrid != null )
      {
        _globalFiltersGrid.SetDashboard( Dashboard, true );
      }

      DashboardChanged();
    }

    protected abstract BaseDashboardHeaderView LoadHeaderView();

    public void UpdateUndoRedoButtons( bool canUndo, bool canRedo )
    {
      if( _headerView != null )
      {
        _headerView.UpdateUndoRedoButtons( canUndo, canRedo );
      }
    }

    public virtual void RefreshTitle()
    {
      if( _headerView != null )
      {
        _headerView.RefreshTitle();
      }
    }

    protected virtual void DashboardChanged()
    {
    }

    protected virtual void IsEditingChanged()
    {
    }

    public bool IsEditing
    {
      get
      {
        return _isEditing;
      }
      set
      {
        // Returns early when the value is unchanged, so the animation and the IsEditingChanged
        // hook fire only on real transitions.
        if( value != _isEditing )
        {
          _isEditing = value;
          if( _globalFiltersGrid != null )
          {
            _globalFiltersGrid.IsEditing = value;
          }

          if( _headerView != null )
          {
            _headerView.IsEditing = value;

            // Header buttons update inside an animation of the theme's duration. The completion
            // callback lets the header finish its edit transition.
            Animate( CurrentTheme.AnimationDuration, () =>
            {
              UpdateHeaderButtons();
            }, ( o ) =>
            {
              EditAnimationCompleted();
            } );
          }

          IsEditingChanged();
        }
      }
    }

    /// <summary>
    /// Runs the same chain as SizeChanged but with render set to false, so nothing moves. For
    /// example, a 40-high header with filters shown gives 40 + Padding3 + VerySmallHitSize +
    /// Padding10.
    /// </summary>
    public override double CalculateHeightForWidth( double width )
    {
      double bandHeight = ( _headerView == null ) ? 0 : _headerView.CalculateHeightForWidth( width );
      bandHeight = LayoutRowBeforeGlobalFilters( 0, bandHeight, width, 0, false );
      return LayoutGlobalFiltersView( 0, bandHeight, width, 0, false );
    }

    public virtual void ApplyTheme( DashboardTheme theme )
    {
      SetBackgroundColor( ColorUtility.ConvertToNative( theme.WidgetBackgroundColor ) );
      if( _headerView != null )
      {
        _headerView.ApplyTheme( theme );
      }

      if (_globalFiltersGrid != null)
      {
        _globalFiltersGrid.ApplyTheme(theme);
      }
    }

    /// <summary>
    /// Removes any old header before creating the new one. Stored flags are replayed only when
    /// true, so a freshly loaded header picks up the current state. Assigning Dashboard first
    /// triggers the header's own subview load.
    /// </summary>
    protected virtual void LoadSubviews()
    {
      if( _headerView != null )
      {
        RemoveSubview( _headerView );
      }

      _headerView = LoadHeaderView();
      AddSubview( _headerView );

      _headerView.Dashboard = Dashboard;

      if( _isEmptyState )
      {
        _headerView.IsEmptyState = true;
      }

      if( _isEditing )
      {
        _headerView.IsEditing = true;
      }

      LoadGlobalFiltersView();
    }

    protected void LoadGlobalFiltersView()
    {
       // The callback routes every filter change made in the grid through ApplyGlobalFilterChange,
       // which adds undo history.
       _globalFiltersGrid = new GlobalFiltersView( dataClientFactory, ContextId, _dashboardView.DashboardDocument, new ApplyFiltersBlock( ( CPList result, FilterInfoSnapshot oldSnapshot, CPList newSnapshots ) =>
      {
        ApplyGlobalFilterChange( result, oldSnapshot, newSnapshots );
      } ), null, _dashboardView
      , _dashboardView, _dashboardView.IsEditing, false, false, false, _parentView );

      UIUtility.SetAccessibilityName( _globalFiltersGrid, "globalFiltersPanel" );

      // Removing the previous container keeps repeated loads from stacking containers.
      if( _globalFiltersContainer != null )
      {
        RemoveSubview( _globalFiltersContainer );
      }

      _globalFiltersContainer = new CPViewBase( ContextId );
      _globalFiltersContainer.SetBackgroundColor( CurrentTheme.ItemBackgroundColor.Native );
      AddSubview( _globalFiltersContainer );
      _globalFiltersContainer.AddSubview( _globalFiltersGrid );

      // Starts hidden when the layout view does not show global filters. LayoutGlobalFiltersView
      // can show it again during a render pass.
      if( !_dashboardView.ShowGlobalFilters() )
      {
        _globalFiltersContainer.IsHidden = true;
      }

      _dashboardView.InstallGlobalFiltersView( _globalFiltersGrid );
    }

    /// <summary>
    /// Undo restores the single old snapshot and redo reapplies the list of new snapshots. The new
    /// snapshots are also applied immediately, and then the filters are refreshed.
    /// </summary>
    public void ApplyGlobalFilterChange( CPList result, FilterInfoSnapshot oldSnapshot, CPList newSnapshots )
    {
      _dashboardView.AddUndoRedoChange( () =>
      {
        // the undo action
        ApplyUndoRedoToGlobalFilter( result, oldSnapshot );
      }, () =>
      {
        // the redo action
        ApplyUndoRedoToGlobalFilters( result, newSnapshots );
      } );

      _dashboardView.ApplyUndoRedoToGlobalFilters( result, newSnapshots );
      _dashboardView.UpdateGlobalFilters();
    }

    private void ApplyUndoRedoToGlobalFilters( CPList result, CPList snapshots )
    {
      _dashboardView.ApplyUndoRedoToGlobalFilters( result, snapshots );
    }

    private void ApplyUndoRedoToGlobalFilter( CPList result, FilterInfoSnapshot snapshot )
    {
      _dashboardView.ApplyUndoRedoToGlobalFilter( result, snapshot );
    }

    public bool IsEmptyState
    {
      get
      {
        return _isEmptyState;
      }
      set
      {
        _isEmptyState = value;

        if( _headerView != null )
        {
          _headerView.IsEmptyState = value;
          UpdateHeaderButtons();
        }
      }
    }

    public override void SizeChanged( double w, double h )
    {
      double bandHeight = 0;

      if( _headerView != null )
      {
        bandHeight = _headerView.CalculateHeightForWidth( w );
        MeasureView( _headerView, 0, 0, w, bandHeight );
      }

      // Each later row receives the height left below what has already been laid out.
      bandHeight = LayoutRowBeforeGlobalFilters( 0, bandHeight, w, h - bandHeight, true );

      bandHeight = LayoutGlobalFiltersView( 0, bandHeight, w, h - bandHeight, true );
    }

    protected virtual double LayoutRowBeforeGlobalFilters( double x, double y, double w, double h, bool render )
    {
      return y;
    }

    
    /// <summary>
    /// Returns y moved down by whatever the filter row occupies. Hiding and placement happen only
    /// when render is true.
    /// </summary>
    protected double LayoutGlobalFiltersView( double x, double y, double w, double h, bool render )
    {
      var bandHeight = y;

      if( _globalFiltersGrid != null && _dashboardView != null )
      {
        DashboardWidget maximizedWidget = _dashboardView.GetMaximizedWidget();
        bool maximizedWidgetIsVisible = maximizedWidget != null;
        // IsWidgetBoundToGlobalFilter returns false for null, so this flag is also true when
        // nothing is maximized. It matters only together with maximizedWidgetIsVisible.
        bool widgetIsNotBoundToFilter = !IsWidgetBoundToGlobalFilter( maximizedWidget );

        double globalRowH = CurrentTheme.VerySmallHitSize;
        // The row takes part only when the grid has at least one item and the layout view shows
        // global filters.
        if( _globalFiltersGrid.NumberOfItemsInGrid > 0 && _dashboardView.ShowGlobalFilters() )
        {
          // Padding3 is added whenever the row qualifies, including the off-screen case below.
          bandHeight += CurrentTheme.Padding3;

          if( render )
          {
            _globalFiltersContainer.IsHidden = false;
            _globalFiltersGrid.IsHidden = false;
          }

          // In empty state, or when a maximized widget has no bindings, the row is placed at y =
          // -globalRowH, above the visible area. Its focus elements are turned off and the band
          // grows by Padding3 alone.
          if( _isEmptyState || ( maximizedWidgetIsVisible && widgetIsNotBoundToFilter ) )
          {
            if (render)
            {
              this._globalFiltersGrid.ToggleFocusElements(false);

              this.MeasureView(this._globalFiltersContainer, 0, -globalRowH, w, globalRowH);
              this._globalFiltersContainer.MeasureView(this._globalFiltersGrid, 0, 0, w, globalRowH);
            }
          }
          else
          {
            // Otherwise the grid is inset by Padding10 on each side. For example, with y 40,
            // Padding3 of 3, a row of 32 and Padding10 of 10, the result is 85.
            double borderPadding = CurrentTheme.Padding10;

            if( render )
            {
              this._globalFiltersGrid.ToggleFocusElements(true);

              this.MeasureView(this._globalFiltersContainer, 0, bandHeight, w, globalRowH);
              this._globalFiltersContainer.MeasureView(this._globalFiltersGrid, borderPadding, 0, w - borderPadding * 2, globalRowH);
            }

            bandHeight += globalRowH + CurrentTheme.Padding10;
          }
        }
        else if( render )
        {
          _globalFiltersContainer.IsHidden = true;
        }
      }

      return bandHeight;
    }

    /// <summary>
    /// Returns true only when the widget's data spec has at least one binding. A null at any step
    /// yields false.
    /// </summary>
    private static bool IsWidgetBoundToGlobalFilter( DashboardWidget widget )
    {
      if( widget == null )
      {
        return false;
      }

      return widget.DataSpec != null && widget.DataSpec.Bindings != null && widget.DataSpec.Bindings.Bindings != null && widget.DataSpec.Bindings.Bindings.Count > 0;
    }

    /// <summary>
    /// Callers in this class invoke this only after checking that _headerView is set.
    /// </summary>
    protected virtual void UpdateHeaderButtons()
    {
      _headerView.UpdateHeaderButtons();
    }
    protected virtual void EditAnimationCompleted()
    {
      _headerView.EditAnimationCompleted();
    }

    /// <summary>
    /// The base view unloads first, then the header view.
    /// </summary>
    public override void Unload()
    {
      base.Unload();

      if( _headerView != null )
      {
        _headerView.Unload();
      }
    }
  }
}
