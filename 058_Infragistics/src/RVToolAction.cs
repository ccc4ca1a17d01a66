/*
 * Holds the settings of one tool action as plain fields, and records each property a caller
 * assigns by calling MarkPropDirty with that property's name. SerializeCore later writes only the
 * marked properties, after the base element's own, under camel-case keys. Child actions live in an
 * RVToolActionCollection that is created on first access, and FindByName searches it after the
 * base lookup. CleanUp, OpenSubMenu and CloseSubmenu forward by name through InvokeMethod. The
 * OnCommand and Performed delegates are bridged through OnRefChanged and SetHandler, and the
 * reference names they produce are stored and marked so that serialization sends them too.
 */
using Infragistics.Reveal.Framework;
using Infragistics.Reveal.Sdk;
using System;

namespace Infragistics
{
    public class RVToolAction : BaseRendererElement
    {
        #region Class and Constructors
        
        /// <summary>
        /// SetHandler receives this string for both event bridges below, so handlers register under
        /// the runtime type's name. For example, a RVToolActionButton overrides it and registers
        /// its handlers under "ToolActionButton" instead.
        /// </summary>
        public override string Type
        {
        	get
        	{
        		return "ToolAction";
        	}
        }

        /// <summary>
        /// The constructor marks nothing dirty itself, so until a setter runs, SerializeCore adds
        /// nothing beyond what the base class writes.
        /// </summary>
        public RVToolAction()
        {
            
        }
        
        #endregion // Class and Constructors
        
        #region Properties
        
        /// <summary>
        /// This field stays null until the Actions getter first runs. FindByName and SerializeCore
        /// read the field directly, so neither of them ever creates the collection.
        /// </summary>
        private RVToolActionCollection _actions;
        public RVToolActionCollection Actions
        {
        	get
        	{
        		if (this._actions == null)
        		{
        			// The new collection receives this owner and the name "Actions". This getter
        			// does not call MarkPropDirty, so creating the collection here does not by
        			// itself make SerializeCore write it.
        			this._actions = new RVToolActionCollection(this, "Actions");
        		}
        		return this._actions;
        	}
        	// The protected setter uses the same marking rule as the public setters. If null is
        	// assigned, the next get builds a fresh empty collection.
        	protected set
        	{
        		if (this._actions != value || !IsPropDirty("Actions"))
                {
                    MarkPropDirty("Actions");
                }
        		this._actions = value;
        	}
        }

		/// <summary>
		/// The field starts at 0, and that value is not serialized until Width is assigned.
		/// </summary>
		private double _width;
		public double Width
		{
			get
			{
				return this._width;
			}
			set
			{
				// Width is marked whenever the value changes, and also on the first assignment of
				// an unchanged value, because !IsPropDirty is true then. For example, setting
				// Width to 0 on a new instance still marks it, so SerializeCore sends width 0.
				// Once marked, assigning the same value again skips MarkPropDirty. Because NaN !=
				// NaN is true, assigning NaN marks every time. Each setter below with this same
				// if-shape applies the rule to its own name.
				if (this._width != value || !IsPropDirty("Width"))
                {
                    MarkPropDirty("Width");
                }
				this._width = value;
			}
		}
        
		private string _parentId;
		public string ParentId
		{
			get
			{
				return this._parentId;
			}
			set
			{
				// For strings, != compares contents, so an equal string held in a different
				// instance does not count as a change. Assigning null to an already-null, unmarked
				// property still marks it.
				if (this._parentId != value || !IsPropDirty("ParentId"))
                {
                    MarkPropDirty("ParentId");
                }
				this._parentId = value;
			}
		}
        
		private string _beforeId;
		public string BeforeId
		{
			get
			{
				return this._beforeId;
			}
			set
			{
				if (this._beforeId != value || !IsPropDirty("BeforeId"))
                {
                    MarkPropDirty("BeforeId");
                }
				this._beforeId = value;
			}
		}
        
		private string _afterId;
		public string AfterId
		{
			get
			{
				return this._afterId;
			}
			set
			{
				if (this._afterId != value || !IsPropDirty("AfterId"))
                {
                    MarkPropDirty("AfterId");
                }
				this._afterId = value;
			}
		}
        
		private string _overlayId;
		public string OverlayId
		{
			get
			{
				return this._overlayId;
			}
			set
			{
				if (this._overlayId != value || !IsPropDirty("OverlayId"))
                {
                    MarkPropDirty("OverlayId");
                }
				this._overlayId = value;
			}
		}
        
		private string _commandId;
		public string CommandId
		{
			get
			{
				return this._commandId;
			}
			set
			{
				// CommandId and CommandArgument are stored and serialized as plain strings.
				// Nothing in this class interprets or checks them against each other.
				if (this._commandId != value || !IsPropDirty("CommandId"))
                {
                    MarkPropDirty("CommandId");
                }
				this._commandId = value;
			}
		}

		private string _commandArgument;
		public string CommandArgument
		{
			get
			{
				return this._commandArgument;
			}
			set
			{
				if (this._commandArgument != value || !IsPropDirty("CommandArgument"))
                {
                    MarkPropDirty("CommandArgument");
                }
				this._commandArgument = value;
			}
		}

