/*
 * Holds a tool command's id and its list of arguments, and tracks which properties were set so
 * that only those are sent on. SerializeCore writes the dirty properties to a renderer serializer.
 * ToInner pushes a dirty command id onto an inner object. FromInner reads both properties back
 * from an inner object and rebuilds the argument list. FindByName falls through to the argument
 * collection so that named arguments can be found.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
namespace Infragistics
{
	/**REVEAL_SYMBOLS(RVToolCommandModule)*/
	public class RVToolCommand : Infragistics.BaseRendererElement
	{
		public override string Type
		{
			get
			{
				return "ToolCommand";
			}
		}

		#region Constructors
		public RVToolCommand()
        {
        }
		#endregion //Constructors

		#region Members

		#region CommandId
		private string _commandId;
		[Description("")]
		[Category("Behavior")]
		[RVEditor("RVStringEditor")]
		[DefaultValue(null)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[ComVisible(false)]
		[Browsable(true)]
		[DisplayName("CommandId")]
		public string CommandId
		{
			get
			{
				return this._commandId;
			}
			// Marks the property dirty when the value changes or when it is not yet dirty, so the
			// first assignment counts even if it repeats the current value; for example, setting
			// null on a new command still makes SerializeCore emit commandId.
			set
			{
				// Set property dirty only if the value has actually changed
				if (this._commandId != value || !this.IsPropDirty("CommandId"))
					this.MarkPropDirty("CommandId");
				this._commandId = value;
			}
		}
		#endregion //CommandId

		#region ArgumentsList
		private RVToolCommandArgumentCollection _argumentsList;
		[Description("")]
		[Category("Behavior")]
		[RVEditor("RVToolCommandArgumentCollectionEditor")]
		[DisplayName("ArgumentsList")]
		public RVToolCommandArgumentCollection ArgumentsList
		{
			get
			{
				// The collection is created on first read, and this path bypasses the setter, so
				// it does not itself call MarkPropDirty.
				if (this._argumentsList == null)
				{
					this._argumentsList = new RVToolCommandArgumentCollection(this, "ArgumentsList");
				}
				return _argumentsList;
			}
			set
			{
				// Set property dirty only if the value has actually changed
				if (this._argumentsList != value || !this.IsPropDirty("ArgumentsList"))
					this.MarkPropDirty("ArgumentsList");
				this._argumentsList = value;
			}
		}
		#endregion //ArgumentsList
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

			// Reads the field, not the property, so a lookup never creates an empty argument
			// collection.
			if (this._argumentsList != null && this._argumentsList.HasName(name))
				return this._argumentsList.FindByName(name);

			return null;
		}
		#endregion //FindByName

		#region Base Overrides

		#region SerializeCore
		internal override void SerializeCore(RendererSerializer ser)
		{
			// Each key written below uses the same camel-case name that ToInner and FromInner use
			// for the inner object.
			base.SerializeCore(ser);

			// Set various properties and collections for renderer with current values, but only for those properties that are dirty.

			// CommandId starts here
			if (this.IsPropDirty("CommandId"))
			{
				ser.AddStringProp("commandId", this._commandId);
			}
			// CommandId ends here

			// ArgumentsList starts here
			if (this.IsPropDirty("ArgumentsList"))
			{
				var val = this._argumentsList;
				ser.AddCollectionProp("argumentsList", val);
			}
			// ArgumentsList ends here
		}
		#endregion //SerializeCore
		#endregion //Base Overrides

		protected internal override void ToInner(BaseRendererControl control, object inner)
		{
			base.ToInner(control, inner);
			// Only the command id is pushed here; the argument list is not written to the inner
			// object.
			if (this.IsPropDirty("CommandId"))
				this.SetInner("commandId", inner, this._commandId);
		}

		protected internal override void FromInner(BaseRendererControl control, object inner)
		{
			base.FromInner(control, inner);
			// Parent notification is off while the setters run, but the setters still mark both
			// properties dirty.
			this.SuppressParentNotify = true;

			this.CommandId = (string)this.GetInner("commandId", inner);
			// A new collection is filled from the inner argumentsList, with the factory creating
			// one argument per item, and it replaces whatever list was there.
			this.ArgumentsList = (RVToolCommandArgumentCollection)this.FromInternalCollection<RVToolCommandArgument>(new RVToolCommandArgumentCollection(this, "ArgumentsList"), control, this.GetInner("argumentsList", inner), () => new RVToolCommandArgument());

			this.SuppressParentNotify = false;
		}
	}
}
