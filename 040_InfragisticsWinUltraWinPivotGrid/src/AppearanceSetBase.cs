using System.Runtime.Serialization;
using System.ComponentModel;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using System;
using System.Collections.Generic;
using System.Text;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Shared.Serialization;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>
	/// Base for the per-state appearance sets. Each State enum value owns one slot, so the enum
	/// values must run contiguously from zero.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[Serializable]
	public class AppearanceSetBase : SubObjectBase, ISerializable
	{
		#region Members

		/// <summary>
		/// Indexed by (int)State. The array is created lazily, and each slot stays null until that
		/// state is first read, written or copied.
		/// </summary>
		private AppearanceHolder[] appearanceHolders;
		private SubObjectPropChangeEventHandler appearanceChangedHandler;

		#endregion // Members

		#region Constructor

		internal AppearanceSetBase()
		{
		}

		#endregion // Constructor

		#region Normal

		/// <summary>
		/// Returns or sets the appearance used when a cell is in its normal state.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="Normal"/> property is used to determine the appearance used for an item when it is in its normal state unless another state is active for the item, in which case the appearance associated with that state is used.</para>
		/// </remarks>
		/// <seealso cref="Normal"/>
		/// <seealso cref="Updating"/>
		[LocalizedDescription("LD_AppearanceSetBase_Normal")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase Normal
		{
			get
			{
				return this[State.Normal];
			}
			set
			{
				this[State.Normal] = value;
			}
		}

		/// <summary>
		/// Returns true if the Normal member is modified.
		/// </summary>
		/// <seealso cref="Normal"/>
		/// <seealso cref="AppearanceSetBase.ResetNormal"/>
		protected bool ShouldSerializeNormal()
		{
			return this.ShouldSerialize(State.Normal);
		}

		/// <summary>
		/// Resets the Normal member.
		/// </summary>
		/// <seealso cref="Normal"/>
		/// <seealso cref="AppearanceSetBase.ShouldSerializeNormal"/>
		protected void ResetNormal()
		{
			this.Reset(State.Normal);
		}

		#endregion // Normal

		#region Updating

		/// <summary>
		/// Returns or sets the appearance used when a cell is updating values.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="Updating"/> property is used to determine the appearance used for an item when it is being updated. By default the updating cell will have the same appearance as in its <see cref="Normal"/> state.</para>
		/// </remarks>
		/// <seealso cref="Updating"/>
		/// <seealso cref="Normal"/>
		[LocalizedDescription("LD_AppearanceSetBase_Updating")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase Updating
		{
			get
			{
				return this[State.Updating];
			}
			set
			{
				this[State.Updating] = value;
			}
		}

		/// <summary>
		/// Returns true if the Updating member is modified.
		/// </summary>
		/// <seealso cref="Updating"/>
		/// <seealso cref="AppearanceSetBase.ResetUpdating"/>
		protected bool ShouldSerializeUpdating()
		{
			return this.ShouldSerialize(State.Updating);
		}

		/// <summary>
		/// Resets the Updating member.
		/// </summary>
		/// <seealso cref="Updating"/>
		/// <seealso cref="AppearanceSetBase.ShouldSerializeUpdating"/>
		protected void ResetUpdating()
		{
			this.Reset(State.Updating);
		}

		#endregion // Updating

		#region AppearanceChangedHandler

		/// <summary>
		/// The handler is created once and cached, so the same delegate instance can later be
		/// unsubscribed with -=.
		/// </summary>
		internal SubObjectPropChangeEventHandler AppearanceChangedHandler
		{
			get
			{
				if (null == this.appearanceChangedHandler)
					this.appearanceChangedHandler = new SubObjectPropChangeEventHandler(this.OnAppearanceChanged);

				return this.appearanceChangedHandler;
			}
		}

		#endregion //AppearanceChangedHandler

		/// <summary>
		/// Reading a state creates its holder on demand and subscribes to it, so even a getter
		/// allocates.
		/// </summary>
		internal AppearanceBase this[State state]
		{
			get
			{
				// The array length comes from the number of State values. A State whose value is
				// not below that count would index out of range.
				this.CreateAppearanceHolderArray();

				int	index = (int)state;

				if (null == this.appearanceHolders[index])
				{
					this.appearanceHolders[index] = new AppearanceHolder();
					this.appearanceHolders[index].SubObjectPropChanged += this.AppearanceChangedHandler;
				}

				AppearanceBase appearance = this.appearanceHolders[index].Appearance;
				return appearance;
			}
			set
			{
				this.CreateAppearanceHolderArray();
				int	index = (int)state;

				// Assigning the appearance that is already set returns early, so no
				// property-change notification is raised.
				if (this.appearanceHolders[index] != null &&
					this.appearanceHolders[index].HasAppearance &&
					this.appearanceHolders[index].RootAppearance == value)
				{
					return;
				}

				// The old holder is unsubscribed before its appearance is replaced. A new holder
				// is created only when the slot is empty.
				if (null != this.appearanceHolders[index])
					this.appearanceHolders[index].SubObjectPropChanged -= this.AppearanceChangedHandler;
				else
					this.appearanceHolders[index] = new AppearanceHolder();

				this.appearanceHolders[index].Appearance = value;
				this.appearanceHolders[index].SubObjectPropChanged += this.AppearanceChangedHandler;

				PropertyIds propId = FromState(state);
				this.NotifyPropChange(propId);
			}
		}

		private void CreateAppearanceHolderArray()
		{
			if (null == this.appearanceHolders)
			{
				int count = System.Enum.GetValues(typeof(State)).Length;

				this.appearanceHolders = new AppearanceHolder[count];
			}
		}

		/// <summary>
		/// True if at least one state holds an appearance that reports itself as changed. This
		/// drives designer serialization and ToString.
		/// </summary>
		internal bool ShouldSerialize()
		{
			// go through the list of states and serialize preoperties that are not null
			System.Array enumValues = System.Enum.GetValues(typeof(State));

			foreach (object enumValue in enumValues)
			{
				State state = (State)enumValue;
				if (this.ShouldSerialize(state))
					return true;
			}

			return false;
		}

		internal bool ShouldSerialize(State state)
		{
			AppearanceHolder holder = null;
			return this.ShouldSerialize(state, out holder);
		}

		/// <summary>
		/// Checks only existing holders and never creates one, so an unread state reports false
		/// without allocating.
		/// </summary>
		private bool ShouldSerialize(State state, out AppearanceHolder holder)
		{
			int	index = (int)state;
			holder = this.appearanceHolders != null ? this.appearanceHolders[index] : null;
			return null != holder && 
				   holder.HasAppearance && 
				   holder.RootAppearance.ShouldSerialize();
		}

		internal void Reset()
		{
			// go through the list of states and reset properties that are not null
			System.Array enumValues = System.Enum.GetValues(typeof(State));

			foreach (object enumValue in enumValues)
			{
				State state = (State)enumValue;
				this.Reset(state);
			}

		}

		/// <summary>
		/// Resets only appearances that report changes. An empty or unchanged slot is left as it
		/// is.
		/// </summary>
		internal virtual void Reset(State state)
		{
			AppearanceHolder holder = null;
			if (this.ShouldSerialize(state, out holder))
				holder.RootAppearance.Reset();
		}

		/// <summary>
		/// Maps the changing appearance back to its state and forwards the change under that
		/// state's property id. Changes from an unmatched source are dropped.
		/// </summary>
		private void OnAppearanceChanged(PropChangeInfo propChange)
		{
			if (this.appearanceHolders == null)
				return;

			object source = propChange.Source;
			PropertyIds propId = PropertyIds.None;

			int	stateCount = System.Enum.GetValues(typeof(State)).Length;

			for (int index = 0; index < stateCount; index++)
			{
				// This goes through the indexer, so every state's holder is created while
				// searching.
				AppearanceBase app = this[(State)index];
				if (app == source)
				{
					propId = FromState((State)index);
					break;
				}
			}

			if (propId != PropertyIds.None)
				this.NotifyPropChange(propId, propChange);
		}

		#region ToString

		/// <summary>
		/// Returns a string value that indicates which appearances have been set and are being serialized.
		/// </summary>
		/// <remarks>
		/// <para class="body">This method is used internally by the property grid for displaying the state of the <b>AppearanceSet</b> and it has no value if used outside of the property grid.</para>
		/// </remarks>
		/// <returns>A string with the states that are being serialized.</returns>
		public override string ToString()
		{
			// Returns an empty string when nothing is serialized, so the property grid shows a
			// blank value.
			if (false == this.ShouldSerialize())
				return string.Empty;

			List<string> serializeList = new List<string>();

			System.Array enumValues = System.Enum.GetValues(typeof(State));

			// Names come from GetPropertyName, so subclasses can show an alias. For example, with
			// Normal and Selected set, the result is "[Normal, Selected]" when the list separator
			// is a comma.
			foreach (State state in enumValues)
			{
				System.String stateName = this.GetPropertyName(state);
				if (this.ShouldSerialize(state))
					serializeList.Add(stateName);
			}

			System.Text.StringBuilder builder = new StringBuilder();

			builder.Append("[");

			int count = serializeList.Count;

			for (int i = 0; i < count; i++)
			{
				builder.Append(serializeList[i]);

				if (i < count - 1)
				{
					// The separator follows the current culture's list separator rather than
					// always being a comma.
					builder.Append(PivotGridUtilities.GetListSeparator(null));
					builder.Append(' ');
				}
			}

			builder.Append("]");

			return builder.ToString();
		}

		/// <summary>
		/// Display name for a state. Subclasses override it where a property exposes a state under
		/// a different name.
		/// </summary>
		internal virtual string GetPropertyName(State state)
		{
			return state.ToString();
		}

		#endregion //ToString

		internal void InitializeFrom(AppearanceSetBase source)
		{
			AppearanceSetBase.InitializeFrom(source, this);
		}

		internal static void InitializeFrom(AppearanceSetBase source, AppearanceSetBase destination)
		{
			System.Array enumValues = System.Enum.GetValues(typeof(State));

			foreach (State state in enumValues)
			{
				InitializeFrom(source, destination, state);
			}
		}

		/// <summary>
		/// Copies a state only when the source has a changed appearance for it. States the source
		/// leaves unset keep the destination's current value.
		/// </summary>
		internal static void InitializeFrom(AppearanceSetBase source, AppearanceSetBase destination, State state)
		{
			if (source.ShouldSerialize(state))
			{
				destination.CreateAppearanceHolderArray();

				// Clears the destination's existing appearance through the setter, so listeners
				// are notified before the holder is replaced.
				if (true == destination.ShouldSerialize(state))
					destination[state] = null;

				int index = (int)state;
				// The destination gets a clone of the source holder, so the two sets do not share
				// holder instances. The clone is then subscribed to the destination's handler.
				destination.appearanceHolders[index] = source.appearanceHolders[index].Clone();
				destination.appearanceHolders[index].SubObjectPropChanged += destination.AppearanceChangedHandler;
			}
		}

		/// <summary>
		/// Maps each state to its property id for change notifications. An unrecognized state
		/// raises a debug failure and returns None, which suppresses the notification.
		/// </summary>
		private static PropertyIds FromState(State state)
		{
			switch(state)
			{
				case State.Active:							return PropertyIds.Active;
				case State.Pressed:							return PropertyIds.Pressed;
				case State.Editing:							return PropertyIds.Editing;
				case State.HotTrackingDirect:				return PropertyIds.HotTrackingDirect;
				case State.HotTrackingIndirect:				return PropertyIds.HotTrackingIndirect;
				case State.Selected:						return PropertyIds.Selected;
				case State.HasSelectedCell:					return PropertyIds.HasSelectedCell;
				case State.Expanded:						return PropertyIds.Expanded;
				case State.Updating:						return PropertyIds.Updating;
				case State.DragOver:						return PropertyIds.DragOver;
				case State.Normal:							return PropertyIds.Normal;
				default:
					PivotGridUtilities.DebugFail_UnrecognizedConstant(typeof(State), state.ToString());
					return PropertyIds.None;
			}
		}

		#region ISerializable Members

		/// <summary>
		/// Deserialization constructor. Entries whose names do not parse as a State are skipped, so
		/// unrelated entries in the stream are ignored.
		/// </summary>
		protected AppearanceSetBase(
			SerializationInfo info,
			StreamingContext context)
		{
			SerializationInfoEnumerator enumerator = info.GetEnumerator();
			
			while (enumerator.MoveNext())
			{
				System.Runtime.Serialization.SerializationEntry entry = enumerator.Current;

				State state = State.Normal;
				if (System.Enum.TryParse(entry.Name, out state))
				{
					AppearanceBase appearance = (AppearanceBase)Utils.DeserializeProperty(entry, typeof(AppearanceBase), null);
					this[state] = appearance;
					// Removing the handler first keeps it from being subscribed twice if the
					// appearance was already attached.
					appearance.SubObjectPropChanged -= this.AppearanceChangedHandler;
					appearance.SubObjectPropChanged += this.AppearanceChangedHandler;
				}
			}
		}

		/// <summary>
		/// Writes one entry per changed state, named after the enum member. The deserialization
		/// constructor depends on those names parsing back into a State.
		/// </summary>
		protected virtual void GetObjectData(
			SerializationInfo info,
			StreamingContext context)
		{
			int enumCount = System.Enum.GetValues(typeof(State)).Length;

			// This casts each index straight to State, which assumes the enum values are 0 through
			// count-1.
			for (int index = 0; index < enumCount; index++)
			{
				State state = (State)index;

				if (this.ShouldSerialize(state))
					Utils.SerializeProperty(info, state.ToString(), this[state]);
			}
		}

		void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
		{
			this.GetObjectData(info, context);
		}
		#endregion // ISerializable Members
	}
}
