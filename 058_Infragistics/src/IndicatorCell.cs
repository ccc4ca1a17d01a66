/*
 * Shows a grid cell with a title label stacked above an RPIndicator, both filled from the
 * IndicatorData in the cell's Data. SetItem stores the theme and pushes the item to
 * IndicatorVisualization.UpdateIndicator. OnAttached dereferences that theme, so SetItem must come
 * first. OnAttached picks a checkerboard background from row and column parity and decides which
 * borders show. SizeChanged places the label, the indicator and any border views the Show methods
 * have created. Clicks on the indicator are routed to the cell's HandleClick.
 */
using System.Windows.Media;
using System.Windows.Shapes;
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    public class IndicatorCell : CPGridViewCellBase
    {
        private CPOverflowLabel _label;
        private RPIndicator _indicator;
        private IndicatorData _item;

        /// <summary>
        /// Each border view stays null until its Show method first runs, and SizeChanged skips the
        /// null ones.
        /// </summary>
        private CPViewBase _leftBorder, _topBorder, _rightBorder, _bottomBorder;

        /// <summary>
        /// Set by SetItem and read in OnAttached.
        /// </summary>
        [Weak]
        private DashboardTheme _theme;
        public RPIndicator Indicator
        {
            get { return _indicator; }
        }

        public IndicatorCell(string contextId, string identifier) : base(contextId, identifier)
        {
            _indicator = new RPIndicator(ContextId);
            _indicator.AddViewClicked((x, y) => HandleClick(x, y));
            AddSubview(_indicator);

            _label = new CPOverflowLabel(ContextId);
            AddSubview(_label);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double padding = CurrentTheme.Padding5;

            // The label is measured against the width minus padding on both sides. The indicator
            // then takes the height left below it.
            var labelWidth = w - padding * 2;
            _label.CalculateSize(labelWidth);
            var labelHeight = _label.GetCalculatedHeight();

            var labelX = padding;
            var labelY = padding;

            // The label frame uses its measured width, not the full available width.
            var labelActualWidth = _label.GetCalculatedWidth();

            var indicatorX = labelX;
            // For example, with h 100, padding 5 and a label height of 20, the indicator starts at
            // y 30 and is 65 tall.
            var indicatorY = labelY + labelHeight + padding;
            var indicatorW = w - padding * 2;
            var indicatorH = h - indicatorY - padding;

            MeasureView(_label, labelX, labelY, labelActualWidth, labelHeight);
            MeasureView(_indicator, indicatorX, indicatorY, indicatorW, indicatorH);

            if (_leftBorder != null)
                MeasureView(_leftBorder, 0, 0, CellBorderWidth, h);

            if (_topBorder != null)
                MeasureView(_topBorder, 0, 0, w, CellBorderWidth);

            if (_rightBorder != null)
                MeasureView(_rightBorder, w - CellBorderWidth, 0, CellBorderWidth, h);

            if (_bottomBorder != null)
                MeasureView(_bottomBorder, 0, h - CellBorderWidth, w, CellBorderWidth);
        }


        public void SetItem(DashboardTheme theme, bool animate, float animationDuration, bool skipRender)
        {
            // Data must hold an IndicatorData; a cast from any other type throws.
            _item = (IndicatorData)Data;
            _theme = theme;

            _indicator.SkipRender = skipRender;

            _label.SetText(_item.title);
            _label.SetTextColor(ColorUtility.ConvertToNative(_theme.ForegroundColor));
            _label.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.BoldFont);

            UpdateValueOnItem(animate, animationDuration);
        }

        private void UpdateValueOnItem(bool canAnimate, float animationDuration)
        {
            // Animation runs only when requested and no animation is already running, so a running
            // one is not restarted.
            IndicatorVisualization.UpdateIndicator(_indicator, _item, canAnimate && !_indicator.IsAnimating(), animationDuration);
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        /// <summary>
        /// Claims every pointer-down without doing anything else.
        /// </summary>
        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            return true;
        }

        public override void OnAttached()
        {
            base.OnAttached();

            var background_1 = ColorUtility.ConvertToNative(_theme.WidgetBackgroundColor);
            var background_2 = ColorUtility.ConvertToNative(_theme.GridAltRowColor);
            // Cells whose row and column parity sum is even use GridAltRowColor. For example, row
            // 0 column 0 gets the alternate color and row 0 column 1 gets the widget background.
            Color background = (((CPRowPath)Path).RowIndex % 2 + Path.ColumnIndex % 2) % 2 == 0 ? background_2 : background_1;


            SetBackgroundColor(background);
            int borderColor =GridVisualization.GetExternalBorderColorInt(_theme);

            // Left and top borders are drawn only on the first column and first row, while right
            // and bottom are always drawn. Neighbouring cells therefore share a single line
            // between them.
            if (Path.ColumnIndex == 0)
                ShowLeftBorder(borderColor);
            else
                HideLeftBorder();

            if (((CPRowPath)Path).RowIndex == 0)
                ShowTopBorder(borderColor);
            else
                HideTopBorder();

            ShowRightBorder(borderColor);
            ShowBottomBorder(borderColor);
        }
        /// <summary>
        /// Creates the view on first use, then recolors and unhides it on every call.
        /// </summary>
        public void ShowLeftBorder(int color)
        {
            if (_leftBorder == null)
            {
                _leftBorder = new CPViewBase(ContextId);
                AddSubview(_leftBorder);
            }

            _leftBorder.SetBackgroundColor(ColorUtility.ConvertToNative(color));
            _leftBorder.IsHidden = false;
        }

        public void ShowTopBorder(int color)
        {
            if (_topBorder == null)
            {
                _topBorder = new CPViewBase(ContextId);
                AddSubview(_topBorder);
            }

            _topBorder.SetBackgroundColor(ColorUtility.ConvertToNative(color));
            _topBorder.IsHidden = false;
        }

        public void ShowRightBorder(int color)
        {
            if (_rightBorder == null)
            {
                _rightBorder = new CPViewBase(ContextId);
                AddSubview(_rightBorder);
            }

            _rightBorder.SetBackgroundColor(ColorUtility.ConvertToNative(color));
            _rightBorder.IsHidden = false;
        }

        public void ShowBottomBorder(int color)
        {
            if (_bottomBorder == null)
            {
                _bottomBorder = new CPViewBase(ContextId);
                AddSubview(_bottomBorder);
            }

            _bottomBorder.SetBackgroundColor(ColorUtility.ConvertToNative(color));
            _bottomBorder.IsHidden = false;
        }

        /// <summary>
        /// Only hides a border that exists. Right and bottom have no hide method because OnAttached
        /// always shows them.
        /// </summary>
        public void HideLeftBorder()
        {
            if (_leftBorder != null)
                _leftBorder.IsHidden = true;
        }

        public void HideTopBorder()
        {
            if (_topBorder != null)
                _topBorder.IsHidden = true;
        }

        void IndicatorClicked(double x, double y)
        {
            HandleClick(x, y);
        }
    }
}
