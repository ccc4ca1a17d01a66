using System.ComponentModel;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;
using System;
using System.Security.Permissions;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>
	/// Appearance set for headers. It exposes the HotTrackingDirect state under the property name
	/// HotTracking.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[Serializable]
	public class HeaderAppearanceSet : AppearanceSetBase
	{
		#region Constructor

		public HeaderAppearanceSet()
			: base()
		{
		}

		#endregion //Constructor

		#region HotTracking

		/// <summary>
		/// Returns or sets the appearance used when the mouse cursor passes over the column header.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="HotTracking"/> property is used to determine the appearance used for a item when the column header has the mouse cursor over the element.</para>
		/// </remarks>
		/// <seealso cref="HotTracking"/>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="HeaderAppearanceSet"/>
		[LocalizedDescription("LD_HeaderAppearanceSet_HotTracking")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase HotTracking
		{
			// HotTracking is stored in the HotTrackingDirect slot. Serialization entries still use
			// the enum name, while ToString shows HotTracking.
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
		/// <seealso cref="HeaderAppearanceSet.ResetHotTracking"/>
		protected bool ShouldSerializeHotTracking()
		{
			return this.ShouldSerialize(State.HotTrackingDirect);
		}

		/// <summary>
		/// Resets the HotTracking member.
		/// </summary>
		/// <seealso cref="HotTracking"/>
		/// <seealso cref="HeaderAppearanceSet.ShouldSerializeHotTracking"/>
		protected void ResetHotTracking()
		{
			this.Reset(State.HotTrackingDirect);
		}

		/// <summary>
		/// Makes ToString list this state under the public property name rather than the enum name.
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
