/*
 * Describes a popup list row with a label, an optional icon and an on/off value.
 * CPPopupSwitchViewCell shows it under the "switch" identifier. CalculateSizeToFit measures the
 * label with the given measure label and adds room for the icon and the switch.
 */
using Floe.UIEngine;

namespace Infragistics
{
  public class CPPopupSwitchItem : CPPopupListItemBase
  {
    public string Label;
    public PathIcon Icon;
    public bool SwitchValue;

    public CPPopupSwitchItem(string contextId, bool isSelected, string labelValue, PathIcon itemIcon, object itemTag, CancellableObjectBlock actionItem)
      : base(contextId, itemTag, actionItem)
    {
      SwitchValue = isSelected;
      Label = labelValue;
      Icon = itemIcon;
    }

    public override string CellIdentifier
    {
      get { return "switch"; } // typically should be a const - this should be ok, but we should only have a few of these in use
    }

    public override CPPopupListViewCellBase CreateNewCell(string identifier)
    {
      return new CPPopupSwitchViewCell(ContextId, identifier);
    }

    public override void CalculateSizeToFit(CPLabel measureLabel)
    {
      CalculatedHeight = CurrentTheme.MediumHitSize;

      // The font and text are set before measuring, so whatever the measure label held before does
      // not affect the result.
      measureLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
      measureLabel.SetText(Label);
      measureLabel.CalculateSizeToFit();
     
      double wamt = measureLabel.GetCalculatedWidth();
      if(Icon != null)
      {
        // An icon adds 1.5 hit heights, truncated. For example, a height of 40 adds 60.
        wamt = wamt + (int)(CalculatedHeight * 1.5);
      }

      // Another 1.5 hit heights is reserved for the switch. For example, a label 100 wide with an
      // icon and a height of 40 gives 100 + 60 + 60 = 220.
      CalculatedWidth = wamt + (int)(CalculatedHeight * 1.5);
    }
  }
}
