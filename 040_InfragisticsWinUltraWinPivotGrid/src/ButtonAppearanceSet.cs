using System.ComponentModel;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;
using System;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>
	/// Appearance set for buttons. Like the header set, it exposes HotTrackingDirect as
	/// HotTracking.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[Serializable]
	public class ButtonAppearanceSet : AppearanceSetBase
	{
		#region Constructor

		public ButtonAppearanceSet()
			: base()
		{
		}

		#endregion //Constructor

		#region HotTracking

		/// <summary>
		/// Returns or sets the appearance used when the mouse cursor passes over the button.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="HotTracking"/> property is used to determine the appearance used for a item when the button has the mouse cursor over the element.</para>
		/// </remarks>
		/// <seealso cref="HotTracking"/>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="ButtonAppearanceSet"/>
		[LocalizedDescription("LD_HeaderAppearanceSet_HotTracking")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase HotTracking
		{
			// Reads and writes the HotTrackingDirect slot shared by every hot-tracking alias.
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
		/// <seealso cref="ButtonAppearanceSet.ResetHotTracking"/>
		protected bool ShouldSerializeHotTracking()
		{
			return this.ShouldSerialize(State.HotTrackingDirect);
		}

		/// <summary>
		/// Resets the HotTracking member.
		/// </summary>
		/// <seealso cref="HotTracking"/>
		/// <seealso cref="ButtonAppearanceSet.ShouldSerializeHotTracking"/>
		protected void ResetHotTracking()
		{
			this.Reset(State.HotTrackingDirect);
		}

		/// <summary>
		/// Keeps the ToString output consistent with the HotTracking property name.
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
