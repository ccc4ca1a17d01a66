/*
 * Drives an integer-based ScrollBarInfo from double ScrollInfo values: every value is divided by
 * Factor and rounded on the way in, and multiplied back on the way out. To avoid losing precision
 * on a round trip, the last value written is kept with the integer it became. That value is
 * returned for as long as the bar still shows that integer. Value changes on the bar are forwarded
 * to one registered callback, and the ValueChanged subscription exists only while a callback is
 * set.
 */
using System;
using Infragistics.Win.UltraWinScrollBar;
using System.Windows.Forms;

namespace Infragistics.Controls.Primitives
{
    /// <summary>
    /// Implements <see cref="IPlatformScrollBarAdapter"/> to enable the drawing services for a Windows scrollbar to update its values
    /// and appearance based on a <see cref="ScrollInfo"/>
    /// </summary>
    internal class WfScrollBarInfoAdapter : IPlatformScrollBarAdapter
    {
        #region Member Vars
        
        internal readonly ScrollBarInfo ScrollBar;
        private Action<double> _valueChangeCallback;
        /// <summary>
        /// Each bar unit stands for 4 ScrollInfo units.
        /// </summary>
        private const double Factor = 4;
        /// <summary>
        /// Pairs the last double written with its rounded integer.
        /// </summary>
        private Tuple<double, int> _lastSetValue;

        #endregion //Member Vars

        #region Constructor

        internal WfScrollBarInfoAdapter(ScrollBarInfo scrollBar)
        {
            CoreUtilities.ValidateNotNull(scrollBar);

            this.ScrollBar = scrollBar;
        }
        #endregion //Constructor

        #region Methods

        internal static IPlatformScrollBarAdapter Create(ScrollBarInfo scrollBar)
        {
            if (scrollBar != null)
                return new WfScrollBarInfoAdapter(scrollBar);

            return null;
        }

        private void OnScrollBarValueChanged(object sender, EventArgs e)
        {
            if (this._valueChangeCallback != null)
                this._valueChangeCallback(this.GetScrollValue());
        }

        internal static ScrollBarInfo ToScrollBar(IPlatformScrollBarAdapter adapter)
        {
            // Returns null for null or for any other adapter type.
            return adapter is WfScrollBarInfoAdapter ? ((WfScrollBarInfoAdapter)adapter).ScrollBar : null;
        }

        #endregion //Methods

        #region IPlatformScrollBarAdapter Members

        public void Initialize(double minimum, double maximum, double viewportSize, double value, double largeChange, double smallChange)
        {
            ScrollBarInfo sbi = this.ScrollBar;

            //viewport is not supported
            sbi.Initialize(ToInt(minimum), ToInt(maximum), ToInt(smallChange), ToInt(largeChange));

            sbi.Value = StoreScrollValue(value);
        }

        public double GetValue()
        {
            return this.GetScrollValue();
        }        

        public void SetMinimum(double value)
        {
            this.ScrollBar.Minimum  = ToInt(value);
        }

        public void SetMaximum(double value)
        {
            // Adds the bar's current LargeChange, already in bar units, to the scaled maximum, so
            // 400 with LargeChange 25 becomes 125. A later SetLargeChange does not redo this.
            this.ScrollBar.Maximum = ToInt(value) + this.ScrollBar.LargeChange; 
        }

        public void SetViewportSize(double value)
        {
        }

        public void SetValue(double value)
        {
            this.ScrollBar.Value = StoreScrollValue(value);
        }

        public void SetLargeChange(double value)
        {
            this.ScrollBar.LargeChange = ToInt(value);
        }

        public void SetSmallChange(double value)
        {
            this.ScrollBar.SmallChange = ToInt(value);
        }

        public void SetIsEnabled(bool value)
        {
            this.ScrollBar.Enabled = value;
        }

        public void SetIsVisible(bool value)
        {
            this.ScrollBar.Visible = value;
        }

        public void SetOnValueChangeCallback(Action<double> callback)
        {
            if (callback != null)
            {
                Action<double> cb = this._valueChangeCallback;
                this._valueChangeCallback = callback;

                // The ValueChanged handler is attached only when going from no callback to one, so
                // replacing a callback never subscribes twice; passing null detaches it only if a
                // callback was set.
                if (cb == null)
                    this.ScrollBar.ValueChanged += this.OnScrollBarValueChanged;
            }
            else
            {
                if (this._valueChangeCallback != null)
                {
                    this._valueChangeCallback = null;
                    this.ScrollBar.ValueChanged -= this.OnScrollBarValueChanged;
                }
            }
        }
        #endregion

        #region Helpers

        static private double FromInt(int v)
        {
            return v * Factor;
        }

        private double GetScrollValue()
        {
            // Example: SetValue(10.3) stores 3 (10.3 / 4 = 2.575). GetValue returns 10.3 while the
            // bar stays at 3, but 16 once the bar moves to 4.
            if (this._lastSetValue != null && this._lastSetValue.Item2 == this.ScrollBar.Value)
                return this._lastSetValue.Item1;

            return FromInt(this.ScrollBar.Value);
        }

        private int StoreScrollValue(double scrollInfoValue)
        {
            int value = ToInt(scrollInfoValue);

            this._lastSetValue = Tuple.Create(scrollInfoValue, value);

            return value;
        }

        static private int ToInt(double d)
        {
            // Math.Round rounds halves to even by default, so 10 becomes 2 and 14 becomes 4.
            return (int)Math.Round(d / Factor);
        }

        #endregion //Helpers       
    }
}
