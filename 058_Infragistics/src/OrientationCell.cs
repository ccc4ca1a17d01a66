namespace Infragistics
{
  /// <summary>
  /// A Cell with a CPGridViewItemCheckBoxCell and a PathIconView used for choosing the orientation
  /// This is a specilaized cell to be used in an RPSettingsGrid
  /// </summary>
  public class OrientationCell : ThumbnailCell
  {
    #region Members
    private PathIconView _icon;
    #endregion Members

    #region Construction

    /// <summary>
    /// Constructor for a OrientationCell
    /// </summary>
    /// <param name="contextId">The context id.</param>
    /// <param name="identifier">The identifier.</param>
    public OrientationCell(string contextId, string identifier, bool isLandscape)
      : base (contextId, identifier, false, CPTheme.ButtonGuideStyleSmall)
    {
      // Acts as a radio button, so a click selects it but never clears it.
      _checkBox.IsRadioButton = true;


      _icon = new PathIconView(ContextId);
      _icon.SetIcon(isLandscape ? UIPathIcons.Icons().GetIllustrationLandscapeIcon() : UIPathIcons.Icons().GetIllustrationPortraitIcon());
      _icon.OutlineOnly = false;
      _icon.ClipToBounds = false;
      ContentContainer.AddSubview(_icon);
 
      _textLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
      _textLabel.SetText(NativeEMLocalizeUtil.Localize(isLandscape ? EMLocalizationKeys.Landscape : EMLocalizationKeys.Portrait));

      // Clicking anywhere on the cell behaves like clicking the check box.
      AddClickHandler(
        new PointExecutionBlock((double x, double y) =>
          {
            _checkBox.TriggerClick();
          }));

      _smallPadding = NativeUIUtility.Utility().Densify(10);
      _padding = NativeUIUtility.Utility().Densify(20);
    }

    #endregion Construction

    #region Overrides
    /// <summary>
    /// Gets the indent padding used from the this cell for the
    /// checkbox and text.
    /// </summary>
    /// <value>
    /// The double value for the padding.
    /// </value>
    protected override double IndentPadding
    {
      get
      {
        return 0;
      }
    }

    /// <summary>
    /// Data must be a bool; true shows this cell as selected. The selector sets it as !landscape
    /// for the portrait cell.
    /// </summary>
    protected override void DataSet()
    {
      base.DataSet();

      bool isLandscape = (bool)Data;
      SetSelected(isLandscape);
    }

    /// <summary>
    /// The label and check box share the top row, with the label vertically centred against the
    /// box. The illustration fills the rest, inset Densify(50) on each side, below the row and two
    /// small paddings.
    /// </summary>
    protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide) 
    {
       base.LayoutCenterContentArea(x,w,h, guide);
        // Reapplied on every layout so that the background follows the selection after
        // TriggerSizeChanged.
        ApplySelectedCellStyle();
  
        double boxSize = _checkBox.IconSize;
        double labelWidth = w - boxSize - 2 * _padding;

        _textLabel.CalculateSize(labelWidth);

        ContentContainer.MeasureView(_textLabel, _padding, _smallPadding + (boxSize-_textLabel.GetCalculatedHeight())/2, labelWidth, boxSize, CurrentTheme.RestOpacity);
        ContentContainer.MeasureView(_checkBox, w - boxSize - _padding, _smallPadding, boxSize, boxSize);
 
        double padding = NativeUIUtility.Utility().Densify(50);
        double iconWidth = w - padding * 2;
        double iconHeight = h - _smallPadding * 3 -boxSize;
        
        ContentContainer.MeasureView(_icon, padding, boxSize + _smallPadding*2, iconWidth, iconHeight);

     }

    public override void OnUnselected()
    {
      _checkBox.SetChecked(CPCheckedState.Unchecked);
    }

    public override void OnSelected()
    {
        _checkBox.SetChecked(CPCheckedState.Checked);
    }

    /// <summary>
    /// Applies the selected cell style.
    /// </summary>
    protected override void ApplySelectedCellStyle()
    {
      if (IsSelected)
      {
        SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
      }
      else
      {
          SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
      }
    }

    /// <summary>
    /// Reports only a change to checked, so clicking a cell that is already selected still just
    /// reasserts it.
    /// </summary>
    public override void CheckBoxClicked()
    {
        if (_checkBox.State != CPCheckedState.Unchecked && CheckBoxStateDelegate != null)
        {
            CheckBoxStateDelegate.CellCheckedStateChanged(true, this);
        }
    }

    #endregion Overrides
  }
}
