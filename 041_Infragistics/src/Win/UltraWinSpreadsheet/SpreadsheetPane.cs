using System;
using Infragistics.Portable.Base;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Runtime;
using Infragistics.Shared;
using System.ComponentModel;
using System.ComponentModel.Design;
using Infragistics.Collections;
using System.Drawing.Design;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Documents.Excel.Sorting;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	#region SpreadsheetPane Class

	/// <summary>
	/// Represents a set of rows and columns in a <see cref="UltraSpreadsheet"/> that are organized in scroll regions.
	/// </summary>
	/// <seealso cref="UltraSpreadsheet.ActivePane"/>
	/// <seealso cref="UltraSpreadsheet.Panes"/>
	public class SpreadsheetPane : SubObjectBase, IWidgetExternalObject
	{
		#region Fields

		internal readonly global::Infragistics.Controls.Grids.Core.SpreadsheetPane _implementation;

		private SpreadsheetRowScrollRegion _hookedRowScrollRegion;
		private SpreadsheetColumnScrollRegion _hookedColumnScrollRegion;

		#endregion //Fields

		#region Constructor

		internal SpreadsheetPane(global::Infragistics.Controls.Grids.Core.SpreadsheetPane impl)
		{
			_implementation = impl;
			// Registered first, so lookups from the core pane reach this wrapper.
			impl.ExternalObject = this;

			// The core pane is used through INotifyPropertyChanged. Its events are re-raised as
			// SubObjectPropChanged notifications by the handler below.
			System.ComponentModel.INotifyPropertyChanged inpc = _implementation;
			if (inpc != null)
				inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);

			// Must run after _implementation is assigned, because it reads the region properties
			// through Implementation.
			this.OnCreateImplementation();
		}

		#endregion //Constructor

		#region Methods

		#region Internal Methods

		private void OnCreateImplementation()
		{
			// Re-raises a change inside a scroll region as a change of the matching pane property,
			// passing the region's change along as nested info. The hooks attach to the region
			// wrappers returned at this moment and move when a region is replaced.
			this.HookRowScrollRegion();
			this.HookColumnScrollRegion();
		}

		private void HookRowScrollRegion()
		{
			if (_hookedRowScrollRegion != null)
				_hookedRowScrollRegion.SubObjectPropChanged -= this.OnRowScrollRegion_SubObjectPropChanged;
			_hookedRowScrollRegion = this.RowScrollRegion;
			_hookedRowScrollRegion.SubObjectPropChanged += this.OnRowScrollRegion_SubObjectPropChanged;
		}

		private void HookColumnScrollRegion()
		{
			if (_hookedColumnScrollRegion != null)
				_hookedColumnScrollRegion.SubObjectPropChanged -= this.OnColumnScrollRegion_SubObjectPropChanged;
			_hookedColumnScrollRegion = this.ColumnScrollRegion;
			_hookedColumnScrollRegion.SubObjectPropChanged += this.OnColumnScrollRegion_SubObjectPropChanged;
		}

		private void OnRowScrollRegion_SubObjectPropChanged(PropChangeInfo e)
		{
			this.NotifyPropChange( PropertyIds.RowScrollRegion, e );
		}

		private void OnColumnScrollRegion_SubObjectPropChanged(PropChangeInfo e)
		{
			this.NotifyPropChange( PropertyIds.ColumnScrollRegion, e );
		}

		private void OnImplementation_PropertyChangedImpl(Object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// A null or empty property name is dropped, not forwarded.
			if (!String.IsNullOrEmpty(e.PropertyName))
			{
				// Names must match the core property names exactly; any other name is ignored.
				switch (e.PropertyName)
				{
					case "ColumnScrollRegion":
						this.HookColumnScrollRegion();
						this.NotifyPropChange( PropertyIds.ColumnScrollRegion );
						break;

					case "RowScrollRegion":
						this.HookRowScrollRegion();
						this.NotifyPropChange( PropertyIds.RowScrollRegion );
						break;

					case "Selection":
						this.NotifyPropChange( PropertyIds.Selection );
						break;

					case "VisibleRange":
						this.NotifyPropChange( PropertyIds.VisibleRange );
						break;

				}
			}
		}

		#endregion //Internal Methods

		#endregion //Methods

		#region Properties

		#region ColumnScrollRegion

		/// <summary>
		/// Gets the <see cref="SpreadsheetColumnScrollRegion"/> that contains the columns in the pane.
		/// </summary>

		public global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetColumnScrollRegion ColumnScrollRegion
		{
			// Uses the same WidgetUtilities.ToExternalObject lookup that OnCreateImplementation
			// relied on when attaching its hook.
			get { return (global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetColumnScrollRegion)WidgetUtilities.ToExternalObject( this.Implementation.ColumnScrollRegion ); }
		}

		#endregion //ColumnScrollRegion

		#region Implementation

		internal global::Infragistics.Controls.Grids.Core.SpreadsheetPane Implementation { get { return this._implementation; } }

		global::System.Object global::Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //Implementation

		#region RowScrollRegion

		/// <summary>
		/// Gets the <see cref="SpreadsheetRowScrollRegion"/> that contains the rows in the pane.
		/// </summary>

		public global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetRowScrollRegion RowScrollRegion
		{
			get { return (global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetRowScrollRegion)WidgetUtilities.ToExternalObject( this.Implementation.RowScrollRegion ); }
		}

		#endregion //RowScrollRegion

		#region Selection

		/// <summary>
		/// Gets an object describing the selection in the current pane.
		/// </summary>

		public global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelection Selection
		{
			get { return (global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelection)WidgetUtilities.ToExternalObject( this.Implementation.Selection ); }
		}

		#endregion //Selection

		#region VisibleRange

		/// <summary>
		/// Gets the range of cells in the pane that are currentlly visible.
		/// </summary>

		public global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCellRange VisibleRange
		{
			// Builds a new wrapper on each read. Listen for the VisibleRange notification to learn
			// when the range changes.
			get { return new SpreadsheetCellRange(this.Implementation.VisibleRange); }
		}

		#endregion //VisibleRange

		#endregion //Properties

			#region Methods

		#region Reset

		/// <summary>
		/// Resets all properties of this instance to their default value.
		/// </summary>
		public virtual void Reset()
		{
		}

		#endregion //Reset

		#region ScrollCellIntoView

		/// <summary>
		/// Scrolls the specified <see cref="SpreadsheetCell"/> into view.
		/// </summary>
		/// <param name="cell">The <see cref="SpreadsheetCell"/> to scroll it's row and column into view.</param>
		public void ScrollCellIntoView(SpreadsheetCell cell)
		{
			this.Implementation.ScrollCellIntoView( cell.Implementation );
		}

		/// <summary>
		/// Scrolls the specified cell into view.
		/// </summary>
		/// <param name="cellAddress">Cell address in standard A1 reference style, including the worksheet name if the address should be on a different worksheet. </param>
		public void ScrollCellIntoView(string cellAddress)
		{
			// The address may name another worksheet, as in Sheet2!A1; parsing is left to the
			// core.
			this.Implementation.ScrollCellIntoView( cellAddress );
		}

		#endregion //ScrollCellIntoView

		#region ScrollColumnIntoView

		/// <summary>
		/// Scrolls the specified column into view.
		/// </summary>
		/// <param name="index">The zero-based index of the column to scrtoll into view.</param>
		public void ScrollColumnIntoView(int index)
		{
			this.Implementation.ScrollColumnIntoView( index );
		}

		#endregion // ScrollColumnIntoView

		#region ScrollRangeIntoView

		/// <summary>
		/// Scrolls the specified range into view.
		/// </summary>
		/// <param name="range">The range to scroll into view.</param>
		public void ScrollRangeIntoView(SpreadsheetCellRange range)
		{
			this.Implementation.ScrollRangeIntoView( range.Implementation );
		}

		/// <summary>
		/// Scrolls the specified range into view.
		/// </summary>
		/// <param name="rangeAddress">Cell range address in standard A1 reference style, including the worksheet name if the address should be on a different worksheet. </param>
		public void ScrollRangeIntoView(string rangeAddress)
		{
			this.Implementation.ScrollRangeIntoView( rangeAddress );
		}

		#endregion //ScrollRangeIntoView

		#region ScrollRowIntoView

		/// <summary>
		/// Scrolls the specified row into view.
		/// </summary>
		/// <param name="index">The zero-based index of the row to scrtoll into view.</param>
		public void ScrollRowIntoView(int index)
		{
			this.Implementation.ScrollRowIntoView( index );
		}

		#endregion // ScrollRowIntoView

		#region OnSubObjectPropChanged
		/// <summary>
		/// Called when one of the sub objects fires the <see cref="SubObjectPropChanged"/>.
		/// </summary>
		/// <param name="propChange">Property change info.</param>
		protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
		{
			// Only defers to the base.
			base.OnSubObjectPropChanged(propChange);
		}
		#endregion //OnSubObjectPropChanged

		#endregion //Methods
    }

	#endregion SpreadsheetPane Class //SpreadsheetPane
}
