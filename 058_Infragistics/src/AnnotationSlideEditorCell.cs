/*
 * A thumbnail cell for the annotation editor's slide list with a trash-icon button in its content
 * area. Clicking the button passes the cell's current Data to the removeSlideBlock it was given.
 * The layout overrides set aside the button's width in the header and pin the button to the right
 * edge of the center area.
 */
namespace Infragistics
{
  /// <summary>
  /// Thumbnail used to populate the
  /// slides in the RPAnnotationEditor
  /// </summary>
  public class AnnotationSlideEditorCell : ThumbnailCellBase
  {
    private CPIconButton _deleteButton;

    private ObjectBlock _removeSlideBlock;
    #region Construction

    public AnnotationSlideEditorCell(string contextId, string identifier, bool isSmallScreen, ObjectBlock removeSlideBlock)
      : base(contextId, identifier, isSmallScreen)
    {
        // May be null; DeleteButtonClicked then ignores clicks.
        _removeSlideBlock = removeSlideBlock;
        
        _deleteButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Tertiary);
        _deleteButton.SetIcon(EMIcons.Icons().GetTrashIcon());
        _deleteButton.SetCornerRadius(CurrentTheme.VerySmallHitSize);
        _deleteButton.SetAccentColor(CurrentTheme.ForegroundColorOverMainAtRest);
        UIUtility.SetAccessibilityName(_deleteButton, "deleteButton");
        _deleteButton.AddClickHandler(
            new PointExecutionBlock((double x, double y) =>
            {
                DeleteButtonClicked();
            }));
        ContentContainer.AddSubview(_deleteButton);
    }

        private void DeleteButtonClicked()
        {
            if (_removeSlideBlock != null)
            {
                // Passes Data as it is at click time, so a reused cell removes whatever slide it
                // currently shows.
                _removeSlideBlock(Data);
            }
        }

    #endregion Construction

    #region Methods

    protected override double CalculateHeaderWidth(double availableWidth)
    {
        // On small screens the header keeps the full width and no room is set aside for the
        // button.
        if (_isSmallScreen)
        {
            return availableWidth;
        }
        // The button must be sized to fit before its width is read. For example, 300 available
        // minus a 40-wide button leaves 260 for the header.
        _deleteButton.CalculateSizeToFit();
        double deleteWidth = _deleteButton.GetCalculatedWidth();
        return availableWidth - deleteWidth;
    }

    protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
    {
        base.LayoutCenterContentArea(x, w, h, guide);
        _deleteButton.CalculateSizeToFit();
        double deleteWidth = _deleteButton.GetCalculatedWidth();
        double deleteHeight =_deleteButton.GetCalculatedHeight();
        double buttonPadding = CurrentTheme.Padding3;
        // Places the button flush with the right edge of the content width w, Padding3 down from
        // the top, at its natural size.
        ContentContainer.MeasureView(_deleteButton,
                                                w-deleteWidth,
                                                buttonPadding,
                                                deleteWidth,
                                                deleteHeight);   

    }

    #endregion Methods
  }
}