		/// <summary>
		/// This field can hold any object. SerializeCore writes it with AddPrimitiveProp, unlike
		/// the string CommandArgument, which is written with AddStringProp.
		/// </summary>
		private object _commandArgumentValue;
		public object CommandArgumentValue
		{
			get
			{
				return this._commandArgumentValue;
			}
			set
			{
				// On object, != is a reference comparison. A value type assigned here is boxed
				// anew each time, so setting 5 twice compares two different boxes and marks the
				// property both times.
				if (this._commandArgumentValue != value || !IsPropDirty("CommandArgumentValue"))
                {
                    MarkPropDirty("CommandArgumentValue");
                }
				this._commandArgumentValue = value;
			}
		}

        
		/// <summary>
		/// Each padding side starts at 0 and is only sent once it has been assigned.
		/// </summary>
		private double _paddingLeft;
		public double PaddingLeft
		{
			get
			{
				return this._paddingLeft;
			}
			set
			{
				if (this._paddingLeft != value || !IsPropDirty("PaddingLeft"))
                {
                    MarkPropDirty("PaddingLeft");
                }
				this._paddingLeft = value;
			}
		}
        
		/// <summary>
		/// Each Actual* property is an independent settable field that is marked and serialized
		/// like its plain partner. Nothing in this class derives ActualPaddingLeft from
		/// PaddingLeft, or any Actual* value from another property.
		/// </summary>
		private double _actualPaddingLeft;
		public double ActualPaddingLeft
		{
			get
			{
				return this._actualPaddingLeft;
			}
			set
			{
				if (this._actualPaddingLeft != value || !IsPropDirty("ActualPaddingLeft"))
                {
                    MarkPropDirty("ActualPaddingLeft");
                }
				this._actualPaddingLeft = value;
			}
		}
        
		private double _paddingRight;
		public double PaddingRight
		{
			get
			{
				return this._paddingRight;
			}
			set
			{
				if (this._paddingRight != value || !IsPropDirty("PaddingRight"))
                {
                    MarkPropDirty("PaddingRight");
                }
				this._paddingRight = value;
			}
		}
        
		private double _actualPaddingRight;
		public double ActualPaddingRight
		{
			get
			{
				return this._actualPaddingRight;
			}
			set
			{
				if (this._actualPaddingRight != value || !IsPropDirty("ActualPaddingRight"))
                {
                    MarkPropDirty("ActualPaddingRight");
                }
				this._actualPaddingRight = value;
			}
		}
        
		private double _paddingBottom;
		public double PaddingBottom
		{
			get
			{
				return this._paddingBottom;
			}
			set
			{
				if (this._paddingBottom != value || !IsPropDirty("PaddingBottom"))
                {
                    MarkPropDirty("PaddingBottom");
                }
				this._paddingBottom = value;
			}
		}
        
		private double _actualPaddingBottom;
		public double ActualPaddingBottom
		{
			get
			{
				return this._actualPaddingBottom;
			}
			set
			{
				if (this._actualPaddingBottom != value || !IsPropDirty("ActualPaddingBottom"))
                {
                    MarkPropDirty("ActualPaddingBottom");
                }
				this._actualPaddingBottom = value;
			}
		}
        
		private double _paddingTop;
		public double PaddingTop
		{
			get
			{
				return this._paddingTop;
			}
			set
			{
				if (this._paddingTop != value || !IsPropDirty("PaddingTop"))
                {
                    MarkPropDirty("PaddingTop");
                }
				this._paddingTop = value;
			}
		}
        
		private double _actualPaddingTop;
		public double ActualPaddingTop
		{
			get
			{
				return this._actualPaddingTop;
			}
			set
			{
				if (this._actualPaddingTop != value || !IsPropDirty("ActualPaddingTop"))
                {
                    MarkPropDirty("ActualPaddingTop");
                }
				this._actualPaddingTop = value;
			}
		}
        
		/// <summary>
		/// The colour properties are plain strings that are passed through to AddStringProp
		/// unchanged. This class does not parse or validate them.
		/// </summary>
		private string _actualHoverBackground;
		public string ActualHoverBackground
		{
			get
			{
				return this._actualHoverBackground;
			}
			set
			{
				if (this._actualHoverBackground != value || !IsPropDirty("ActualHoverBackground"))
                {
                    MarkPropDirty("ActualHoverBackground");
                }
				this._actualHoverBackground = value;
			}
		}
        
		private string _hoverBackground;
		public string HoverBackground
		{
			get
			{
				return this._hoverBackground;
			}
			set
			{
				if (this._hoverBackground != value || !IsPropDirty("HoverBackground"))
                {
                    MarkPropDirty("HoverBackground");
                }
				this._hoverBackground = value;
			}
		}
        
		private string _actualBackground;
		public string ActualBackground
		{
			get
			{
				return this._actualBackground;
			}
			set
			{
				if (this._actualBackground != value || !IsPropDirty("ActualBackground"))
                {
                    MarkPropDirty("ActualBackground");
                }
				this._actualBackground = value;
			}
		}
        
