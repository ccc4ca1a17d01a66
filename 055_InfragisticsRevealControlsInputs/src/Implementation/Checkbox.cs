using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Threading.Tasks;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Theming.Implementation;
using Infragistics.Reveal.Controls.Inputs.ExportData;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	/// <promise-component name="Checkbox">
	/// <p>The Checkbox is a toggle input that lets users select one or more options from a set.</p>
	/// </promise-component>
	[WpfWidget("XamCheckbox")]
	[UwpWidget("XamCheckbox")]
	[Widget("Checkbox")]
	[WidgetElement]
	[WidgetDependencyProperty]
	[XamWrapper]
	[MainWidget("Checkbox")]
	[TSClientName("XCheckbox", AllowObfuscation = true)]
	[TSWidget("XCheckbox")]
	[JsonAPIWidget("Checkbox")]
	[BlazorIgnore]
    internal class Checkbox : IWidgetInternalObject, INotifyPropertyChanged
    {
        #region Construction/destruction/initialization
        internal XamCheckbox ExternalObject;
        /// <summary>
        /// Static fields initialise in textual order. Every theme must be declared above Resolver,
        /// or Resolver would be built with null entries.
        /// </summary>
        internal static Theme DenaliLightTheme = ThemeResolver.GenerateTheme(new Dictionary<string, object>
        {
            {"CheckPath", "M4.1,12.7 9,17.6 20.3,6.3"},
            {"UncheckedBorderColor", BrushUtil.FromArgb(255, 153, 153, 153)},
            {"CheckedBorderColor", BrushUtil.FromArgb(138, 33, 150, 243)},
            {"UncheckedBackgroundColor", BrushUtil.FromArgb(255, 255, 255, 255)},
            {"CheckedBackgroundColor", BrushUtil.FromArgb(255, 33, 150, 243)},
            {"TickColor", BrushUtil.FromArgb(255, 255, 255, 255)},
            {"TickStrokeWidth", 3.0},
            {"BorderWidth", double.NaN},
            {"CornerRadius", 2.0},
        });

        internal static Theme MaterialLightTheme = ThemeResolver.GenerateTheme(new Dictionary<string, object>
        {
            {"CheckPath", "M4.1,12.7 9,17.6 20.3,6.3"},
            {"UncheckedBorderColor", BrushUtil.FromArgb(138, 0, 0, 0)},
            {"CheckedBorderColor", BrushUtil.FromArgb(138, 0, 0, 0)},
            {"UncheckedBackgroundColor", BrushUtil.FromArgb(255, 255, 255, 255)},
            {"CheckedBackgroundColor", BrushUtil.FromArgb(255, 228, 28, 119)},
            {"TickColor", BrushUtil.FromArgb(255, 255, 255, 255)},
            {"TickStrokeWidth", 3.0},
            {"BorderWidth", double.NaN},
            {"CornerRadius", 2.0},
        });

        internal static Theme SlingshotLightTheme = ThemeResolver.GenerateTheme(new Dictionary<string, object>
        {
            {"CheckPath", "M5.1,12.7 9,17.6 19,9"},
            {"UncheckedBorderColor", BrushUtil.FromArgb(255, 105, 136, 255)},
            {"CheckedBorderColor", BrushUtil.FromArgb(255, 105, 136, 255)},
            {"UncheckedBackgroundColor", BrushUtil.FromArgb(255, 255, 255, 255)},
            {"CheckedBackgroundColor", BrushUtil.FromArgb(255, 105, 136, 255)},
            {"TickColor", BrushUtil.FromArgb(255, 255, 255, 255)},
            {"TickStrokeWidth", 3.0},
            {"BorderWidth", 1.0},
            {"CornerRadius", 2.0},
        });

        internal static Theme SlingshotDarkTheme = ThemeResolver.GenerateTheme(new Dictionary<string, object>
        {
            {"CheckPath", "M5.1,12.7 9,17.6 19,9"},
            {"UncheckedBorderColor", BrushUtil.FromArgb(255, 105, 136, 255)},
            {"CheckedBorderColor", BrushUtil.FromArgb(255, 105, 136, 255)},
            {"UncheckedBackgroundColor", BrushUtil.FromArgb(255, 55, 63, 86)},
            {"CheckedBackgroundColor", BrushUtil.FromArgb(255, 105, 136, 255)},
            {"TickColor", BrushUtil.FromArgb(255, 255, 255, 255)},
            {"TickStrokeWidth", 3.0},
            {"BorderWidth", 1.0},
            {"CornerRadius", 2.0},
        });

        /// <summary>
        /// Auto resolves like SlingshotLight and SlingshotAuto like SlingshotDark. MaterialLight is
        /// passed as the resolver's fallback theme.
        /// </summary>
        internal static ThemeResolver Resolver = new ThemeResolver(
            new Dictionary<BaseControlTheme, Theme>
            {
                {BaseControlTheme.MaterialLight, MaterialLightTheme},
                {BaseControlTheme.DenaliLight, DenaliLightTheme},
                {BaseControlTheme.SlingshotLight, SlingshotLightTheme},
                {BaseControlTheme.SlingshotDark, SlingshotDarkTheme},
                {BaseControlTheme.Auto, SlingshotLightTheme},
                {BaseControlTheme.SlingshotAuto, SlingshotDarkTheme}
            }, BaseControlTheme.MaterialLight);

        /// <summary>
        /// The instance field initialisers below seed all Actual and Default values from this
        /// theme. This happens before any BaseTheme is set.
        /// </summary>
        internal static BaseControlTheme _initialTheme = BaseControlTheme.MaterialLight;

        public Checkbox()
            : base()
        {
            // The view gets its Model before OnInit runs.
            CheckboxView view = new CheckboxView();
            view.Model = this;
            View = view;

            View.OnInit();
        }

        virtual internal XamCheckbox CreateExternalObject()
        {
            var xExt = new XamCheckbox(this);
            xExt.OnImplementation_PropertyChanged(string.Empty);
            return xExt;
        }

        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                // The getter does not store what it creates. Each read while ExternalObject is
                // null builds a new wrapper here.
                return ExternalObject ?? CreateExternalObject();
            }
        }

        [DontObfuscate]
        protected internal ICheckboxView View { get; set; }
        #endregion // Construction/destruction/initialization

        #region Theming
        #region BaseThemePropertyName
        internal const string BaseThemePropertyName = "BaseTheme";
        private BaseControlTheme _baseTheme;
        private bool _duringToggle;
        #endregion

        #region UncheckedBackgroundColorPropertyName
        internal const string UncheckedBackgroundColorPropertyName = "UncheckedBackgroundColor";
        private Brush _uncheckedBackgroundColor;
        #endregion

        #region ActualUncheckedBackgroundColorPropertyName
        internal const string ActualUncheckedBackgroundColorPropertyName = "ActualUncheckedBackgroundColor";
        /// <summary>
        /// Unlike its siblings, this value is not looked up in Resolver. It starts from two fully
        /// transparent brushes until a theme update or an UncheckedBackgroundColor change resolves
        /// it.
        /// </summary>
        private Brush _actualUncheckedBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, BrushUtil.FromArgb(0, 0, 0, 0), BrushUtil.FromArgb(0, 0, 0, 0));
        #endregion

        #region CheckedBackgroundColorPropertyName
        internal const string CheckedBackgroundColorPropertyName = "CheckedBackgroundColor";
        private Brush _checkedBackgroundColor;
        #endregion

        #region TickColorPropertyName
        internal const string TickColorPropertyName = "TickColor";
        private Brush _tickColor;
        #endregion

        #region ActualTickColorPropertyName
        internal const string ActualTickColorPropertyName = "ActualTickColor";
        private Brush _actualTickColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, TickColorPropertyName);
        #endregion

        #region UncheckedBorderColorPropertyName
        internal const string UncheckedBorderColorPropertyName = "UncheckedBorderColor";
        private Brush _uncheckedBorderColor;
        #endregion

        #region CheckedBorderColorPropertyName
        internal const string CheckedBorderColorPropertyName = "CheckedBorderColor";
        private Brush _checkedBorderColor;
        #endregion

        #region ActualCheckPathPropertyName
        internal const string ActualCheckPathPropertyName = "ActualCheckPath";
        private string _actualCheckPath = ThemeResolver.ResolveString(_initialTheme, Resolver, "CheckPath");
        #endregion

        #region ActualUncheckedBorderColorPropertyName
        internal const string ActualUncheckedBorderColorPropertyName = "ActualUncheckedBorderColor";
        private Brush _actualUncheckedBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, UncheckedBorderColorPropertyName);
        #endregion

        #region ActualCheckedBorderColorPropertyName
        internal const string ActualCheckedBorderColorPropertyName = "ActualCheckedBorderColor";
        private Brush _actualCheckedBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, CheckedBorderColorPropertyName);
        #endregion

        #region BorderWidthPropertyName
        internal const string BorderWidthPropertyName = "BorderWidth";
        /// <summary>
        /// NaN means "use the theme default", the same way null does for the brush properties. In
        /// MaterialLight and DenaliLight the default is also NaN, so ActualBorderWidth stays NaN
        /// and UpdateBox leaves the border width alone.
        /// </summary>
        private double _borderWidth = double.NaN;
        #endregion

        #region ActualBorderWidthPropertyName
        internal const string ActualBorderWidthPropertyName = "ActualBorderWidth";
        private double _actualBorderWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, BorderWidthPropertyName);
        #endregion

        #region CornerRadiusPropertyName
        internal const string CornerRadiusPropertyName = "CornerRadius";
        private double _cornerRadius = double.NaN;
        #endregion

        #region TickStrokeWidthPropertyName
        internal const string TickStrokeWidthPropertyName = "TickStrokeWidth";
        private double _tickStrokeWidth = double.NaN;
        #endregion

        #region ActualTickStrokeWidthPropertyName
        internal const string ActualTickStrokeWidthPropertyName = "ActualTickStrokeWidth";
        private double _actualTickStrokeWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, TickStrokeWidthPropertyName);
        #endregion

        #region ActualCornerRadiusPropertyName
        internal const string ActualCornerRadiusPropertyName = "ActualCornerRadius";
        private double _actualCornerRadius = ThemeResolver.ResolveDouble(_initialTheme, Resolver, CornerRadiusPropertyName);
        #endregion

        #region ActualCheckedBackgroundColorPropertyName
        internal const string ActualCheckedBackgroundColorPropertyName = "ActualCheckedBackgroundColor";
        private Brush _actualCheckedBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, "CheckedBackgroundColor");
        #endregion

        // Default values.
        internal string DefaultCheckPath = Resolver.GetStringValue(_initialTheme, "CheckPath");
        /// <summary>
        /// Defaults are per instance and are replaced by UpdateDefaults when BaseTheme changes.
        /// Until then they come from the initial theme.
        /// </summary>
        internal Brush DefaultUncheckedBorderColor = Resolver.GetBrushValue(_initialTheme, UncheckedBorderColorPropertyName);
        internal Brush DefaultCheckedBorderColor = Resolver.GetBrushValue(_initialTheme, CheckedBorderColorPropertyName);
        internal double DefaultBorderWidth = Resolver.GetDoubleValue(_initialTheme, BorderWidthPropertyName);
        internal Brush DefaultCheckedBackgroundColor = Resolver.GetBrushValue(_initialTheme, CheckedBackgroundColorPropertyName);
        internal double DefaultCornerRadius = Resolver.GetDoubleValue(_initialTheme, CornerRadiusPropertyName);
        internal Brush DefaultTickColor = Resolver.GetBrushValue(_initialTheme, TickColorPropertyName);
        internal double DefaultTickStrokeWidth = Resolver.GetDoubleValue(_initialTheme, TickStrokeWidthPropertyName);
        internal Brush DefaultUncheckedBackgroundColor = Resolver.GetBrushValue(_initialTheme, UncheckedBackgroundColorPropertyName);

        /// <summary>
        /// Gets or sets the base theme for the control's visuals.
        /// </summary>
        public BaseControlTheme BaseTheme
        {
            get { return _baseTheme; }
            set
            {
                // The field starts at the enum's default value, not at _initialTheme. Setting
                // BaseTheme to a value equal to the field raises nothing and leaves the initial
                // defaults in place.
                BaseControlTheme old = _baseTheme;
                _baseTheme = value;

                if (old != _baseTheme)
                    OnPropertyChanged(BaseThemePropertyName, old, value);

                // Don't do anything else here - any other callbacks will be triggered
                // within PropertyUpdatedOverride.
            }
        }

        /// <summary>
		/// Used to notify PropertyChanged subscribers and directly invoke <see cref="PropertyUpdatedOverride"/>.
		/// </summary>
		/// <param name="propertyName">Name of the property that was modified.</param>
		/// <param name="oldValue">Previous property value.</param>
		/// <param name="newValue">The new value of the property.</param>
		/// <promise-member name="Checkbox.PropertyUpdatedOverride" />
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            // Subscribers are notified before PropertyUpdatedOverride runs. When a raw property
            // changes, they still see the old Actual value.
            var handler = PropertyChanged;
            if (handler != null)
            {
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
            PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        private void UpdateCheckboxTheme()
        {
            // Each assignment that really changes a value raises its own notification and runs its
            // own case in PropertyUpdatedOverride. A theme switch can therefore redraw the box and
            // rebuild the animations several times in a row.
            ActualTickColor = TickColor != null ? TickColor : DefaultTickColor;
            ActualUncheckedBorderColor = UncheckedBorderColor != null ? UncheckedBorderColor : DefaultUncheckedBorderColor;
            ActualCheckedBorderColor = CheckedBorderColor != null ? CheckedBorderColor : DefaultCheckedBorderColor;
            ActualBorderWidth = !double.IsNaN(BorderWidth) ? BorderWidth : DefaultBorderWidth;
            ActualCheckedBackgroundColor = CheckedBackgroundColor != null ? CheckedBackgroundColor : DefaultCheckedBackgroundColor;
            ActualUncheckedBackgroundColor = UncheckedBackgroundColor != null ? UncheckedBackgroundColor : DefaultUncheckedBackgroundColor;
            ActualCornerRadius = !double.IsNaN(CornerRadius) ? CornerRadius : DefaultCornerRadius;
            ActualTickStrokeWidth = !double.IsNaN(TickStrokeWidth) ? TickStrokeWidth : DefaultTickStrokeWidth;
            // The check path has no user-settable override. It always follows the theme.
            ActualCheckPath = DefaultCheckPath;
        }

        /// <summary>
        /// Invoked when a property is changed. Can be overridden in derived classes to react to property changes,
        /// instead of using the PropertyChanged event.
        /// </summary>
        /// <param name="propertyName">Name of the property that was modified.</param>
        /// <param name="oldValue">Previous property value.</param>
        /// <param name="newValue">The new value of the property.</param>
        /// <remarks>Make sure to call the base class <see cref="PropertyUpdatedOverride"/> for the control to work properly.</remarks>
		/// <promise-member name="Checkbox.PropertyUpdatedOverride" />
		protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                case BaseThemePropertyName:
                    {
                        // Defaults must be refreshed before the Actual values are recomputed, or
                        // they would resolve against the previous theme.
                        UpdateDefaults(BaseTheme);
                        UpdateCheckboxTheme();
                        break;
                    }
                case TickColorPropertyName:
                    {
                        ActualTickColor = TickColor != null ? TickColor : DefaultTickColor;
                        break;
                    }
                case UncheckedBorderColorPropertyName:
                    {
                        ActualUncheckedBorderColor = UncheckedBorderColor != null ? UncheckedBorderColor : DefaultUncheckedBorderColor;
                        break;
                    }
                case CheckedBorderColorPropertyName:
                    {
                        ActualCheckedBorderColor = CheckedBorderColor != null ? CheckedBorderColor : DefaultCheckedBorderColor;
                        break;
                    }
                case BorderWidthPropertyName:
                    {
                        ActualBorderWidth = !double.IsNaN(BorderWidth) ? BorderWidth : DefaultBorderWidth;
                        break;
                    }
                case CheckedBackgroundColorPropertyName:
                    {
                        ActualCheckedBackgroundColor = CheckedBackgroundColor != null ? CheckedBackgroundColor : DefaultCheckedBackgroundColor;
                        break;
                    }
                case UncheckedBackgroundColorPropertyName:
                    {
                        ActualUncheckedBackgroundColor = UncheckedBackgroundColor != null ? UncheckedBackgroundColor : DefaultUncheckedBackgroundColor;
                        break;
                    }
                case CornerRadiusPropertyName:
                    {
                        ActualCornerRadius = !double.IsNaN(CornerRadius) ? CornerRadius : DefaultCornerRadius;
                        break;
                    }
                case TickStrokeWidthPropertyName:
                    {
                        ActualTickStrokeWidth = !double.IsNaN(TickStrokeWidth) ? TickStrokeWidth : DefaultTickStrokeWidth;
                        break;
                    }
                // Tick colour and stroke width are not part of any keyframe, so the animations can
                // stay and only the check shape's stroke is restyled.
                case ActualTickStrokeWidthPropertyName:
                case ActualTickColorPropertyName:
                    {
                        UpdateCheckmark();
                        break;
                    }
                case ActualCheckedBackgroundColorPropertyName:
                case ActualUncheckedBackgroundColorPropertyName:
                case ActualUncheckedBorderColorPropertyName:
                case ActualCheckedBorderColorPropertyName:
                case ActualBorderWidthPropertyName:
                    {
                        // The background keyframes hold the Actual colours captured when they were
                        // built. Dropping both animations makes the next EnsureAnimations rebuild
                        // them with the new colours and border width.
                        _checkBackgroundAnimation?.Cancel();
                        _checkMarkAnimation?.Cancel();
                        _checkBackgroundAnimation = null;
                        _checkMarkAnimation = null;
                        UpdateBox();
                        // After the box is redrawn, the current state is reapplied without
                        // animation so the check and colours match the new look at once.
                        bool oldDisableTransitions = DisableTransitions;
                        DisableTransitions = true;
                        UpdateCheckedState(IsIndeterminate);
                        DisableTransitions = oldDisableTransitions;
                        break;
                    }
                // Corner radius is not animated either, so only the box geometry is refreshed.
                case ActualCornerRadiusPropertyName:
                    {
                        UpdateBox();
                        break;
                    }
                case ActualCheckPathPropertyName:
                    {
                        View.UpdateCheckShape();
                        break;
                    }
                case IsCheckedPropertyName:
                    {
                        // Set from Toggle: Toggle draws the new state itself after both flags
                        // settle.
                        if (_duringToggle)
                        {
                            break;
                        }
                        // User interacted with checkbox, so set IsIndeterminate to false after it has
                        // been toggled.
                        bool wasIndeterminate = IsIndeterminate;
                        // The guard keeps the IsIndeterminate case from running a second
                        // UpdateCheckedState while the flag is being cleared.
                        _duringToggle = true;
                        IsIndeterminate = false;
                        _duringToggle = false;

                        // Suppress transitions, getting into the correct state and restoring the
                        // original value.
                        bool oldTransitions = DisableTransitions;
                        // A checked state set from code snaps into place without animation. Only
                        // Toggle animates. Restoring DisableTransitions afterwards raises two
                        // extra PropertyChanged notifications for it.
                        DisableTransitions = true;
                        UpdateCheckedState(wasIndeterminate);
                        DisableTransitions = oldTransitions;
                        break;
                    }
                case IsIndeterminatePropertyName:
                    {
                        if (_duringToggle)
                        {
                            break;
                        }
                        // oldValue is the boxed bool passed by the IsIndeterminate setter. Going
                        // true to false passes true, and going false to true leaves
                        // IsIndeterminate true, so both directions take the non-animated path in
                        // UpdateCheckedState.
                        UpdateCheckedState((bool)oldValue);
                        break;
                    }
                case DisableRipplePropertyName:
                    {
                        // Forwarded directly; the ripple element must already exist on the view.
                        View.Ripple.IsDisabled = DisableRipple;
                        break;
                    }
            }
        }

        private void UpdateBox()
        {
            var checkbox = View.Box;
            var border = View.Border;
            // Box and border do not exist until the view has built its visuals. Until then, calls
            // are no-ops and the values are applied by later updates.
            if (checkbox == null || border == null)
            {
                return;
            }
            NativeUI.SetBorderRadius(checkbox, new CornerRadius(ActualCornerRadius));
            NativeUI.SetBorderRadius(border, new CornerRadius(ActualCornerRadius));
            // A NaN width leaves whatever border width the view already has.
            if (!double.IsNaN(ActualBorderWidth))
            {
                NativeUI.SetBorderWidth(border, new Thickness(ActualBorderWidth));
            }
            // Only IsChecked picks the colours here. In every caller, UpdateCheckedState runs
            // afterwards and repaints the indeterminate state.
            if (IsChecked)
            {
                NativeUI.SetBackgroundColor(checkbox, ActualCheckedBackgroundColor);
                NativeUI.SetBorderColor(border, ActualCheckedBorderColor);
            }
            else
            {
                NativeUI.SetBackgroundColor(checkbox, ActualUncheckedBackgroundColor);
                NativeUI.SetBorderColor(border, ActualUncheckedBorderColor);
            }
        }

        private void UpdateCheckmark()
        {
            // Without a check shape there is nothing to style yet.
            var checkShape = View.CheckShape;
            if (checkShape == null)
            {
                return;
            }

            NativeUI.SetStroke(checkShape, ActualTickColor);
            NativeUI.SetStrokeWidth(checkShape, ActualTickStrokeWidth);
        }

        /// <summary>
        /// Gets or sets whether the defaults are being refreshed.
        /// </summary>
        internal bool RefreshingDefaults
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the background for the unchecked fill. This property will apply from the base when value is null.
        /// </summary>
        public Brush UncheckedBackgroundColor
        {
            get
            {
                return _uncheckedBackgroundColor;
            }
            set
            {
                Brush old = _uncheckedBackgroundColor;
                _uncheckedBackgroundColor = value;

                if (old != _uncheckedBackgroundColor)
                    OnPropertyChanged(UncheckedBackgroundColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets the resolved background for the unchecked fill.
        /// </summary>
        public Brush ActualUncheckedBackgroundColor
        {
            get
            {
                return _actualUncheckedBackgroundColor;
            }
            private set
            {
                Brush old = _actualUncheckedBackgroundColor;
                _actualUncheckedBackgroundColor = value;

                if (old != _actualUncheckedBackgroundColor)
                    OnPropertyChanged(ActualUncheckedBackgroundColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the background for Checked fill. This property will apply from the base when value is null.
        /// </summary>
        public Brush CheckedBackgroundColor
        {
            get
            {
                return _checkedBackgroundColor;
            }
            set
            {
                Brush old = _checkedBackgroundColor;
                _checkedBackgroundColor = value;

                if (old != _checkedBackgroundColor)
                    OnPropertyChanged(CheckedBackgroundColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the tick color for the checkbox. This property will apply from the base when value is null.
        /// </summary>
        public Brush TickColor
        {
            get
            {
                return _tickColor;
            }
            set
            {
                Brush old = _tickColor;
                _tickColor = value;

                if (old != _tickColor)
                    OnPropertyChanged(TickColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the actual resolved tick color for the checkbox.
        /// </summary>
        public Brush ActualTickColor
        {
            get
            {
                return _actualTickColor;
            }
            internal set
            {
                Brush old = _actualTickColor;
                _actualTickColor = value;

                if (old != _actualTickColor)
                    OnPropertyChanged(ActualTickColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the border color for the unchecked state. This property will apply from the base when value is null.
        /// </summary>
        public Brush UncheckedBorderColor
        {
            get
            {
                return _uncheckedBorderColor;
            }
            set
            {
                Brush old = _uncheckedBorderColor;
                _uncheckedBorderColor = value;
                if (old != _uncheckedBorderColor)
                    OnPropertyChanged(UncheckedBorderColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the border color for the checked state. This property will apply from the base when value is null.
        /// </summary>
        public Brush CheckedBorderColor
        {
            get
            {
                return _checkedBorderColor;
            }
            set
            {
                Brush old = _checkedBorderColor;
                _checkedBorderColor = value;
                if (old != _checkedBorderColor)
                    OnPropertyChanged(CheckedBorderColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// This only swaps the fallbacks. Nothing is redrawn until UpdateCheckboxTheme reassigns
        /// the Actual values.
        /// </summary>
        private void UpdateDefaults(BaseControlTheme theme)
        {
            DefaultCheckPath = Resolver.GetStringValue(theme, "CheckPath");
            DefaultUncheckedBorderColor = Resolver.GetBrushValue(theme, UncheckedBorderColorPropertyName);
            DefaultCheckedBorderColor = Resolver.GetBrushValue(theme, CheckedBorderColorPropertyName);
            DefaultBorderWidth = Resolver.GetDoubleValue(theme, BorderWidthPropertyName);
            DefaultCheckedBackgroundColor = Resolver.GetBrushValue(theme, CheckedBackgroundColorPropertyName);
            DefaultCornerRadius = Resolver.GetDoubleValue(theme, CornerRadiusPropertyName);
            DefaultTickColor = Resolver.GetBrushValue(theme, TickColorPropertyName);
            DefaultTickStrokeWidth = Resolver.GetDoubleValue(theme, TickStrokeWidthPropertyName);
            DefaultUncheckedBackgroundColor = Resolver.GetBrushValue(theme, UncheckedBackgroundColorPropertyName);
        }

        /// <summary>
        /// Gets the resolved check path value.
        /// </summary>
        internal string ActualCheckPath
        {
            get
            {
                return _actualCheckPath;
            }
            private set
            {
                string old = _actualCheckPath;
                _actualCheckPath = value;
                if (old != _actualCheckPath)
                    OnPropertyChanged(ActualCheckPathPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the resolved border color for the unchecked state.
        /// </summary>
        public Brush ActualUncheckedBorderColor
        {
            get
            {
                return _actualUncheckedBorderColor;
            }
            internal set
            {
                Brush old = _actualUncheckedBorderColor;
                _actualUncheckedBorderColor = value;
                if (old != _actualUncheckedBorderColor)
                    OnPropertyChanged(ActualUncheckedBorderColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the resolved border color for the checked state.
        /// </summary>
        public Brush ActualCheckedBorderColor
        {
            get
            {
                return _actualCheckedBorderColor;
            }
            internal set
            {
                Brush old = _actualCheckedBorderColor;
                _actualCheckedBorderColor = value;
                if (old != _actualCheckedBorderColor)
                    OnPropertyChanged(ActualCheckedBorderColorPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the width of the outline of the box. This property will apply from the base when value is NaN.
        /// </summary>
        public double BorderWidth
        {
            get
            {
                return _borderWidth;
            }
            set
            {
                double old = _borderWidth;
                _borderWidth = value;
                // NaN != NaN is true in C#, so assigning NaN while the value is already NaN still
                // counts as a change. For ActualBorderWidth under MaterialLight or DenaliLight,
                // every reassignment therefore rebuilds the animations.
                if (old != _borderWidth)
                    OnPropertyChanged(BorderWidthPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the actual resolved width of the outline of the box.
        /// </summary>
        public double ActualBorderWidth
        {
            get
            {
                return _actualBorderWidth;
            }
            internal set
            {
                double old = _actualBorderWidth;
                _actualBorderWidth = value;
                if (old != _actualBorderWidth)
                    OnPropertyChanged(ActualBorderWidthPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the corner radius of the box. This property will apply from the base when value is NaN.
        /// </summary>
        public double CornerRadius
        {
            get
            {
                return _cornerRadius;
            }
            set
            {
                double old = _cornerRadius;
                _cornerRadius = value;
                if (old != _cornerRadius)
                    OnPropertyChanged(CornerRadiusPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the width of the tick mark line. This property will apply from the base when value is NaN.
        /// </summary>
        public double TickStrokeWidth
        {
            get
            {
                return _tickStrokeWidth;
            }
            set
            {
                double old = _tickStrokeWidth;
                _tickStrokeWidth = value;
                if (old != _tickStrokeWidth)
                    OnPropertyChanged(TickStrokeWidthPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the width of the tick mark line.
        /// </summary>
        public double ActualTickStrokeWidth
        {
            get
            {
                return _actualTickStrokeWidth;
            }
            set
            {
                double old = _actualTickStrokeWidth;
                _actualTickStrokeWidth = value;
                if (old != _actualTickStrokeWidth)
                    OnPropertyChanged(ActualTickStrokeWidthPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the actual resolved corner radius of the box.
        /// </summary>
        public double ActualCornerRadius
        {
            get
            {
                return _actualCornerRadius;
            }
            internal set
            {
                double old = _actualCornerRadius;
                _actualCornerRadius = value;
                if (old != _actualCornerRadius)
                    OnPropertyChanged(ActualCornerRadiusPropertyName, old, value);
            }
        }

        /// <summary>
        /// Gets or sets the background for Checked fill.
        /// </summary>
        public Brush ActualCheckedBackgroundColor
        {
            get
            {
                return _actualCheckedBackgroundColor;
            }
            internal set
            {
                Brush old = _actualCheckedBackgroundColor;
                _actualCheckedBackgroundColor = value;
                if (old != _actualCheckedBackgroundColor)
                    OnPropertyChanged(ActualCheckedBackgroundColorPropertyName, old, value);
            }
        }
        #endregion // Theming

        #region Properties
        #region ValuePropertyName
        internal const string ValuePropertyName = "Value";
        private object _value;
        #endregion

        #region IsFocusedPropertyName
        internal const string IsFocusedPropertyName = "IsFocused";
		private bool _isFocused = false;
        #endregion

        #region LabelPositionPropertyName
        internal const string LabelPositionPropertyName = "LabelPosition";
        private CheckboxLabelPosition _labelPosition;
        #endregion

        #region DisableRipplePropertyName
        internal const string DisableRipplePropertyName = "DisableRipple";
        private bool _disableRipple = false;
        #endregion

        #region IsCheckedPropertyName
        internal const string IsCheckedPropertyName = "IsChecked";
        private bool _isChecked = false;
        #endregion

        #region IsIndeterminatePropertyName
        internal const string IsIndeterminatePropertyName = "IsIndeterminate";
        private bool _isIndeterminate = false;
        #endregion

        #region IsDisabledPropertyName
        internal const string IsDisabledPropertyName = "IsDisabled";
        private bool _isDisabled = false;
        #endregion

        #region DisableTransitionsPropertyName
        internal const string DisableTransitionsPropertyName = "DisableTransitions";
        private bool _disableTransitions = false;
        #endregion

        /// <summary>
		/// Gets or sets the Value (kind of application specific).
		/// </summary>
		/// <promise-member name="Checkbox.Value" />
        public object Value
        {
            get { return _value; }
            set
            {
                object old = _value;
                _value = value;

                // object != compares references. Two separately boxed equal values, such as two
                // boxed 5s, count as a change and raise the event.
                if (old != _value)
                    OnPropertyChanged(ValuePropertyName, old, value);
            }
        }

		#region Checkbox_IsFocused
		/// <summary>
		/// Gets or sets a value indicating whether this checkbox has current focus.
		/// </summary>
		/// <promise-member name="Checkbox.IsFocused">
		/// <p>IsFocused property gets or sets whether the checkbox is focused</p>
		/// </promise-member>
		[JSClientName("focused")]
		[TSClientName("focused")]
		public bool IsFocused
		{
			get
			{
				return _isFocused;
			}
			set
			{
				bool old = _isFocused;
				_isFocused = value;

				if (old != _isFocused)
					OnPropertyChanged(IsFocusedPropertyName, old, value);
			}
		}
		#endregion

		/// <summary>
		/// Occurs when checkbox has changed.
		/// </summary>
		/// <promise-member name="Checkbox.Change">
		/// <p class='paragraph'>
		/// The Checkbox.Change event occurs when checkbox has changed.
		/// </p>
		/// <p class='paragraph'>
		/// The event handler receives an argument of type <see cref="CheckboxChangeEventArgs" /> containing data related to this event.
		/// The following CheckboxChangeEventArgs properties provide information specific to this event:
		/// </p>
		/// <ul>
		///  <li><see cref="P:Infragistics.Reveal.Controls.Inputs.CheckboxChangeEventArgs.IsChecked">IsChecked</see></li>
		///  <li><see cref="P:Infragistics.Reveal.Controls.Inputs.CheckboxChangeEventArgs.IsIndeterminate">IsIndeterminate</see></li>
		/// </ul>
		/// </promise-member>
		public event CheckboxChangeEventHandler Change;

		#region Checkbox_LabelPosition
		/// <summary>
		/// Gets or sets LabelPosition
		/// </summary>
		/// <promise-member name="Checkbox.LabelPosition">
		/// <p class='body'>
		/// LabelPosition property determines where the label is positioned.
		/// </p>
		/// </promise-member>
		public CheckboxLabelPosition LabelPosition
        {
            get { return _labelPosition; }
            set
            {
                CheckboxLabelPosition old = _labelPosition;
                _labelPosition = value;

                if (old != _labelPosition)
                    OnPropertyChanged(LabelPositionPropertyName, old, value);
            }
        }
		#endregion

		#region Checkbox_DisableRipple
		/// <summary>
		/// Gets or sets DisableRipple
		/// </summary>
		/// <promise-member name="Checkbox.DisableRipple">
		/// <p class='body'>
		/// DisableRipple property determines whether ripple animation should be disabled when checkbox is selected.
		/// </p>
		/// </promise-member>
		public bool DisableRipple
        {
            get { return _disableRipple; }
            set
            {
                bool old = _disableRipple;
                _disableRipple = value;

                if (old != _disableRipple)
                    OnPropertyChanged(DisableRipplePropertyName, old, value);
            }
        }
		#endregion

		#region Checkbox_Checked
		/// <summary>
		/// Gets or sets IsChecked
		/// </summary>
		/// <promise-member name="Checkbox.IsChecked">
		/// <p class='body'>
		/// IsChecked property gets or sets whether the checkbox is checked.
		/// </p>
		/// </promise-member>
		[JSClientName("checked")]
		[TSClientName("checked")]
		public bool IsChecked
        {
            get { return _isChecked; }
            set
            {
                bool old = _isChecked;
                _isChecked = value;

                if (old != _isChecked)
                    OnPropertyChanged(IsCheckedPropertyName, old, value);
            }
        }
		#endregion

		#region Checkbox_Indeterminate
		/// <summary>
		/// Gets or sets IsIndeterminate
		/// </summary>
		/// <promise-member name="Checkbox.IsIndeterminate">
		/// <p class='body'>
		/// IsIndeterminate property gets or sets whether the checkbox is indeterminate meaning that the checkbox is in a third state. 
		/// This is usually used when checkbox is a part of hierarchical structure, e.g. tree with groups and items. 
		/// When it is indeterminate, it will be rendered with indeterminate state indicator.
		/// </p>
		/// </promise-member>
		[JSClientName("indeterminate")]
		[TSClientName("indeterminate")]
		public bool IsIndeterminate
        {
            get { return _isIndeterminate; }
            set
            {
                bool old = _isIndeterminate;
                _isIndeterminate = value;

                if (old != _isIndeterminate)
                    OnPropertyChanged(IsIndeterminatePropertyName, old, value);
            }
        }
		#endregion

		#region Checkbox_IsDisabled
		/// <summary>
		/// Gets or sets IsDisabled
		/// </summary>
		/// <promise-member name="Checkbox.IsDisabled">
		/// <p class='body'>
		/// IsDisabled property gets or sets whether the checkbox is disabled, meaning it can't be toggled.
		/// </p>
		/// </promise-member>
		[JSClientName("disabled")]
		[TSClientName("disabled")]
		public bool IsDisabled
        {
            get { return _isDisabled; }
            set
            {
                bool old = _isDisabled;
                _isDisabled = value;

                if (old != _isDisabled)
                    OnPropertyChanged(IsDisabledPropertyName, old, value);
            }
        }
		#endregion

		#region Checkbox_DisableTransitions
		/// <summary>
		/// Gets or sets DisableTransitions
		/// </summary>
		/// <promise-member name="Checkbox.DisableTransitions">
		/// <p class='body'>
		/// DisableTransitions indicates whether animations used when toggling the checkbox are disabled.
		/// </p>
		/// </promise-member>
		public bool DisableTransitions
        {
            get { return _disableTransitions; }
            set
            {
                bool old = _disableTransitions;
                _disableTransitions = value;

                if (old != _disableTransitions)
                    OnPropertyChanged(DisableTransitionsPropertyName, old, value);
            }
        }
		#endregion
		#endregion // Properties

		#region Animations
		#region Creation
		internal void OnViewReady()
        {
            // The animations are built once the view is ready, so their keyframes capture the
            // resolved colours.
            EnsureAnimations();

            if (IsChecked)
            {
                // The pressed ripple always uses the checked background. The second colour follows
                // the state: the checked background when checked, the unchecked border otherwise.
                // Indeterminate is not considered here, unlike in UpdateCheckedState.
                View.UpdateRippleColors(BrushUtil.ModifyOpacity(ActualCheckedBackgroundColor, 0.6), BrushUtil.ModifyOpacity(ActualCheckedBackgroundColor, 0.1));
            }
            else
            {
                View.UpdateRippleColors(BrushUtil.ModifyOpacity(ActualCheckedBackgroundColor, 0.6), BrushUtil.ModifyOpacity(ActualUncheckedBorderColor, 0.1));
            }
        }

        private IKeyFrameAnimation _checkBackgroundAnimation;
        private IKeyFrameAnimation _checkMarkAnimation;

        private AnimationKeyFrameEffectTiming CheckAnimationTiming
        {
            get
            {
                // A new timing object is returned on every read, so the two animations never share
                // one instance.
                return new AnimationKeyFrameEffectTiming
                {
                    Duration = 300,
                    Easing = KeyFrameEffectEasing.Linear
                };
            }
        }

        private void EnsureAnimations()
        {
            View.EnsureAnimationFactory();

            bool didUpdateDefaults = false;

            // Only the background animation is tested because both animations are always created
            // and cleared together. didUpdateDefaults is always false at this point, so
            // RefreshDefaultValues runs every time the animations are rebuilt.
            if (_checkBackgroundAnimation == null)
            {
                if (!didUpdateDefaults)
                {
                    didUpdateDefaults = true;
                    View.RefreshDefaultValues();
                }

                // Frame one is the unchecked look and frame two the checked look. The brushes are
                // read now and not again, which is why colour changes must rebuild this animation.
                _checkBackgroundAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(View.CreateCheckBackgroundEffect(CheckAnimationTiming)
                    .AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, ActualUncheckedBackgroundColor),
                              new AnimationKeyFrameProperty(UIElementPropertyId.BorderColor, ActualUncheckedBorderColor))
                    .AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.BackgroundColor, ActualCheckedBackgroundColor),
                              new AnimationKeyFrameProperty(UIElementPropertyId.BorderColor, ActualCheckedBorderColor)));

                // The tick is drawn in by moving its stroke offset from 24 to 0 while fading from
                // opacity 0 to 1.
                _checkMarkAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(View.CreateCheckMarkEffect(CheckAnimationTiming)
                    .AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.StrokeOffset, 24.0),
                              new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 0.0))
                    .AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.StrokeOffset, 0.0),
                              new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 1.0)));
            }
        }
		#endregion

		#region Operation

		/// <summary>
		/// Toggles the checkbox
		/// </summary>
		[DontObfuscate]
        internal void Toggle()
        {
            // A disabled checkbox ignores the toggle completely: no state change, no animation and
            // no Change event. IsDisabled does not block setting IsChecked directly.
            if (IsDisabled) {
                return;
            }
            EnsureAnimations();

            // Toggling clears focus first, which raises an IsFocused change if the box was
            // focused.
            IsFocused = false;
            // While this flag is set, the IsChecked and IsIndeterminate cases in
            // PropertyUpdatedOverride return early. Their own state updates are skipped, so
            // UpdateCheckedState runs once below with the correct wasIndeterminate. The flag must
            // be cleared before that call.
            _duringToggle = true;

            // If the check box is indeterminate and the user clicks the checkbox then it becomes checked.
            // During the toggling process we want to set IsIndeterminate to false so that the checkbox is
            // in a valid state to animate to checked.  However, when the toggling is complete the checkbox
            // will still be checked and IsIndeterminate will be false.  This means that our external object
            // will not fire an event indicating that IsIndeterminate was changed to false.  So we are faking it
            // here because we know we are changing it from true to false.
            bool wasIndeterminate = false;
            // From indeterminate, IsChecked is forced to false first so the inversion below always
            // lands on true, whatever IsChecked held before. Worked trace: IsIndeterminate true
            // and IsChecked true gives IsChecked false, then IsIndeterminate false, then IsChecked
            // true. From a plain state, IsChecked simply flips.
            if (IsIndeterminate)
            {
                wasIndeterminate = true;
                IsChecked = false;
            }

            IsIndeterminate = false;
            IsChecked = !IsChecked;
            _duringToggle = false;

            UpdateCheckedState(wasIndeterminate);

            // The event is raised only from Toggle, after the visuals are updated. It reports the
            // final state, where IsIndeterminate is always false. Setting IsChecked or
            // IsIndeterminate from code never raises Change.
            if (Change != null)
            {
                var args = new CheckboxChangeEventArgs();
                args.IsChecked = IsChecked;
                args.IsIndeterminate = IsIndeterminate;
                Change(this, args);
            }
        }

        /// <summary>
        /// Updates the checked state of the checkbox, setting it to checked animated if IsChecked is
        /// true, and unchecked animated if it is false.
        /// </summary>
        /// <param name="wasIndeterminate">Whether the IsIndeterminate was just turned off.</param>
        private void UpdateCheckedState(bool wasIndeterminate)
        {
            // Required here because a colour change may have cleared both animations, and both are
            // dereferenced below.
            EnsureAnimations();

            bool checkedState = IsChecked;

            // Indeterminate is drawn with the checked colours and treated as the checked
            // direction, whatever IsChecked holds.
            if (IsIndeterminate)
            {
                checkedState = true;
            }

            // +1 moves toward checked and -1 toward unchecked. Only the sign is compared with
            // PlaybackRate.
            double direction = 1;
            if (!checkedState)
                direction = -1;

            if (checkedState)
            {
                View.UpdateRippleColors(BrushUtil.ModifyOpacity(ActualCheckedBackgroundColor, 0.6), BrushUtil.ModifyOpacity(ActualCheckedBackgroundColor, 0.1));
            }
            else
            {
                View.UpdateRippleColors(BrushUtil.ModifyOpacity(ActualCheckedBackgroundColor, 0.6), BrushUtil.ModifyOpacity(ActualUncheckedBorderColor, 0.1));
            }

            // Remove the rotate transform of the indeterminate state.
            if (!IsIndeterminate)
            {
                // Any state other than indeterminate must clear the transform set at 1189, or the
                // tick would stay rotated.
                NativeUI.SetTransform(View.CheckShape, (Transform)null);
            }

            // Indeterminate states and exits from indeterminate are never animated. The keyframes
            // only run between plain unchecked and checked, and cannot represent the rotated
            // indeterminate tick.
            if (DisableTransitions || IsIndeterminate || wasIndeterminate)
            {
                object box = View.Box;
                object border = View.Border;
                object check = View.CheckShape;

                if (IsIndeterminate)
                {
                    // The indeterminate bar reuses the tick shape: it is rotated 45 degrees and
                    // shifted left by the check border width.
                    TransformGroup transformGroup = new TransformGroup();
                    transformGroup.Children.Add(new RotateTransform() { Angle = 45 });
                    transformGroup.Children.Add(new TranslateTransform() { X = -View.GetCheckBorderWidth() });

                    NativeUI.SetBackgroundColor(box, ActualCheckedBackgroundColor);
                    NativeUI.SetBorderColor(border, ActualCheckedBorderColor);
                    NativeUI.SetOpacity(check, 1);
                    NativeUI.SetStrokeOffset(check, 41);
                    NativeUI.SetTransform(check, transformGroup);
                }
                else if (checkedState)
                {
                    NativeUI.SetBackgroundColor(box, ActualCheckedBackgroundColor);
                    NativeUI.SetBorderColor(border, ActualCheckedBorderColor);
                    NativeUI.SetOpacity(check, 1);
                    NativeUI.SetStrokeOffset(check, 0);
                }
                else
                {
                    NativeUI.SetBackgroundColor(box, ActualUncheckedBackgroundColor);
                    NativeUI.SetBorderColor(border, ActualUncheckedBorderColor);
                    NativeUI.SetOpacity(check, 0);
                    NativeUI.SetStrokeOffset(check, 24);
                }

                // A running animation would otherwise keep writing its frames over the state just
                // set.
                if (_checkBackgroundAnimation.PlayState == KeyFrameAnimationPlayState.Running)
                {
                    _checkBackgroundAnimation.Cancel();
                }
                if (_checkMarkAnimation.PlayState == KeyFrameAnimationPlayState.Running)
                {
                    _checkMarkAnimation.Cancel();
                }
                return;
            }

            // A negative PlaybackRate is taken to mean the animations are set to run toward
            // unchecked. When that disagrees with the wanted direction they are reversed from
            // where they are, so a toggle during a running animation turns back instead of
            // restarting. Otherwise they are played.
            if (direction > 0 && _checkBackgroundAnimation.PlaybackRate < 0 || direction < 0 && _checkBackgroundAnimation.PlaybackRate > 0)
            {
                _checkBackgroundAnimation.Reverse();
                // FromCurrentSynchronizationContext throws if the calling thread has no
                // synchronization context, so this path must run on the UI thread. The commit then
                // runs back on that thread. The null check skips the commit when a colour change
                // has cleared the animation meanwhile. The field is read when the continuation
                // runs, not when it is queued.
                _checkBackgroundAnimation.Finished.ContinueWith(t => { if (_checkBackgroundAnimation != null) _checkBackgroundAnimation.CommitStyles(); }, TaskScheduler.FromCurrentSynchronizationContext());
                _checkMarkAnimation.Reverse();
                _checkMarkAnimation.Finished.ContinueWith(t => { if (_checkMarkAnimation != null) _checkMarkAnimation.CommitStyles(); }, TaskScheduler.FromCurrentSynchronizationContext());
            }
            else
            {
                _checkBackgroundAnimation.Play();
                _checkBackgroundAnimation.Finished.ContinueWith(t => { if (_checkBackgroundAnimation != null) _checkBackgroundAnimation.CommitStyles(); }, TaskScheduler.FromCurrentSynchronizationContext());
                _checkMarkAnimation.Play();
                _checkMarkAnimation.Finished.ContinueWith(t => { if (_checkMarkAnimation != null) _checkMarkAnimation.CommitStyles(); }, TaskScheduler.FromCurrentSynchronizationContext());
            }
        }
        #endregion
        #endregion Animations

        #region INotifyPropertyChanged implementation

		/// <promise-member name="Checkbox.PropertyChanged" />
		public event PropertyChangedEventHandler PropertyChanged;
        #endregion // INotifyPropertyChanged implementation

        #region XamWrapper
		[DontObfuscate]
		public void OnDetachedFromUI()
		{
			View.OnDetachedFromUI();
		}

		[DontObfuscate]
		public void OnAttachedToUI()
		{
			View.OnAttachedToUI();
		}

		[DontObfuscate]
		internal void OnContentReady()
		{
			// An indeterminate state set before the content existed is drawn now. Passing false
			// still takes the non-animated path because IsIndeterminate is true.
			if (IsIndeterminate)
			{
				UpdateCheckedState(false);
			}
		}

		protected virtual bool IsValid()
		{
			return View.Ready();
		}

		/// <summary>
		/// Gets an object containing the exported model of this control.
		/// </summary>
		/// <promise-member name="Checkbox.ExportVisualModel" />
		[JAVASuppressWidgetMember]
        public CheckboxVisualModelExport ExportVisualModel()
        {
            return Export();
        }

		/// <summary>
		/// Gets a serialized object containing the exported model of this control.
		/// </summary>
		/// <promise-member name="Checkbox.ExportSerializedVisualModel" />
		public string ExportSerializedVisualModel()
        {
            return Export().Serialize();
        }

        /// <summary>
        /// Raw BorderWidth, CornerRadius and TickStrokeWidth are exported next to their Actual
        /// values. A NaN raw value shows that the theme default was in effect.
        /// </summary>
        internal CheckboxVisualModelExport Export()
        {
            return new CheckboxVisualModelExport
            {
                BaseTheme = BaseTheme,
                ActualUncheckedBackgroundColor = AppearanceHelper.FromBrushExtended(ActualUncheckedBackgroundColor),
                ActualTickColor = AppearanceHelper.FromBrushExtended(ActualTickColor),
                ActualUncheckedBorderColor = AppearanceHelper.FromBrushExtended(ActualUncheckedBorderColor),
                ActualCheckedBorderColor = AppearanceHelper.FromBrushExtended(ActualCheckedBorderColor),
                BorderWidth = BorderWidth,
                ActualBorderWidth = ActualBorderWidth,
                CornerRadius = CornerRadius,
                TickStrokeWidth = TickStrokeWidth,
                ActualTickStrokeWidth = ActualTickStrokeWidth,
                ActualCornerRadius = ActualCornerRadius,
                ActualCheckedBackgroundColor = AppearanceHelper.FromBrushExtended(ActualCheckedBackgroundColor),
                Value = Value,
                IsFocused = IsFocused,
                DisableRipple = DisableRipple,
                IsChecked = IsChecked,
                IsIndeterminate = IsIndeterminate,
                IsDisabled = IsDisabled
            };
        }

        public void ProvideContainer(object container)
        {
            View.OnContainerProvided(container);
        }
        #endregion
    }
}
