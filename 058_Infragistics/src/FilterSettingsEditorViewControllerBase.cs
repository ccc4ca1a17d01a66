/*
 * Provides the view-controller form of the filter editor. It keeps an edited clone of the filter
 * snapshot beside the original, shows a nav bar with a filter icon, a title and a close button,
 * and lays out an optional header plus a bottom button area. The close button and the header's
 * button always end by calling Close, and the remove and update buttons do so when their flags
 * allow. LoadSubviews and LoadBottomButtons must run before LayoutSubviews, which reads the header
 * and the button area without a null check. Derived controllers tailor it through the virtual
 * flags, the texts, UpdateFilter and RequiredPropertiesAreSet.
 */
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
public class FilterSettingsEditorViewControllerBase : ViewControllerBase
{
    /// <summary>
    /// Snapshot receives the edits, and OriginalSnapshot is the instance passed in. Both are passed
    /// to _filterUpdated on update.
    /// </summary>
    protected FilterInfoSnapshot Snapshot;
    protected FilterInfoSnapshot OriginalSnapshot;

    private CPModalHeaderLabel _headerLabel;
    /// <summary>
    /// Set by LayoutSubviews and exposed through Bottom and Top, these mark the vertical band left
    /// free between the header and the button area.
    /// </summary>
    private double _bottom;
    private double _top;

    // fixed position containers
    private CPButtonAreaView _buttonArea;
    private CPIconLabelButton _updateButton;
    private CPIconLabelButton _removeButton;

    protected DoubleObjectBlock _filterUpdated;
    protected ExecutionBlock _removeBlock;
    protected ExecutionBlock _cancelBlock;

    public FilterSettingsEditorViewControllerBase(string contextId, FilterInfoSnapshot filterInfo, DoubleObjectBlock filterUpdated, ExecutionBlock removeBlock, ExecutionBlock cancelBlock) : base(contextId)
    {
        _filterUpdated = filterUpdated;
        _removeBlock = removeBlock;
        _cancelBlock = cancelBlock;

        Snapshot = filterInfo != null ? filterInfo.Clone() : null;
        OriginalSnapshot = filterInfo;
    }

    public override bool HasNavBar
    {
        get
        {
            return true;
        }
    }

    protected override bool CustomNavBarExeperience
    {
        get
        {
            return true;
        }
    }

    protected override bool HasTitleIcon
    {
        get
        {
            return true;
        }
    }

    protected virtual bool UpdateButtonVisible
    {
        get
        {
            return true;
        }
    }

    protected virtual bool RemoveButtonVisible
    {
        get
        {
            return false;
        }
    }

    protected virtual bool UpdateButtonClosesFilterDialog()
    {
        return true;
    }

    protected virtual bool HeaderLabelVisible
    {
        get
        {
            return false;
        }
    }

    protected virtual bool RemoveButtonClosesPopup
    {
        get
        {
            return true;
        }
    }

    public override void LoadSubviews()
    {
        base.LoadSubviews();

        // Built even when HeaderLabelVisible is false, because LayoutSubviews measures it on every
        // pass. Its button cancels and then closes.
        _headerLabel = new CPModalHeaderLabel(ContextId, "header", GetHeaderText(), GetHeaderSubText(), delegate (double x, double y) {
            if (_cancelBlock != null)
            {
                _cancelBlock();
            }
            Close();
        }, null);
        _headerLabel.ShowSeparator = true;
        if (HeaderLabelVisible)
        {
            View.AddSubview(_headerLabel);
        }

    }

