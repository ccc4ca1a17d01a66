/*
 * Holds the styling settings of a Button for five families of looks: flat, raised (the unprefixed
 * names), outlined, fab and icon. Each family has its own colours, elevations, border width and
 * corner radius, and each setting is a plain property backed by one private field. Every setter
 * follows one path. It saves the old value, stores the new one, and when the two differ it passes
 * the property name, the old value and the new value to OnPropertyChanged. The corner-radius
 * setters are the exception: they skip the comparison and notify on every write. Families share no
 * field, so changing a setting in one family never changes the same setting in another.
 */
using System.ComponentModel;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	using System.Windows;
	using System.Windows.Controls;
	using System.Windows.Media;
	using System.Runtime.CompilerServices;
		
	

	

	#region Button

	internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
	{
        #region FlatCommonProperties

        /// <summary>
        /// Elevation of the flat look at rest. Ints compare by value, so setting 2 and then 2 again
        /// raises nothing, while going from 2 to 4 reports old 2 and new 4. The setter has no range
        /// check, so negative numbers are stored as given.
        /// </summary>
        public int FlatRestingElevation
        {
			get
			{
				return this._flatRestingElevation;
			}
			set
			{
				// The old value is saved before it is overwritten so it can be passed on next to
				// the new value.
				int oldValue = this._flatRestingElevation;
				// The field is written before the notification. Anything reached through
				// OnPropertyChanged that reads FlatRestingElevation therefore already sees the new
				// number.
				this._flatRestingElevation = value;
				// Comparing the saved value with the field just written gives the same result as
				// comparing it with value. An equal write stores the same number again and sends
				// nothing.
				if ( oldValue != this._flatRestingElevation )
				{
					// The name comes from a constant on Button rather than a string literal, so
					// code that matches notifications against that constant stays in step with it.
					this.OnPropertyChanged(Button.FlatRestingElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover elevation of the flat look. It is stored on its own and nothing here ties it to
        /// FlatRestingElevation, so hover may be set lower than resting and is accepted as given.
        /// </summary>
        public int FlatHoverElevation
        {
			get
			{
				return this._flatHoverElevation;
			}
			set
			{
				int oldValue = this._flatHoverElevation;
				this._flatHoverElevation = value;
				if ( oldValue != this._flatHoverElevation )
				{
					this.OnPropertyChanged(Button.FlatHoverElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus elevation of the flat look. It uses the same save, store and compare steps as the
        /// other int settings, so only a different number notifies.
        /// </summary>
        public int FlatFocusElevation
        {
			get
			{
				return this._flatFocusElevation;
			}
			set
			{
				int oldValue = this._flatFocusElevation;
				this._flatFocusElevation = value;
				if ( oldValue != this._flatFocusElevation )
				{
					this.OnPropertyChanged(Button.FlatFocusElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Ripple brush of the flat look. Brushes are compared by reference, which decides when a
        /// notification is sent.
        /// </summary>
        public System.Windows.Media.Brush FlatRippleColor
        {
			get
			{
				return this._flatRippleColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._flatRippleColor;
				this._flatRippleColor = value;
				// Brush does not override ==, so != compares references. Two separate
				// SolidColorBrush objects with the same colour count as a change and notify, while
				// setting the same instance again does not. A change from null to a brush notifies
				// with old value null, and null to null is silent.
				if ( oldValue != this._flatRippleColor )
				{
					this.OnPropertyChanged(Button.FlatRippleColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush of the flat look, compared by reference like the other brushes, so only a
        /// different brush instance notifies.
        /// </summary>
        public System.Windows.Media.Brush FlatTextColor
        {
			get
			{
				return this._flatTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._flatTextColor;
				this._flatTextColor = value;
				if ( oldValue != this._flatTextColor )
				{
					this.OnPropertyChanged(Button.FlatTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush of the flat look while hovered. It is separate from FlatTextColor, and
        /// setting one leaves the other as it was.
        /// </summary>
        public System.Windows.Media.Brush FlatHoverTextColor
        {
			get
			{
				return this._flatHoverTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._flatHoverTextColor;
				this._flatHoverTextColor = value;
				if ( oldValue != this._flatHoverTextColor )
				{
					this.OnPropertyChanged(Button.FlatHoverTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Background brush of the flat look when focused. Null is accepted and stored, and the
        /// setter does no checks.
        /// </summary>
        public System.Windows.Media.Brush FlatFocusBackgroundColor
        {
			get
			{
				return this._flatFocusBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._flatFocusBackgroundColor;
				this._flatFocusBackgroundColor = value;
				if ( oldValue != this._flatFocusBackgroundColor )
				{
					this.OnPropertyChanged(Button.FlatFocusBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush of the flat look when focused, with the same reference-based change check as
        /// the other brushes.
        /// </summary>
        public System.Windows.Media.Brush FlatFocusTextColor
        {
			get
			{
				return this._flatFocusTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._flatFocusTextColor;
				this._flatFocusTextColor = value;
				if ( oldValue != this._flatFocusTextColor )
				{
					this.OnPropertyChanged(Button.FlatFocusTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border width of the flat look as a double. The setter does no range check, so 0 and
        /// negative widths are stored.
        /// </summary>
        public System.Double FlatBorderWidth
        {
			get
			{
				return this._flatBorderWidth;
			}
			set
			{
				System.Double oldValue = this._flatBorderWidth;
				this._flatBorderWidth = value;
				// The double comparison is exact, so 1.0 to 1.0000001 counts as a change. NaN
				// never equals itself, so assigning NaN notifies on every write, even when the
				// field already holds NaN.
				if ( oldValue != this._flatBorderWidth )
				{
					this.OnPropertyChanged(Button.FlatBorderWidthPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Corner radius of the flat look. Unlike the other settings, its setter has no equality
        /// guard.
        /// </summary>
        public CornerRadius FlatCornerRadius
        {
			get
			{
				return this._flatCornerRadius;
			}
			set
			{
				CornerRadius oldValue = this._flatCornerRadius;
				this._flatCornerRadius = value;
				// Notifies on every assignment. Setting an identical CornerRadius again still
				// sends a notification whose old and new values are equal.
				this.OnPropertyChanged(Button.FlatCornerRadiusPropertyName, oldValue, value );			}
		}

        #endregion

        #region RaisedCommonProperties

        /// <summary>
        /// Background brush of the unprefixed set under the raised group. It is a separate field
        /// from FlatFocusBackgroundColor, OutlinedBackgroundColor and the others.
        /// </summary>
        public System.Windows.Media.Brush BackgroundColor
        {
			get
			{
				return this._backgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._backgroundColor;
				this._backgroundColor = value;
				if ( oldValue != this._backgroundColor )
				{
					// The notification name is a literal string matching the property name.
					// Renaming the property without changing this text would keep notifying under
					// the old name.
					this.OnPropertyChanged("BackgroundColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Stores the background brush meant for the disabled state. This setter never checks
        /// whether the button is enabled; it only keeps the brush and reports changes.
        /// </summary>
        public System.Windows.Media.Brush DisabledBackgroundColor
        {
			get
			{
				return this._disabledBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._disabledBackgroundColor;
				this._disabledBackgroundColor = value;
				if ( oldValue != this._disabledBackgroundColor )
				{
					this.OnPropertyChanged("DisabledBackgroundColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border brush for the disabled state, compared by reference before notifying.
        /// </summary>
        public System.Windows.Media.Brush DisabledBorderColor
        {
			get
			{
				return this._disabledBorderColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._disabledBorderColor;
				this._disabledBorderColor = value;
				if ( oldValue != this._disabledBorderColor )
				{
					this.OnPropertyChanged("DisabledBorderColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush for the disabled state, stored with the same save, store and compare steps as
        /// the other brushes.
        /// </summary>
        public System.Windows.Media.Brush DisabledTextColor
        {
			get
			{
				return this._disabledTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._disabledTextColor;
				this._disabledTextColor = value;
				if ( oldValue != this._disabledTextColor )
				{
					this.OnPropertyChanged("DisabledTextColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Elevation for the disabled state. It is an int compared by value, so writing the current
        /// number is silent.
        /// </summary>
        public System.Int32 DisabledElevation
        {
			get
			{
				return this._disabledElevation;
			}
			set
			{
				System.Int32 oldValue = this._disabledElevation;
				this._disabledElevation = value;
				if ( oldValue != this._disabledElevation )
				{
					this.OnPropertyChanged("DisabledElevation", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Selects the elevation mode. A new value is compared with != against the saved one, so
        /// assigning the current mode sends nothing.
        /// </summary>
        public ElevationMode ElevationMode
        {
			get
			{
				return this._elevationMode;
			}
			set
			{
				ElevationMode oldValue = this._elevationMode;
				this._elevationMode = value;
				if ( oldValue != this._elevationMode )
				{
					this.OnPropertyChanged("ElevationMode", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Background brush while hovered, for the unprefixed set. It is separate from
        /// BackgroundColor, so it must be set on its own.
        /// </summary>
        public System.Windows.Media.Brush HoverBackgroundColor
        {
			get
			{
				return this._hoverBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._hoverBackgroundColor;
				this._hoverBackgroundColor = value;
				if ( oldValue != this._hoverBackgroundColor )
				{
					this.OnPropertyChanged("HoverBackgroundColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border brush for the unprefixed set. Null is accepted and stored.
        /// </summary>
        public System.Windows.Media.Brush BorderColor
        {
			get
			{
				return this._borderColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._borderColor;
				this._borderColor = value;
				if ( oldValue != this._borderColor )
				{
					this.OnPropertyChanged("BorderColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Resting elevation for the unprefixed set, independent of FlatRestingElevation,
        /// OutlinedRestingElevation, FabRestingElevation and IconRestingElevation.
        /// </summary>
        public System.Int32 RestingElevation
        {
			get
			{
				return this._restingElevation;
			}
			set
			{
				System.Int32 oldValue = this._restingElevation;
				this._restingElevation = value;
				if ( oldValue != this._restingElevation )
				{
					this.OnPropertyChanged("RestingElevation", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover elevation for the unprefixed set. Nothing here checks it against RestingElevation.
        /// </summary>
        public System.Int32 HoverElevation
        {
			get
			{
				return this._hoverElevation;
			}
			set
			{
				System.Int32 oldValue = this._hoverElevation;
				this._hoverElevation = value;
				if ( oldValue != this._hoverElevation )
				{
					this.OnPropertyChanged("HoverElevation", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus elevation for the unprefixed set. An int, so only a different number notifies.
        /// </summary>
        public System.Int32 FocusElevation
        {
			get
			{
				return this._focusElevation;
			}
			set
			{
				System.Int32 oldValue = this._focusElevation;
				this._focusElevation = value;
				if ( oldValue != this._focusElevation )
				{
					this.OnPropertyChanged("FocusElevation", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Font settings for the button text. The attribute only annotates the property; neither
        /// the getter nor the setter reads it.
        /// </summary>
        [WidgetFontPropertyAttribute("", "text", "Verdana", 13, false, false )]
		public FontInfo TextStyle
		{
			get
			{
				return this._textStyle;
			}
			set
			{
				FontInfo oldValue = this._textStyle;
				this._textStyle = value;
				// Both sides are cast to object, forcing a reference comparison whatever equality
				// FontInfo might define. A new FontInfo with the same contents still notifies, and
				// the same instance does not. Changing members of the stored FontInfo does not go
				// through this setter, so it sends nothing.
				if ( (object)oldValue != (object)this._textStyle )
				{
					// This is the only notification in this group that uses a constant for its
					// name apart from the Raised-prefixed ones; the others use literal strings.
					this.OnPropertyChanged(Button.TextStylePropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush for the unprefixed set. The literal name "TextColor" is what listeners
        /// receive.
        /// </summary>
        public System.Windows.Media.Brush TextColor
        {
			get
			{
				return this._textColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._textColor;
				this._textColor = value;
				if ( oldValue != this._textColor )
				{
					this.OnPropertyChanged("TextColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush while hovered, for the unprefixed set, compared by reference before
        /// notifying.
        /// </summary>
        public System.Windows.Media.Brush HoverTextColor
        {
			get
			{
				return this._hoverTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._hoverTextColor;
				this._hoverTextColor = value;
				if ( oldValue != this._hoverTextColor )
				{
					this.OnPropertyChanged("HoverTextColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Ripple brush for the unprefixed set, separate from FlatRippleColor, OutlinedRippleColor,
        /// FabRippleColor and IconRippleColor.
        /// </summary>
        public System.Windows.Media.Brush RippleColor
        {
			get
			{
				return this._rippleColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._rippleColor;
				this._rippleColor = value;
				if ( oldValue != this._rippleColor )
				{
					this.OnPropertyChanged("RippleColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush carrying the Raised prefix. It has its own field, separate from TextColor, so
        /// setting one leaves the other unchanged.
        /// </summary>
        public System.Windows.Media.Brush RaisedTextColor
        {
			get
			{
				return this._raisedTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._raisedTextColor;
				this._raisedTextColor = value;
				if ( oldValue != this._raisedTextColor )
				{
					// Notifies under the constant RaisedTextColorPropertyName, not a literal,
					// unlike the unprefixed TextColor next to it.
					this.OnPropertyChanged(Button.RaisedTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover text brush with the Raised prefix, separate from HoverTextColor.
        /// </summary>
        public System.Windows.Media.Brush RaisedHoverTextColor
        {
			get
			{
				return this._raisedHoverTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._raisedHoverTextColor;
				this._raisedHoverTextColor = value;
				if ( oldValue != this._raisedHoverTextColor )
				{
					this.OnPropertyChanged(Button.RaisedHoverTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus background brush with the Raised prefix, stored apart from FocusBackgroundColor.
        /// </summary>
        public System.Windows.Media.Brush RaisedFocusBackgroundColor
        {
			get
			{
				return this._raisedFocusBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._raisedFocusBackgroundColor;
				this._raisedFocusBackgroundColor = value;
				if ( oldValue != this._raisedFocusBackgroundColor )
				{
					this.OnPropertyChanged(Button.RaisedFocusBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus text brush with the Raised prefix, stored apart from FocusTextColor.
        /// </summary>
        public System.Windows.Media.Brush RaisedFocusTextColor
        {
			get
			{
				return this._raisedFocusTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._raisedFocusTextColor;
				this._raisedFocusTextColor = value;
				if ( oldValue != this._raisedFocusTextColor )
				{
					this.OnPropertyChanged(Button.RaisedFocusTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Unprefixed focus background brush, notifying under a literal name, unlike
        /// RaisedFocusBackgroundColor.
        /// </summary>
        public System.Windows.Media.Brush FocusBackgroundColor
        {
			get
			{
				return this._focusBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._focusBackgroundColor;
				this._focusBackgroundColor = value;
				if ( oldValue != this._focusBackgroundColor )
				{
					this.OnPropertyChanged("FocusBackgroundColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Unprefixed focus text brush. Reference comparison means only a different brush instance
        /// triggers a notification.
        /// </summary>
        public System.Windows.Media.Brush FocusTextColor
        {
			get
			{
				return this._focusTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._focusTextColor;
				this._focusTextColor = value;
				if ( oldValue != this._focusTextColor )
				{
					this.OnPropertyChanged("FocusTextColor", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border width for the unprefixed set. The comparison is exact, so any different bit
        /// pattern notifies and NaN notifies every time.
        /// </summary>
        public System.Double BorderWidth
        {
			get
			{
				return this._borderWidth;
			}
			set
			{
				System.Double oldValue = this._borderWidth;
				this._borderWidth = value;
				if ( oldValue != this._borderWidth )
				{
					this.OnPropertyChanged("BorderWidth", oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// The property shares its name with the CornerRadius type. C# allows this for a member
        /// named after its own type, so CornerRadius in the setter still refers to the struct.
        /// </summary>
        public CornerRadius CornerRadius
        {
			get
			{
				return this._cornerRadius;
			}
			set
			{
				CornerRadius oldValue = this._cornerRadius;
				this._cornerRadius = value;
				// Raised on every write with no equality check, just like the other corner-radius
				// setters.
				this.OnPropertyChanged("CornerRadius", oldValue, value );			}
		}

        #endregion

        #region OutlinedCommonProperties

        /// <summary>
        /// Background brush of the outlined look. All names in the outlined group come from
        /// constants on Button.
        /// </summary>
        public System.Windows.Media.Brush OutlinedBackgroundColor
        {
			get
			{
				return this._outlinedBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedBackgroundColor;
				this._outlinedBackgroundColor = value;
				if ( oldValue != this._outlinedBackgroundColor )
				{
					this.OnPropertyChanged(Button.OutlinedBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled background brush of the outlined look, compared by reference before notifying.
        /// </summary>
        public System.Windows.Media.Brush OutlinedDisabledBackgroundColor
        {
			get
			{
				return this._outlinedDisabledBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedDisabledBackgroundColor;
				this._outlinedDisabledBackgroundColor = value;
				if ( oldValue != this._outlinedDisabledBackgroundColor )
				{
					this.OnPropertyChanged(Button.OutlinedDisabledBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled border brush of the outlined look. Null is accepted and stored.
        /// </summary>
        public System.Windows.Media.Brush OutlinedDisabledBorderColor
        {
			get
			{
				return this._outlinedDisabledBorderColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedDisabledBorderColor;
				this._outlinedDisabledBorderColor = value;
				if ( oldValue != this._outlinedDisabledBorderColor )
				{
					this.OnPropertyChanged(Button.OutlinedDisabledBorderColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled text brush of the outlined look, with the same steps as the other brushes.
        /// </summary>
        public System.Windows.Media.Brush OutlinedDisabledTextColor
        {
			get
			{
				return this._outlinedDisabledTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedDisabledTextColor;
				this._outlinedDisabledTextColor = value;
				if ( oldValue != this._outlinedDisabledTextColor )
				{
					this.OnPropertyChanged(Button.OutlinedDisabledTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled elevation of the outlined look. It is an int and has no range check.
        /// </summary>
        public System.Int32 OutlinedDisabledElevation
        {
			get
			{
				return this._outlinedDisabledElevation;
			}
			set
			{
				System.Int32 oldValue = this._outlinedDisabledElevation;
				this._outlinedDisabledElevation = value;
				if ( oldValue != this._outlinedDisabledElevation )
				{
					this.OnPropertyChanged(Button.OutlinedDisabledElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover background brush of the outlined look, independent of OutlinedBackgroundColor.
        /// </summary>
        public System.Windows.Media.Brush OutlinedHoverBackgroundColor
        {
			get
			{
				return this._outlinedHoverBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedHoverBackgroundColor;
				this._outlinedHoverBackgroundColor = value;
				if ( oldValue != this._outlinedHoverBackgroundColor )
				{
					this.OnPropertyChanged(Button.OutlinedHoverBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border brush of the outlined look. Only a different instance counts as a change.
        /// </summary>
        public System.Windows.Media.Brush OutlinedBorderColor
        {
			get
			{
				return this._outlinedBorderColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedBorderColor;
				this._outlinedBorderColor = value;
				if ( oldValue != this._outlinedBorderColor )
				{
					this.OnPropertyChanged(Button.OutlinedBorderColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Resting elevation of the outlined look. Setting 0 when the field holds 0 notifies
        /// nothing.
        /// </summary>
        public System.Int32 OutlinedRestingElevation
        {
			get
			{
				return this._outlinedRestingElevation;
			}
			set
			{
				System.Int32 oldValue = this._outlinedRestingElevation;
				this._outlinedRestingElevation = value;
				if ( oldValue != this._outlinedRestingElevation )
				{
					this.OnPropertyChanged(Button.OutlinedRestingElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover elevation of the outlined look. It is not checked against the resting value.
        /// </summary>
        public System.Int32 OutlinedHoverElevation
        {
			get
			{
				return this._outlinedHoverElevation;
			}
			set
			{
				System.Int32 oldValue = this._outlinedHoverElevation;
				this._outlinedHoverElevation = value;
				if ( oldValue != this._outlinedHoverElevation )
				{
					this.OnPropertyChanged(Button.OutlinedHoverElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus elevation of the outlined look, compared by value before notifying.
        /// </summary>
        public System.Int32 OutlinedFocusElevation
        {
			get
			{
				return this._outlinedFocusElevation;
			}
			set
			{
				System.Int32 oldValue = this._outlinedFocusElevation;
				this._outlinedFocusElevation = value;
				if ( oldValue != this._outlinedFocusElevation )
				{
					this.OnPropertyChanged(Button.OutlinedFocusElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border width of the outlined look. The double comparison is exact and the setter has no
        /// range check.
        /// </summary>
        public System.Double OutlinedBorderWidth
        {
			get
			{
				return this._outlinedBorderWidth;
			}
			set
			{
				System.Double oldValue = this._outlinedBorderWidth;
				this._outlinedBorderWidth = value;
				if ( oldValue != this._outlinedBorderWidth )
				{
					this.OnPropertyChanged(Button.OutlinedBorderWidthPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Corner radius of the outlined look. Like the others, it always notifies.
        /// </summary>
        public CornerRadius OutlinedCornerRadius
        {
			get
			{
				return this._outlinedCornerRadius;
			}
			set
			{
				CornerRadius oldValue = this._outlinedCornerRadius;
				this._outlinedCornerRadius = value;
				// Sends a notification even when the new CornerRadius equals the stored one.
				this.OnPropertyChanged(Button.OutlinedCornerRadiusPropertyName, oldValue, value );			}
		}

        /// <summary>
        /// Ripple brush of the outlined look, compared by reference.
        /// </summary>
        public System.Windows.Media.Brush OutlinedRippleColor
        {
			get
			{
				return this._outlinedRippleColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedRippleColor;
				this._outlinedRippleColor = value;
				if ( oldValue != this._outlinedRippleColor )
				{
					this.OnPropertyChanged(Button.OutlinedRippleColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush of the outlined look, with the same save, store and compare steps.
        /// </summary>
        public System.Windows.Media.Brush OutlinedTextColor
        {
			get
			{
				return this._outlinedTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedTextColor;
				this._outlinedTextColor = value;
				if ( oldValue != this._outlinedTextColor )
				{
					this.OnPropertyChanged(Button.OutlinedTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover text brush of the outlined look, separate from OutlinedTextColor.
        /// </summary>
        public System.Windows.Media.Brush OutlinedHoverTextColor
        {
			get
			{
				return this._outlinedHoverTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedHoverTextColor;
				this._outlinedHoverTextColor = value;
				if ( oldValue != this._outlinedHoverTextColor )
				{
					this.OnPropertyChanged(Button.OutlinedHoverTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus background brush of the outlined look. Null is stored as given.
        /// </summary>
        public System.Windows.Media.Brush OutlinedFocusBackgroundColor
        {
			get
			{
				return this._outlinedFocusBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedFocusBackgroundColor;
				this._outlinedFocusBackgroundColor = value;
				if ( oldValue != this._outlinedFocusBackgroundColor )
				{
					this.OnPropertyChanged(Button.OutlinedFocusBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus text brush of the outlined look. Only a different instance notifies.
        /// </summary>
        public System.Windows.Media.Brush OutlinedFocusTextColor
        {
			get
			{
				return this._outlinedFocusTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._outlinedFocusTextColor;
				this._outlinedFocusTextColor = value;
				if ( oldValue != this._outlinedFocusTextColor )
				{
					this.OnPropertyChanged(Button.OutlinedFocusTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        #endregion

        #region FabCommonProperties

        /// <summary>
        /// Background brush of the fab look. Brush here is the same System.Windows.Media.Brush used
        /// elsewhere, named briefly through the using directive.
        /// </summary>
        public Brush FabBackgroundColor
        {
			get
			{
				return this._fabBackgroundColor;
			}
			set
			{
				Brush oldValue = this._fabBackgroundColor;
				this._fabBackgroundColor = value;
				if ( oldValue != this._fabBackgroundColor )
				{
					this.OnPropertyChanged(Button.FabBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled background brush of the fab look, compared by reference.
        /// </summary>
        public Brush FabDisabledBackgroundColor
        {
			get
			{
				return this._fabDisabledBackgroundColor;
			}
			set
			{
				Brush oldValue = this._fabDisabledBackgroundColor;
				this._fabDisabledBackgroundColor = value;
				if ( oldValue != this._fabDisabledBackgroundColor )
				{
					this.OnPropertyChanged(Button.FabDisabledBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled border brush of the fab look, with the same steps as the other brushes.
        /// </summary>
        public Brush FabDisabledBorderColor
        {
			get
			{
				return this._fabDisabledBorderColor;
			}
			set
			{
				Brush oldValue = this._fabDisabledBorderColor;
				this._fabDisabledBorderColor = value;
				if ( oldValue != this._fabDisabledBorderColor )
				{
					this.OnPropertyChanged(Button.FabDisabledBorderColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled text brush of the fab look. Null is accepted.
        /// </summary>
        public Brush FabDisabledTextColor
        {
			get
			{
				return this._fabDisabledTextColor;
			}
			set
			{
				Brush oldValue = this._fabDisabledTextColor;
				this._fabDisabledTextColor = value;
				if ( oldValue != this._fabDisabledTextColor )
				{
					this.OnPropertyChanged(Button.FabDisabledTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled elevation of the fab look. Ints compare by value, so writing the current number
        /// is silent.
        /// </summary>
        public System.Int32 FabDisabledElevation
        {
			get
			{
				return this._fabDisabledElevation;
			}
			set
			{
				System.Int32 oldValue = this._fabDisabledElevation;
				this._fabDisabledElevation = value;
				if ( oldValue != this._fabDisabledElevation )
				{
					this.OnPropertyChanged(Button.FabDisabledElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// The backing field is named _hoverFabBackgroundColor, with its words in a different order
        /// from the property name, so a search for the property's name pattern will not find it.
        /// </summary>
        public System.Windows.Media.Brush FabHoverBackgroundColor
        {
			get
			{
				return this._hoverFabBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._hoverFabBackgroundColor;
				this._hoverFabBackgroundColor = value;
				if ( oldValue != this._hoverFabBackgroundColor )
				{
					this.OnPropertyChanged(Button.FabHoverBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border brush of the fab look, compared by reference.
        /// </summary>
        public System.Windows.Media.Brush FabBorderColor
        {
			get
			{
				return this._fabBorderColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._fabBorderColor;
				this._fabBorderColor = value;
				if ( oldValue != this._fabBorderColor )
				{
					this.OnPropertyChanged(Button.FabBorderColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Resting elevation of the fab look, independent of every other family's resting
        /// elevation.
        /// </summary>
        public System.Int32 FabRestingElevation
        {
			get
			{
				return this._fabRestingElevation;
			}
			set
			{
				System.Int32 oldValue = this._fabRestingElevation;
				this._fabRestingElevation = value;
				if ( oldValue != this._fabRestingElevation )
				{
					this.OnPropertyChanged(Button.FabRestingElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover elevation of the fab look. It is not checked against FabRestingElevation.
        /// </summary>
        public System.Int32 FabHoverElevation
        {
			get
			{
				return this._fabHoverElevation;
			}
			set
			{
				System.Int32 oldValue = this._fabHoverElevation;
				this._fabHoverElevation = value;
				if ( oldValue != this._fabHoverElevation )
				{
					this.OnPropertyChanged(Button.FabHoverElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus elevation of the fab look. Only a different number notifies.
        /// </summary>
        public System.Int32 FabFocusElevation
        {
			get
			{
				return this._fabFocusElevation;
			}
			set
			{
				System.Int32 oldValue = this._fabFocusElevation;
				this._fabFocusElevation = value;
				if ( oldValue != this._fabFocusElevation )
				{
					this.OnPropertyChanged(Button.FabFocusElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border width of the fab look. The comparison is exact and NaN notifies on every write.
        /// </summary>
        public System.Double FabBorderWidth
        {
			get
			{
				return this._fabBorderWidth;
			}
			set
			{
				System.Double oldValue = this._fabBorderWidth;
				this._fabBorderWidth = value;
				if ( oldValue != this._fabBorderWidth )
				{
					this.OnPropertyChanged(Button.FabBorderWidthPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Corner radius of the fab look. The setter has no equality guard.
        /// </summary>
        public CornerRadius FabCornerRadius
        {
			get
			{
				return this._fabCornerRadius;
			}
			set
			{
				CornerRadius oldValue = this._fabCornerRadius;
				this._fabCornerRadius = value;
				// Notifies on every assignment, including assignments of an identical radius.
				this.OnPropertyChanged(Button.FabCornerRadiusPropertyName, oldValue, value );			}
		}

        /// <summary>
        /// Ripple brush of the fab look, compared by reference before notifying.
        /// </summary>
        public Brush FabRippleColor
        {
			get
			{
				return this._fabRippleColor;
			}
			set
			{
				Brush oldValue = this._fabRippleColor;
				this._fabRippleColor = value;
				if ( oldValue != this._fabRippleColor )
				{
					this.OnPropertyChanged(Button.FabRippleColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush of the fab look, separate from the text brushes of the other families.
        /// </summary>
        public Brush FabTextColor
        {
			get
			{
				return this._fabTextColor;
			}
			set
			{
				Brush oldValue = this._fabTextColor;
				this._fabTextColor = value;
				if ( oldValue != this._fabTextColor )
				{
					this.OnPropertyChanged(Button.FabTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover text brush of the fab look. Only a different instance triggers a notification.
        /// </summary>
        public Brush FabHoverTextColor
        {
			get
			{
				return this._fabHoverTextColor;
			}
			set
			{
				Brush oldValue = this._fabHoverTextColor;
				this._fabHoverTextColor = value;
				if ( oldValue != this._fabHoverTextColor )
				{
					this.OnPropertyChanged(Button.FabHoverTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus background brush of the fab look. Null is stored as given.
        /// </summary>
        public Brush FabFocusBackgroundColor
        {
			get
			{
				return this._fabFocusBackgroundColor;
			}
			set
			{
				Brush oldValue = this._fabFocusBackgroundColor;
				this._fabFocusBackgroundColor = value;
				if ( oldValue != this._fabFocusBackgroundColor )
				{
					this.OnPropertyChanged(Button.FabFocusBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus text brush of the fab look, with the same steps as the other brushes.
        /// </summary>
        public Brush FabFocusTextColor
        {
			get
			{
				return this._fabFocusTextColor;
			}
			set
			{
				Brush oldValue = this._fabFocusTextColor;
				this._fabFocusTextColor = value;
				if ( oldValue != this._fabFocusTextColor )
				{
					this.OnPropertyChanged(Button.FabFocusTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        #endregion

        #region IconCommonProperties

        /// <summary>
        /// Background brush of the icon look. Like the fab and outlined groups, it notifies under a
        /// constant name.
        /// </summary>
        public Brush IconBackgroundColor
        {
			get
			{
				return this._iconBackgroundColor;
			}
			set
			{
				Brush oldValue = this._iconBackgroundColor;
				this._iconBackgroundColor = value;
				if ( oldValue != this._iconBackgroundColor )
				{
					this.OnPropertyChanged(Button.IconBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled background brush of the icon look, compared by reference.
        /// </summary>
        public Brush IconDisabledBackgroundColor
        {
			get
			{
				return this._iconDisabledBackgroundColor;
			}
			set
			{
				Brush oldValue = this._iconDisabledBackgroundColor;
				this._iconDisabledBackgroundColor = value;
				if ( oldValue != this._iconDisabledBackgroundColor )
				{
					this.OnPropertyChanged(Button.IconDisabledBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled border brush of the icon look. Setting null when null is already stored sends
        /// nothing.
        /// </summary>
        public Brush IconDisabledBorderColor
        {
			get
			{
				return this._iconDisabledBorderColor;
			}
			set
			{
				Brush oldValue = this._iconDisabledBorderColor;
				this._iconDisabledBorderColor = value;
				if ( oldValue != this._iconDisabledBorderColor )
				{
					this.OnPropertyChanged(Button.IconDisabledBorderColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled text brush of the icon look, stored without checks.
        /// </summary>
        public Brush IconDisabledTextColor
        {
			get
			{
				return this._iconDisabledTextColor;
			}
			set
			{
				Brush oldValue = this._iconDisabledTextColor;
				this._iconDisabledTextColor = value;
				if ( oldValue != this._iconDisabledTextColor )
				{
					this.OnPropertyChanged(Button.IconDisabledTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Disabled elevation of the icon look. It is an int with no range check.
        /// </summary>
        public System.Int32 IconDisabledElevation
        {
			get
			{
				return this._iconDisabledElevation;
			}
			set
			{
				System.Int32 oldValue = this._iconDisabledElevation;
				this._iconDisabledElevation = value;
				if ( oldValue != this._iconDisabledElevation )
				{
					this.OnPropertyChanged(Button.IconDisabledElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover background brush of the icon look, separate from IconBackgroundColor.
        /// </summary>
        public System.Windows.Media.Brush IconHoverBackgroundColor
        {
			get
			{
				return this._iconHoverBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._iconHoverBackgroundColor;
				this._iconHoverBackgroundColor = value;
				if ( oldValue != this._iconHoverBackgroundColor )
				{
					this.OnPropertyChanged(Button.IconHoverBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border brush of the icon look, compared by reference.
        /// </summary>
        public System.Windows.Media.Brush IconBorderColor
        {
			get
			{
				return this._iconBorderColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._iconBorderColor;
				this._iconBorderColor = value;
				if ( oldValue != this._iconBorderColor )
				{
					this.OnPropertyChanged(Button.IconBorderColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Resting elevation of the icon look, compared by value before notifying.
        /// </summary>
        public System.Int32 IconRestingElevation
        {
			get
			{
				return this._iconRestingElevation;
			}
			set
			{
				System.Int32 oldValue = this._iconRestingElevation;
				this._iconRestingElevation = value;
				if ( oldValue != this._iconRestingElevation )
				{
					this.OnPropertyChanged(Button.IconRestingElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover elevation of the icon look. It is not checked against the resting value.
        /// </summary>
        public System.Int32 IconHoverElevation
        {
			get
			{
				return this._iconHoverElevation;
			}
			set
			{
				System.Int32 oldValue = this._iconHoverElevation;
				this._iconHoverElevation = value;
				if ( oldValue != this._iconHoverElevation )
				{
					this.OnPropertyChanged(Button.IconHoverElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus elevation of the icon look. Only a different number notifies.
        /// </summary>
        public System.Int32 IconFocusElevation
        {
			get
			{
				return this._iconFocusElevation;
			}
			set
			{
				System.Int32 oldValue = this._iconFocusElevation;
				this._iconFocusElevation = value;
				if ( oldValue != this._iconFocusElevation )
				{
					this.OnPropertyChanged(Button.IconFocusElevationPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Border width of the icon look. The double comparison is exact and negative widths are
        /// stored.
        /// </summary>
        public System.Double IconBorderWidth
        {
			get
			{
				return this._iconBorderWidth;
			}
			set
			{
				System.Double oldValue = this._iconBorderWidth;
				this._iconBorderWidth = value;
				if ( oldValue != this._iconBorderWidth )
				{
					this.OnPropertyChanged(Button.IconBorderWidthPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Corner radius of the icon look. Like the other CornerRadius settings, it has no equality
        /// guard.
        /// </summary>
        public CornerRadius IconCornerRadius
        {
			get
			{
				return this._iconCornerRadius;
			}
			set
			{
				CornerRadius oldValue = this._iconCornerRadius;
				this._iconCornerRadius = value;
				// Always sends a notification, even when old and new radii are equal.
				this.OnPropertyChanged(Button.IconCornerRadiusPropertyName, oldValue, value );			}
		}

        /// <summary>
        /// Ripple brush of the icon look, compared by reference.
        /// </summary>
        public System.Windows.Media.Brush IconRippleColor
        {
			get
			{
				return this._iconRippleColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._iconRippleColor;
				this._iconRippleColor = value;
				if ( oldValue != this._iconRippleColor )
				{
					this.OnPropertyChanged(Button.IconRippleColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Text brush of the icon look, with the same save, store and compare steps.
        /// </summary>
        public System.Windows.Media.Brush IconTextColor
        {
			get
			{
				return this._iconTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._iconTextColor;
				this._iconTextColor = value;
				if ( oldValue != this._iconTextColor )
				{
					this.OnPropertyChanged(Button.IconTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Hover text brush of the icon look, separate from IconTextColor.
        /// </summary>
        public System.Windows.Media.Brush IconHoverTextColor
        {
			get
			{
				return this._iconHoverTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._iconHoverTextColor;
				this._iconHoverTextColor = value;
				if ( oldValue != this._iconHoverTextColor )
				{
					this.OnPropertyChanged(Button.IconHoverTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus background brush of the icon look. Null is accepted.
        /// </summary>
        public System.Windows.Media.Brush IconFocusBackgroundColor
        {
			get
			{
				return this._iconFocusBackgroundColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._iconFocusBackgroundColor;
				this._iconFocusBackgroundColor = value;
				if ( oldValue != this._iconFocusBackgroundColor )
				{
					this.OnPropertyChanged(Button.IconFocusBackgroundColorPropertyName, oldValue, value );
					
				}
			}
		}

        /// <summary>
        /// Focus text brush of the icon look, notifying only when the instance changes.
        /// </summary>
        public System.Windows.Media.Brush IconFocusTextColor
        {
			get
			{
				return this._iconFocusTextColor;
			}
			set
			{
				System.Windows.Media.Brush oldValue = this._iconFocusTextColor;
				this._iconFocusTextColor = value;
				if ( oldValue != this._iconFocusTextColor )
				{
					this.OnPropertyChanged(Button.IconFocusTextColorPropertyName, oldValue, value );
					
				}
			}
		}

        #endregion
        
        /// <summary>
        /// A flag outside the style groups. The attribute only annotates it with false; the setter
        /// does not read the attribute.
        /// </summary>
        [WidgetDefaultBooleanAttribute(false)]
        public bool FillAvailableSpace
		{
			get
			{
				return this._fillAvailableSpace;
			}
			set
			{
				bool oldValue = this._fillAvailableSpace;
				this._fillAvailableSpace = value;
				// Bools compare by value, so only a real flip from false to true, or back,
				// notifies.
				if ( oldValue != this._fillAvailableSpace )
				{
					// Passes the field rather than value as the new value. Both are equal at this
					// point because the field was written just above.
					this.OnPropertyChanged( Button.FillAvailableSpacePropertyName, oldValue, this._fillAvailableSpace );
					
				}
			}
		}
	}
	#endregion

}