		private string _background;
		public string Background
		{
			get
			{
				return this._background;
			}
			set
			{
				if (this._background != value || !IsPropDirty("Background"))
                {
                    MarkPropDirty("Background");
                }
				this._background = value;
			}
		}
        
		private string _actualTextColor;
		public string ActualTextColor
		{
			get
			{
				return this._actualTextColor;
			}
			set
			{
				if (this._actualTextColor != value || !IsPropDirty("ActualTextColor"))
                {
                    MarkPropDirty("ActualTextColor");
                }
				this._actualTextColor = value;
			}
		}
        
		private string _textColor;
		public string TextColor
		{
			get
			{
				return this._textColor;
			}
			set
			{
				if (this._textColor != value || !IsPropDirty("TextColor"))
                {
                    MarkPropDirty("TextColor");
                }
				this._textColor = value;
			}
		}
        
		private string _actualDisabledTextColor;
		public string ActualDisabledTextColor
		{
			get
			{
				return this._actualDisabledTextColor;
			}
			set
			{
				if (this._actualDisabledTextColor != value || !IsPropDirty("ActualDisabledTextColor"))
                {
                    MarkPropDirty("ActualDisabledTextColor");
                }
				this._actualDisabledTextColor = value;
			}
		}
        
		private string _disabledTextColor;
		public string DisabledTextColor
		{
			get
			{
				return this._disabledTextColor;
			}
			set
			{
				if (this._disabledTextColor != value || !IsPropDirty("DisabledTextColor"))
                {
                    MarkPropDirty("DisabledTextColor");
                }
				this._disabledTextColor = value;
			}
		}
        
		private string _fontFamily;
		public string FontFamily
		{
			get
			{
				return this._fontFamily;
			}
			set
			{
				// Unlike most setters here, the four font setters call MarkPropDirty on every
				// assignment, even when the value is unchanged. The order of storing the value and
				// marking the property makes no difference within this class.
				this._fontFamily = value;
				MarkPropDirty("FontFamily");
			}
		}
        
		/// <summary>
		/// FontSize alone among the numbers starts at 14 rather than 0. Since the default is never
		/// marked, 14 reaches the serializer only after FontSize is assigned.
		/// </summary>
		private double _fontSize = 14;
		public double FontSize
		{
			get
			{
				return this._fontSize;
			}
			set
			{
				this._fontSize = value;
				MarkPropDirty("FontSize");
			}
		}
        
		private string _fontStyle;
		public string FontStyle
		{
			get
			{
				return this._fontStyle;
			}
			set
			{
				this._fontStyle = value;
				MarkPropDirty("FontStyle");
			}
		}
        
		private string _fontWeight;
		public string FontWeight
		{
			get
			{
				return this._fontWeight;
			}
			set
			{
				this._fontWeight = value;
				MarkPropDirty("FontWeight");
			}
		}
        
		private bool _isDisabled;
		public bool IsDisabled
		{
			get
			{
				return this._isDisabled;
			}
			set
			{
				// A bool starts as false. Assigning false to a fresh instance still marks the
				// property, so isDisabled false is then sent explicitly rather than omitted.
				if (this._isDisabled != value || !IsPropDirty("IsDisabled"))
                {
                    MarkPropDirty("IsDisabled");
                }
				this._isDisabled = value;
			}
		}
        
		private bool _isHighlighted;
		public bool IsHighlighted
		{
			get
			{
				return this._isHighlighted;
			}
			set
			{
				if (this._isHighlighted != value || !IsPropDirty("IsHighlighted"))
                {
                    MarkPropDirty("IsHighlighted");
                }
				this._isHighlighted = value;
			}
		}
        
		private string _title;
		public string Title
		{
			get
			{
				return this._title;
			}
			set
			{
				if (this._title != value || !IsPropDirty("Title"))
                {
                    MarkPropDirty("Title");
                }
				this._title = value;
			}
		}
        
		private string _subtitle;
		public string Subtitle
		{
			get
			{
				return this._subtitle;
			}
			set
			{
				if (this._subtitle != value || !IsPropDirty("Subtitle"))
                {
                    MarkPropDirty("Subtitle");
                }
				this._subtitle = value;
			}
		}
        
		/// <summary>
		/// The icon name, collection name and view-box numbers are stored independently, and each
		/// one is sent only when it has been set.
		/// </summary>
		private string _iconName;
		public string IconName
		{
			get
			{
				return this._iconName;
			}
			set
			{
				if (this._iconName != value || !IsPropDirty("IconName"))
                {
                    MarkPropDirty("IconName");
                }
				this._iconName = value;
			}
		}
        
		private string _iconCollectionName;
		public string IconCollectionName
		{
			get
			{
				return this._iconCollectionName;
			}
			set
			{
				if (this._iconCollectionName != value || !IsPropDirty("IconCollectionName"))
                {
                    MarkPropDirty("IconCollectionName");
                }
				this._iconCollectionName = value;
			}
		}
        