    protected void LoadBottomButtons()
    {
        _buttonArea = new CPButtonAreaView(ContextId);

        _buttonArea.NotifySizeChangedBlock = () =>
        {
            TriggerLayout();

        };

        View.AddSubview(_buttonArea);

        if (RemoveButtonVisible)
        {
            // The remove callback runs first. The editor closes afterwards only when
            // RemoveButtonClosesPopup is true.
            _removeButton = _buttonArea.AddCenterButton(null, RemoveButtonText, delegate (double x, double y) {
                if(_removeBlock != null)
                {
                    _removeBlock();
                }
                if(RemoveButtonClosesPopup)
                {
                    Close();
                }
            }, CPIconButtonStyle.Destructive);
        }

        if (UpdateButtonVisible)
        {
            _updateButton = _buttonArea.AddCenterButton(null, GetUpdateButtonText(), (x, y) => {
                                      
                // UpdateFilter runs first so Snapshot holds the current edits when _filterUpdated
                // gets (OriginalSnapshot, Snapshot). If UpdateButtonClosesFilterDialog is false,
                // the edits stay in Snapshot, no callback fires and the editor stays open.
                UpdateFilter();
                if (UpdateButtonClosesFilterDialog())
                {
                    if (_filterUpdated != null)
                        _filterUpdated(OriginalSnapshot, Snapshot);
                    Close();
                }
            }, CPIconButtonStyle.Primary);
        }

        if (_updateButton != null) {
           UIUtility.SetAccessibilityName(_updateButton, "button_DataFilterSettings_UpdateFilter");   
        }

        // The whole area, remove button included, is hidden whenever the update button is not
        // shown.
        _buttonArea.IsHidden = !UpdateButtonVisible;
    }

    public override void ViewDidLoad()
    {
        base.ViewDidLoad();

        TitleIcon = EMIcons.Icons().GetFilterOutlineIcon();
		// The title depends on Snapshot.isDateFilter. A null Snapshot falls back to the dashboard
		// filter title.
		Title = GetFilterTitle();

        // Closing from the nav bar runs the cancel callback before Close and never the update
        // callback.
        AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), delegate (double x, double y) {
            if (_cancelBlock != null)
            {
                _cancelBlock();
            }
            Close();
        }));
    }

    protected virtual string RemoveButtonText
    {
        get
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RemoveFilter);
        }
    }

    protected virtual string GetFilterTitle()
    {
        if(Snapshot != null && Snapshot.isDateFilter)
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilter);
        }
        else
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardFilter);
        }
    }

    protected virtual string GetHeaderText()
    {
        return null;
    }

    protected virtual string GetHeaderSubText()
    {
        return null;
    }

    protected virtual string GetUpdateButtonText()
    {
        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateFilter);
    }

    protected virtual PathIcon GetFilterTypeIcon()
    {
        return null;
    }

    protected virtual int GetFilterTypeColor()
    {
        return 0;
    }

    public override void LayoutSubviews(double w, double h)
    {
        base.LayoutSubviews(w, h);

        _headerLabel.CalculateSizeToFit(w);

        double headerHeight = _headerLabel.GetCalculatedHeight();
        // _top moves below the header plus Padding10 only when the header is shown. For example, a
        // 50-high header with a padding of 10 gives _top = 60.
        _top = 0;
        if (HeaderLabelVisible)
        {
            View.MeasureView(_headerLabel, 0, _top, w, headerHeight);
            _top += headerHeight + CurrentTheme.Padding10;
        }

        double calcHeight = _buttonArea.GetCalculatedHeight(w);
        // The button area is pinned to the bottom. With h = 600 and an area height of 60, it sits
        // at y = 540 and _bottom becomes 540.
        View.MeasureView(_buttonArea, 0, h - calcHeight, w, calcHeight, 1.0);
        _bottom = h - calcHeight;
    }

    protected virtual void UpdateFilter()
    {

    }

    protected double Bottom
    {
        get
        {
            return _bottom;
        }
        set
        {
            _bottom = value;
        }
    }

    protected double Top
    {
        get
        {
            return _top;
        }
        set
        {
            _top = value;
        }
    }

    public void SetUpdateButtonEnabledState(bool enabled)
    {
        if (_updateButton != null)
        {
            // Enabling needs both the request and RequiredPropertiesAreSet, and any false disables
            // the button. Layout reruns at the view's current size only when the state actually
            // changes.
            var allowedToEnable = this.RequiredPropertiesAreSet();
            if(enabled && allowedToEnable)
            {
                if(_updateButton.IsDisabled())
                {
                    _updateButton.Enable();
                    LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
                }
            }
            else
            {
                if (!_updateButton.IsDisabled())
                {
                    _updateButton.Disable();
                    LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
                }
            }

        }
    }

    /// <summary>
    /// Returning false keeps the update button disabled whatever state SetUpdateButtonEnabledState
    /// is asked for.
    /// </summary>
    protected virtual bool RequiredPropertiesAreSet()
    {
        return true;
    }

}
}
