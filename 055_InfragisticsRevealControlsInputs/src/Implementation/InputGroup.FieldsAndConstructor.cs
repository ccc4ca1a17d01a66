/*
 * Holds the state of a group made of prefix, input, label and suffix items: default styling per
 * display type read from a theme resolver, the actual styling values, and override slots that
 * start as NaN for the group as a whole and for each display type. The constructor builds an
 * InputGroupView, links it back to this model, initialises it and then subscribes to the item
 * collection, so every add, remove or reset passes through the handlers into the view. Each
 * collection change sets or clears the items' back-references, attaches or detaches them in the
 * view, and then reruns the label, input, prefix, suffix and group updates. Property setters raise
 * a notification only when the value really changes, and each notification also reaches
 * PropertyUpdatedOverride.
 */
using Infragistics.Reveal.Controls.Inputs.Implementation;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    /// <summary>
    /// Represents a group of inputs: prefix, input, label, and suffix.
    /// </summary>
    internal partial class InputGroup:IWidgetInternalObject, INotifyPropertyChanged
    {
        #region Member Variables

        /// <summary>
        /// Both densities start at Standard. _density backs the public Density property.
        /// _actualDensity backs ActualDensity, whose setter is private, so only this class can
        /// change it.
        /// </summary>
        ControlDisplayDensity _density = ControlDisplayDensity.Standard;
        ControlDisplayDensity _actualDensity = ControlDisplayDensity.Standard;

        #endregion //Member Variables

        #region Properties

        #region Widget Properties

        #region line-specific properties
        /// <summary>
        /// Defaults for the Line display type. Each one is looked up once per instance while the
        /// field initialisers run, before the constructor body. Field initialisers cannot read
        /// instance members, so _initialTheme and Resolver used here must be static. Each key
        /// string is passed exactly as written, so editing a key changes which theme value is
        /// fetched. The Box, Border and Search groups below repeat the same keys in the same order
        /// and differ only in the display type argument.
        /// </summary>
        private Brush DefaultLineTypeBorderColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Line, "BorderColor");
        
        private Brush DefaultLineTypeFocusBorderColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Line, "FocusBorderColor");
       
        private Brush DefaultLineTypeFocusLabelColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Line, "FocusLabelColor");
       
        private double DefaultLineTypeBorderWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "BorderWidth");

        private double DefaultLineTypeFocusBorderWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "FocusBorderWidth");

        private CornerRadius DefaultLineTypeCornerRadius = Resolver.GetCornerRadius(_initialTheme, InputGroupDisplayType.Line, "CornerRadius");
        
        private Thickness DefaultLineTypeContentPadding = Resolver.GetThickness(_initialTheme, InputGroupDisplayType.Line, "ContentPadding");

        private double DefaultLineTypeUnderlineWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "UnderlineWidth");
        
        private double DefaultLineTypeUnderlineRippleWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "UnderlineRippleWidth");

        private double DefaultLineTypeHoverUnderlineWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "HoverUnderlineWidth");

        private Brush DefaultLineTypeUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Line, "UnderlineColor");

        private Brush DefaultLineTypeUnderlineRippleColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Line, "UnderlineRippleColor");
        
        private Brush DefaultLineTypeHoverUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Line, "HoverUnderlineColor");

        private Brush DefaultLineTypeFocusUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Line, "FocusUnderlineColor");

        private double DefaultLineTypeUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "UnderlineOpacity");

        private double DefaultLineTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "HoverUnderlineOpacity");

        private double DefaultLineTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "FocusUnderlineOpacity");

        private double DefaultLineTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "FocusUnderlineRippleOpacity");

        private double DefaultLineTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Line, "UnderlineRippleOpacity");

        private Brush DefaultLineTypeBackgroundColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Line, "BackgroundColor");
        #endregion //line-specific properties

        #region box-specific properties

        /// <summary>
        /// Box defaults: the same keys as the Line group, passed with InputGroupDisplayType.Box.
        /// The resolver can therefore return a different value for each type under the same key.
        /// </summary>
        private Brush DefaultBoxTypeBorderColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Box, "BorderColor");
        
        private Brush DefaultBoxTypeFocusBorderColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Box, "FocusBorderColor");

        private Brush DefaultBoxTypeFocusLabelColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Box, "FocusLabelColor");

        private double DefaultBoxTypeBorderWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "BorderWidth");

        private double DefaultBoxTypeFocusBorderWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "FocusBorderWidth");

        private CornerRadius DefaultBoxTypeCornerRadius = Resolver.GetCornerRadius(_initialTheme, InputGroupDisplayType.Box, "CornerRadius");

        private Thickness DefaultBoxTypeContentPadding = Resolver.GetThickness(_initialTheme, InputGroupDisplayType.Box, "ContentPadding");

        private double DefaultBoxTypeUnderlineWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "UnderlineWidth");
        
        private double DefaultBoxTypeUnderlineRippleWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "UnderlineRippleWidth");

        private double DefaultBoxTypeHoverUnderlineWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "HoverUnderlineWidth");

        private Brush DefaultBoxTypeUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Box, "UnderlineColor");

        private Brush DefaultBoxTypeUnderlineRippleColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Box, "UnderlineRippleColor");

        private Brush DefaultBoxTypeHoverUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Box, "HoverUnderlineColor");

        private Brush DefaultBoxTypeFocusUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Box, "FocusUnderlineColor");

        private double DefaultBoxTypeUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "UnderlineOpacity");

        private double DefaultBoxTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "HoverUnderlineOpacity");

        private double DefaultBoxTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "FocusUnderlineOpacity");

        private double DefaultBoxTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "FocusUnderlineRippleOpacity");

        private double DefaultBoxTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Box, "UnderlineRippleOpacity");

        private Brush DefaultBoxTypeBackgroundColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Box, "BackgroundColor");
        #endregion //box-specific properties

        #region border-specific properties

        /// <summary>
        /// Border defaults, built the same way with InputGroupDisplayType.Border.
        /// </summary>
        private Brush DefaultBorderTypeBorderColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Border, "BorderColor");

        private Brush DefaultBorderTypeFocusBorderColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Border, "FocusBorderColor");

        private Brush DefaultBorderTypeFocusLabelColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Border, "FocusLabelColor");

        private double DefaultBorderTypeBorderWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "BorderWidth");

        private double DefaultBorderTypeFocusBorderWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "FocusBorderWidth");

        private CornerRadius DefaultBorderTypeCornerRadius = Resolver.GetCornerRadius(_initialTheme, InputGroupDisplayType.Border, "CornerRadius");

        private Thickness DefaultBorderTypeContentPadding = Resolver.GetThickness(_initialTheme, InputGroupDisplayType.Border, "ContentPadding");

        private double DefaultBorderTypeUnderlineWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "UnderlineWidth");
        
        private double DefaultBorderTypeUnderlineRippleWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "UnderlineRippleWidth");

        private double DefaultBorderTypeHoverUnderlineWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "HoverUnderlineWidth");

        private Brush DefaultBorderTypeUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Border, "UnderlineColor");

        private Brush DefaultBorderTypeUnderlineRippleColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Border, "UnderlineRippleColor");

        private Brush DefaultBorderTypeHoverUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Border, "HoverUnderlineColor");

        private Brush DefaultBorderTypeFocusUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Border, "FocusUnderlineColor");

        private double DefaultBorderTypeUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "UnderlineOpacity");

        private double DefaultBorderTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "HoverUnderlineOpacity");

        private double DefaultBorderTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "FocusUnderlineOpacity");

        private double DefaultBorderTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "FocusUnderlineRippleOpacity");

        private double DefaultBorderTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Border, "UnderlineRippleOpacity");

        private Brush DefaultBorderTypeBackgroundColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Border, "BackgroundColor");
        #endregion //border-specific properties

        #region search-specific properties

        /// <summary>
        /// Search defaults, built the same way with InputGroupDisplayType.Search.
        /// </summary>
        private Brush DefaultSearchTypeBorderColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Search, "BorderColor");
        
        private Brush DefaultSearchTypeFocusBorderColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Search, "FocusBorderColor");

        private Brush DefaultSearchTypeFocusLabelColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Search, "FocusLabelColor");

        private double DefaultSearchTypeBorderWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "BorderWidth");

        private double DefaultSearchTypeFocusBorderWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "FocusBorderWidth");

        private CornerRadius DefaultSearchTypeCornerRadius = Resolver.GetCornerRadius(_initialTheme, InputGroupDisplayType.Search, "CornerRadius");
        
        private Thickness DefaultSearchTypeContentPadding = Resolver.GetThickness(_initialTheme, InputGroupDisplayType.Search, "ContentPadding");

        private double DefaultSearchTypeUnderlineWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "UnderlineWidth");

        private double DefaultSearchTypeUnderlineRippleWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "UnderlineRippleWidth");

        private double DefaultSearchTypeHoverUnderlineWidth = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "HoverUnderlineWidth");

        private Brush DefaultSearchTypeUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Search, "UnderlineColor");

        private Brush DefaultSearchTypeUnderlineRippleColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Search, "UnderlineRippleColor");

        private Brush DefaultSearchTypeHoverUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Search, "HoverUnderlineColor");

        private Brush DefaultSearchTypeFocusUnderlineColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Search, "FocusUnderlineColor");

        private double DefaultSearchTypeUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "UnderlineOpacity");

        private double DefaultSearchTypeHoverUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "HoverUnderlineOpacity");

        private double DefaultSearchTypeFocusUnderlineOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "FocusUnderlineOpacity");

        private double DefaultSearchTypeFocusUnderlineRippleOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "FocusUnderlineRippleOpacity");

        private double DefaultSearchTypeUnderlineRippleOpacity = Resolver.GetDoubleValue(_initialTheme, InputGroupDisplayType.Search, "UnderlineRippleOpacity");

        private Brush DefaultSearchTypeBackgroundColor = Resolver.GetBrushValue(_initialTheme, InputGroupDisplayType.Search, "BackgroundColor");
        #endregion //search-specific properties

        #endregion //Widget Properties

        #region Widget Member Variables

        #region Global Property Member Variables
        /// <summary>
        /// The actual values start from the Line display type defaults. They are resolved through
        /// ThemeResolver, which, unlike the Default fields above, receives both the theme and
        /// Resolver. They are computed once, at construction. Nothing in this file recomputes them
        /// when DisplayType, Density or BaseTheme changes.
        /// </summary>
        private Brush _actualBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, InputGroupDisplayType.Line, "BorderColor");
        private Brush _actualFocusBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, InputGroupDisplayType.Line, "FocusBorderColor");
        private double _actualBorderWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "BorderWidth");
        private double _actualFocusBorderWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "FocusBorderWidth");
        /// <summary>
        /// CornerRadius and Thickness are structs, so each actual field holds its own copy of the
        /// resolved value rather than a shared reference.
        /// </summary>
        private CornerRadius _actualCornerRadius = ThemeResolver.ResolveCornerRadius(_initialTheme, Resolver, InputGroupDisplayType.Line, "CornerRadius");
        private Thickness _actualContentPadding = ThemeResolver.ResolveThickness(_initialTheme, Resolver, InputGroupDisplayType.Line, "ContentPadding");
        private double _actualUnderlineWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "UnderlineWidth");
        private double _actualUnderlineRippleWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "UnderlineRippleWidth");
        private double _actualHoverUnderlineWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "HoverUnderlineWidth");
        private Brush _actualUnderlineColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, InputGroupDisplayType.Line, "UnderlineColor");
        private Brush _actualUnderlineRippleColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, InputGroupDisplayType.Line, "UnderlineRippleColor");
        private Brush _actualHoverUnderlineColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, InputGroupDisplayType.Line, "HoverUnderlineColor");
        private Brush _actualFocusUnderlineColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, InputGroupDisplayType.Line, "FocusUnderlineColor");
        private double _actualUnderlineOpacity = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "UnderlineOpacity");
        private double _actualHoverUnderlineOpacity = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "HoverUnderlineOpacity");
        private double _actualFocusUnderlineOpacity = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "FocusUnderlineOpacity");
        private double _actualFocusUnderlineRippleOpacity = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "FocusUnderlineRippleOpacity");
        private double _actualUnderlineRippleOpacity = ThemeResolver.ResolveDouble(_initialTheme, Resolver, InputGroupDisplayType.Line, "UnderlineRippleOpacity");
        private Brush _actualBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, InputGroupDisplayType.Line, "BackgroundColor");

        /// <summary>
        /// Override slots for the whole group, all NaN at first. NaN is never equal to anything,
        /// itself included. Code that tests whether one of these has a value has to use
        /// double.IsNaN; a comparison such as _borderWidth == Double.NaN is always false.
        /// </summary>
        private double _borderWidth = Double.NaN;
        private double _focusBorderWidth = Double.NaN;
        /// <summary>
        /// CornerRadius and Thickness have no single NaN value, so every side is set to NaN. A
        /// check on these has to test the sides one by one with double.IsNaN.
        /// </summary>
        private CornerRadius _cornerRadius = new CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Thickness _contentPadding = new Thickness(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Double _underlineWidth = Double.NaN;
        private Double _underlineRippleWidth = Double.NaN;
        private Double _hoverUnderlineWidth = Double.NaN;
        private Double _underlineOpacity = Double.NaN;
        private Double _hoverUnderlineOpacity = Double.NaN;
        private Double _focusUnderlineOpacity = Double.NaN;
        private Double _focusUnderlineRippleOpacity = Double.NaN;
        private Double _underlineRippleOpacity = Double.NaN;
        #endregion //Global Property Member Variables
        #region Line-Specific Properties Member Variables

        /// <summary>
        /// Line-only override slots. They follow the group-wide list above name for name and also
        /// start as NaN, with every side NaN for the corner radius and the padding.
        /// </summary>
        private double _lineTypeBorderWidth = Double.NaN;
        private double _lineTypeFocusBorderWidth = Double.NaN;
        private CornerRadius _lineTypeCornerRadius = new CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Thickness _lineTypeContentPadding = new Thickness(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Double _lineTypeUnderlineWidth = Double.NaN;
        private Double _lineTypeUnderlineRippleWidth = Double.NaN;
        private Double _lineTypeHoverUnderlineWidth = Double.NaN;
        private Double _lineTypeUnderlineOpacity = Double.NaN;
        private Double _lineTypeHoverUnderlineOpacity = Double.NaN;
        private Double _lineTypeFocusUnderlineOpacity = Double.NaN;
        private Double _lineTypeFocusUnderlineRippleOpacity = Double.NaN;
		private Double _lineTypeUnderlineRippleOpacity = Double.NaN;

        #endregion //Line-Specific Properties Member Variables

        #region Box-Specific Properties Member Variables
        /// <summary>
        /// Box-only override slots, the same names and the same NaN start as the Line group.
        /// </summary>
        private double _boxTypeBorderWidth = Double.NaN;
        private double _boxTypeFocusBorderWidth = Double.NaN;
        private CornerRadius _boxTypeCornerRadius = new CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Thickness _boxTypeContentPadding = new Thickness(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Double _boxTypeUnderlineWidth = Double.NaN;
        private Double _boxTypeUnderlineRippleWidth = Double.NaN;
        private Double _boxTypeHoverUnderlineWidth = Double.NaN;
        private Double _boxTypeUnderlineOpacity = Double.NaN;
        private Double _boxTypeHoverUnderlineOpacity = Double.NaN;
        private Double _boxTypeFocusUnderlineOpacity = Double.NaN;
        private Double _boxTypeFocusUnderlineRippleOpacity = Double.NaN;
		private Double _boxTypeUnderlineRippleOpacity = Double.NaN;
        #endregion //Box-Specific Properties Member Variables

        #region Border-Specific Properties Member Variables
        /// <summary>
        /// Border-only override slots, built the same way as the Box and Line groups.
        /// </summary>
        private double _borderTypeBorderWidth = Double.NaN;
        private double _borderTypeFocusBorderWidth = Double.NaN;
        private CornerRadius _borderTypeCornerRadius = new CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Thickness _borderTypeContentPadding = new Thickness(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Double _borderTypeUnderlineWidth = Double.NaN;
        private Double _borderTypeUnderlineRippleWidth = Double.NaN;
        private Double _borderTypeHoverUnderlineWidth = Double.NaN;
        private Double _borderTypeUnderlineOpacity = Double.NaN;
        private Double _borderTypeHoverUnderlineOpacity = Double.NaN;
        private Double _borderTypeFocusUnderlineOpacity = Double.NaN;
        private Double _borderTypeFocusUnderlineRippleOpacity = Double.NaN;
		private Double _borderTypeUnderlineRippleOpacity = Double.NaN;

        #endregion //Border-Specific Properties Member Variables

        #region Search-Specific Properties Member Variables
        /// <summary>
        /// Search-only override slots, the last of the four per-type sets, all NaN at first.
        /// </summary>
        private double _searchTypeBorderWidth = Double.NaN;
        private double _searchTypeFocusBorderWidth = Double.NaN;
        private CornerRadius _searchTypeCornerRadius = new CornerRadius(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Thickness _searchTypeContentPadding = new Thickness(Double.NaN, Double.NaN, Double.NaN, Double.NaN);
        private Double _searchTypeUnderlineWidth = Double.NaN;
        private Double _searchTypeUnderlineRippleWidth = Double.NaN;
        private Double _searchTypeHoverUnderlineWidth = Double.NaN;
        private Double _searchTypeUnderlineOpacity = Double.NaN;
        private Double _searchTypeHoverUnderlineOpacity = Double.NaN;
        private Double _searchTypeFocusUnderlineOpacity = Double.NaN;
        private Double _searchTypeFocusUnderlineRippleOpacity = Double.NaN;
		private Double _searchTypeUnderlineRippleOpacity = Double.NaN;
        #endregion //Search-Specific Properties Member Variables
        #endregion //Widget Member Variables

        /// <summary>
        /// Created by the field initialiser, so the collection exists before the constructor body
        /// runs and hooks its CollectionChanged and CollectionResetting events.
        /// </summary>
        private InputGroupInputCollection _inputs = new InputGroupInputCollection();

        [WidgetDefaultString("line")]
        public InputGroupDisplayType DisplayType
        {
            get { return _displayType; }
            set
            {
                // The old value is captured before the assignment so the notification can carry
                // it. Assigning an equal value stores it again but raises nothing.
                InputGroupDisplayType oldValue = _displayType;
                _displayType = value;
                if (oldValue != _displayType)
                {
                    OnPropertyChanged(DisplayTypePropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Setting Density raises only DensityPropertyName. ActualDensity is not touched in this
        /// setter; it changes only through its own private setter.
        /// </summary>
        public ControlDisplayDensity Density
        {
            get { return _density; }
            set
            {
                ControlDisplayDensity oldValue = _density;
                _density = value;
                if (oldValue != _density)
                {
                    OnPropertyChanged(DensityPropertyName, oldValue, value);
                }
            }
        }

        public ControlDisplayDensity ActualDensity
        {
            get { return _actualDensity; }
            // Uses the same pattern as the public setters, but its notification carries
            // ActualDensityPropertyName, so listeners can tell it apart from Density.
            private set
            {
                ControlDisplayDensity oldValue = _actualDensity;
                _actualDensity = value;
                if (oldValue != _actualDensity)
                {
                    OnPropertyChanged(ActualDensityPropertyName, oldValue, value);
                }
            }
        }

        public BaseControlTheme BaseTheme
        {
            get { return _baseTheme; }
            set
            {
                // Same store-then-compare pattern. The != check uses whatever equality
                // BaseControlTheme gives that operator.
                BaseControlTheme oldValue = _baseTheme;
                _baseTheme = value;
                if (oldValue != _baseTheme)
                {
                    OnPropertyChanged(BaseThemePropertyName, oldValue, value);
                }
            }
        }

        #endregion //Properties

        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="InputGroup"/>
        /// </summary>
        public InputGroup()
        {
            // The view gets its model before it is stored and initialised, so OnInit can already
            // reach this InputGroup through view.Model.
            InputGroupView view = new InputGroupView();
            view.Model = this;
            View = view;
            View.OnInit();
            // The handlers are attached last. Both call into View, so they must not run before
            // View has been assigned and initialised. Items added to _inputs before this point
            // would not reach the view through them.
            _inputs.CollectionChanged += new NotifyCollectionChangedEventHandler(this._inputs_CollectionChanged);
            _inputs.CollectionResetting += new EventHandler<EventArgs>(this._inputs_CollectionResetting);
        }
        #endregion //Constructor

        #region Event Handlers
        [Weak]
        void _inputs_CollectionResetting(object sender, EventArgs e)
        {
            // A reset first runs the group update while the view still holds its inputs. It then
            // has the view drop all of them in one call, instead of detaching them one at a time
            // as CollectionChanged does.
            this.UpdateInputGroup();

            this.View.ClearInputs();
        }
        #endregion //Event Handlers

        #region Methods

        #region Public Methods
        [DontObfuscate]
        internal void AppendContentChild(object content)
        {
            // Passes content straight to the view. The model keeps no record of it, so only the
            // view tracks what was appended.
            View.AppendContentChild(content);
        }
        internal void RemoveContentChild(object content)
        {
            View.RemoveContentChild(content);
        }
        #endregion //Public Methods

        #region Internal Methods

        /// <summary>
        /// Walks Inputs by index and calls act for each item that is a Label, in collection order.
        /// Null entries fail the is test and are skipped. Count is read again on every pass, so the
        /// loop follows a collection that act shrinks or grows.
        /// </summary>
        private void ForLabels(Action<Label> act)
        {
            for (int i = 0; i < Inputs.Count; i++)
            {
                if (this.Inputs[i] is Label)
                    act((Label)this.Inputs[i]);
            }
        }

        /// <summary>
        /// Same index scan as ForLabels, filtered to Prefix items.
        /// </summary>
        private void ForPrefixes(Action<Prefix> act)
        {
            for (int i = 0; i < Inputs.Count; i++)
            {
                if (this.Inputs[i] is Prefix)
                    act((Prefix)Inputs[i]);
            }
        }

        /// <summary>
        /// Same index scan, filtered to Input items.
        /// </summary>
        private void ForInputs(Action<Input> act)
        {
            for (int i = 0; i < Inputs.Count; i++)
            {
                if (this.Inputs[i] is Input)
                    act((Input)Inputs[i]);
            }
        }

        /// <summary>
        /// Same index scan, filtered to Suffix items.
        /// </summary>
        private void ForSuffixes(Action<Suffix> act)
        {
            for (int i = 0; i < Inputs.Count; i++)
            {
                if (this.Inputs[i] is Suffix)
                    act((Suffix)Inputs[i]);
            }
        }
        #endregion //Internal Methods

        #region Private Methods

        [Weak]
        void _inputs_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // Removed items lose their back-reference to this group before the view detaches them.
            // A null entry skips the back-reference step but is still passed to DetachInput.
            if (e.OldItems != null)
            {
                // foreach casts each entry to InputGroupItem, so an entry of any other type throws
                // InvalidCastException here.
                foreach (InputGroupItem item in e.OldItems)
                {
                    if (item != null)
                    {
                        item.InputGroup = null;
                    }

                    View.DetachInput(item);
                }
            }

            // Old items are handled before new ones. On a Replace, the outgoing item is detached
            // before the incoming one is attached.
            if (e.NewItems != null)
            {
                foreach (InputGroupItem item in e.NewItems)
                {
                    // The back-reference is set before AttachInput, so the view receives an item
                    // that already points at this group.
                    if (item != null)
                        item.InputGroup = this;

                    View.AttachInput(item);
                }
            }

            // Runs only once the view matches the collection: the label count is recomputed before
            // expansion is checked and before the items are refreshed.
            ResetLabelCount();

            // The flag is raised only around VerifyExpanded. The finally block lowers it even if
            // VerifyExpanded throws, so a failure cannot leave expand and collapse animations
            // suspended.
            this.expandCollapseAnimationsSuspended = true;

            try
            {
                // the collapsed/expanded state may need adjusting
                VerifyExpanded();
            }
            finally
            {
                this.expandCollapseAnimationsSuspended = false;
            }

            // The per-kind refreshes run after expansion is settled, in the order labels, inputs,
            // prefixes, suffixes. The group-wide update comes last and runs on every change,
            // including a simple add.
            UpdateLabels();
            UpdateInputs();
            UpdatePrefixes();
            UpdateSuffixes();

            this.UpdateInputGroup();
        }
        #endregion //Private Methods
        #endregion //Methods

        #region Protected Methods
        /// <summary>
        /// Assigned in the constructor before any collection handler is attached. The setter is
        /// open to derived types and to this assembly.
        /// </summary>
        [DontObfuscate]
        protected internal IInputGroupView View { get; set; }
        #endregion //Protected Methods

        /// <summary>
        /// The event carries only the property name. The old and new values go only to
        /// PropertyUpdatedOverride, which runs after the subscribers and runs even when there are
        /// none.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }
    }
}