		private double _iconViewBoxLeft;
		public double IconViewBoxLeft
		{
			get
			{
				return this._iconViewBoxLeft;
			}
			set
			{
				if (this._iconViewBoxLeft != value || !IsPropDirty("IconViewBoxLeft"))
                {
                    MarkPropDirty("IconViewBoxLeft");
                }
				this._iconViewBoxLeft = value;
			}
		}
        
		private double _iconViewBoxTop;
		public double IconViewBoxTop
		{
			get
			{
				return this._iconViewBoxTop;
			}
			set
			{
				if (this._iconViewBoxTop != value || !IsPropDirty("IconViewBoxTop"))
                {
                    MarkPropDirty("IconViewBoxTop");
                }
				this._iconViewBoxTop = value;
			}
		}
        
		private double _iconViewBoxWidth;
		public double IconViewBoxWidth
		{
			get
			{
				return this._iconViewBoxWidth;
			}
			set
			{
				if (this._iconViewBoxWidth != value || !IsPropDirty("IconViewBoxWidth"))
                {
                    MarkPropDirty("IconViewBoxWidth");
                }
				this._iconViewBoxWidth = value;
			}
		}
        
		private double _iconViewBoxHeight;
		public double IconViewBoxHeight
		{
			get
			{
				return this._iconViewBoxHeight;
			}
			set
			{
				if (this._iconViewBoxHeight != value || !IsPropDirty("IconViewBoxHeight"))
                {
                    MarkPropDirty("IconViewBoxHeight");
                }
				this._iconViewBoxHeight = value;
			}
		}
        
		private string _iconFill;
		public string IconFill
		{
			get
			{
				return this._iconFill;
			}
			set
			{
				if (this._iconFill != value || !IsPropDirty("IconFill"))
                {
                    MarkPropDirty("IconFill");
                }
				this._iconFill = value;
			}
		}
        
		private string _actualIconFill;
		public string ActualIconFill
		{
			get
			{
				return this._actualIconFill;
			}
			set
			{
				if (this._actualIconFill != value || !IsPropDirty("ActualIconFill"))
                {
                    MarkPropDirty("ActualIconFill");
                }
				this._actualIconFill = value;
			}
		}
        
		/// <summary>
		/// This property is a single string, but SerializeCore writes it with AddStringArrayProp,
		/// not AddStringProp. IconStrokeColors is handled the same way.
		/// </summary>
		private string _iconFillColors;
		public string IconFillColors
		{
			get
			{
				return this._iconFillColors;
			}
			set
			{
				if (this._iconFillColors != value || !IsPropDirty("IconFillColors"))
                {
                    MarkPropDirty("IconFillColors");
                }
				this._iconFillColors = value;
			}
		}
        
		private string _iconStroke;
		public string IconStroke
		{
			get
			{
				return this._iconStroke;
			}
			set
			{
				if (this._iconStroke != value || !IsPropDirty("IconStroke"))
                {
                    MarkPropDirty("IconStroke");
                }
				this._iconStroke = value;
			}
		}
        
		private string _actualIconStroke;
		public string ActualIconStroke
		{
			get
			{
				return this._actualIconStroke;
			}
			set
			{
				if (this._actualIconStroke != value || !IsPropDirty("ActualIconStroke"))
                {
                    MarkPropDirty("ActualIconStroke");
                }
				this._actualIconStroke = value;
			}
		}
        
		private string _iconStrokeColors;
		public string IconStrokeColors
		{
			get
			{
				return this._iconStrokeColors;
			}
			set
			{
				if (this._iconStrokeColors != value || !IsPropDirty("IconStrokeColors"))
                {
                    MarkPropDirty("IconStrokeColors");
                }
				this._iconStrokeColors = value;
			}
		}
        
		private double _iconStrokeWidth;
		public double IconStrokeWidth
		{
			get
			{
				return this._iconStrokeWidth;
			}
			set
			{
				if (this._iconStrokeWidth != value || !IsPropDirty("IconStrokeWidth"))
                {
                    MarkPropDirty("IconStrokeWidth");
                }
				this._iconStrokeWidth = value;
			}
		}
        
		/// <summary>
		/// The field starts at the RVVisibility member whose underlying value is 0. It is written
		/// through AddEnumProp.
		/// </summary>
		private RVVisibility _visibility;
		public RVVisibility Visibility
		{
			get
			{
				return this._visibility;
			}
			set
			{
				if (this._visibility != value || !IsPropDirty("Visibility"))
                {
                    MarkPropDirty("Visibility");
                }
				this._visibility = value;
			}
		}
        
		private bool _closeOnExecute;
		public bool CloseOnExecute
		{
			get
			{
				return this._closeOnExecute;
			}
			set
			{
				if (this._closeOnExecute != value || !IsPropDirty("CloseOnExecute"))
                {
                    MarkPropDirty("CloseOnExecute");
                }
				this._closeOnExecute = value;
			}
		}
        
		/// <summary>
		/// The highlight width, radius and colour pair with Actual* counterparts under the same
		/// independent rule as the padding properties.
		/// </summary>
		private double _highlightWidth;
		public double HighlightWidth
		{
			get
			{
				return this._highlightWidth;
			}
			set
			{
				if (this._highlightWidth != value || !IsPropDirty("HighlightWidth"))
                {
                    MarkPropDirty("HighlightWidth");
                }
				this._highlightWidth = value;
			}
		}
        
