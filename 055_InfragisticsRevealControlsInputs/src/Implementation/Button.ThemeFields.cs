/*
 * Holds a button model's theme-derived state in three parts. The first part is a table of
 * per-display-style defaults read once from the initial theme. The second is the actual values
 * currently in effect. The third is per-style override slots that start out unset. Each Default
 * field is filled by a typed Resolver lookup, keyed by a display style (Raised, Flat, Outlined,
 * Icon or Fab) and a property key, while the shadow colors and the elevation mode are looked up
 * with no style. The actual backing fields are seeded from the same theme through ThemeResolver
 * using Raised keys. The constructor then builds a ButtonView, points its Model back at this
 * object and initializes it, and OnPropertyChanged notifies event listeners and then the
 * PropertyUpdatedOverride hook.
 */
using System.Windows;
using System.ComponentModel;
using System.Windows.Media;
using Infragistics.Controls.Primitives;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.Theming.Implementation;
using Infragistics.Controls.Chart;
using System.Windows.Automation.Peers;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Theme properties declaration
		/// <summary>
		/// Instance field initializers cannot refer to this, so Resolver and _initialTheme must be
		/// static members. Each lookup still runs once per Button instance, before the constructor
		/// body, in the order the fields appear here. These four keys take no ButtonDisplayStyle
		/// argument, unlike the style blocks below.
		/// </summary>
		internal Brush DefaultUmbraShadowColor = Resolver.GetBrushValue(_initialTheme, "UmbraShadowColor");
		internal Brush DefaultPenumbraShadowColor = Resolver.GetBrushValue(_initialTheme, "PenumbraShadowColor");
		internal Brush DefaultAmbientShadowColor = Resolver.GetBrushValue(_initialTheme, "AmbientShadowColor");
		internal ElevationMode DefaultElevationMode = Resolver.GetElevationMode(_initialTheme, "ElevationMode");
		//Raised
		internal Brush DefaultRaisedDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledBackgroundColor");
		/// <summary>
		/// Every style block reads the same seventeen keys: three disabled colors, four elevations,
		/// border and ripple colors, corner radius, border width, and background, text, hover and
		/// focus colors. The blocks differ only in the ButtonDisplayStyle passed.
		/// </summary>
		internal Brush DefaultRaisedDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledBorderColor");
		internal Brush DefaultRaisedDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledTextColor");
		/// <summary>
		/// Elevations go through GetIntValue, border width through GetDoubleValue and corner radius
		/// through GetCornerRadius, so each field's type decides which typed Resolver getter reads
		/// its key.
		/// </summary>
		internal int DefaultRaisedDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "DisabledElevation");
		internal int DefaultRaisedRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "RestingElevation");
		internal int DefaultRaisedHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverElevation");
		internal int DefaultRaisedFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusElevation");
		internal Brush DefaultRaisedBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "BorderColor");
		internal Brush DefaultRaisedRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "RippleColor");
		/// <summary>
		/// The CornerRadius is read as one value covering all four corners, as the theme stores it
		/// under the single CornerRadius key.
		/// </summary>
		internal CornerRadius DefaultRaisedCornerRadius = Resolver.GetCornerRadius(_initialTheme, ButtonDisplayStyle.Raised, "CornerRadius");
		internal double DefaultRaisedBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Raised, "BorderWidth");
		internal Brush DefaultRaisedBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "BackgroundColor");
		internal Brush DefaultRaisedTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "TextColor");
		internal Brush DefaultRaisedHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverTextColor");
		internal Brush DefaultRaisedHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "HoverBackgroundColor");
		internal Brush DefaultRaisedFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusBackgroundColor");
		internal Brush DefaultRaisedFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Raised, "FocusTextColor");
		//Flat
		internal Brush DefaultFlatDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledBackgroundColor");
		/// <summary>
		/// Same keys as the Raised block with ButtonDisplayStyle.Flat, so a field named
		/// DefaultFlatX holds the theme's Flat entry for key X.
		/// </summary>
		internal Brush DefaultFlatDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledBorderColor");
		internal Brush DefaultFlatDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledTextColor");
		internal int DefaultFlatDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "DisabledElevation");
		internal int DefaultFlatRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "RestingElevation");
		internal int DefaultFlatHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverElevation");
		internal int DefaultFlatFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusElevation");
		internal Brush DefaultFlatBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "BorderColor");
		internal Brush DefaultFlatRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "RippleColor");
		internal CornerRadius DefaultFlatCornerRadius = Resolver.GetCornerRadius(_initialTheme, ButtonDisplayStyle.Flat, "CornerRadius");
		internal double DefaultFlatBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Flat, "BorderWidth");
		internal Brush DefaultFlatBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "BackgroundColor");
		internal Brush DefaultFlatTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "TextColor");
		internal Brush DefaultFlatHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverTextColor");
		internal Brush DefaultFlatHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "HoverBackgroundColor");
		internal Brush DefaultFlatFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusBackgroundColor");
		internal Brush DefaultFlatFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Flat, "FocusTextColor");
		//Outlined
		internal Brush DefaultOutlinedDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledBackgroundColor");
		/// <summary>
		/// Outlined entries for the same seventeen keys, read from the initial theme at
		/// construction and not refreshed by anything shown here.
		/// </summary>
		internal Brush DefaultOutlinedDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledBorderColor");
		internal Brush DefaultOutlinedDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledTextColor");
		internal int DefaultOutlinedDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "DisabledElevation");
		internal int DefaultOutlinedRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "RestingElevation");
		internal int DefaultOutlinedHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverElevation");
		internal int DefaultOutlinedFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusElevation");
		internal Brush DefaultOutlinedBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "BorderColor");
		internal Brush DefaultOutlinedRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "RippleColor");
		internal CornerRadius DefaultOutlinedCornerRadius = Resolver.GetCornerRadius(_initialTheme, ButtonDisplayStyle.Outlined, "CornerRadius");
		internal double DefaultOutlinedBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Outlined, "BorderWidth");
		internal Brush DefaultOutlinedBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "BackgroundColor");
		internal Brush DefaultOutlinedTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "TextColor");
		internal Brush DefaultOutlinedHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverTextColor");
		internal Brush DefaultOutlinedHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "HoverBackgroundColor");
		internal Brush DefaultOutlinedFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusBackgroundColor");
		internal Brush DefaultOutlinedFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Outlined, "FocusTextColor");
		//Icon
		internal Brush DefaultIconDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledBackgroundColor");
		/// <summary>
		/// Icon entries for the same keys; the style still has text colors, read under the
		/// TextColor and related keys like the others.
		/// </summary>
		internal Brush DefaultIconDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledBorderColor");
		internal Brush DefaultIconDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledTextColor");
		internal int DefaultIconDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "DisabledElevation");
		internal int DefaultIconRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "RestingElevation");
		internal int DefaultIconHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverElevation");
		internal int DefaultIconFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusElevation");
		internal Brush DefaultIconBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "BorderColor");
		internal Brush DefaultIconRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "RippleColor");
		internal CornerRadius DefaultIconCornerRadius = Resolver.GetCornerRadius(_initialTheme, ButtonDisplayStyle.Icon, "CornerRadius");
		internal double DefaultIconBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Icon, "BorderWidth");
		internal Brush DefaultIconBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "BackgroundColor");
		internal Brush DefaultIconTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "TextColor");
		internal Brush DefaultIconHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverTextColor");
		internal Brush DefaultIconHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "HoverBackgroundColor");
		internal Brush DefaultIconFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusBackgroundColor");
		internal Brush DefaultIconFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Icon, "FocusTextColor");
		//FAB
		internal Brush DefaultFabDisabledBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledBackgroundColor");
		/// <summary>
		/// Fab entries for the same keys, completing the five-style table.
		/// </summary>
		internal Brush DefaultFabDisabledBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledBorderColor");
		internal Brush DefaultFabDisabledTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledTextColor");
		internal int DefaultFabDisabledElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "DisabledElevation");
		internal int DefaultFabRestingElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "RestingElevation");
		internal int DefaultFabHoverElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverElevation");
		internal int DefaultFabFocusElevation = Resolver.GetIntValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusElevation");
		internal Brush DefaultFabBorderColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "BorderColor");
		internal Brush DefaultFabRippleColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "RippleColor");
		internal CornerRadius DefaultFabCornerRadius = Resolver.GetCornerRadius(_initialTheme, ButtonDisplayStyle.Fab, "CornerRadius");
		internal double DefaultFabBorderWidth = Resolver.GetDoubleValue(_initialTheme, ButtonDisplayStyle.Fab, "BorderWidth");
		internal Brush DefaultFabBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "BackgroundColor");
		internal Brush DefaultFabTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "TextColor");
		internal Brush DefaultFabHoverTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverTextColor");
		internal Brush DefaultFabHoverBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "HoverBackgroundColor");
		internal Brush DefaultFabFocusBackgroundColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusBackgroundColor");
		internal Brush DefaultFabFocusTextColor = Resolver.GetBrushValue(_initialTheme, ButtonDisplayStyle.Fab, "FocusTextColor");
		#endregion

		/// <summary>
		/// Minimum sizes start as NaN. Because NaN compares unequal to everything, itself included,
		/// any test for the unset state has to use double.IsNaN rather than ==.
		/// </summary>
		private double _minWidth = double.NaN;
		private double _minHeight = double.NaN;
		/// <summary>
		/// Density starts at Comfortable until something assigns another ControlDisplayDensity.
		/// </summary>
		private ControlDisplayDensity _actualDensity = ControlDisplayDensity.Comfortable;

		#region Theme properties backing fields with initialization

		/// <summary>
		/// Actual values are resolved through ThemeResolver, which receives both the theme and the
		/// Resolver, instead of being copied from the Default fields. Every style-specific one uses
		/// ButtonDisplayStyle.Raised keys, so until reassigned they carry the initial theme's
		/// Raised entries.
		/// </summary>
		private Brush _actualBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BorderColor");
		/// <summary>
		/// Shadow colors are resolved without a display style, matching the style-free Default
		/// shadow fields above.
		/// </summary>
		private Brush _actualUmbraShadowColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, "UmbraShadowColor");
		private Brush _actualPenumbraShadowColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, "PenumbraShadowColor");
		private Brush _actualAmbientShadowColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, "AmbientShadowColor");
		/// <summary>
		/// Resting, focus and hover elevations are seeded here, and the disabled elevation further
		/// down; all four come from Raised keys.
		/// </summary>
		private int _actualRestingElevation = ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "RestingElevation");
		private int _actualFocusElevation = ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusElevation");
		private int _actualHoverElevation = ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverElevation");
		private Brush _actualRippleColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "RippleColor");
		private CornerRadius _actualCornerRadius = ThemeResolver.ResolveCornerRadius(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "CornerRadius");
		private Brush _actualBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BackgroundColor");
		private Brush _actualDisabledBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledBackgroundColor");
		private Brush _actualDisabledBorderColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledBorderColor");
		private Brush _actualDisabledTextColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledTextColor");
		private int _actualDisabledElevation = ThemeResolver.ResolveInt(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "DisabledElevation");
		/// <summary>
		/// Elevation mode is resolved without a style, so one starting value applies whatever
		/// display style is in use.
		/// </summary>
		private ElevationMode _actualElevationMode = ThemeResolver.ResolveElevationMode(_initialTheme, Resolver, "ElevationMode");
		private Brush _actualTextColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "TextColor");
		private Brush _actualHoverTextColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverTextColor");
		private Brush _actualFocusBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusBackgroundColor");
		private Brush _actualFocusTextColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "FocusTextColor");
		private Brush _actualHoverBackgroundColor = ThemeResolver.ResolveBrush(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "HoverBackgroundColor");
		/// <summary>
		/// Border width is a double resolved from the Raised BorderWidth key; its per-style
		/// override slots below start at NaN.
		/// </summary>
		private double _actualBorderWidth = ThemeResolver.ResolveDouble(_initialTheme, Resolver, ButtonDisplayStyle.Raised, "BorderWidth");

		//Raised
		private int _raisedDisabledElevation = -1;

		/// <summary>
		/// Override slots start at -1 for elevations, NaN for border width and NaN corners for
		/// corner radius, instead of copying the Default fields. Only elevations, border width and
		/// corner radius have per-style slots; colors exist per style only as Default fields.
		/// </summary>
		private int _raisedRestingElevation = -1;

		private int _raisedHoverElevation = -1;

		private int _raisedFocusElevation = -1;

		/// <summary>
		/// Test this for the unset state with double.IsNaN, since NaN is never == to anything.
		/// </summary>
		private double _raisedBorderWidth = double.NaN;

		/// <summary>
		/// The single-argument CornerRadius constructor sets all four corners to NaN, so an unset
		/// check has to test the corners with double.IsNaN.
		/// </summary>
		private CornerRadius _raisedCornerRadius = new CornerRadius(double.NaN);
		//Flat
		private int _flatDisabledElevation = -1;

		/// <summary>
		/// Flat override slots repeat the Raised layout: four elevations at -1, then border width
		/// and corner radius at NaN.
		/// </summary>
		private int _flatRestingElevation = -1;

		private int _flatHoverElevation = -1;

		private int _flatFocusElevation = -1;

		private double _flatBorderWidth = double.NaN;

		private CornerRadius _flatCornerRadius = new CornerRadius(double.NaN);
		//Widget
		private int _disabledElevation = -1;

		/// <summary>
		/// These unprefixed Widget slots follow the same -1 and NaN starting values but have no
		/// matching Default fields among the style tables above.
		/// </summary>
		private int _restingElevation = -1;

		private int _hoverElevation = -1;

		private int _focusElevation = -1;

		/// <summary>
		/// Border width for the unprefixed group, NaN until assigned.
		/// </summary>
		private double _borderWidth = double.NaN;

		/// <summary>
		/// All four corners start NaN, like the per-style corner slots.
		/// </summary>
		private CornerRadius _cornerRadius = new CornerRadius(double.NaN);
		//Outlined
		private int _outlinedDisabledElevation = -1;

		/// <summary>
		/// Outlined override slots, same starting values as the other groups.
		/// </summary>
		private int _outlinedRestingElevation = -1;

		private int _outlinedHoverElevation = -1;

		private int _outlinedFocusElevation = -1;

		private double _outlinedBorderWidth = double.NaN;

		private CornerRadius _outlinedCornerRadius = new CornerRadius(double.NaN);
		//FAB
		private int _fabDisabledElevation = -1;

		/// <summary>
		/// Fab override slots, same starting values as the other groups.
		/// </summary>
		private int _fabRestingElevation = -1;

		private int _fabHoverElevation = -1;

		private int _fabFocusElevation = -1;

		private double _fabBorderWidth = double.NaN;

		private CornerRadius _fabCornerRadius = new CornerRadius(double.NaN);
		//Icon
		private int _iconDisabledElevation = -1;

		/// <summary>
		/// Icon override slots, same starting values as the other groups.
		/// </summary>
		private int _iconRestingElevation = -1;

		private int _iconHoverElevation = -1;

		private int _iconFocusElevation = -1;

		private double _iconBorderWidth = double.NaN;

		private CornerRadius _iconCornerRadius = new CornerRadius(double.NaN);
		#endregion

		/// <summary>
		/// The focus style starts enabled.
		/// </summary>
		private bool _isFocusStyleEnabled = true;
		/// <summary>
		/// Each side of the content padding starts NaN on its own, so one side can be set while the
		/// others stay unset. Each has to be tested separately with double.IsNaN.
		/// </summary>
		private double _contentPaddingLeft = double.NaN;
		private double _contentPaddingTop = double.NaN;
		private double _contentPaddingRight = double.NaN;
		private double _contentPaddingBottom = double.NaN;
		
		/// <summary>
		/// Content starts centered on both axes.
		/// </summary>
		private HorizontalAlignment _horizontalContentAlignment = HorizontalAlignment.Center;
		private VerticalAlignment _verticalContentAlignment = VerticalAlignment.Center;

		/// <summary>
		/// Click tunneling starts enabled.
		/// </summary>
		private bool _clickTunneling = true;




		/// <summary>
		/// All field initializers above, including every theme lookup, have already run when this
		/// body starts, so the view's initialization can read resolved Default and actual values.
		/// </summary>
		public Button()
		{
			// The view is created here, so each Button owns its own ButtonView instance.
			var view = new ButtonView();
			// Model is set before View is assigned and before OnInit runs, so the view already
			// points back at this button when it initializes. Calling OnInit first would run it
			// before the view has a model.
			view.Model = this;
			View = view;
			// Runs last, after the two-way link between model and view is in place.
			View.OnInit();
		}


		/// <summary>
		/// Gets or sets the view (layout) for the XamButton instance.
		/// </summary>
		/// <returns>The view that bound to the view model</returns>
		#pragma warning disable 0108
		[DontObfuscate]
		#pragma warning restore 0108
			protected internal IButtonView View
		{
			// Auto-implemented. After the constructor it holds the ButtonView created there, whose
			// Model is this button, until something assigns another view.
			get;
			set;
		}
		/* untyped */
		internal object Tag
		{
			// Auto-implemented and typed as object, so it accepts any value, null included.
			get;
			set;
		}
		
		/// <summary>
		/// Code that raises the INotifyPropertyChanged event for a property,
		/// as well as calls the overridable for it.
		/// </summary>
		/// <param name="propertyName">The name of the property</param>
		/// <param name="oldValue">The old value</param>
		/// <param name="newValue">The new value</param>
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			// Listeners receive only the property name; the old and new values reach only
			// PropertyUpdatedOverride. The null check skips raising the event when nobody is
			// subscribed, but the override below still runs either way.
			if (PropertyChanged != null)
				PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			// Runs after listeners are notified, so event handlers see the change before the
			// override reacts. For example, OnPropertyChanged("TextColor", oldBrush, newBrush)
			// first raises PropertyChanged with the name "TextColor", then calls
			// PropertyUpdatedOverride("TextColor", oldBrush, newBrush).
			PropertyUpdatedOverride(propertyName, oldValue, newValue);
		}
	}
}
