/*
 * Pill-shaped container that stacks two given icon buttons, top over bottom, on the item
 * background with a 2-unit divider-coloured border.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using System.Windows;

namespace Infragistics
{
    public class MapSplitButton : CPInteractionView
    {
        private CPIconButton _topButton;
        private CPIconButton _bottomButton;

        public MapSplitButton(string contextId, CPIconButton topButton, CPIconButton bottomButton)
            : base(contextId)
        {
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            SetBorderColor(CurrentTheme.DividerColorOverMain.Native);

            SetBorderWidth(2);

            _topButton = topButton;

            AddSubview(topButton);

            _bottomButton = bottomButton;

            AddSubview(_bottomButton);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // A radius of half the width rounds the ends. Each button is a square as wide as the
            // top button's calculated width, e.g. 40 places them at y 0 to 40 and 40 to 80.
            SetCornerRadius(w / 2);

            double topButtonSize = _topButton.GetCalculatedWidth(); 
            double bottomButtonsize = topButtonSize; 

            MeasureView(_topButton, 0, 0, topButtonSize, topButtonSize);
            MeasureView(_bottomButton, 0, topButtonSize, bottomButtonsize, topButtonSize);
        }
    }
}