		private double _actualHighlightWidth;
		public double ActualHighlightWidth
		{
			get
			{
				return this._actualHighlightWidth;
			}
			set
			{
				if (this._actualHighlightWidth != value || !IsPropDirty("ActualHighlightWidth"))
                {
                    MarkPropDirty("ActualHighlightWidth");
                }
				this._actualHighlightWidth = value;
			}
		}
        
		private double _highlightRadius;
		public double HighlightRadius
		{
			get
			{
				return this._highlightRadius;
			}
			set
			{
				if (this._highlightRadius != value || !IsPropDirty("HighlightRadius"))
                {
                    MarkPropDirty("HighlightRadius");
                }
				this._highlightRadius = value;
			}
		}
        
		private double _actualHighlightRadius;
		public double ActualHighlightRadius
		{
			get
			{
				return this._actualHighlightRadius;
			}
			set
			{
				if (this._actualHighlightRadius != value || !IsPropDirty("ActualHighlightRadius"))
                {
                    MarkPropDirty("ActualHighlightRadius");
                }
				this._actualHighlightRadius = value;
			}
		}
        
		private string _highlightColor;
		public string HighlightColor
		{
			get
			{
				return this._highlightColor;
			}
			set
			{
				if (this._highlightColor != value || !IsPropDirty("HighlightColor"))
                {
                    MarkPropDirty("HighlightColor");
                }
				this._highlightColor = value;
			}
		}
        
		private string _actualHighlightColor;
		public string ActualHighlightColor
		{
			get
			{
				return this._actualHighlightColor;
			}
			set
			{
				if (this._actualHighlightColor != value || !IsPropDirty("ActualHighlightColor"))
                {
                    MarkPropDirty("ActualHighlightColor");
                }
				this._actualHighlightColor = value;
			}
		}
        
        #endregion // Properties
        
        #region Find By
        /// <summary>
        /// This override returns the base class's match first. Only when that is null does it try
        /// the child actions, and only if the collection already exists and HasName reports the
        /// name. An action whose Actions was never read therefore yields null without creating a
        /// collection. A name found in both places resolves to the base result.
        /// </summary>
        public override object FindByName(string name)
        {
        	object result = base.FindByName(name);
        	if (result != null)
        	{
        		return result;
        	}
        	if (this._actions != null && this._actions.HasName(name))
        	{
        		return this._actions.FindByName(name);
        	}
        	return null;
        }
        #endregion // Find By
        
		#region Methods
        /// <summary>
        /// This asks InvokeMethod to run "cleanUp" for the element named by this.Name, passing
        /// empty argument and argument-type arrays and the return type "Void". Nothing comes back
        /// to the caller.
        /// </summary>
        public virtual void CleanUp()
        {
            InvokeMethod("cleanUp", this.Name, new object[]{}, new string[]{}, "Void");
        }
        /// <summary>
        /// This method uses the same forwarding as CleanUp with the name "openSubMenu".
        /// </summary>
        public virtual void OpenSubMenu()
        {
            InvokeMethod("openSubMenu", this.Name, new object[]{}, new string[]{}, "Void");
        }
        /// <summary>
        /// This method uses the same forwarding as CleanUp with the method name "closeSubmenu",
        /// passed exactly as written.
        /// </summary>
        public virtual void CloseSubmenu()
        {
            InvokeMethod("closeSubmenu", this.Name, new object[]{}, new string[]{}, "Void");
        }
        #endregion // Methods
        
