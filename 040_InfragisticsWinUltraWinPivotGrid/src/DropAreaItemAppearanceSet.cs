using System.ComponentModel;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;
using System;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>
	/// Appearance set for items inside a drop area. HotTracking maps to the HotTrackingDirect slot,
	/// as in the header and button sets.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[Serializable]
	public class DropAreaItemAppearanceSet : AppearanceSetBase
	{
		#region Constructor

		public DropAreaItemAppearanceSet()
			: base()
		{
		}

		#endregion //Constructor

		#region HotTracking

		/// <summary>
		/// Returns or sets the appearance used when the mouse cursor passes over the drop area item.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="HotTracking"/> property is used to determine the appearance used for a item when the drop area item has the mouse cursor over the element.</para>
		/// </remarks>
		/// <seealso cref="HotTracking"/>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="DropAreaItemAppearanceSet"/>
		[LocalizedDescription("LD_HeaderAppearanceSet_HotTracking")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase HotTracking
		{
			// Reads and writes the HotTrackingDirect slot, so the set has no separate HotTracking
			// state.
			get
			{
				return this[State.HotTrackingDirect];
			}
			set
			{
				this[State.HotTrackingDirect] = value;
			}
		}

		/// <summary>
		/// Returns true if the HotTracking member is modified.
		/// </summary>
		/// <seealso cref="HotTracking"/>
		/// <seealso cref="DropAreaItemAppearanceSet.ResetHotTracking"/>
		protected bool ShouldSerializeHotTracking()
		{
			return this.ShouldSerialize(State.HotTrackingDirect);
		}

		/// <summary>
		/// Resets the HotTracking member.
		/// </summary>
		/// <seealso cref="HotTracking"/>
		/// <seealso cref="DropAreaItemAppearanceSet.ShouldSerializeHotTracking"/>
		protected void ResetHotTracking()
		{
			this.Reset(State.HotTrackingDirect);
		}

		/// <summary>
		/// Reports the HotTrackingDirect state as HotTracking in ToString to match the property
		/// name.
		/// </summary>
		internal override string GetPropertyName(State state)
		{
			if (state == State.HotTrackingDirect)
				return "HotTracking";

			return base.GetPropertyName(state);
		}

		#endregion // HotTracking
	}
}
