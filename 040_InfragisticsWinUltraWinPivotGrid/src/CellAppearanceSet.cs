using System.ComponentModel;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;
using System;
using System.Security.Permissions;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>
	/// Cell appearance set. Unlike the header sets, it keeps the direct and indirect hot-tracking
	/// states separate and exposes them under their enum names, so GetPropertyName is not
	/// overridden.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[Serializable]
	public class CellAppearanceSet : AppearanceSetBase
	{
		#region Constructor

		public CellAppearanceSet()
			: base()
		{
		}

		#endregion //Constructor

		#region Active

		/// <summary>
		/// Returns or sets the appearance used for an active cell.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="Active"/> property is used to determine the appearance used for the active cell.</para>
		/// </remarks>
		/// <seealso cref="Active"/>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="HotTrackingDirect"/>
		/// <seealso cref="Selected"/>
		[LocalizedDescription("LD_GridItemAppearanceSet_Active")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase Active
		{
			// The active cell's appearance lives in the State.Active slot. Setting the same
			// instance again raises no notification.
			get
			{
				return this[State.Active];
			}
			set
			{
				this[State.Active] = value;
			}
		}

		/// <summary>
		/// Returns true if the Active member is modified.
		/// </summary>
		/// <seealso cref="Active"/>
		/// <seealso cref="CellAppearanceSet.ResetActive"/>
		protected bool ShouldSerializeActive()
		{
			return this.ShouldSerialize(State.Active);
		}

		/// <summary>
		/// Resets the Active member.
		/// </summary>
		/// <seealso cref="Active"/>
		/// <seealso cref="CellAppearanceSet.ShouldSerializeActive"/>
		protected void ResetActive()
		{
			this.Reset(State.Active);
		}

		#endregion // Active

		#region Selected

		/// <summary>
		/// Returns or sets the appearance used for a selected cell.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="Selected"/> property is used to determine the appearance used for a selected cell.</para>
		/// </remarks>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="HotTrackingDirect"/>
		[LocalizedDescription("LD_GridItemAppearanceSet_Selected")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase Selected
		{
			get
			{
				return this[State.Selected];
			}
			set
			{
				this[State.Selected] = value;
			}
		}

		/// <summary>
		/// Returns true if the Selected member is modified.
		/// </summary>
		/// <seealso cref="Selected"/>
		/// <seealso cref="CellAppearanceSet.ResetSelected"/>
		protected bool ShouldSerializeSelected()
		{
			return this.ShouldSerialize(State.Selected);
		}

		/// <summary>
		/// Resets the Selected member.
		/// </summary>
		/// <seealso cref="Selected"/>
		/// <seealso cref="CellAppearanceSet.ShouldSerializeSelected"/>
		protected void ResetSelected()
		{
			this.Reset(State.Selected);
		}

		#endregion // Selected

		#region HotTrackingDirect

		/// <summary>
		/// Returns or sets the appearance used when the mouse cursor passes over the cell.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="HotTrackingDirect"/> property is used to determine the appearance used for a item when the mouse cursor passes over a cell.</para>
		/// </remarks>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="Selected"/>
		/// <seealso cref="CellAppearanceSet"/>
		/// <seealso cref="CellAppearanceSet.HotTrackingDirect"/>
		/// <seealso cref="HotTrackingIndirect"/>
		[LocalizedDescription("LD_HeaderAppearanceSet_HotTrackingDirect")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase HotTrackingDirect
		{
			// Used for the cell directly under the mouse cursor.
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
		/// Returns true if the HotTrackingDirect member is modified.
		/// </summary>
		/// <seealso cref="HotTrackingDirect"/>
		/// <seealso cref="CellAppearanceSet.ResetHotTrackingDirect"/>
		protected bool ShouldSerializeHotTrackingDirect()
		{
			return this.ShouldSerialize(State.HotTrackingDirect);
		}

		/// <summary>
		/// Resets the HotTrackingDirect member.
		/// </summary>
		/// <seealso cref="HotTrackingDirect"/>
		/// <seealso cref="CellAppearanceSet.ShouldSerializeHotTrackingDirect"/>
		protected void ResetHotTrackingDirect()
		{
			this.Reset(State.HotTrackingDirect);
		}

		#endregion // HotTrackingDirect

		#region HotTrackingIndirect

		/// <summary>
		/// Returns or sets the appearance used when the mouse cursor passes over a cell that is part of the highlight linked to either the row or column in which the mouse curso is situated.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="HotTrackingIndirect"/> property is used to determine the appearance used for a item when the mouse cursor passes over a cell that is part of the highlight link to either the row or column in which the mouse curso is situated.</para>
		/// </remarks>
		/// <seealso cref="HotTrackingIndirect"/>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="Selected"/>
		/// <seealso cref="CellAppearanceSet.HotTrackingDirect"/>
		/// <seealso cref="CellAppearanceSet"/>
		[LocalizedDescription("LD_HeaderAppearanceSet_HotTrackingIndirect")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase HotTrackingIndirect
		{
			// Used for cells highlighted because they share the hovered cell's row or column. It
			// is stored apart from HotTrackingDirect.
			get
			{
				return this[State.HotTrackingIndirect];
			}
			set
			{
				this[State.HotTrackingIndirect] = value;
			}
		}

		/// <summary>
		/// Returns true if the HotTrackingIndirect member is modified.
		/// </summary>
		/// <seealso cref="HotTrackingIndirect"/>
		/// <seealso cref="CellAppearanceSet.ResetHotTrackingIndirect"/>
		protected bool ShouldSerializeHotTrackingIndirect()
		{
			return this.ShouldSerialize(State.HotTrackingIndirect);
		}

		/// <summary>
		/// Resets the HotTrackingIndirect member.
		/// </summary>
		/// <seealso cref="HotTrackingIndirect"/>
		/// <seealso cref="CellAppearanceSet.ShouldSerializeHotTrackingIndirect"/>
		protected void ResetHotTrackingIndirect()
		{
			this.Reset(State.HotTrackingIndirect);
		}
		#endregion //HotTrackingIndirect
	}
}
