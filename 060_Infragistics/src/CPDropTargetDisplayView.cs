/*
 * Shows a drop target as a themed tile with an icon and a title, and redraws it when a drag enters
 * or leaves it. The constructor builds the icon and label subviews, falling back to a default pin
 * icon and a generated identifier when none is given. SetIsOver stores the hover flag and triggers
 * a new layout, and SizeChanged reads that flag to choose a bold or regular font and full or
 * resting opacity. The layout puts the icon beside the title in a single row when the tile is
 * short, or stacks the icon above the title when it is taller.
 */
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
    public class CPDropTargetDisplayView : CPView
    {
        CPLabel _titleLabel;
        PathIconView _iconView;

        bool _isOver;

        public CPDropTargetDisplayView(string contextId, string identifier, PathIcon icon, string title) : base(contextId)
        {
            // A null icon is replaced by the theme's drop pin hover icon for this context.
            if (icon == null)
            {
                icon = UIPathIcons.Icons().GetDropPinHoverIcon(contextId);
            }

            _iconView = new PathIconView(ContextId);
            _iconView.OutlineOnly = false;
            _iconView.SetIcon(icon);
            _iconView.IconColor = CurrentTheme.AccentColor.Native;
            this.AddSubview(_iconView);

            this.SetBackgroundColor(CurrentTheme.MainSecondaryBackgroundColor.Native);

            _titleLabel = new CPLabel(ContextId);
            _titleLabel.SetText(title);
            this.AddSubview(_titleLabel);

            // A null identifier gets a freshly generated unique id, so every target ends up with a
            // non-null Identifier.
            if (identifier == null)
            {
                identifier = NativeStringUtility.GenerateUID();
            }

            this.Identifier = identifier;
        }

        public void SetIsOver(bool isOver)
        {
            // A new layout runs only when the value actually changes; repeated calls with the same
            // value do nothing.
            if(_isOver != isOver)
            {
                _isOver = isOver;

                TriggerSizeChanged();
            }
        }

        public CPExternalDropHandler DropHandler { get; set; }
        public string Identifier { get; set; }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // Resting opacity applies while nothing is dragged over; hovering gives both icon and
            // title full opacity.
            double op = CurrentTheme.RestOpacity;

            if (_isOver)
            {
                op = 1;
            }

            CPTheme theme = CurrentTheme;

            double padding = theme.Padding15;

            // Heights below the theme's larger hit size use the single row; anything at or above
            // it uses the stacked layout.
            if (h < theme.LargerHitSize)
            {
                //single line mode
                double iconSize = theme.LargeIconSize;

                if (_isOver)
                {
                    _titleLabel.SetFont(theme.FontSizeBody, theme.BoldFont);
                }
                else
                {
                    _titleLabel.SetFont(theme.FontSizeBody, theme.RegularFont);
                }

                _titleLabel.CalculateSizeToFit();

                double titleW = _titleLabel.GetCalculatedWidth();
                double titleH = _titleLabel.GetCalculatedHeight();

                double x = padding;
                double g = theme.Padding10;

                // If icon, title, gap and both side paddings fit in the width, the pair is
                // centred; otherwise x stays at the left padding and the title is narrowed to the
                // space left. Example: w 300, padding 15, gap 10, icon 24, title 100 gives 124 <
                // 260, so x = 150 - 62 = 88.
                if (titleW + iconSize < w - (padding * 2) - g)
                {
                    x = (w / 2) - ((titleW + iconSize) / 2);
                }
                else
                {
                    titleW = w - (iconSize + (padding *2) + g);
                }

                MeasureView(_iconView, x, h / 2 - iconSize / 2, iconSize, iconSize, op);

                x = x + iconSize + g;

                MeasureView(_titleLabel, x, h / 2 - titleH / 2, titleW, titleH, op);
            
            }
            else
            {
                // multi-line mode

                double iconSize = (int)(h * 0.4);

                // The icon is 40% of the height, truncated to a whole number, and g is the x that
                // centres it horizontally.
                double g = (w / 2) - (iconSize / 2);

                double titleW = w - padding * 2;
                double middleSpacing = padding;

                if (_isOver)
                {
                    _titleLabel.SetFont(theme.FontSizeH2, theme.BoldFont);
                }
                else
                {
                    _titleLabel.SetFont(theme.FontSizeH2, theme.RegularFont);
                }

                // The title wraps within the width minus both paddings, and its measured width is
                // then used to centre it.
                _titleLabel.CalculateSizeToFit(titleW);

                double measuredTitleW = _titleLabel.GetCalculatedWidth();
                double titleH = _titleLabel.GetCalculatedHeight();

                // Icon, spacing and title are centred vertically as one block; starty then moves
                // down past the icon to place the title.
                double starty = (h / 2) - ((iconSize + middleSpacing + titleH) / 2);

                MeasureView(_iconView, g, starty, iconSize, iconSize, op);

                starty += middleSpacing + iconSize;

                MeasureView(_titleLabel, ((w / 2) - (measuredTitleW / 2)), starty, measuredTitleW, titleH, op);
            }


        }
    }
}
