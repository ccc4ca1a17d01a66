/*
 * Wraps an InputGroup implementation object in a WPF Control so markup, styles and bindings can
 * drive it. The constructor links the two objects both ways, listens to the implementation's
 * PropertyChanged events and runs OnCreateImplementation. Appearance settings are dependency
 * properties: an unprefixed set and parallel sets prefixed BorderType, BoxType, LineType and
 * SearchType, each read and written through GetValue and SetValue. Actual values and the
 * InputHasValue, IsFocused and IsHovered flags are public to read but written through read-only
 * property keys, apart from ActualUnderlineOpacity. Inputs holds no state on the control; each
 * read converts the implementation's collection to its external form.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics;
using Infragistics.Reveal.Controls.Implementation;
using System.Windows.Controls.Primitives;
using System.Windows.Markup;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using Infragistics.Reveal.Controls.Theming.Implementation;
using Infragistics.Reveal.Controls.Inputs;
using System.Windows.Threading;
using Infragistics.Shared;
using System.Runtime.CompilerServices;
using System.Dynamic;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Inputs
{
	[ContentProperty("Inputs")]
	public partial class XamInputGroup : System.Windows.Controls.Control, INotifyPropertyChanged, IWidgetExternalObject
	{
		#region Members

		/// <summary>
		/// Readonly and assigned once in the constructor, so the control and its InputGroup stay
		/// paired for the control's lifetime. Implementation, IWidgetExternalObject.InternalObject
		/// and the Inputs getter all hand out or read through this one object.
		/// </summary>
		internal readonly InputGroup _implementation;
		protected string _innerPropertyBeingSet;
		private EventHandler<EventArgs> _gotFocus;
		private EventHandler<EventArgs> _lostFocus;
		private PropertyChangedEventHandler _propertyChanged;
		private Grid _contentGrid;


		#endregion // Members

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="XamInputGroup"/> class.
		/// </summary>
		public XamInputGroup()
			: this(new InputGroup())
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="XamInputGroup"/> class.
		/// </summary>
		/// <param name="impl">The impl.</param>
		internal XamInputGroup(InputGroup impl)
			: base()
		{
			// Stored first so every later step can use it. A null impl gets past this assignment
			// but fails with NullReferenceException at the ExternalObject assignment below. A
			// control that finishes construction therefore always holds a non-null implementation.
			_implementation = impl;

			// Store a reference to this class on the implementation
			_implementation.ExternalObject = this;

			// The as cast gives null when the implementation does not implement
			// INotifyPropertyChanged. In that case no handler is attached, and no change in the
			// implementation reaches OnImplementation_PropertyChangedImpl through this path.
			INotifyPropertyChanged notifyPropertyChanged = _implementation as INotifyPropertyChanged;
			if (notifyPropertyChanged != null)
			{
				// Attached before OnCreateImplementation runs, so notifications the implementation
				// raises during that call already reach the handler. The implementation refers to
				// this control through both ExternalObject and this delegate, and the control
				// keeps the implementation in a readonly field.
				notifyPropertyChanged.PropertyChanged += new PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);
			}

			// Runs last, once the back-reference and the subscription exist, so the hook sees a
			// fully linked pair. Moving it above the ExternalObject assignment would let it run
			// while the implementation does not yet point at this control.
			this.OnCreateImplementation();
		}

		#endregion

		#region Public Properties
	
		#region ActualBackgroundColor

		/// <summary>
		/// Gets the ActualBackgroundColor.
		/// </summary>
		public System.Windows.Media.Brush ActualBackgroundColor
		{
			// Reads through the public ActualBackgroundColorProperty identifier, while the private
			// setter writes through ActualBackgroundColorPropertyKey. A DependencyPropertyKey
			// exists only for a property registered read-only, so outside code, styles and
			// bindings can observe this value but not assign it.
			get
			{
				// A null stored brush passes through this reference cast as null rather than
				// throwing, so callers must handle a null result.
				return (System.Windows.Media.Brush)this.GetValue(ActualBackgroundColorProperty);
			}
			// Each write that changes the effective value raises WPF's property change
			// notification. Bindings and triggers that read ActualBackgroundColor then update
			// without further code here.
			private set
			{
				this.SetValue(ActualBackgroundColorPropertyKey, value);
			}
		}
	
		#endregion // ActualBackgroundColor
	
		#region ActualBorderColor

		/// <summary>
		/// Gets the ActualBorderColor.
		/// </summary>
		public System.Windows.Media.Brush ActualBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualBorderColorProperty);
			}
			// Passing ActualBorderColorProperty to SetValue instead of the key would throw
			// InvalidOperationException, because the property is read-only. Holding the key
			// privately is what keeps writes inside this class.
			private set
			{
				this.SetValue(ActualBorderColorPropertyKey, value);
			}
		}
	
		#endregion // ActualBorderColor
	
		#region ActualBorderWidth

		/// <summary>
		/// Gets the ActualBorderWidth.
		/// </summary>
		public double ActualBorderWidth
		{
			// GetValue returns the value boxed as object, and the cast unboxes it. The cast
			// succeeds only when the stored object is a double, which WPF's type check on SetValue
			// enforces for a double-typed property.
			get
			{
				return (double)this.GetValue(ActualBorderWidthProperty);
			}
			// WPF compares the new value with the current effective one. Writing 1.0 when the
			// value is already 1.0 raises no change notification, so bindings on ActualBorderWidth
			// update only when the number actually differs.
			private set
			{
				this.SetValue(ActualBorderWidthPropertyKey, value);
			}
		}
	
		#endregion // ActualBorderWidth
	
		#region ActualContentPadding

		/// <summary>
		/// Gets the ActualContentPadding.
		/// </summary>
		public System.Windows.Thickness ActualContentPadding
		{
			get
			{
				// Thickness is a struct, so the unboxing cast returns a copy. With a stored
				// Thickness(8, 4, 8, 4), setting Left to 12 on the returned value leaves the
				// stored padding at 8 until a whole new Thickness is written.
				return (System.Windows.Thickness)this.GetValue(ActualContentPaddingProperty);
			}
			// The value is boxed when stored, so later changes to the caller's own Thickness
			// variable never reach the control.
			private set
			{
				this.SetValue(ActualContentPaddingPropertyKey, value);
			}
		}
	
		#endregion // ActualContentPadding
	
		#region ActualCornerRadius

		/// <summary>
		/// Gets the ActualCornerRadius.
		/// </summary>
		public System.Windows.CornerRadius ActualCornerRadius
		{
			// CornerRadius is a struct and is read back as a copy in the same way. A uniform
			// CornerRadius(4) holds 4 for TopLeft, TopRight, BottomRight and BottomLeft alike.
			get
			{
				return (System.Windows.CornerRadius)this.GetValue(ActualCornerRadiusProperty);
			}
			private set
			{
				this.SetValue(ActualCornerRadiusPropertyKey, value);
			}
		}
	
		#endregion // ActualCornerRadius
	
		#region ActualDensity

		/// <summary>
		/// Gets the ActualDensity.
		/// </summary>
		public Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity
		{
			// The getter adds no fallback or conversion. Callers see whatever the private setter
			// last wrote or, before any write, the property's registered default value.
			get
			{
				return (Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(ActualDensityProperty);
			}
			private set
			{
				this.SetValue(ActualDensityPropertyKey, value);
			}
		}
	
		#endregion // ActualDensity
	
		#region ActualFocusBorderColor

		/// <summary>
		/// Gets the ActualFocusBorderColor.
		/// </summary>
		public System.Windows.Media.Brush ActualFocusBorderColor
		{
			// GetValue hands back the stored Brush instance itself, not a clone. A caller that
			// changes a brush that is not frozen changes it for every other place holding the same
			// instance.
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualFocusBorderColorProperty);
			}
			private set
			{
				this.SetValue(ActualFocusBorderColorPropertyKey, value);
			}
		}
	
		#endregion // ActualFocusBorderColor
	
		#region ActualFocusBorderWidth

		/// <summary>
		/// Gets the ActualFocusBorderWidth.
		/// </summary>
		public double ActualFocusBorderWidth
		{
			// The accessors add no range check of their own. Whatever double the private setter
			// passes, including 0 or a negative number, is stored as given unless the property's
			// own validation rejects it.
			get
			{
				return (double)this.GetValue(ActualFocusBorderWidthProperty);
			}
			private set
			{
				this.SetValue(ActualFocusBorderWidthPropertyKey, value);
			}
		}
	
		#endregion // ActualFocusBorderWidth
	
		#region ActualFocusUnderlineColor

		/// <summary>
		/// Gets the ActualFocusUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush ActualFocusUnderlineColor
		{
			// GetValue and SetValue verify the calling thread, so this and every other accessor
			// here must run on the thread that created the control. Work on another thread has to
			// go through the control's Dispatcher.
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualFocusUnderlineColorProperty);
			}
			private set
			{
				this.SetValue(ActualFocusUnderlineColorPropertyKey, value);
			}
		}
	
		#endregion // ActualFocusUnderlineColor
	
		#region ActualFocusUnderlineOpacity

		/// <summary>
		/// Gets the ActualFocusUnderlineOpacity.
		/// </summary>
		public double ActualFocusUnderlineOpacity
		{
			// Stored as a plain double. Keeping it within the 0 to 1 range that WPF opacity uses
			// is left to the code that feeds the private setter.
			get
			{
				return (double)this.GetValue(ActualFocusUnderlineOpacityProperty);
			}
			private set
			{
				this.SetValue(ActualFocusUnderlineOpacityPropertyKey, value);
			}
		}
	
		#endregion // ActualFocusUnderlineOpacity
	
		#region ActualFocusUnderlineRippleOpacity

		/// <summary>
		/// Gets the ActualFocusUnderlineRippleOpacity.
		/// </summary>
		public double ActualFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(ActualFocusUnderlineRippleOpacityProperty);
			}
			// A private setter is not reachable from derived classes either, so a subclass can
			// read this value but only this class can write it.
			private set
			{
				this.SetValue(ActualFocusUnderlineRippleOpacityPropertyKey, value);
			}
		}
	
		#endregion // ActualFocusUnderlineRippleOpacity
	
		#region ActualHoverUnderlineColor

		/// <summary>
		/// Gets the ActualHoverUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush ActualHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualHoverUnderlineColorProperty);
			}
			private set
			{
				this.SetValue(ActualHoverUnderlineColorPropertyKey, value);
			}
		}
	
		#endregion // ActualHoverUnderlineColor
	
		#region ActualHoverUnderlineOpacity

		/// <summary>
		/// Gets the ActualHoverUnderlineOpacity.
		/// </summary>
		public double ActualHoverUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(ActualHoverUnderlineOpacityProperty);
			}
			private set
			{
				this.SetValue(ActualHoverUnderlineOpacityPropertyKey, value);
			}
		}
	
		#endregion // ActualHoverUnderlineOpacity
	
		#region ActualHoverUnderlineWidth

		/// <summary>
		/// Gets the ActualHoverUnderlineWidth.
		/// </summary>
		public double ActualHoverUnderlineWidth
		{
			get
			{
				return (double)this.GetValue(ActualHoverUnderlineWidthProperty);
			}
			private set
			{
				this.SetValue(ActualHoverUnderlineWidthPropertyKey, value);
			}
		}
	
		#endregion // ActualHoverUnderlineWidth
	
		#region ActualIsExpanded

		/// <summary>
		/// Gets the ActualIsExpanded.
		/// </summary>
		public bool ActualIsExpanded
		{
			// Independent of the writable IsExpanded. These accessors read and write only their
			// own property, so assigning IsExpanded does not change this value through them.
			get
			{
				// Unboxes to bool. Before any write it returns the property's registered default,
				// which for a bool can never be null.
				return (bool)this.GetValue(ActualIsExpandedProperty);
			}
			private set
			{
				this.SetValue(ActualIsExpandedPropertyKey, value);
			}
		}
	
		#endregion // ActualIsExpanded
	
		#region ActualUnderlineColor

		/// <summary>
		/// Gets the ActualUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush ActualUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualUnderlineColorProperty);
			}
			private set
			{
				this.SetValue(ActualUnderlineColorPropertyKey, value);
			}
		}
	
		#endregion // ActualUnderlineColor
	
		#region ActualUnderlineOpacity

		/// <summary>
		/// Gets or sets the ActualUnderlineOpacity.
		/// </summary>
		public double ActualUnderlineOpacity
		{
			// Unlike the other Actual values, this one has a public setter that writes through
			// ActualUnderlineOpacityProperty itself rather than a key, so code outside the class
			// can assign it.
			get
			{
				return (double)this.GetValue(ActualUnderlineOpacityProperty);
			}
			// A value set here is a local value, which in WPF outranks style setters and
			// template-supplied values. It keeps masking them until
			// ClearValue(ActualUnderlineOpacityProperty) removes it.
			set
			{
				this.SetValue(ActualUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // ActualUnderlineOpacity
	
		#region ActualUnderlineRippleColor

		/// <summary>
		/// Gets the ActualUnderlineRippleColor.
		/// </summary>
		public System.Windows.Media.Brush ActualUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ActualUnderlineRippleColorProperty);
			}
			private set
			{
				this.SetValue(ActualUnderlineRippleColorPropertyKey, value);
			}
		}
	
		#endregion // ActualUnderlineRippleColor
	
		#region ActualUnderlineRippleOpacity

		/// <summary>
		/// Gets the ActualUnderlineRippleOpacity.
		/// </summary>
		public double ActualUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(ActualUnderlineRippleOpacityProperty);
			}
			private set
			{
				this.SetValue(ActualUnderlineRippleOpacityPropertyKey, value);
			}
		}
	
		#endregion // ActualUnderlineRippleOpacity
	
		#region ActualUnderlineRippleWidth

		/// <summary>
		/// Gets the ActualUnderlineRippleWidth.
		/// </summary>
		public double ActualUnderlineRippleWidth
		{
			get
			{
				return (double)this.GetValue(ActualUnderlineRippleWidthProperty);
			}
			private set
			{
				this.SetValue(ActualUnderlineRippleWidthPropertyKey, value);
			}
		}
	
		#endregion // ActualUnderlineRippleWidth
	
		#region ActualUnderlineWidth

		/// <summary>
		/// Gets the ActualUnderlineWidth.
		/// </summary>
		public double ActualUnderlineWidth
		{
			get
			{
				return (double)this.GetValue(ActualUnderlineWidthProperty);
			}
			// Because the property is read-only, WPF refuses a Binding set on it as a target. It
			// can only serve as a binding source, for example a template binding that reads
			// ActualUnderlineWidth.
			private set
			{
				this.SetValue(ActualUnderlineWidthPropertyKey, value);
			}
		}
	
		#endregion // ActualUnderlineWidth
	
		#region BackgroundColor

		/// <summary>
		/// Gets or sets the BackgroundColor.
		/// </summary>
		public System.Windows.Media.Brush BackgroundColor
		{
			// Public get and set on the ordinary identifier, so this value can come from code,
			// XAML attributes, style setters or bindings, all under WPF's SetValue rules.
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BackgroundColorProperty);
			}

			// Assigning null stores null as a local value, which is not the same as ClearValue. A
			// local null still outranks a brush supplied by a style.
			set
			{
				this.SetValue(XamInputGroup.BackgroundColorProperty, value);
			}
		}
	
		#endregion // BackgroundColor
	
		#region BaseTheme

		/// <summary>
		/// Gets or sets the BaseTheme.
		/// </summary>
		public Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			// Stores and returns the BaseControlTheme reference as given. The accessors neither
			// copy nor check it, so null is kept as null.
			get
			{
				return (Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme)this.GetValue(XamInputGroup.BaseThemeProperty);
			}

			// WPF's XAML loader and bindings set dependency properties by calling SetValue
			// directly and skip this CLR setter. Any code added here would therefore run only for
			// assignments made in C#.
			set
			{
				this.SetValue(XamInputGroup.BaseThemeProperty, value);
			}
		}
	
		#endregion // BaseTheme
	
		#region BorderColor

		/// <summary>
		/// Gets or sets the BorderColor.
		/// </summary>
		public System.Windows.Media.Brush BorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderColorProperty, value);
			}
		}
	
		#endregion // BorderColor
	
		#region BorderTypeBackgroundColor

		/// <summary>
		/// Gets or sets the BorderTypeBackgroundColor.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeBackgroundColor
		{
			// First of the BorderType-prefixed values. The BorderType, BoxType and LineType groups
			// each declare the same nineteen settings, from BackgroundColor through
			// UnderlineWidth. The SearchType group declares sixteen, without
			// UnderlineRippleOpacity, UnderlineRippleWidth and UnderlineWidth. Each is its own
			// dependency property, and these accessors create no link between them.
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BorderTypeBackgroundColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeBackgroundColorProperty, value);
			}
		}
	
		#endregion // BorderTypeBackgroundColor
	
		#region BorderTypeBorderColor

		/// <summary>
		/// Gets or sets the BorderTypeBorderColor.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BorderTypeBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeBorderColorProperty, value);
			}
		}
	
		#endregion // BorderTypeBorderColor
	
		#region BorderTypeBorderWidth

		/// <summary>
		/// Gets or sets the BorderTypeBorderWidth.
		/// </summary>
		public double BorderTypeBorderWidth
		{
			// Each setter writes exactly one property. Setting BorderTypeBorderWidth to 2 leaves
			// BorderWidth, BoxTypeBorderWidth and ActualBorderWidth as they were, as far as these
			// accessors go.
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeBorderWidthProperty, value);
			}
		}
	
		#endregion // BorderTypeBorderWidth
	
		#region BorderTypeContentPadding

		/// <summary>
		/// Gets or sets the BorderTypeContentPadding.
		/// </summary>
		public System.Windows.Thickness BorderTypeContentPadding
		{
			// From XAML a Thickness can be given as text before it reaches SetValue. "4,2" becomes
			// Left and Right 4 with Top and Bottom 2, and "1,2,3,4" means Left 1, Top 2, Right 3,
			// Bottom 4.
			get
			{
				return (System.Windows.Thickness)this.GetValue(XamInputGroup.BorderTypeContentPaddingProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeContentPaddingProperty, value);
			}
		}
	
		#endregion // BorderTypeContentPadding
	
		#region BorderTypeCornerRadius

		/// <summary>
		/// Gets or sets the BorderTypeCornerRadius.
		/// </summary>
		public System.Windows.CornerRadius BorderTypeCornerRadius
		{
			// CornerRadius takes its four values in TopLeft, TopRight, BottomRight, BottomLeft
			// order, so CornerRadius(4, 4, 0, 0) rounds only the top two corners.
			get
			{
				return (System.Windows.CornerRadius)this.GetValue(XamInputGroup.BorderTypeCornerRadiusProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeCornerRadiusProperty, value);
			}
		}
	
		#endregion // BorderTypeCornerRadius
	
		#region BorderTypeFocusBorderColor

		/// <summary>
		/// Gets or sets the BorderTypeFocusBorderColor.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BorderTypeFocusBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeFocusBorderColorProperty, value);
			}
		}
	
		#endregion // BorderTypeFocusBorderColor
	
		#region BorderTypeFocusBorderWidth

		/// <summary>
		/// Gets or sets the BorderTypeFocusBorderWidth.
		/// </summary>
		public double BorderTypeFocusBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeFocusBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeFocusBorderWidthProperty, value);
			}
		}
	
		#endregion // BorderTypeFocusBorderWidth
	
		#region BorderTypeFocusUnderlineColor

		/// <summary>
		/// Gets or sets the BorderTypeFocusUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeFocusUnderlineColorProperty, value);
			}
		}
	
		#endregion // BorderTypeFocusUnderlineColor
	
		#region BorderTypeFocusUnderlineOpacity

		/// <summary>
		/// Gets or sets the BorderTypeFocusUnderlineOpacity.
		/// </summary>
		public double BorderTypeFocusUnderlineOpacity
		{
			// ClearValue(BorderTypeFocusUnderlineOpacityProperty) removes a local value so the
			// style or registered default applies again. Assigning the default number instead
			// leaves a local value that still masks styles.
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeFocusUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // BorderTypeFocusUnderlineOpacity
	
		#region BorderTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// Gets or sets the BorderTypeFocusUnderlineRippleOpacity.
		/// </summary>
		public double BorderTypeFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeFocusUnderlineRippleOpacityProperty, value);
			}
		}
	
		#endregion // BorderTypeFocusUnderlineRippleOpacity
	
		#region BorderTypeHoverUnderlineColor

		/// <summary>
		/// Gets or sets the BorderTypeHoverUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeHoverUnderlineColorProperty, value);
			}
		}
	
		#endregion // BorderTypeHoverUnderlineColor
	
		#region BorderTypeHoverUnderlineOpacity

		/// <summary>
		/// Gets or sets the BorderTypeHoverUnderlineOpacity.
		/// </summary>
		public double BorderTypeHoverUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeHoverUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // BorderTypeHoverUnderlineOpacity
	
		#region BorderTypeHoverUnderlineWidth

		/// <summary>
		/// Gets or sets the BorderTypeHoverUnderlineWidth.
		/// </summary>
		public double BorderTypeHoverUnderlineWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeHoverUnderlineWidthProperty, value);
			}
		}
	
		#endregion // BorderTypeHoverUnderlineWidth
	
		#region BorderTypeUnderlineColor

		/// <summary>
		/// Gets or sets the BorderTypeUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BorderTypeUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeUnderlineColorProperty, value);
			}
		}
	
		#endregion // BorderTypeUnderlineColor
	
		#region BorderTypeUnderlineOpacity

		/// <summary>
		/// Gets or sets the BorderTypeUnderlineOpacity.
		/// </summary>
		public double BorderTypeUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // BorderTypeUnderlineOpacity
	
		#region BorderTypeUnderlineRippleColor

		/// <summary>
		/// Gets or sets the BorderTypeUnderlineRippleColor.
		/// </summary>
		public System.Windows.Media.Brush BorderTypeUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeUnderlineRippleColorProperty, value);
			}
		}
	
		#endregion // BorderTypeUnderlineRippleColor
	
		#region BorderTypeUnderlineRippleOpacity

		/// <summary>
		/// Gets or sets the BorderTypeUnderlineRippleOpacity.
		/// </summary>
		public double BorderTypeUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeUnderlineRippleOpacityProperty, value);
			}
		}
	
		#endregion // BorderTypeUnderlineRippleOpacity
	
		#region BorderTypeUnderlineRippleWidth

		/// <summary>
		/// Gets or sets the BorderTypeUnderlineRippleWidth.
		/// </summary>
		public double BorderTypeUnderlineRippleWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeUnderlineRippleWidthProperty, value);
			}
		}
	
		#endregion // BorderTypeUnderlineRippleWidth
	
		#region BorderTypeUnderlineWidth

		/// <summary>
		/// Gets or sets the BorderTypeUnderlineWidth.
		/// </summary>
		public double BorderTypeUnderlineWidth
		{
			// Last of the nineteen BorderType values. The BoxType group that follows repeats the
			// same names with its own identifiers.
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderTypeUnderlineWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderTypeUnderlineWidthProperty, value);
			}
		}
	
		#endregion // BorderTypeUnderlineWidth
	
		#region BorderWidth

		/// <summary>
		/// Gets or sets the BorderWidth.
		/// </summary>
		public double BorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BorderWidthProperty, value);
			}
		}
	
		#endregion // BorderWidth
	
		#region BoxTypeBackgroundColor

		/// <summary>
		/// Gets or sets the BoxTypeBackgroundColor.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeBackgroundColor
		{
			// In XAML, a color name or hex text for this Brush property is turned into a
			// SolidColorBrush by WPF's brush converter before SetValue stores it.
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BoxTypeBackgroundColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeBackgroundColorProperty, value);
			}
		}
	
		#endregion // BoxTypeBackgroundColor
	
		#region BoxTypeBorderColor

		/// <summary>
		/// Gets or sets the BoxTypeBorderColor.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BoxTypeBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeBorderColorProperty, value);
			}
		}
	
		#endregion // BoxTypeBorderColor
	
		#region BoxTypeBorderWidth

		/// <summary>
		/// Gets or sets the BoxTypeBorderWidth.
		/// </summary>
		public double BoxTypeBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeBorderWidthProperty, value);
			}
		}
	
		#endregion // BoxTypeBorderWidth
	
		#region BoxTypeContentPadding

		/// <summary>
		/// Gets or sets the BoxTypeContentPadding.
		/// </summary>
		public System.Windows.Thickness BoxTypeContentPadding
		{
			// As with every Thickness here, reading gives a copy. To change one side, read the
			// value, change the copy and assign it back, which counts as a single change.
			get
			{
				return (System.Windows.Thickness)this.GetValue(XamInputGroup.BoxTypeContentPaddingProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeContentPaddingProperty, value);
			}
		}
	
		#endregion // BoxTypeContentPadding
	
		#region BoxTypeCornerRadius

		/// <summary>
		/// Gets or sets the BoxTypeCornerRadius.
		/// </summary>
		public System.Windows.CornerRadius BoxTypeCornerRadius
		{
			get
			{
				return (System.Windows.CornerRadius)this.GetValue(XamInputGroup.BoxTypeCornerRadiusProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeCornerRadiusProperty, value);
			}
		}
	
		#endregion // BoxTypeCornerRadius
	
		#region BoxTypeFocusBorderColor

		/// <summary>
		/// Gets or sets the BoxTypeFocusBorderColor.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BoxTypeFocusBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeFocusBorderColorProperty, value);
			}
		}
	
		#endregion // BoxTypeFocusBorderColor
	
		#region BoxTypeFocusBorderWidth

		/// <summary>
		/// Gets or sets the BoxTypeFocusBorderWidth.
		/// </summary>
		public double BoxTypeFocusBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeFocusBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeFocusBorderWidthProperty, value);
			}
		}
	
		#endregion // BoxTypeFocusBorderWidth
	
		#region BoxTypeFocusUnderlineColor

		/// <summary>
		/// Gets or sets the BoxTypeFocusUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeFocusUnderlineColorProperty, value);
			}
		}
	
		#endregion // BoxTypeFocusUnderlineColor
	
		#region BoxTypeFocusUnderlineOpacity

		/// <summary>
		/// Gets or sets the BoxTypeFocusUnderlineOpacity.
		/// </summary>
		public double BoxTypeFocusUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeFocusUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // BoxTypeFocusUnderlineOpacity
	
		#region BoxTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// Gets or sets the BoxTypeFocusUnderlineRippleOpacity.
		/// </summary>
		public double BoxTypeFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeFocusUnderlineRippleOpacityProperty, value);
			}
		}
	
		#endregion // BoxTypeFocusUnderlineRippleOpacity
	
		#region BoxTypeHoverUnderlineColor

		/// <summary>
		/// Gets or sets the BoxTypeHoverUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeHoverUnderlineColorProperty, value);
			}
		}
	
		#endregion // BoxTypeHoverUnderlineColor
	
		#region BoxTypeHoverUnderlineOpacity

		/// <summary>
		/// Gets or sets the BoxTypeHoverUnderlineOpacity.
		/// </summary>
		public double BoxTypeHoverUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeHoverUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // BoxTypeHoverUnderlineOpacity
	
		#region BoxTypeHoverUnderlineWidth

		/// <summary>
		/// Gets or sets the BoxTypeHoverUnderlineWidth.
		/// </summary>
		public double BoxTypeHoverUnderlineWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeHoverUnderlineWidthProperty, value);
			}
		}
	
		#endregion // BoxTypeHoverUnderlineWidth
	
		#region BoxTypeUnderlineColor

		/// <summary>
		/// Gets or sets the BoxTypeUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BoxTypeUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeUnderlineColorProperty, value);
			}
		}
	
		#endregion // BoxTypeUnderlineColor
	
		#region BoxTypeUnderlineOpacity

		/// <summary>
		/// Gets or sets the BoxTypeUnderlineOpacity.
		/// </summary>
		public double BoxTypeUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // BoxTypeUnderlineOpacity
	
		#region BoxTypeUnderlineRippleColor

		/// <summary>
		/// Gets or sets the BoxTypeUnderlineRippleColor.
		/// </summary>
		public System.Windows.Media.Brush BoxTypeUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeUnderlineRippleColorProperty, value);
			}
		}
	
		#endregion // BoxTypeUnderlineRippleColor
	
		#region BoxTypeUnderlineRippleOpacity

		/// <summary>
		/// Gets or sets the BoxTypeUnderlineRippleOpacity.
		/// </summary>
		public double BoxTypeUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeUnderlineRippleOpacityProperty, value);
			}
		}
	
		#endregion // BoxTypeUnderlineRippleOpacity
	
		#region BoxTypeUnderlineRippleWidth

		/// <summary>
		/// Gets or sets the BoxTypeUnderlineRippleWidth.
		/// </summary>
		public double BoxTypeUnderlineRippleWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeUnderlineRippleWidthProperty, value);
			}
		}
	
		#endregion // BoxTypeUnderlineRippleWidth
	
		#region BoxTypeUnderlineWidth

		/// <summary>
		/// Gets or sets the BoxTypeUnderlineWidth.
		/// </summary>
		public double BoxTypeUnderlineWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.BoxTypeUnderlineWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.BoxTypeUnderlineWidthProperty, value);
			}
		}
	
		#endregion // BoxTypeUnderlineWidth
	
		#region ContentPadding

		/// <summary>
		/// Gets or sets the ContentPadding.
		/// </summary>
		public System.Windows.Thickness ContentPadding
		{
			get
			{
				return (System.Windows.Thickness)this.GetValue(XamInputGroup.ContentPaddingProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.ContentPaddingProperty, value);
			}
		}
	
		#endregion // ContentPadding
	
		#region CornerRadius

		/// <summary>
		/// Gets or sets the CornerRadius.
		/// </summary>
		public System.Windows.CornerRadius CornerRadius
		{
			// System.Windows.CornerRadius is written in full in the cast because the property
			// itself is named CornerRadius. The qualified name can only mean the struct type.
			get
			{
				return (System.Windows.CornerRadius)this.GetValue(XamInputGroup.CornerRadiusProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.CornerRadiusProperty, value);
			}
		}
	
		#endregion // CornerRadius
	
		#region Density

		/// <summary>
		/// Gets or sets the Density.
		/// </summary>
		public Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity Density
		{
			// Writable, while ActualDensity is key-protected. The two are separate stored values,
			// and these accessors never copy one into the other.
			get
			{
				return (Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(XamInputGroup.DensityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.DensityProperty, value);
			}
		}
	
		#endregion // Density
	
		#region DisplayType

		/// <summary>
		/// Gets or sets the DisplayType.
		/// </summary>
		public Infragistics.Reveal.Controls.Inputs.InputGroupDisplayType DisplayType
		{
			// Stored like any other value. Changing it does not, through these accessors, copy any
			// BorderType, BoxType, LineType or SearchType setting into the unprefixed or Actual
			// properties.
			get
			{
				return (Infragistics.Reveal.Controls.Inputs.InputGroupDisplayType)this.GetValue(XamInputGroup.DisplayTypeProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.DisplayTypeProperty, value);
			}
		}
	
		#endregion // DisplayType
	
		#region FocusBorderColor

		/// <summary>
		/// Gets or sets the FocusBorderColor.
		/// </summary>
		public System.Windows.Media.Brush FocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.FocusBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.FocusBorderColorProperty, value);
			}
		}
	
		#endregion // FocusBorderColor
	
		#region FocusBorderWidth

		/// <summary>
		/// Gets or sets the FocusBorderWidth.
		/// </summary>
		public double FocusBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.FocusBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.FocusBorderWidthProperty, value);
			}
		}
	
		#endregion // FocusBorderWidth
	
		#region FocusUnderlineColor

		/// <summary>
		/// Gets or sets the FocusUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush FocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.FocusUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.FocusUnderlineColorProperty, value);
			}
		}
	
		#endregion // FocusUnderlineColor
	
		#region FocusUnderlineOpacity

		/// <summary>
		/// Gets or sets the FocusUnderlineOpacity.
		/// </summary>
		public double FocusUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.FocusUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.FocusUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // FocusUnderlineOpacity
	
		#region FocusUnderlineRippleOpacity

		/// <summary>
		/// Gets or sets the FocusUnderlineRippleOpacity.
		/// </summary>
		public double FocusUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.FocusUnderlineRippleOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.FocusUnderlineRippleOpacityProperty, value);
			}
		}
	
		#endregion // FocusUnderlineRippleOpacity
	
		#region HoverUnderlineColor

		/// <summary>
		/// Gets or sets the HoverUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush HoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.HoverUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.HoverUnderlineColorProperty, value);
			}
		}
	
		#endregion // HoverUnderlineColor
	
		#region HoverUnderlineOpacity

		/// <summary>
		/// Gets or sets the HoverUnderlineOpacity.
		/// </summary>
		public double HoverUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.HoverUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.HoverUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // HoverUnderlineOpacity
	
		#region HoverUnderlineWidth

		/// <summary>
		/// Gets or sets the HoverUnderlineWidth.
		/// </summary>
		public double HoverUnderlineWidth
		{
			// An animation running on this property takes precedence over a value written through
			// this setter until the animation is removed, because WPF ranks animated values above
			// local ones.
			get
			{
				return (double)this.GetValue(XamInputGroup.HoverUnderlineWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.HoverUnderlineWidthProperty, value);
			}
		}
	
		#endregion // HoverUnderlineWidth

		#region Implementation

		/// <summary>
		/// Gets the underlying implementation object.
		/// </summary>
		internal InputGroup Implementation
		{
			// Internal, so only code in this assembly can reach the InputGroup. It returns the
			// object given to the constructor, which cannot be null once construction has
			// finished.
			get
			{
				return _implementation;
			}
		}

		#endregion // Implementation

		#region InputHasValue

		/// <summary>
		/// Gets the InputHasValue.
		/// </summary>
		public bool InputHasValue
		{
			// Read-only to outside code, like the Actual values. Triggers and bindings can react
			// when it changes between false and true, but cannot set it.
			get
			{
				return (bool)this.GetValue(InputHasValueProperty);
			}
			private set
			{
                this.SetValue(InputHasValuePropertyKey, value);
			}
		}
		#endregion // InputHasValue
	
		#region Inputs

		/// <summary>
		/// Gets the Inputs.
		/// </summary>
		[JsonAPITreatAsCollection]
		public Infragistics.Reveal.Controls.Inputs.InputGroupInputCollection Inputs
		{
			// Has no setter and no backing field here; each read converts Implementation.Inputs
			// with WidgetUtilities.ToExternalObject. Because of ContentProperty("Inputs"), child
			// elements written inside the control's XAML are added to the collection this getter
			// returns rather than replacing it.
			get
			{
				// A direct cast, so a converted object of any other type throws
				// InvalidCastException instead of yielding null. A null result passes the cast as
				// null.
				return (Infragistics.Reveal.Controls.Inputs.InputGroupInputCollection)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this.Implementation.Inputs);
			}
		}
	
		#endregion // Inputs
	
		#region IsDisabled

		/// <summary>
		/// Gets or sets the IsDisabled.
		/// </summary>
		public bool IsDisabled
		{
			// Independent of WPF's inherited IsEnabled. These accessors store only their own flag
			// and never read or write IsEnabled.
			get
			{
				return (bool)this.GetValue(XamInputGroup.IsDisabledProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.IsDisabledProperty, value);
			}
		}
	
		#endregion // IsDisabled
	
		#region IsExpanded

		/// <summary>
		/// Gets or sets the IsExpanded.
		/// </summary>
		public bool IsExpanded
		{
			// Public counterpart of ActualIsExpanded. Setting it to true and then to false is two
			// effective changes, each raising one change notification.
			get
			{
				return (bool)this.GetValue(XamInputGroup.IsExpandedProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.IsExpandedProperty, value);
			}
		}
	
		#endregion // IsExpanded
	
		#region IsFocused

		/// <summary>
		/// Gets the IsFocused.
		/// </summary>
		public bool IsFocused
		{
			// This declaration hides UIElement.IsFocused. Code holding the control as a UIElement
			// or Control reads WPF's keyboard-focus flag, while code typed as XamInputGroup reads
			// this key-protected property, and the two can differ.
			get
			{
				return (bool)this.GetValue(IsFocusedProperty);
			}
			private set
			{
				this.SetValue(IsFocusedPropertyKey, value);
			}
		}
	
		#endregion // IsFocused
	
		#region IsHovered

		/// <summary>
		/// Gets the IsHovered.
		/// </summary>
		public bool IsHovered
		{
			// Key-protected, so a style trigger can test IsHovered, but no setter or binding
			// outside this class can assign it.
			get
			{
				return (bool)this.GetValue(IsHoveredProperty);
			}
			private set
			{
				this.SetValue(IsHoveredPropertyKey, value);
			}
		}
	
		#endregion // IsHovered

		#region IWidgetExternalObject.InternalObject

		/// <summary>
		/// Explicit interface implementation, reachable only through an IWidgetExternalObject
		/// reference. Paired with the ExternalObject assignment in the constructor, it lets code
		/// move from the control to its InputGroup and back.
		/// </summary>
		object IWidgetExternalObject.InternalObject
		{
			get
			{
				return this.Implementation;
			}
		}

		#endregion // IWidgetExternalObject.InternalObject
	
		#region LineTypeBackgroundColor

		/// <summary>
		/// Gets or sets the LineTypeBackgroundColor.
		/// </summary>
		public System.Windows.Media.Brush LineTypeBackgroundColor
		{
			// A Style setter targets this value through the XamInputGroup.LineTypeBackgroundColor
			// property, and whatever it supplies ranks below any local value assigned through this
			// setter.
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.LineTypeBackgroundColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeBackgroundColorProperty, value);
			}
		}
	
		#endregion // LineTypeBackgroundColor
	
		#region LineTypeBorderColor

		/// <summary>
		/// Gets or sets the LineTypeBorderColor.
		/// </summary>
		public System.Windows.Media.Brush LineTypeBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.LineTypeBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeBorderColorProperty, value);
			}
		}
	
		#endregion // LineTypeBorderColor
	
		#region LineTypeBorderWidth

		/// <summary>
		/// Gets or sets the LineTypeBorderWidth.
		/// </summary>
		public double LineTypeBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeBorderWidthProperty, value);
			}
		}
	
		#endregion // LineTypeBorderWidth
	
		#region LineTypeContentPadding

		/// <summary>
		/// Gets or sets the LineTypeContentPadding.
		/// </summary>
		public System.Windows.Thickness LineTypeContentPadding
		{
			get
			{
				return (System.Windows.Thickness)this.GetValue(XamInputGroup.LineTypeContentPaddingProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeContentPaddingProperty, value);
			}
		}
	
		#endregion // LineTypeContentPadding
	
		#region LineTypeCornerRadius

		/// <summary>
		/// Gets or sets the LineTypeCornerRadius.
		/// </summary>
		public System.Windows.CornerRadius LineTypeCornerRadius
		{
			// A CornerRadius given as the text 6 in XAML becomes 6 on all four corners. Four
			// comma-separated numbers map to TopLeft, TopRight, BottomRight, BottomLeft.
			get
			{
				return (System.Windows.CornerRadius)this.GetValue(XamInputGroup.LineTypeCornerRadiusProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeCornerRadiusProperty, value);
			}
		}
	
		#endregion // LineTypeCornerRadius
	
		#region LineTypeFocusBorderColor

		/// <summary>
		/// Gets or sets the LineTypeFocusBorderColor.
		/// </summary>
		public System.Windows.Media.Brush LineTypeFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.LineTypeFocusBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeFocusBorderColorProperty, value);
			}
		}
	
		#endregion // LineTypeFocusBorderColor
	
		#region LineTypeFocusBorderWidth

		/// <summary>
		/// Gets or sets the LineTypeFocusBorderWidth.
		/// </summary>
		public double LineTypeFocusBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeFocusBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeFocusBorderWidthProperty, value);
			}
		}
	
		#endregion // LineTypeFocusBorderWidth
	
		#region LineTypeFocusUnderlineColor

		/// <summary>
		/// Gets or sets the LineTypeFocusUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush LineTypeFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.LineTypeFocusUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeFocusUnderlineColorProperty, value);
			}
		}
	
		#endregion // LineTypeFocusUnderlineColor
	
		#region LineTypeFocusUnderlineOpacity

		/// <summary>
		/// Gets or sets the LineTypeFocusUnderlineOpacity.
		/// </summary>
		public double LineTypeFocusUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeFocusUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // LineTypeFocusUnderlineOpacity
	
		#region LineTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// Gets or sets the LineTypeFocusUnderlineRippleOpacity.
		/// </summary>
		public double LineTypeFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeFocusUnderlineRippleOpacityProperty, value);
			}
		}
	
		#endregion // LineTypeFocusUnderlineRippleOpacity
	
		#region LineTypeHoverUnderlineColor

		/// <summary>
		/// Gets or sets the LineTypeHoverUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush LineTypeHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.LineTypeHoverUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeHoverUnderlineColorProperty, value);
			}
		}
	
		#endregion // LineTypeHoverUnderlineColor
	
		#region LineTypeHoverUnderlineOpacity

		/// <summary>
		/// Gets or sets the LineTypeHoverUnderlineOpacity.
		/// </summary>
		public double LineTypeHoverUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeHoverUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // LineTypeHoverUnderlineOpacity
	
		#region LineTypeHoverUnderlineWidth

		/// <summary>
		/// Gets or sets the LineTypeHoverUnderlineWidth.
		/// </summary>
		public double LineTypeHoverUnderlineWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeHoverUnderlineWidthProperty, value);
			}
		}
	
		#endregion // LineTypeHoverUnderlineWidth
	
		#region LineTypeUnderlineColor

		/// <summary>
		/// Gets or sets the LineTypeUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush LineTypeUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.LineTypeUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeUnderlineColorProperty, value);
			}
		}
	
		#endregion // LineTypeUnderlineColor
	
		#region LineTypeUnderlineOpacity

		/// <summary>
		/// Gets or sets the LineTypeUnderlineOpacity.
		/// </summary>
		public double LineTypeUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // LineTypeUnderlineOpacity
	
		#region LineTypeUnderlineRippleColor

		/// <summary>
		/// Gets or sets the LineTypeUnderlineRippleColor.
		/// </summary>
		public System.Windows.Media.Brush LineTypeUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.LineTypeUnderlineRippleColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeUnderlineRippleColorProperty, value);
			}
		}
	
		#endregion // LineTypeUnderlineRippleColor
	
		#region LineTypeUnderlineRippleOpacity

		/// <summary>
		/// Gets or sets the LineTypeUnderlineRippleOpacity.
		/// </summary>
		public double LineTypeUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeUnderlineRippleOpacityProperty, value);
			}
		}
	
		#endregion // LineTypeUnderlineRippleOpacity
	
		#region LineTypeUnderlineRippleWidth

		/// <summary>
		/// Gets or sets the LineTypeUnderlineRippleWidth.
		/// </summary>
		public double LineTypeUnderlineRippleWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeUnderlineRippleWidthProperty, value);
			}
		}
	
		#endregion // LineTypeUnderlineRippleWidth
	
		#region LineTypeUnderlineWidth

		/// <summary>
		/// Gets or sets the LineTypeUnderlineWidth.
		/// </summary>
		public double LineTypeUnderlineWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.LineTypeUnderlineWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.LineTypeUnderlineWidthProperty, value);
			}
		}
	
		#endregion // LineTypeUnderlineWidth
	
		#region SearchTypeBackgroundColor

		/// <summary>
		/// Gets or sets the SearchTypeBackgroundColor.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeBackgroundColor
		{
			// A SolidColorBrush created in code can be frozen with Freeze before it is assigned
			// here, after which it can no longer be changed through any other holder of the same
			// instance.
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.SearchTypeBackgroundColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeBackgroundColorProperty, value);
			}
		}
	
		#endregion // SearchTypeBackgroundColor
	
		#region SearchTypeBorderColor

		/// <summary>
		/// Gets or sets the SearchTypeBorderColor.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.SearchTypeBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeBorderColorProperty, value);
			}
		}
	
		#endregion // SearchTypeBorderColor
	
		#region SearchTypeBorderWidth

		/// <summary>
		/// Gets or sets the SearchTypeBorderWidth.
		/// </summary>
		public double SearchTypeBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.SearchTypeBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeBorderWidthProperty, value);
			}
		}
	
		#endregion // SearchTypeBorderWidth
	
		#region SearchTypeContentPadding

		/// <summary>
		/// Gets or sets the SearchTypeContentPadding.
		/// </summary>
		public System.Windows.Thickness SearchTypeContentPadding
		{
			// Thickness(0) stores zero on all four sides. That is a valid local value and not the
			// same as leaving the property unset, which yields the registered default.
			get
			{
				return (System.Windows.Thickness)this.GetValue(XamInputGroup.SearchTypeContentPaddingProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeContentPaddingProperty, value);
			}
		}
	
		#endregion // SearchTypeContentPadding
	
		#region SearchTypeCornerRadius

		/// <summary>
		/// Gets or sets the SearchTypeCornerRadius.
		/// </summary>
		public System.Windows.CornerRadius SearchTypeCornerRadius
		{
			get
			{
				return (System.Windows.CornerRadius)this.GetValue(XamInputGroup.SearchTypeCornerRadiusProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeCornerRadiusProperty, value);
			}
		}
	
		#endregion // SearchTypeCornerRadius
	
		#region SearchTypeFocusBorderColor

		/// <summary>
		/// Gets or sets the SearchTypeFocusBorderColor.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeFocusBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.SearchTypeFocusBorderColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeFocusBorderColorProperty, value);
			}
		}
	
		#endregion // SearchTypeFocusBorderColor
	
		#region SearchTypeFocusBorderWidth

		/// <summary>
		/// Gets or sets the SearchTypeFocusBorderWidth.
		/// </summary>
		public double SearchTypeFocusBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.SearchTypeFocusBorderWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeFocusBorderWidthProperty, value);
			}
		}
	
		#endregion // SearchTypeFocusBorderWidth
	
		#region SearchTypeFocusUnderlineColor

		/// <summary>
		/// Gets or sets the SearchTypeFocusUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeFocusUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeFocusUnderlineColorProperty, value);
			}
		}
	
		#endregion // SearchTypeFocusUnderlineColor
	
		#region SearchTypeFocusUnderlineOpacity

		/// <summary>
		/// Gets or sets the SearchTypeFocusUnderlineOpacity.
		/// </summary>
		public double SearchTypeFocusUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeFocusUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // SearchTypeFocusUnderlineOpacity
	
		#region SearchTypeFocusUnderlineRippleOpacity

		/// <summary>
		/// Gets or sets the SearchTypeFocusUnderlineRippleOpacity.
		/// </summary>
		public double SearchTypeFocusUnderlineRippleOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeFocusUnderlineRippleOpacityProperty, value);
			}
		}
	
		#endregion // SearchTypeFocusUnderlineRippleOpacity
	
		#region SearchTypeHoverUnderlineColor

		/// <summary>
		/// Gets or sets the SearchTypeHoverUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeHoverUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeHoverUnderlineColorProperty, value);
			}
		}
	
		#endregion // SearchTypeHoverUnderlineColor
	
		#region SearchTypeHoverUnderlineOpacity

		/// <summary>
		/// Gets or sets the SearchTypeHoverUnderlineOpacity.
		/// </summary>
		public double SearchTypeHoverUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeHoverUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // SearchTypeHoverUnderlineOpacity
	
		#region SearchTypeHoverUnderlineWidth

		/// <summary>
		/// Gets or sets the SearchTypeHoverUnderlineWidth.
		/// </summary>
		public double SearchTypeHoverUnderlineWidth
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeHoverUnderlineWidthProperty, value);
			}
		}
	
		#endregion // SearchTypeHoverUnderlineWidth
	
		#region SearchTypeUnderlineColor

		/// <summary>
		/// Gets or sets the SearchTypeUnderlineColor.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeUnderlineColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.SearchTypeUnderlineColorProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeUnderlineColorProperty, value);
			}
		}
	
		#endregion // SearchTypeUnderlineColor
	
		#region SearchTypeUnderlineOpacity

		/// <summary>
		/// Gets or sets the SearchTypeUnderlineOpacity.
		/// </summary>
		public double SearchTypeUnderlineOpacity
		{
			get
			{
				return (double)this.GetValue(XamInputGroup.SearchTypeUnderlineOpacityProperty);
			}

			set
			{
				this.SetValue(XamInputGroup.SearchTypeUnderlineOpacityProperty, value);
			}
		}
	
		#endregion // SearchTypeUnderlineOpacity
	
		#region SearchTypeUnderlineRippleColor

		/// <summary>
		/// Gets or sets the SearchTypeUnderlineRippleColor.
		/// </summary>
		public System.Windows.Media.Brush SearchTypeUnderlineRippleColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty);
			}

			// Final property in the class. As with the Brush values before it, writing the same
			// brush instance again is not an effective change and raises no notification.
			set
			{
				this.SetValue(XamInputGroup.SearchTypeUnderlineRippleColorProperty, value);
			}
		}
	
		#endregion // SearchTypeUnderlineRippleColor

		#endregion // Public Properties
	}
}
