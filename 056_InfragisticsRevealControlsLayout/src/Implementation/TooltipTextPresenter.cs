using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    /// <summary>
    /// This is the TooltipTextPresenter class
    /// </summary>
    /// <remarks>
    /// The TooltipTextPresenter displays the Text property of the tooltip as a single line of text
    /// </remarks>
    internal class TooltipTextPresenter : INotifyPropertyChanged
    {
        private object _context;
       

        #region Private Members

        private NativeUILabel  _label;

        #endregion // Private Members

        #region Public Properties (Design Time)

        private NativeUIContainer _root;

        /// <summary>
        /// Gets the root
        /// </summary>
        public NativeUIContainer Root
        {
            get { return _root; }
            private set
            {
                _root = value;
            }
        }

        private double _height = Infragistics.Reveal.DeviceUtils.ToPixelUnits(42);

        /// <summary>
        /// Gets or sets the height.
        /// </summary>
        /// <value>The height.</value>
        public double Height
        {
            get { return _height; }
            set
            {
                double oldValue = _height;
                _height = value;
                if (_height != oldValue)
                    OnPropertyChanged(HeightPropertyName, oldValue, _height);
            }
        }

        /// <summary>
        /// Only the left and right sides are non-zero by default, so the default desired height
        /// equals Height.
        /// </summary>
        private Thickness _padding = new Thickness(20, 0, 20, 0);

        /// <summary>
        /// Gets or sets the padding.
        /// </summary>
        /// <value>The padding.</value>
        public Thickness Padding
        {
            get
            {

                return _padding; 
                
            }
            set
            {
                Thickness oldValue = _padding;
                _padding = value;
                // Thickness compares by value, so assigning an equal padding raises no change.
                if (_padding != oldValue)
                    OnPropertyChanged(PaddingPropertyName, oldValue, _padding);
                
            }
        }

        private Brush _background = BrushUtil.FromArgb(0xFF, 0xED, 0xEF, 0xF5);

        /// <summary>
        /// Gets or sets the background.
        /// </summary>
        /// <value>The background.</value>
        public Brush Background
        {
            get { return _background; }
            set
            {
                Brush oldValue = _background;
                _background = value;
                // Brush does not overload the equality operator, so this compares references. A
                // new brush with the same color still raises a change.
                if (_background != oldValue)
                    OnPropertyChanged(BackgroundPropertyName, oldValue, _background);
            }
        }

        private Brush _textColor = BrushUtil.FromArgb(0xFF, 0x00, 0x00, 0x00);

        /// <summary>
        /// Gets or sets the color of the text.
        /// </summary>
        /// <value>The color of the text.</value>
        public Brush TextColor
        {
            get { return _textColor; }
            set
            {
                Brush oldValue = _textColor;
                _textColor = value;
                if (_textColor != oldValue)
                    OnPropertyChanged(TextColorPropertyName, oldValue, _textColor);
   
            }
        }

        private string _text = "";

        /// <summary>
        /// Gets or sets the text.
        /// </summary>
        /// <value>The text.</value>
        public string Text
        {
            get { return _text; }
            set
            {
                string oldValue = _text;
                _text = value;
                // String comparison is by value, so setting the same text again leaves the cached
                // width in place.
                if (_text != oldValue)
                    OnPropertyChanged(TextPropertyName, oldValue, _text);
            }
        }

        /// <summary>
        /// Each instance gets its own FontInfo object from GetDefaultFont.
        /// </summary>
        private FontInfo _fontInfo = GetDefaultFont();

        /// <summary>
        /// Gets or sets the font information.
        /// </summary>
        /// <value>The font information.</value>
        public FontInfo FontInfo
        {
            get => _fontInfo;
            set
            {
                FontInfo oldValue = _fontInfo;
                _fontInfo = value;
                if (_fontInfo != oldValue)
                    OnPropertyChanged(FontInfoPropertyName, oldValue, _fontInfo);
            }
        }
        #endregion

        
        #region PropertyChange

        /// <summary>
        /// Height PropertyName
        /// </summary>
        protected const string HeightPropertyName = "Height";

        /// <summary>
        /// Padding PropertyName
        /// </summary>
        protected const string PaddingPropertyName = "Padding";

        /// <summary>
        /// Background PropertyName
        /// </summary>
        protected const string BackgroundPropertyName = "Background";

        /// <summary>
        /// TextColor PropertyName
        /// </summary>
        protected const string TextColorPropertyName = "TextColor";

        /// <summary>
        /// Text PropertyName
        /// </summary>
        protected const string TextPropertyName = "Text";


        /// <summary>
        /// FontInfo PropertyName
        /// </summary>
        protected const string FontInfoPropertyName = "FontInfo";


        #endregion // PropertyChange

        #region Constructor

        /// <summary>
        /// The constructor builds no UI. Init must be called before Root is usable.
        /// </summary>
        public TooltipTextPresenter(object context)
        {
            _context = context;
        }

        #endregion Constructor

        #region Internal Implementation

        /// <summary>
        /// Init method. This asynchronously constructs underlying native ui components and calls back to the caller on completion.
        /// </summary>
        /// <param name="completed">The completed callback action.</param>
        public void Init(Action completed)
        {
            // The context is handed through unchanged to create the native components.
            NativeUIComponent.CreateComponents(_context, new NativeUIComponentBuiltInType[]
            {
                NativeUIComponentBuiltInType.Grid,
                NativeUIComponentBuiltInType.Label,

            },
                objs =>
                {
                    // The components arrive in the order they were requested, so index 0 is the
                    // grid and index 1 is the label.
                    Root = (NativeUIGrid) objs[0];

                    // Values set before this callback were not pushed anywhere because Root was
                    // null. They are copied here so the native grid starts in step with the
                    // properties.
                    Root.Padding = Padding;
                    Root.Height = Height;
                    Root.BackgroundColor = this.Background;
                   
                    // This lets code that holds only the native root get back to this presenter.
                    Root.Tag = this;

                    _label = (NativeUILabel) objs[1];
                   
                    _label.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Center;
                    _label.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                   
                    // Keeping the text on one line is what makes the unbounded width measurement
                    // in GetDesiredSize meaningful.
                    _label.IsWrapEnabled = false;
                   
                    // The label also copies current values, for the same reason as the grid.
                    _label.Text = this.Text;
                    _label.Color = this.TextColor;
                    _label.FontInfo = this.FontInfo;
                   
                    // The label is added to the grid only after it is fully configured.
                    Root.AddChild(_label);
                   
                    // The callback is optional. It runs only after both components exist and carry
                    // the current settings.
                    if (completed != null)
                        completed();
                });
        }

        /// <summary>
        /// Will size this element based on the provided constraints.
        /// This function is used internally to ensure the size of the UI control does not exceed the bounds of its layout space.  
        /// </summary>
        /// <returns>Returns a <see cref="Size"/> object indicating the desired size of the layout space.</returns>
        /// <remarks>
        /// This function does not need to be called by the developer.
        /// </remarks>
        public Size GetDesiredSize()
        {
            // The width is measured once and reused until Text, FontInfo or Padding changes. Root is null until the
            // Init callback has run, so this must not be called before then.
            if (double.IsNaN(_cachedWidth))
            {
                // The constraint is unbounded in both directions. With wrapping off, the label
                // reports the width of its whole single line.
                var size = Root.GetDesiredSize(new Size(double.PositiveInfinity, double.PositiveInfinity));
                _cachedWidth = size.Width;
            }
            // The height comes from the settings, not the measurement. For example, Padding (20,
            // 4, 20, 4) with Height 42 gives 4 + 4 + 42 = 50.
            return new Size(_cachedWidth, this.Padding.Top + this.Padding.Bottom + this.Height);
        }


        private double _cachedWidth = double.NaN;


        #endregion Internal Implementation

        #region Static Methods

        /// <summary>
        /// Gets the default font.
        /// </summary>
        /// <returns>FontInfo.</returns>
        private static FontInfo GetDefaultFont()
        {
            return new FontInfo
            {
                FontFamily = new FontFamily("Verdana"),
                FontSize = 14,
                FontStyle = FontStyles.Normal,
                FontWeight = FontWeights.Normal,
                FontStretch = FontStretches.Normal,
            };
        }
        #endregion // Static Methods

        #region Private Methods

        /// <summary>
        /// Applies all changed settings to the underlying native ui components
        /// </summary>
        private void ApplySettings()
        {
            // Setters can fire before the Init callback assigns Root. In that case nothing is
            // pushed here, and Init applies the values later.
            if(Root != null)
            {
                Root.Padding = Padding;
                Root.Height = Height;
                Root.BackgroundColor = this.Background;
            }

            // The label is null until the Init callback, for the same reason as Root.
            if (_label != null)
            {
                _label.Text = this.Text;
                _label.Color = this.TextColor;
                _label.FontInfo = this.FontInfo;
            }

        }

        #endregion PrivateMethods

        #region INotifyPropertyChanged Members

        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Called when [property changed].
        /// </summary>
        /// <param name="propertyName">Name of the property.</param>
        /// <param name="oldValue">The old value.</param>
        /// <param name="newValue">The new value.</param>
        private void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {         
            // Notify the PropertyChanged listener, if any
            if (this.PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            // Notify the PropertyChangedOverride; always do this last
            this.PropertyChangedOverride(propertyName, oldValue, newValue);
        }

        /// <summary>
        /// Called when a property changed.
        /// </summary>
        /// <param name="propertyName">Name of the property.</param>
        /// <param name="oldValue">The old value.</param>
        /// <param name="newValue">The new value.</param>
        /// <remarks>
        /// <p class="body">
        /// This method can be overriden by a derived class
        /// to automatically be notified when a property
        /// changes.
        /// </p>
        /// </remarks>
        protected virtual void PropertyChangedOverride(string propertyName, object oldValue, object newValue)
        {
            // When any of the above properties change, call ApplySettings()
            if ( BackgroundPropertyName == propertyName
                || PaddingPropertyName == propertyName 
                || HeightPropertyName == propertyName   
                || FontInfoPropertyName == propertyName
                || TextColorPropertyName == propertyName)
            {
                // Returning here keeps the cached width, except for FontInfo and Padding, which change the measured width.
                if (FontInfoPropertyName == propertyName || PaddingPropertyName == propertyName)
                    _cachedWidth = double.NaN;
                ApplySettings();
                return;
            }
            
            // Reset the cached width when the Text changes
            if (TextPropertyName == propertyName)
            {
                // A Text change clears the cached width, so the next GetDesiredSize measures
                // again.
                _cachedWidth = double.NaN;
                ApplySettings();
                return;
            }

          

        }
        #endregion // INotifyPropertyChanged Members
    }
}
