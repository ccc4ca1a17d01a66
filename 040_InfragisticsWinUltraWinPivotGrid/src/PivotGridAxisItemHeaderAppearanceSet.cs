using System.ComponentModel;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;
using System;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>
	/// Header appearances for axis items. Adds Selected and HasSelectedCell on top of the
	/// hot-tracking and normal states of HeaderAppearanceSet.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[Serializable]
	public class PivotGridAxisItemHeaderAppearanceSet : HeaderAppearanceSet
	{
		#region Constructor

		public PivotGridAxisItemHeaderAppearanceSet()
			: base()
		{
		}

		#endregion //Constructor
		
		#region Selected

		/// <summary>
		/// Returns or sets the appearance used for a selected item.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="Selected"/> property is used to determine the appearance used for a selected item.</para>
		/// </remarks>
		/// <seealso cref="Selected"/>
		/// <seealso cref="HasSelectedCell"/>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="HeaderAppearanceSet.HotTracking"/>
		[LocalizedDescription("LD_PivotGridAxisItemHeaderAppearanceSet_Selected")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase Selected
		{
			// Stored in the State.Selected slot. This is the same slot the cell appearance set
			// uses, but it lives on a separate instance.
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
		/// <seealso cref="PivotGridAxisItemHeaderAppearanceSet.ResetSelected"/>
		protected bool ShouldSerializeSelected()
		{
			return this.ShouldSerialize(State.Selected);
		}

		/// <summary>
		/// Resets the Selected member.
		/// </summary>
		/// <seealso cref="Selected"/>
		/// <seealso cref="PivotGridAxisItemHeaderAppearanceSet.ShouldSerializeSelected"/>
		protected void ResetSelected()
		{
			this.Reset(State.Selected);
		}

		#endregion // Selected

		#region HasSelectedCell

		/// <summary>
		/// Returns or sets the appearance used when the column contains a selected cell.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="HasSelectedCell"/> property is used to determine the appearance used for a column header when one or more cells in that column are selected.</para>
		/// </remarks>
		/// <seealso cref="Selected"/>
		/// <seealso cref="HasSelectedCell"/>
		/// <seealso cref="AppearanceSetBase.Normal"/>
		/// <seealso cref="HeaderAppearanceSet.HotTracking"/>
		[LocalizedDescription("LD_PivotGridAxisItemHeaderAppearanceSet_HasSelectedCell")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase HasSelectedCell
		{
			// HasSelectedCell applies to a header when a cell in its column is selected. It is a
			// separate state from Selected, so each can be styled independently.
			get
			{
				return this[State.HasSelectedCell];
			}
			set
			{
				this[State.HasSelectedCell] = value;
			}
		}

		/// <summary>
		/// Returns true if the HasSelectedCell member is modified.
		/// </summary>
		/// <seealso cref="HasSelectedCell"/>
		/// <seealso cref="PivotGridAxisItemHeaderAppearanceSet.ResetHasSelectedCell"/>
		protected bool ShouldSerializeHasSelectedCell()
		{
			return this.ShouldSerialize(State.HasSelectedCell);
		}

		/// <summary>
		/// Resets the HasSelectedCell member.
		/// </summary>
		/// <seealso cref="HasSelectedCell"/>
		/// <seealso cref="PivotGridAxisItemHeaderAppearanceSet.ShouldSerializeHasSelectedCell"/>
		protected void ResetHasSelectedCell()
		{
			this.Reset(State.HasSelectedCell);
		}

		#endregion // HasSelectedCell
	}
}