        #region Events
        /// <summary>
        /// This field holds the reference name handed back through OnRefChanged's callback, and
        /// becomes null after the handler is cleared. SerializeCore sends it as onCommandRef when
        /// "OnCommandRef" is marked.
        /// </summary>
        private string _onCommandRef;
		private System.Action<object, RVToolCommandEventArgs> _onCommand;
		public System.Action<object, RVToolCommandEventArgs> OnCommand
        {
        	get
        	{
        		return this._onCommand;
        	}
        	set
        	{
        		// The setter has three cases. A new non-null delegate registers a handler. The
        		// same delegate assigned again does nothing at all. A null value unregisters the
        		// handler, even if no delegate was set before.
        		if (value != null)
        		{
        			if (value != this._onCommand)
        			{
        				this._onCommand = value;
        				// OnRefChanged receives the event name, a null old value, the new value
        				// "event:::OnCommand" and true. The work happens in the callback passed to
        				// it, which receives the reference name.
        				OnRefChanged("OnCommand", null, "event:::OnCommand", true, (refName, oldValue, newValue) =>
        				{
	        				// SetHandler receives the reference name, this.Type, the event name, a
	        				// dispatcher, and a factory that builds an empty
	        				// RVToolCommandEventArgs.
	        				SetHandler(refName, this.Type, "OnCommand", (args) =>
	        				{
	        					// The dispatcher reads _onCommand when the event fires, not when
	        					// the handler is registered, and casts the arguments. An argument
	        					// object of another type makes the cast throw
	        					// InvalidCastException.
	        					this._onCommand(this, (RVToolCommandEventArgs)args);
	        				}, () =>
	        				{
	        					return new RVToolCommandEventArgs();
	        				});
		        			// The reference name is stored before its key is marked, so the next
		        			// SerializeCore writes this name as onCommandRef.
		        			this._onCommandRef = refName;
		        			this.MarkPropDirty("OnCommandRef");
        				});
        			}
        		}
        		else
        		{
        			// The clearing path drops the delegate and passes null as the new value.
        			// SetHandler then gets a null handler, still paired with an arguments factory.
        			// The reference name is cleared and marked, so SerializeCore passes null to
        			// AddStringProp for onCommandRef.
        			this._onCommand = null;
        			OnRefChanged("OnCommand", null, null, true, (refName, oldValue, newValue) =>
        			{
	        			SetHandler(refName, this.Type, "OnCommand", null, () =>
	        			{
	        				return new RVToolCommandEventArgs();
	        			});
		        		this._onCommandRef = null;
		        		this.MarkPropDirty("OnCommandRef");
        			});
        		}
        	}
        }
        private string _performedRef;
		private System.Action<object, RVToolActionPerformedEventArgs> _performed;
		/// <summary>
		/// This follows the same three-way rule as OnCommand, using RVToolActionPerformedEventArgs,
		/// the "event:::Performed" value and the "PerformedRef" dirty key.
		/// </summary>
		public System.Action<object, RVToolActionPerformedEventArgs> Performed
        {
        	get
        	{
        		return this._performed;
        	}
        	set
        	{
        		if (value != null)
        		{
        			if (value != this._performed)
        			{
        				this._performed = value;
        				OnRefChanged("Performed", null, "event:::Performed", true, (refName, oldValue, newValue) =>
        				{
	        				SetHandler(refName, this.Type, "Performed", (args) =>
	        				{
	        					// As with OnCommand, the current _performed is read when the event
	        					// fires, and the arguments are cast to
	        					// RVToolActionPerformedEventArgs.
	        					this._performed(this, (RVToolActionPerformedEventArgs)args);
	        				}, () =>
	        				{
	        					return new RVToolActionPerformedEventArgs();
	        				});
		        			this._performedRef = refName;
		        			this.MarkPropDirty("PerformedRef");
        				});
        			}
        		}
        		else
        		{
        			// Clearing Performed mirrors clearing OnCommand: the handler is set to null
        			// and a null performedRef is marked for serialization.
        			this._performed = null;
        			OnRefChanged("Performed", null, null, true, (refName, oldValue, newValue) =>
        			{
	        			SetHandler(refName, this.Type, "Performed", null, () =>
	        			{
	        				return new RVToolActionPerformedEventArgs();
	        			});
		        		this._performedRef = null;
		        		this.MarkPropDirty("PerformedRef");
        			});
        		}
        	}
        }
        #endregion // Events
        
