using System.ComponentModel;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;
using System;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>
	/// Appearance set for a whole drop area. It adds only the DragOver state beyond Normal and
	/// Updating.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	[Serializable]
	public class DropAreaAppearanceSet : AppearanceSetBase
	{
		#region Constructor

		public DropAreaAppearanceSet()
			: base()
		{
		}

		#endregion // Constructor

		#region DragOver

		/// <summary>
		/// Returns or sets the appearance used when an item is dragged over a drop area.
		/// </summary>
		/// <remarks>
		/// <para class="body">The <see cref="DragOver"/> property is used to determine the appearance used for a drop area when an item is dragged over that area.</para>
		/// </remarks>
		/// <seealso cref="DragOver"/>
		/// <seealso cref="DropAreaAppearanceSet"/>
		/// <seealso cref="DropAreaAppearanceSet.DragOver"/>
		[LocalizedDescription("LD_DropAreaAppearanceSet_DragOver")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase DragOver
		{
			// Stored in the State.DragOver slot. Changes are reported as PropertyIds.DragOver.
			get
			{
				return this[State.DragOver];
			}
			set
			{
				this[State.DragOver] = value;
			}
		}

		/// <summary>
		/// Returns true if the DragOver member is modified.
		/// </summary>
		/// <seealso cref="DragOver"/>
		/// <seealso cref="DropAreaAppearanceSet.ResetDragOver"/>
		protected bool ShouldSerializeDragOver()
		{
			return this.ShouldSerialize(State.DragOver);
		}

		/// <summary>
		/// Resets the DragOver member.
		/// </summary>
		/// <seealso cref="DragOver"/>
		/// <seealso cref="DropAreaAppearanceSet.ShouldSerializeDragOver"/>
		protected void ResetDragOver()
		{
			this.Reset(State.DragOver);
		}

		#endregion // DragOver
	}
}
