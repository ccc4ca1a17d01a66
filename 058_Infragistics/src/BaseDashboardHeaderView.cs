/*
 * Holds the header state for a dashboard: the editing flag, the empty-state flag and the current
 * document, calling an overridable hook after each one is set. Subclasses fill in the hooks. The
 * base class only applies the dashboard theme's widget background.
 */
using Infragistics.ReportPlus.DashboardModel.Dashboard;

namespace Infragistics
{
  public class BaseDashboardHeaderView : CPViewBase
  {
    protected bool _isEditing;
    protected bool _isEmptyState;
    protected IDashboardDocument _dashboard;

    public BaseDashboardHeaderView( string contextId ) : base( contextId )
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
        // Unlike the owning band's setter, this one has no equality check, so the hook runs on
        // every assignment.
        _isEditing = value;
        IsEditingChanged();
      }
    }

    protected virtual void IsEmptyStateChanged()
    {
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
        IsEmptyStateChanged();
      }
    }

    public IDashboardDocument Dashboard
    {
      get
      {
        return _dashboard;
      }
      set
      {
        // LoadSubviews runs only when the previous document was null, while DashboardChanged runs
        // on every assignment.
        var hadDashboard = ( _dashboard != null );

        _dashboard = value;

        if( !hadDashboard )
        {
          LoadSubviews();
        }


        DashboardChanged();
      }
    }

    protected virtual void LoadSubviews()
    {
    }

    protected virtual void DashboardChanged()
    {
      // Looks up the theme by the document's ThemeId in this context's theme manager.
      ApplyTheme( DashboardThemeManager.Manager( ContextId ).GetTheme( _dashboard.ThemeId ) );
    }

    public virtual void UpdateHeaderButtons()
    {
    }

    public virtual void UpdateUndoRedoButtons( bool canUndo, bool canRedo )
    {
    }

    public virtual void RefreshTitle()
    {
    }

    public virtual void EditAnimationCompleted()
    {
    }

    public virtual void ApplyTheme( DashboardTheme theme )
    {
      SetBackgroundColor( ColorUtility.ConvertToNative( theme.WidgetBackgroundColor ) );
    }
  }
}
