/*
 * Shows a CPPopupSliderItem as a CPSlider between two icon buttons that move the value down or up
 * by the item's step, clamped to the slider's range. When a reused cell is handed a new item,
 * ProcessItem copies the item's range, value, step and icons into it and wires the item's Action
 * as the slider's valueChanged callback. After a step, a button handler relays out the slider and
 * calls that same callback with the new value. SizeChanged reserves square slots at both ends only
 * when the min icon button has an icon.
 */
using System;

namespace Infragistics
{
  public class CPPopupSliderViewCell : CPPopupListViewCellBase
  {
    private CPIconButton _minIconView;
    private CPIconButton _maxIconView;
    private CPSlider _slider;
    private double _step;

    public CPPopupSliderViewCell(string contextId, string identifier)
      : base(contextId, identifier)
    {
            _slider = new CPSlider(contextId, false);
            this.AddSubview(_slider);


            _maxIconView = CurrentTheme.CreateNavBarButton(null, null, new PointExecutionBlock((x,y) =>
            {
                // Clamped to the maximum. For example, with a max of 10, a value of 9.5 and a step
                // of 1, the result is 10 rather than 10.5.
                _slider.value = Math.Min(_slider.maxValue, _slider.value + _step);
                this.UpdateSlider();

            }));
            _maxIconView.SupportsRapidClicks = true;

            this.AddSubview(_maxIconView);


            _minIconView = CurrentTheme.CreateNavBarButton(null, null, new PointExecutionBlock((x, y) =>
            {
                _slider.value = Math.Max(_slider.minValue, _slider.value - _step);
                this.UpdateSlider();


            }));
            _minIconView.SupportsRapidClicks = true;

            this.AddSubview(_minIconView);
            
    }

    /// <summary>
    /// Both step buttons share this helper, so a button tap reports its value through the same
    /// callback that ProcessItem wires from the item.
    /// </summary>
    private void UpdateSlider()
    {
            // The slider is relaid out at its current size so that it reflects the value just set.
            _slider.SizeChanged(_slider.CurrentWidth, _slider.CurrentHeight);

            // call the action of item...
            if (_slider.valueChanged != null)
            {
                _slider.valueChanged(_slider.value);
            }



    }

    // called when taken off reuse queue
    protected override void ProcessItem(CPPopupListItemBase item)
    {
      base.ProcessItem(item);

            // The item must be a CPPopupSliderItem. Otherwise the cast yields null and the next
            // line throws.
            CPPopupSliderItem verifiedItem = (item as CPPopupSliderItem);
            _slider.minValue = (float)verifiedItem.minValue;
            _slider.maxValue = (float)verifiedItem.maxValue;
            _slider.value = (float)verifiedItem.itemValue;
            _step = (float)verifiedItem.stepInterval;
            _maxIconView.SetIcon(verifiedItem.MaxIcon);
            _minIconView.SetIcon(verifiedItem.MinIcon);

            _slider.valueChanged = item.Action;
        }

    public override void SizeChanged(double w, double h)
    {
      base.SizeChanged(w, h);

            double icon_size = 0;
            double icon_padding = 0;
            // Only the min icon is checked, and both buttons are placed together. Without it,
            // icon_size and icon_padding stay zero, so the slider fills the whole width.
            if (_minIconView.IconView.HasIcon)
            {

                icon_size = _minIconView.GetCalculatedHeight();
                // The padding is half of the leftover height, truncated. For example, h = 44 with
                // an icon of 24 gives a padding of 10.
                icon_padding = (int)((h - icon_size) / 2);
                this.MeasureView(_minIconView, icon_padding, h / 2 - icon_size / 2, icon_size, icon_size);
                this.MeasureView(_maxIconView, w - icon_padding - icon_size, h / 2 - icon_size / 2, icon_size, icon_size);
            }
            // The slider starts after one icon plus its padding on both sides, and its width drops
            // by two icons and four paddings. For example, with w = 200, an icon of 24 and a
            // padding of 10, it starts at x = 44 and is 112 wide.
            this.MeasureView(_slider, icon_size + icon_padding * 2, 0, w - (icon_size * 2 + icon_padding * 4), h);
    }

    protected override bool HandlesUIInteraction()
    {
      return false;
    }
  }
}
