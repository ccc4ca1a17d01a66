/*
 * Client-side model of a checkbox tool action: a checked flag and eight color strings, each
 * tracked for whether it has been assigned. Only assigned properties are written to the renderer
 * serializer. Every setter marks its property dirty, and SerializeCore checks IsPropDirty for each
 * one, so the output depends on which setters ran, not on the values. EnsureModulesLoaded
 * registers the matching renderer type through RVToolActionCheckboxModule.
 */
using System;

namespace Infragistics
{
    public class RVToolActionCheckbox: RVToolAction
    {
		/// <summary>
		/// Backing fields; SerializeCore reads each one only after its property name has been
		/// marked dirty.
		/// </summary>
		private bool _isChecked;
		/// <summary>
		/// The Actual* fields are stored and serialized like the plain ones; nothing in this class
		/// derives them from their plain counterparts.
		/// </summary>
		private string _uncheckedBackgroundColor;
		private string _actualUncheckedBackgroundColor;
		private string _checkedBackgroundColor;
		private string _actualCheckedBackgroundColor;
		private string _uncheckedBorderColor;
		private string _actualUncheckedBorderColor;
		private string _checkedBorderColor;
		private string _actualCheckedBorderColor;

		/// <summary>
		/// Type name string, identical to the name that RVToolActionCheckboxModule.Load registers
		/// with the context.
		/// </summary>
		public override string Type
		{
			get
			{
				return "ToolActionCheckbox";
			}
		}

		/// <summary>
		/// The renderer is attached before Register and Flush because Load reads
		/// context.ComponentRenderer.Context, and it is detached again once Flush returns.
		/// </summary>
		protected override void EnsureModulesLoaded ()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionCheckboxModule.Register(LoadContext);
			
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;

			
		}

		public RVToolActionCheckbox()
		{
            
		}

		public bool IsChecked
		{
			get
			{
				return _isChecked;
			}
			set
			{
				// Marks dirty on a change or when the property is not yet dirty, so even a first
				// assignment of the default false is serialized; later equal assignments change
				// nothing.
				if (_isChecked != value || !IsPropDirty("IsChecked"))
				{
					MarkPropDirty("IsChecked");
				}
				_isChecked = value;
			}
		}

		public string UncheckedBackgroundColor
		{
			get
			{
				return _uncheckedBackgroundColor;
			}
			set
			{
				if (_uncheckedBackgroundColor != value || !IsPropDirty("UncheckedBackgroundColor"))
				{
					MarkPropDirty("UncheckedBackgroundColor");
				}
				_uncheckedBackgroundColor = value;
			}
		}

		/// <summary>
		/// Has its own field and dirty flag, separate from UncheckedBackgroundColor; setting one
		/// never touches the other.
		/// </summary>
		public string ActualUncheckedBackgroundColor
		{
			get
			{
				return _actualUncheckedBackgroundColor;
			}
			set
			{
				if (_actualUncheckedBackgroundColor != value || !IsPropDirty("ActualUncheckedBackgroundColor"))
				{
					MarkPropDirty("ActualUncheckedBackgroundColor");
				}
				_actualUncheckedBackgroundColor = value;
			}
		}

		public string CheckedBackgroundColor
		{
			get
			{
				return _checkedBackgroundColor;
			}
			set
			{
				if (_checkedBackgroundColor != value || !IsPropDirty("CheckedBackgroundColor"))
				{
					MarkPropDirty("CheckedBackgroundColor");
				}
				_checkedBackgroundColor = value;
			}
		}

		public string ActualCheckedBackgroundColor
		{
			get
			{
				return _actualCheckedBackgroundColor;
			}
			set
			{
				if (_actualCheckedBackgroundColor != value || !IsPropDirty("ActualCheckedBackgroundColor"))
				{
					MarkPropDirty("ActualCheckedBackgroundColor");
				}
				_actualCheckedBackgroundColor = value;
			}
		}

		public string UncheckedBorderColor
		{
			get
			{
				return _uncheckedBorderColor;
			}
			set
			{
				if (_uncheckedBorderColor != value || !IsPropDirty("UncheckedBorderColor"))
				{
					MarkPropDirty("UncheckedBorderColor");
				}
				_uncheckedBorderColor = value;
			}
		}

		public string ActualUncheckedBorderColor
		{
			get
			{
				return _actualUncheckedBorderColor;
			}
			set
			{
				if (_actualUncheckedBorderColor != value || !IsPropDirty("ActualUncheckedBorderColor"))
				{
					MarkPropDirty("ActualUncheckedBorderColor");
				}
				_actualUncheckedBorderColor = value;
			}
		}

		public string CheckedBorderColor
		{
			get
			{
				return _checkedBorderColor;
			}
			set
			{
				if (_checkedBorderColor != value || !IsPropDirty("CheckedBorderColor"))
				{
					MarkPropDirty("CheckedBorderColor");
				}
				_checkedBorderColor = value;
			}
		}

		public string ActualCheckedBorderColor
		{
			get
			{
				return _actualCheckedBorderColor;
			}
			set
			{
				if (_actualCheckedBorderColor != value || !IsPropDirty("ActualCheckedBorderColor"))
				{
					MarkPropDirty("ActualCheckedBorderColor");
				}
				_actualCheckedBorderColor = value;
			}
		}

		/// <summary>
		/// Adds no names of its own; any match comes from the base lookup, otherwise the result is
		/// null.
		/// </summary>
		public override object FindByName (string name)
		{
			object baseRef = base.FindByName(name);
			if (baseRef != null) {
				return baseRef;
			}

			return null;
		}

		/// <summary>
		/// Base properties are written first, then each dirty property here in declaration order
		/// under a camel-case key. A property never assigned is left out entirely rather than
		/// written as null or false.
		/// </summary>
		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);
			if (IsPropDirty("IsChecked"))
			{
				ser.AddBooleanProp("isChecked", _isChecked);
			}
		
			if (IsPropDirty("UncheckedBackgroundColor"))
			{
				ser.AddStringProp("uncheckedBackgroundColor", _uncheckedBackgroundColor);
			}
		
			if (IsPropDirty("ActualUncheckedBackgroundColor"))
			{
				ser.AddStringProp("actualUncheckedBackgroundColor", _actualUncheckedBackgroundColor);
			}
		
			if (IsPropDirty("CheckedBackgroundColor"))
			{
				ser.AddStringProp("checkedBackgroundColor", _checkedBackgroundColor);
			}
		
			if (IsPropDirty("ActualCheckedBackgroundColor"))
			{
				ser.AddStringProp("actualCheckedBackgroundColor", _actualCheckedBackgroundColor);
			}
		
			if (IsPropDirty("UncheckedBorderColor"))
			{
				ser.AddStringProp("uncheckedBorderColor", _uncheckedBorderColor);
			}
		
			if (IsPropDirty("ActualUncheckedBorderColor"))
			{
				ser.AddStringProp("actualUncheckedBorderColor", _actualUncheckedBorderColor);
			}
		
			if (IsPropDirty("CheckedBorderColor"))
			{
				ser.AddStringProp("checkedBorderColor", _checkedBorderColor);
			}
		
			if (IsPropDirty("ActualCheckedBorderColor"))
			{
				ser.AddStringProp("actualCheckedBorderColor", _actualCheckedBorderColor);
			}
		
		}
    }
}