		#region Serialization
        /// <summary>
        /// The base element's properties are written first. Then every marked property of this
        /// class is written in declaration order under its camel-case key, and unmarked properties
        /// are skipped entirely. The dirty keys are the property names, for example "PaddingLeft"
        /// is written as paddingLeft. The two event references use "OnCommandRef" and
        /// "PerformedRef". The typed Add*Prop call chosen for each property decides how its value
        /// is encoded.
        /// </summary>
        internal override void SerializeCore(Framework.RendererSerializer ser)
        {
            base.SerializeCore(ser);
            if (IsPropDirty("Actions"))
            {
                RVToolActionCollection _actions = this._actions;
                {
				    // The collection is written as RVToolAction entries under the key "actions".
				    // This happens only when "Actions" is marked, not merely because the
				    // collection exists.
				    ser.AddCollectionProp<Infragistics.RVToolAction>("actions", _actions);
                }
            }
            if (IsPropDirty("Width"))
            {
                double _width = this._width;
                {
				ser.AddNumberProp("width", _width);
                }
            }
            if (IsPropDirty("ParentId"))
            {
                string _parentId = this._parentId;
                {
				ser.AddStringProp("parentId", _parentId);
                }
            }
            if (IsPropDirty("BeforeId"))
            {
                string _beforeId = this._beforeId;
                {
				ser.AddStringProp("beforeId", _beforeId);
                }
            }
            if (IsPropDirty("AfterId"))
            {
                string _afterId = this._afterId;
                {
				ser.AddStringProp("afterId", _afterId);
                }
            }
            if (IsPropDirty("OverlayId"))
            {
                string _overlayId = this._overlayId;
                {
				ser.AddStringProp("overlayId", _overlayId);
                }
            }
            if (IsPropDirty("CommandId"))
            {
                string _commandId = this._commandId;
                {
				ser.AddStringProp("commandId", _commandId);
                }
            }
            if (IsPropDirty("CommandArgument"))
            {
                string _commandArgument = this._commandArgument;
                {
				ser.AddStringProp("commandArgument", _commandArgument);
                }
            }
            if (IsPropDirty("CommandArgumentValue"))
            {
                object _commandArgumentValue = this._commandArgumentValue;
                {
				// This property alone goes through AddPrimitiveProp, because its field is typed
				// object.
				ser.AddPrimitiveProp("commandArgumentValue", _commandArgumentValue);
                }
            }
            if (IsPropDirty("PaddingLeft"))
            {
                double _paddingLeft = this._paddingLeft;
                {
				ser.AddNumberProp("paddingLeft", _paddingLeft);
                }
            }
            if (IsPropDirty("ActualPaddingLeft"))
            {
                double _actualPaddingLeft = this._actualPaddingLeft;
                {
				ser.AddNumberProp("actualPaddingLeft", _actualPaddingLeft);
                }
            }
            if (IsPropDirty("PaddingRight"))
            {
                double _paddingRight = this._paddingRight;
                {
				ser.AddNumberProp("paddingRight", _paddingRight);
                }
            }
            if (IsPropDirty("ActualPaddingRight"))
            {
                double _actualPaddingRight = this._actualPaddingRight;
                {
				ser.AddNumberProp("actualPaddingRight", _actualPaddingRight);
                }
            }
            if (IsPropDirty("PaddingBottom"))
            {
                double _paddingBottom = this._paddingBottom;
                {
				ser.AddNumberProp("paddingBottom", _paddingBottom);
                }
            }
            if (IsPropDirty("ActualPaddingBottom"))
            {
                double _actualPaddingBottom = this._actualPaddingBottom;
                {
				ser.AddNumberProp("actualPaddingBottom", _actualPaddingBottom);
                }
            }
            if (IsPropDirty("PaddingTop"))
            {
                double _paddingTop = this._paddingTop;
                {
				ser.AddNumberProp("paddingTop", _paddingTop);
                }
            }
            if (IsPropDirty("ActualPaddingTop"))
            {
                double _actualPaddingTop = this._actualPaddingTop;
                {
				ser.AddNumberProp("actualPaddingTop", _actualPaddingTop);
                }
            }
            if (IsPropDirty("ActualHoverBackground"))
            {
                string _actualHoverBackground = this._actualHoverBackground;
                {
				ser.AddStringProp("actualHoverBackground", _actualHoverBackground);
                }
            }
            if (IsPropDirty("HoverBackground"))
            {
                string _hoverBackground = this._hoverBackground;
                {
				ser.AddStringProp("hoverBackground", _hoverBackground);
                }
            }
            if (IsPropDirty("ActualBackground"))
            {
                string _actualBackground = this._actualBackground;
                {
				ser.AddStringProp("actualBackground", _actualBackground);
                }
            }
            if (IsPropDirty("Background"))
            {
                string _background = this._background;
                {
				ser.AddStringProp("background", _background);
                }
            }
            if (IsPropDirty("ActualTextColor"))
            {
                string _actualTextColor = this._actualTextColor;
                {
				ser.AddStringProp("actualTextColor", _actualTextColor);
                }
            }
            if (IsPropDirty("TextColor"))
            {
                string _textColor = this._textColor;
                {
				ser.AddStringProp("textColor", _textColor);
                }
            }
            if (IsPropDirty("ActualDisabledTextColor"))
            {
                string _actualDisabledTextColor = this._actualDisabledTextColor;
                {
				ser.AddStringProp("actualDisabledTextColor", _actualDisabledTextColor);
                }
            }
            if (IsPropDirty("DisabledTextColor"))
            {
                string _disabledTextColor = this._disabledTextColor;
                {
				ser.AddStringProp("disabledTextColor", _disabledTextColor);
                }
            }
            // The font properties reach this point after any assignment, because their setters
            // mark unconditionally.
            if (IsPropDirty("FontFamily"))
            {
                string _fontFamily = this._fontFamily;
                {
				ser.AddStringProp("fontFamily", _fontFamily);
                }
            }
            if (IsPropDirty("FontSize"))
            {
                double _fontSize = this._fontSize;
                {
				ser.AddNumberProp("fontSize", _fontSize);
                }
            }
            if (IsPropDirty("FontStyle"))
            {
                string _fontStyle = this._fontStyle;
                {
				ser.AddStringProp("fontStyle", _fontStyle);
                }
            }
            if (IsPropDirty("FontWeight"))
            {
                string _fontWeight = this._fontWeight;
                {
				ser.AddStringProp("fontWeight", _fontWeight);
                }
            }
            if (IsPropDirty("IsDisabled"))
            {
                bool _isDisabled = this._isDisabled;
                {
				ser.AddBooleanProp("isDisabled", _isDisabled);
                }
            }
            if (IsPropDirty("IsHighlighted"))
            {
                bool _isHighlighted = this._isHighlighted;
                {
				ser.AddBooleanProp("isHighlighted", _isHighlighted);
                }
            }
            if (IsPropDirty("Title"))
            {
                string _title = this._title;
                {
				ser.AddStringProp("title", _title);
                }
            }
            if (IsPropDirty("Subtitle"))
            {
                string _subtitle = this._subtitle;
                {
				ser.AddStringProp("subtitle", _subtitle);
                }
            }
            if (IsPropDirty("IconName"))
            {
                string _iconName = this._iconName;
                {
				ser.AddStringProp("iconName", _iconName);
                }
            }
            if (IsPropDirty("IconCollectionName"))
            {
                string _iconCollectionName = this._iconCollectionName;
                {
				ser.AddStringProp("iconCollectionName", _iconCollectionName);
                }
            }
            if (IsPropDirty("IconViewBoxLeft"))
            {
                double _iconViewBoxLeft = this._iconViewBoxLeft;
                {
				ser.AddNumberProp("iconViewBoxLeft", _iconViewBoxLeft);
                }
            }
            if (IsPropDirty("IconViewBoxTop"))
            {
                double _iconViewBoxTop = this._iconViewBoxTop;
                {
				ser.AddNumberProp("iconViewBoxTop", _iconViewBoxTop);
                }
            }
            if (IsPropDirty("IconViewBoxWidth"))
            {
                double _iconViewBoxWidth = this._iconViewBoxWidth;
                {
				ser.AddNumberProp("iconViewBoxWidth", _iconViewBoxWidth);
                }
            }
            if (IsPropDirty("IconViewBoxHeight"))
            {
                double _iconViewBoxHeight = this._iconViewBoxHeight;
                {
				ser.AddNumberProp("iconViewBoxHeight", _iconViewBoxHeight);
                }
            }
            if (IsPropDirty("IconFill"))
            {
                string _iconFill = this._iconFill;
                {
				ser.AddStringProp("iconFill", _iconFill);
                }
            }
            if (IsPropDirty("ActualIconFill"))
            {
                string _actualIconFill = this._actualIconFill;
                {
				ser.AddStringProp("actualIconFill", _actualIconFill);
                }
            }
            if (IsPropDirty("IconFillColors"))
            {
                string _iconFillColors = this._iconFillColors;
                {
				// A single string is handed to the string-array writer. How it is split or wrapped
				// is left to the serializer.
				ser.AddStringArrayProp("iconFillColors", _iconFillColors);
                }
            }
            if (IsPropDirty("IconStroke"))
            {
                string _iconStroke = this._iconStroke;
                {
				ser.AddStringProp("iconStroke", _iconStroke);
                }
            }
            if (IsPropDirty("ActualIconStroke"))
            {
                string _actualIconStroke = this._actualIconStroke;
                {
				ser.AddStringProp("actualIconStroke", _actualIconStroke);
                }
            }
            if (IsPropDirty("IconStrokeColors"))
            {
                string _iconStrokeColors = this._iconStrokeColors;
                {
				ser.AddStringArrayProp("iconStrokeColors", _iconStrokeColors);
                }
            }
            if (IsPropDirty("IconStrokeWidth"))
            {
                double _iconStrokeWidth = this._iconStrokeWidth;
                {
				ser.AddNumberProp("iconStrokeWidth", _iconStrokeWidth);
                }
            }
            if (IsPropDirty("Visibility"))
            {
                RVVisibility _visibility = this._visibility;
                {
				// The enum is written through the generic AddEnumProp, with RVVisibility as its
				// type argument.
				ser.AddEnumProp<RVVisibility>("visibility", _visibility);
                }
            }
            if (IsPropDirty("CloseOnExecute"))
            {
                bool _closeOnExecute = this._closeOnExecute;
                {
				ser.AddBooleanProp("closeOnExecute", _closeOnExecute);
                }
            }
            if (IsPropDirty("HighlightWidth"))
            {
                double _highlightWidth = this._highlightWidth;
                {
				ser.AddNumberProp("highlightWidth", _highlightWidth);
                }
            }
            if (IsPropDirty("ActualHighlightWidth"))
            {
                double _actualHighlightWidth = this._actualHighlightWidth;
                {
				ser.AddNumberProp("actualHighlightWidth", _actualHighlightWidth);
                }
            }
            if (IsPropDirty("HighlightRadius"))
            {
                double _highlightRadius = this._highlightRadius;
                {
				ser.AddNumberProp("highlightRadius", _highlightRadius);
                }
            }
            if (IsPropDirty("ActualHighlightRadius"))
            {
                double _actualHighlightRadius = this._actualHighlightRadius;
                {
				ser.AddNumberProp("actualHighlightRadius", _actualHighlightRadius);
                }
            }
            if (IsPropDirty("HighlightColor"))
            {
                string _highlightColor = this._highlightColor;
                {
				ser.AddStringProp("highlightColor", _highlightColor);
                }
            }
            if (IsPropDirty("ActualHighlightColor"))
            {
                string _actualHighlightColor = this._actualHighlightColor;
                {
				ser.AddStringProp("actualHighlightColor", _actualHighlightColor);
                }
            }
            // The event references come last. Each one is either the name from the most recent
            // registration or null after clearing.
            if (IsPropDirty("OnCommandRef"))
            {
            	string _onCommandRef = this._onCommandRef;
            	ser.AddStringProp("onCommandRef", _onCommandRef);
            }
            if (IsPropDirty("PerformedRef"))
            {
            	string _performedRef = this._performedRef;
            	ser.AddStringProp("performedRef", _performedRef);
            }
        }
		#endregion // Serialization
    }
}
