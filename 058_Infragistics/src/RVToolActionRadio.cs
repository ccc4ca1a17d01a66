/*
 * Radio tool action holding a channel string, checked and manual flags, and the same eight checked
 * and unchecked background and border colors as the checkbox. Each setter marks its property
 * dirty. SerializeCore writes only the dirty ones after the base properties, so a property never
 * assigned is absent from the output rather than sent with its default. EnsureModulesLoaded
 * registers the radio renderer module.
 */
using System;

namespace Infragistics
{
    public class RVToolActionRadio: RVToolAction
    {
		/// <summary>
		/// Stored and serialized as given; nothing in this class compares it with other radios or
		/// unchecks them when IsChecked changes.
		/// </summary>
		private string _channel;
		private bool _isChecked;
		private bool _isManual;
		private string _uncheckedBackgroundColor;
		private string _actualUncheckedBackgroundColor;
		private string _checkedBackgroundColor;
		private string _actualCheckedBackgroundColor;
		private string _uncheckedBorderColor;
		private string _actualUncheckedBorderColor;
		private string _checkedBorderColor;
		private string _actualCheckedBorderColor;

		public override string Type
		{
			get
			{
				return "ToolActionRadio";
			}
		}

		/// <summary>
		/// The renderer is attached before Register and Flush because Load reads
		/// context.ComponentRenderer.Context; it is cleared right after Flush.
		/// </summary>
		protected override void EnsureModulesLoaded ()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionRadioModule.Register(LoadContext);
			
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;

			
		}

		public RVToolActionRadio()
		{
            
		}

		public string Channel
		{
			get
			{
				return _channel;
			}
			set
			{
				if (_channel != value || !IsPropDirty("Channel"))
				{
					MarkPropDirty("Channel");
				}
				_channel = value;
			}
		}

		public bool IsChecked
		{
			get
			{
				return _isChecked;
			}
			set
			{
				// Affects only this instance; a first assignment marks the property dirty even
				// when the value is the default false.
				if (_isChecked != value || !IsPropDirty("IsChecked"))
				{
					MarkPropDirty("IsChecked");
				}
				_isChecked = value;
			}
		}

		public bool IsManual
		{
			get
			{
				return _isManual;
			}
			set
			{
				// Same rule as IsChecked: the first assignment is always recorded, and later equal
				// ones add nothing.
				if (_isManual != value || !IsPropDirty("IsManual"))
				{
					MarkPropDirty("IsManual");
				}
				_isManual = value;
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
		/// Has its own field and dirty flag, separate from UncheckedBackgroundColor; setting the
		/// plain color leaves this one untouched.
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
		/// Adds no names of its own; a miss in the base lookup returns null.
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
		/// Writes keys in declaration order: channel, isChecked, isManual, then the background and
		/// border colors, each plain color before its actual counterpart.
		/// </summary>
		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);
			if (IsPropDirty("Channel"))
			{
				// An assigned null channel is still passed to AddStringProp, since only the dirty
				// flag is checked.
				ser.AddStringProp("channel", _channel);
			}
		
			if (IsPropDirty("IsChecked"))
			{
				ser.AddBooleanProp("isChecked", _isChecked);
			}
		
			if (IsPropDirty("IsManual"))
			{
				ser.AddBooleanProp("isManual", _isManual);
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
