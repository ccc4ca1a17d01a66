/*
 * Provides a base view for filter editor panels. It keeps an editable clone of the filter snapshot
 * next to the instance passed in, builds a header label that is shown only on request, and builds
 * a bottom button area that is pinned to the bottom on every resize. LoadSubviews and
 * LoadBottomButtons must both run before SizeChanged, because the layout reads the header label
 * and the button area without a null check. Derived views change the behavior through the virtual
 * flags, the text getters and UpdateFilter. The update button runs UpdateFilter and then hands the
 * original and edited snapshots to the caller's callback.
 */
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
public class FilterSettingsEditorViewBase : CPViewBase, CPPopupViewDelegate
{
    /// <summary>
    /// Edited copy taken with Clone in the constructor. It is null when no filter info was given.
    /// </summary>
    protected FilterInfoSnapshot Snapshot;
    /// <summary>
    /// The instance passed in, kept so the update callback can receive both the original and the
    /// edited snapshot.
    /// </summary>
    protected FilterInfoSnapshot OriginalSnapshot;

    private CPModalHeaderLabel _headerLabel;
    /// <summary>
    /// Set by SizeChanged: _top is the y just below the header (0 when the header is hidden), and
    /// _bottom is the y where the button area starts.
    /// </summary>
    protected double _bottom;
    protected double _top;

    private CPButtonAreaView _buttonArea;
    private CPIconLabelButton _updateButton;

    /// <summary>
    /// Called with (OriginalSnapshot, Snapshot) when the update button is pressed and
    /// UpdateButtonClosesFilterDialog returns true.
    /// </summary>
    protected DoubleObjectBlock _filterUpdated;
    protected ExecutionBlock _removeBlock;
    protected ExecutionBlock _cancelBlock;

    public FilterSettingsEditorViewBase(string contextId, FilterInfoSnapshot filterInfo, DoubleObjectBlock filterUpdated, ExecutionBlock removeBlock, ExecutionBlock cancelBlock) : base(contextId)
    {
        _filterUpdated = filterUpdated;
        _removeBlock = removeBlock;
        _cancelBlock = cancelBlock;

        Snapshot = filterInfo != null ? filterInfo.Clone() : null;
        OriginalSnapshot = filterInfo;
    }

    public string PopupId { get; set; }

    public virtual void PopupFinishedShowing()
    {

    }

    public virtual void PopupClosing()
    {

    }

    public virtual void CleanupAfterPopupCloses()
    {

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

    protected virtual void LoadSubviews()
    {
        SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

        // The header is built even when it is hidden, because SizeChanged measures it on every
        // resize. Here its button only runs the cancel callback.
        _headerLabel = new CPModalHeaderLabel(ContextId, "header", GetHeaderText(), GetHeaderSubText(), delegate (double x, double y) {
            if (_cancelBlock != null)
            {
                _cancelBlock();
            }
        }, null);
        _headerLabel.ShowSeparator = true;
        if (HeaderLabelVisible)
        {
            AddSubview(_headerLabel);
        }
    }

    protected void LoadBottomButtons()
    {
        _buttonArea = new CPButtonAreaView(ContextId);

        _buttonArea.NotifySizeChangedBlock = () =>
        {
            TriggerSizeChanged();

        };
        AddSubview(_buttonArea);

        if (RemoveButtonVisible)
        {
            // This button runs only the remove callback.
            _buttonArea.AddCenterButton(null, RemoveButtonText, delegate (double x, double y) {
                if(_removeBlock != null)
                {
                    _removeBlock();
                }
            }, CPIconButtonStyle.Destructive);
        }

        if (UpdateButtonVisible)
        {
            _updateButton = _buttonArea.AddCenterButton(null, GetUpdateButtonText(), (x, y) => {

                // UpdateFilter runs first so Snapshot already holds the edits when the callback
                // reads it. When UpdateButtonClosesFilterDialog is false, the edits stay in
                // Snapshot and no callback fires.
                UpdateFilter();
                if (UpdateButtonClosesFilterDialog())
                {
                    if (_filterUpdated != null)
                        _filterUpdated(OriginalSnapshot, Snapshot);
                }
            }, CPIconButtonStyle.Primary);
        }

        if (_updateButton != null) {
           UIUtility.SetAccessibilityName(_updateButton, "button_DataFilterSettings_UpdateFilter");   
        }
        // Hiding follows the update flag alone, so a visible remove button is hidden too whenever
        // the update button is off.
        _buttonArea.IsHidden = !UpdateButtonVisible;
    }

    protected virtual string RemoveButtonText
    {
        get
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RemoveFilter);
        }
    }

    public virtual string GetFilterTitle()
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

    public override void SizeChanged(double w, double h)
    {
        base.SizeChanged(w, h);

        _headerLabel.CalculateSizeToFit(w);

        // _top starts at 0 and moves below the header plus Padding10 only when the header is
        // shown. For example, a 50-high header with a padding of 10 gives _top = 60.
        double headerHeight = _headerLabel.GetCalculatedHeight();
        _top = 0;
        if (HeaderLabelVisible)
        {
            MeasureView(_headerLabel, 0, _top, w, headerHeight);
            _top += headerHeight + CurrentTheme.Padding10;
        }

        // The button area is pinned to the bottom. With h = 600 and an area height of 60, it sits
        // at y = 540 and _bottom becomes 540.
        double calcHeight = _buttonArea.GetCalculatedHeight(w);
        MeasureView(_buttonArea, 0, h - calcHeight, w, calcHeight, 1.0);
        _bottom = h - calcHeight;
    }

    protected virtual void UpdateFilter()
    {

    }

    public void SetUpdateButtonEnabledState(bool enabled)
    {
        if (_updateButton != null)
        {
            // The button is enabled only when the caller asks for it and RequiredPropertiesAreSet
            // agrees. For example, enabled = true with required properties missing still disables
            // it. The size is recalculated only when the state actually flips.
            var allowedToEnable = this.RequiredPropertiesAreSet();
            if (enabled && allowedToEnable)
            {
                if (_updateButton.IsDisabled())
                {
                    _updateButton.Enable();
                    TriggerSizeChanged();
                }
            }
            else
            {
                if (!_updateButton.IsDisabled())
                {
                    _updateButton.Disable();
                    TriggerSizeChanged();
                }
            }

        }
    }

    /// <summary>
    /// Returning false keeps the update button disabled in SetUpdateButtonEnabledState, whatever
    /// state is requested.
    /// </summary>
    protected virtual bool RequiredPropertiesAreSet()
    {
        return true;
    }

}
}
