/*
 * Describes one performed tool action: its id, type and modified flag, plus a value held as a
 * bool, number, date or untyped object. The typed values use the usual dirty-marking setters. The
 * untyped value is tracked as a reference, and only its reference name is serialized.
 */
using System;

namespace Infragistics
{
    public class RVToolActionEventDetail: BaseRendererElement
    {
		private string _actionId;
		private RVToolActionType _actionType;
		private bool _isModified;
		private bool _boolValue;
		private double _numberValue;
		/// <summary>
		/// Starts at DateTime.MinValue, which is what the getter returns until a value is assigned.
		/// </summary>
		private DateTime _dateTimeValue = DateTime.MinValue;
		/// <summary>
		/// Name under which UntypedValue was registered; it becomes null when the value is set to
		/// null, and it is the only form of that value that is serialized.
		/// </summary>
		private string _untypedValueRef;
		private object _untypedValue;

		public override string Type
		{
			get
			{
				return "ToolActionEventDetail";
			}
		}

		public RVToolActionEventDetail()
		{
            
		}

		public string ActionId
		{
			get
			{
				return _actionId;
			}
			set
			{
				if (_actionId != value || !IsPropDirty("ActionId"))
				{
					MarkPropDirty("ActionId");
				}
				_actionId = value;
			}
		}

		public RVToolActionType ActionType
		{
			get
			{
				return _actionType;
			}
			set
			{
				if (_actionType != value || !IsPropDirty("ActionType"))
				{
					MarkPropDirty("ActionType");
				}
				_actionType = value;
			}
		}

		public bool IsModified
		{
			get
			{
				return _isModified;
			}
			set
			{
				if (_isModified != value || !IsPropDirty("IsModified"))
				{
					MarkPropDirty("IsModified");
				}
				_isModified = value;
			}
		}

		public bool BoolValue
		{
			get
			{
				return _boolValue;
			}
			set
			{
				if (_boolValue != value || !IsPropDirty("BoolValue"))
				{
					MarkPropDirty("BoolValue");
				}
				_boolValue = value;
			}
		}

		public double NumberValue
		{
			get
			{
				return _numberValue;
			}
			set
			{
				if (_numberValue != value || !IsPropDirty("NumberValue"))
				{
					MarkPropDirty("NumberValue");
				}
				_numberValue = value;
			}
		}

		public DateTime DateTimeValue
		{
			get
			{
				return _dateTimeValue;
			}
			set
			{
				if (_dateTimeValue != value || !IsPropDirty("DateTimeValue"))
				{
					MarkPropDirty("DateTimeValue");
				}
				_dateTimeValue = value;
			}
		}

		public object UntypedValue
		{
			get
			{
				return _untypedValue;
			}
			set
			{
				var old = _untypedValue;
				// Objects compare by reference here, so assigning a new boxed 5.0 over an old
				// boxed 5.0 counts as a change. When the reference is unchanged and already dirty,
				// nothing happens at all, not even the store.
				if (old != value || !IsPropDirty("UntypedValue"))
				{
					MarkPropDirty("UntypedValue");	
					_untypedValue = value;
					// The callback gets the reference name and new value. It records the handler,
					// keeps the name only for a non-null value, and marks UntypedValueRef dirty so
					// SerializeCore emits it.
					OnRefChanged("UntypedValue", old, value, false, (refName, old2, newValue) =>
					{					
						SetHandlerSimple(refName, newValue);
						_untypedValueRef = newValue != null ? refName : null;
						MarkPropDirty("UntypedValueRef");											
					});
					
				}
			}
		}

		public override object FindByName (string name)
		{
			object baseRef = base.FindByName(name);
			if (baseRef != null) {
				return baseRef;
			}

			return null;
		}

		/// <summary>
		/// UntypedValue itself is not written; it reaches the renderer by its recorded reference name.
		/// </summary>
		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);
			if (IsPropDirty("ActionId"))
			{
				ser.AddStringProp("actionId", _actionId);
			}
		
			if (IsPropDirty("ActionType"))
			{
				ser.AddEnumProp("actionType", _actionType);
			}
		
			if (IsPropDirty("IsModified"))
			{
				ser.AddBooleanProp("isModified", _isModified);
			}
		
			if (IsPropDirty("BoolValue"))
			{
				ser.AddBooleanProp("boolValue", _boolValue);
			}
		
			
				// The typed value fields are written whenever they are dirty, whatever ActionType
				// holds, so every value that was set is sent.
				if (IsPropDirty("NumberValue"))
				{
					ser.AddNumberProp("numberValue", _numberValue);
				}
			
			
		
			if (IsPropDirty("DateTimeValue"))
			{
				ser.AddDateTimeProp("dateTimeValue", _dateTimeValue);
			}

			if (IsPropDirty("UntypedValueRef"))
			{
				ser.AddStringProp("untypedValueRef", _untypedValueRef);
			}
		
		}
    }
}
