/*
 * A footer control made of a main icon-and-label button with a plus icon, a thin divider bar and a
 * chevron-down split button, laid out left to right. Each button invokes its own action block
 * given to the constructor. Enable and Disable pass through to both buttons. Measured width and
 * height count the bar and split button only while the split button is visible; SizeChanged
 * centres each part vertically within the given height.
 */
namespace Infragistics
{
    public class CPFooterSplitButton : CPViewBase
    {
        #region Initialization And Properties

        public CPFooterSplitButton(string contextId, ObjectBlock mainAction, ObjectBlock splitAction) : base(contextId)
        {
            // The divider is as wide as the theme's first border width, and both buttons share the
            // medium button guide.
            _splitBarWidth = CurrentTheme.BorderWidth1;
            _sizingGuide = CPTheme.ButtonGuideStyleMedium;

            _mainButton = new CPIconLabelButton(ContextId, _sizingGuide, CPIconButtonStyle.StandardLink);
            _mainButton.AddSelfReferenceClickHandler(mainAction);
            _mainButton.SetIcon(UIPathIcons.Icons().GetPlusIcon());
            AddSubview(_mainButton);

            _bar = new CPViewBase(ContextId);
            _bar.SetBackgroundColor(CurrentTheme.DividerColor.Native);
            AddSubview(_bar);

            _splitButton = new CPIconButton(ContextId, _sizingGuide, CPIconButtonStyle.StandardLink);
            _splitButton.AddSelfReferenceClickHandler(splitAction);
            _splitButton.SetIcon(UIPathIcons.Icons().GetChevronDownIcon());
            AddSubview(_splitButton);

            IsFocusable = true;
        }

        private CPIconLabelButton _mainButton;
        private CPIconButton _splitButton;
        private CPViewBase _bar;
        private double _splitBarWidth;
        private string _sizingGuide;

        public CPIconLabelButton MainButton
        { get { return _mainButton; } }

        public CPIconButton SplitButton
        { get { return _splitButton; } }

        public string SizingGuide
        { get { return _sizingGuide; } }

        #endregion
        #region Main Methods

        /// <summary>
        /// Hides or shows the bar together with the split button; the layout methods check only
        /// _splitButton.IsHidden, so both must move together.
        /// </summary>
        public void SetSplitButtonVisibility(bool showSplitButton)
        {
            _bar.IsHidden = !showSplitButton;
            _splitButton.IsHidden = !showSplitButton;
        }

        public override void Enable()
        {
            base.Enable();
            _splitButton.Enable();
            _mainButton.Enable();
        }
        public override void Disable()
        {
            base.Disable();
            _splitButton.Disable();
            _mainButton.Disable();
        }
        public void SetText(string text)
        {
            _mainButton.SetText(text);
        }
        public bool HasText
        {
            get
            {
                return _mainButton.HasText;
            }
        }
        #endregion
        #region Layout

        public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();
            _mainButton.CalculateSizeToFit();
            _splitButton.CalculateSizeToFit();
        }
        /// <summary>
        /// Sum of the visible parts. Example: main 80, bar 1, split 32 gives 113; with the split
        /// hidden, just 80.
        /// </summary>
        public override double GetCalculatedWidth()
        {
            double w = _mainButton.GetCalculatedWidth();

            if (!_splitButton.IsHidden)
            {
                w += _splitBarWidth;
                w += _splitButton.GetCalculatedWidth();
            }

            return w;
        }
        /// <summary>
        /// Takes the taller of the main button and the chevron, since the parts sit side by side.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            double h = _mainButton.GetCalculatedHeight();
            if (!_splitButton.IsHidden)
            {
                h = System.Math.Max(h, _splitButton.GetCalculatedHeight());
            }
            return h;
        }
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double x = 0;

            double subHeight = _mainButton.GetCalculatedHeight();
            double subWidth = _mainButton.GetCalculatedWidth();

            // Vertical offset (h/2) - (subHeight/2) centres the button; e.g. h=40, subHeight=30
            // puts it at y=5.
            MeasureView(_mainButton, x, (h / 2) - (subHeight / 2), subWidth, subHeight, 1);

            if (!_splitButton.IsHidden)
            {
                x += subWidth;

                // The bar's height is the guide's icon size rather than the full height, so it
                // spans only the icon's height, centred.
                double barHeight = CurrentTheme.ResolveButtonGuide(_sizingGuide).IconSize;
                MeasureView(_bar, x, (h / 2) - (barHeight / 2), _splitBarWidth, barHeight, 1);
                x += _splitBarWidth;

                double subHeight2 = _splitButton.GetCalculatedHeight();
                double subWidth2 = _splitButton.GetCalculatedWidth();

                MeasureView(_splitButton, x, (h / 2) - (subHeight2 / 2), subWidth2, subHeight2, 1);
            }

        }
        #endregion
    }
}
