/*
 * Stacks two OrientationCell rows, portrait above landscape, with a one-unit divider between them,
 * so the user can pick one orientation. The selector is each cell's checkbox-state delegate. When
 * a cell reports a check, the selector selects that cell, deselects the other, relayouts both and
 * passes the new orientation to the OrientationStateDelegate. Each cell's Data is a bool that
 * tells it whether it starts selected.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// Selector of the portrait or landscape orientation with the ability to set a current selected one.
    /// </summary>
    public class OrientationSelector : CPViewBase, ThumbnailCellCheckBoxStateDelegate
    {
      /// <summary>
      /// After every change this matches whichever cell is selected.
      /// </summary>
      private bool _isLandscape;
      private OrientationCell _portraitCell;
      private OrientationCell _landscapeCell;
      private CPViewBase _separatorH;

      private OrientationStateDelegate _orientationDelegate;

      /// <summary>
      /// Creates instance of OrientationSelector
      /// </summary>
      /// <param name="contextId">The context id.</param>
      /// <param name="orientationDelegate">The delegate which is notified when the orientation changes.</param>
      /// <param name="isDefaultLandscape">Whether landscape is selected initially.</param>
      public OrientationSelector(string contextId, OrientationStateDelegate orientationDelegate, bool isDefaultLandscape)
        : base(contextId)
      {
        ClipToBounds = true;

        _orientationDelegate = orientationDelegate;
        _isLandscape = isDefaultLandscape;


        _portraitCell = new OrientationCell(ContextId, "portrait", false);
        // Portrait and landscape get opposite bools, so exactly one starts selected;
        // isDefaultLandscape true gives portrait false and landscape true.
        _portraitCell.Data = !_isLandscape;
        _portraitCell.ClipToBounds = true;
        _portraitCell.CheckBoxStateDelegate = this;
        AddSubview(_portraitCell);


        _landscapeCell = new OrientationCell(ContextId, "landscape", true);
        _landscapeCell.Data = _isLandscape;
        _landscapeCell.ClipToBounds = true;
        _landscapeCell.CheckBoxStateDelegate = this;
        AddSubview(_landscapeCell);



        _separatorH = new CPViewBase(ContextId);
        _separatorH.SetBackgroundColor(CurrentTheme.DividerColor.Native);
        AddSubview(_separatorH);
      }

      public override void SizeChanged(double w, double h)
      {
        base.SizeChanged(w, h);

        // Each cell gets half the height. For h = 200 and a line of 1, portrait spans 0–100, the
        // divider sits at 100, and landscape starts at 101 with height 100.
        MeasureView(_portraitCell, 0, 0, w, h/2);

        double lineHeight = NativeUIUtility.Utility().Densify(1);
        MeasureView(_separatorH, 0, h/2, w, lineHeight);

        MeasureView(_landscapeCell, 0, lineHeight + h/2, w, h/2);
      }

      /// <summary>
      /// The cell is matched by Identifier against the landscape cell's; any other cell counts as
      /// portrait.
      /// </summary>
      public void CellCheckedStateChanged(bool isSelected, ThumbnailCell cell)
      {
          // Starts as landscape and is reset to false in the portrait branch.
          _isLandscape = true;
          if (_landscapeCell.Identifier.Equals(cell.Identifier))
          {
              _landscapeCell.SetSelected(true);
              _portraitCell.SetSelected(false);
          }
          else
          {
              _isLandscape = false;
              _landscapeCell.SetSelected(false);
              _portraitCell.SetSelected(true);
          }

          // Relayout makes each cell run LayoutCenterContentArea again, which reapplies its
          // selected or unselected background.
          _portraitCell.TriggerSizeChanged();
          _landscapeCell.TriggerSizeChanged();

          // Called on every notification, so the delegate must be non-null.
          _orientationDelegate.OrientationChanged(_isLandscape);
      }
  }
}
