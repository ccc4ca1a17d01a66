/*
 * Shows a CPPopupSwitchItem as a row with an icon, a label and a CPSwitch in the right content
 * area. ProcessItem stores the item and loads its icon, label and value into the reused cell. When
 * the switch reports a change, ValueChanged passes the new value to the item's Action, and closes
 * the popup if the action returns true.
 */
using Floe.UIEngine;
using System;

namespace Infragistics
{
  public class CPPopupSwitchViewCell : CPPopupListViewCellBase
  {    
    CPSwitch _switch;
    /// <summary>
    /// This is the item last passed to ProcessItem. Until then it is null, and ValueChanged ignores
    /// switch changes.
    /// </summary>
    CPPopupListItemBase cellItem;

    public CPPopupSwitchViewCell(string contextId, string identifier) : base(contextId, identifier)
    {
      _switch = new CPSwitch(ContextId,  new ExecutionBoolBlock(o =>
       {
          ValueChanged(o);

      }));
      AddSubview(_switch);



    }

        private void ValueChanged(bool changed)
        {
            if(cellItem != null && cellItem.Action != null)
            {
                if (cellItem.Action(changed))
                { // true we close, false we don't
                  CloseItemPopup(true);
                }
            }
        }


    // called when taken off reuse queue
    protected override void ProcessItem(CPPopupListItemBase item)
    {
      base.ProcessItem(item);

      cellItem = item;
      CPPopupSwitchItem verifiedItem = (item as CPPopupSwitchItem);
      IconView.SetIcon(verifiedItem.Icon);
      IconView.SetIntColor(CurrentTheme.ForegroundColor.Color);
      TextLabel.SetText(verifiedItem.Label);
      _switch.SetValue(verifiedItem.SwitchValue, false);
    }

    public override bool HasLeftContent
    {
      get { return true; }
    }


    public override bool HasRightContent
    {
      get { return true; }
    }

    /// <summary>
    /// Two slots are reserved, but LayoutRightContentArea places the switch only at index 1, and
    /// makes it twice the button size wide.
    /// </summary>
    public override int NumberOfItemsInRightContentArea
    {
      get { return 2; }
    }

    protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
    {
      if(index == 1)
      {
        var h = guide.ButtonGuide.Size;
        var w = h * NumberOfItemsInRightContentArea;

        // For example, with a button size of 30 the switch is 60x30, centered vertically at x.
        this.MeasureView(_switch, x, this.CurrentHeight / 2 - h / 2, w, h, ResolveOpacity(1));
      }
    }
  }
}
