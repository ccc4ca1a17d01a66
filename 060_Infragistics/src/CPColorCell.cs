/*
 * Shows one colour in a grid cell as a centred round swatch, with a tick over the selected colour
 * and a dashed circle when the colour is transparent. Setup builds the three subviews, SizeChanged
 * sizes them from the cell height, and DataSet styles them from the ColorInfo held in Data. A
 * click on an unselected colour clears IsSelected on every entry in the grid's data source, marks
 * this one, refreshes the grid and raises ColorChanged.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    public class CPColorCell : CPGridViewCellBase
    {
        CPView _roundedView;
        PathIconView _selectedIcon;
        PathIconView _clearIcon;

        public ExecutionBlock ColorChanged;

        public CPColorCell(string contextId, string identifier) : base(contextId, identifier)
        {
        }



        public override void Setup()
        {
            base.Setup();
            _roundedView = new CPView(ContextId);
            _roundedView.ClipToBounds = true;
            AddSubview(_roundedView);

            _clearIcon = new PathIconView(ContextId);
            _clearIcon.SetIcon(UIPathIcons.Icons().GetDashedCircleIcon());
            _clearIcon.IconColor = CurrentTheme.ForegroundColor.Native;
            _clearIcon.IsHidden = true;
            AddSubview(_clearIcon);

            _selectedIcon = new PathIconView(ContextId);
            _selectedIcon.SetIcon(UIPathIcons.Icons().GetTickIcon());
            AddSubview(_selectedIcon);
        }


        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The swatch is 90% of the height, and the tick is 60% of that, truncated to ints: for
            // h = 40, size = 36 and tickSize = 21. A corner radius of half the size (18) turns the
            // square into a circle.
            var size = (int)(h * 0.9);
            var tickSize = (int)(size * 0.6);
            _roundedView.SetCornerRadius((int)(size / 2));
            MeasureView(_roundedView, w / 2.0 - size / 2.0, h / 2.0 - size / 2.0, size, size);
            MeasureView(_clearIcon, w / 2.0 - size / 2.0, h / 2.0 - size / 2.0, size, size);

            
            var info = (ColorInfo) Data;
            if (info != null)
            {
                // The tick is placed only once Data is set. The last argument is 1 for the
                // selected colour and 0 otherwise.
                MeasureView(_selectedIcon, w / 2.0 - tickSize / 2.0, h / 2.0 - tickSize / 2.0, tickSize, tickSize, info.IsSelected ? 1 : 0);
            }
        }


        protected override void DataSet()
        {
            base.DataSet();
            var info = (ColorInfo)Data;
            _selectedIcon.IconColor = ColorUtility.ConvertToNative(ColorUtility.ResolveForgroundColorForColor(info.Color));
            // The dashed circle is visible only for Transparent.
            _clearIcon.IsHidden = info.Color != Color.Transparent;
            var selectedString = info.IsSelected ? "_selected" : "";
            UIUtility.SetAccessibilityName(this, "color_" + NativeStringUtility.ToString(info.Color), selectedString);
            _roundedView.SetBackgroundColor(ColorUtility.ConvertToNative(info.Color));
            LayoutCell();
        }

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            var info = (ColorInfo)Data;
            // Clicking a colour that is already selected does nothing and raises no event.
            if (!info.IsSelected)
            {
                var list = GridView.GetDataSource().Data;
                // Counts down from Count - 1 to 0.
                for (int i = (int)list.Count; i-- > 0;)
                {
                    ((ColorInfo)list[i]).IsSelected = false;
                }
                info.IsSelected = true;
                GridView.UpdateData(true);
                if (ColorChanged != null) 
                    ColorChanged();
            }
        }

        public override bool ShouldSteaFocusFromTextEditors
        {
            get
            {
                return base.ShouldSteaFocusFromTextEditors;
            }
            // The setter pushes the value to all three subviews, but the getter reads only the
            // base value.
            set
            {
                _clearIcon.ShouldSteaFocusFromTextEditors = value;
                _selectedIcon.ShouldSteaFocusFromTextEditors = value;
                _roundedView.ShouldSteaFocusFromTextEditors = value;
                base.ShouldSteaFocusFromTextEditors = value;
            }
        }


    }
}
