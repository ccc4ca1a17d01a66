/*
 * Holds one named argument of a tool command, whose value may be of any type. Setting either
 * property marks it dirty. SerializeCore emits only the dirty properties and writes the value as a
 * primitive. ToInner copies the dirty properties to an inner object, and FromInner reads both back
 * from one while parent notification is suppressed.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
namespace Infragistics
{
	/**REVEAL_SYMBOLS(RVToolCommandArgumentModule)*/
	public class RVToolCommandArgument : Infragistics.BaseRendererElement
	{
		public override string Type
		{
			get
			{
				return "ToolCommandArgument";
			}
		}

		#region Constructors
		public RVToolCommandArgument()
        {
        }
		#endregion //Constructors

		#region Members

		#region ArgumentName
		private string _argumentName;
		[Description("")]
		[Category("Behavior")]
		[RVEditor("RVStringEditor")]
		[DefaultValue(null)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[ComVisible(false)]
		[Browsable(true)]
		[DisplayName("ArgumentName")]
		public string ArgumentName
		{
			get
			{
				return this._argumentName;
			}
			set
			{
				// Set property dirty only if the value has actually changed
				if (this._argumentName != value || !this.IsPropDirty("ArgumentName"))
					this.MarkPropDirty("ArgumentName");
				this._argumentName = value;
			}
		}
		#endregion //ArgumentName

		#region Value
		private object _value;
		[Description("")]
		[Category("Behavior")]
		[RVEditor("RVObjectEditor")]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[ComVisible(false)]
		[Browsable(true)]
		[DisplayName("Value")]
		public object Value
		{
			get
			{
				return this._value;
			}
			// The comparison is by reference because the type is object: assigning 5 twice boxes
			// two different objects, so != is true and the property is marked dirty again.
			set
			{
				// Set property dirty only if the value has actually changed
				if (this._value != value || !this.IsPropDirty("Value"))
					this.MarkPropDirty("Value");
				this._value = value;
			}
		}
		#endregion //Value
		#endregion //Members

		#region FindByName
		public override object FindByName(string name)
		{
			object retVal;
			retVal = base.FindByName(name);
			if (retVal != null)
				return retVal;

			object objectByName = null;

			if (objectByName != null)
				return objectByName;

			return null;
		}
		#endregion //FindByName

		#region Base Overrides

		#region SerializeCore
		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);

			// Set various properties and collections for renderer with current values, but only for those properties that are dirty.

			// ArgumentName starts here
			if (this.IsPropDirty("ArgumentName"))
			{
				ser.AddStringProp("argumentName", this._argumentName);
			}
			// ArgumentName ends here

			// Value starts here
			if (this.IsPropDirty("Value"))
			{
				// The value goes out as a primitive property, unlike argumentName, which uses the
				// string form.
				ser.AddPrimitiveProp("value", this._value);
			}
			// Value ends here
		}
		#endregion //SerializeCore
		#endregion //Base Overrides

		protected internal override void ToInner(BaseRendererControl control, object inner)
		{
			base.ToInner(control, inner);
			// Each property is copied only if it is dirty, so unset properties leave the inner
			// object's values untouched.
			if (this.IsPropDirty("ArgumentName"))
				this.SetInner("argumentName", inner, this._argumentName);
			if (this.IsPropDirty("Value"))
				this.SetInner("value", inner, this._value);
		}

		protected internal override void FromInner(BaseRendererControl control, object inner)
		{
			base.FromInner(control, inner);
			// The assignments below go through the setters, so both properties end up dirty while
			// parent notification is off.
			this.SuppressParentNotify = true;

			// The cast throws if the inner argumentName is not a string; a null passes through.
			this.ArgumentName = (string)this.GetInner("argumentName", inner);
			this.Value = this.GetInner("value", inner);

			this.SuppressParentNotify = false;
		}
	}
}
