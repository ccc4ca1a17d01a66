using Infragistics.Portable.Base;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Runtime;
using Infragistics.Shared;
using System.ComponentModel.Design;
using Infragistics.Collections;
using System.Drawing.Design;
using Infragistics.Documents.Excel;
using System.Drawing;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Documents.Excel.Sorting;
using Infragistics.Documents.Excel.Filtering;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// Contains information about a cell at a certain location.
	/// <seealso cref="UltraSpreadsheet.HitTest(global::System.Drawing.Point)"/>
	/// </summary>

	public class SpreadsheetCellHitTestResult : SpreadsheetHitTestResult
	{
		#region Constructor

		/// <summary>
		/// The base constructor stores the core result and registers this object as its external
		/// wrapper.
		/// </summary>
		internal SpreadsheetCellHitTestResult(global::Infragistics.Controls.Grids.Core.SpreadsheetCellHitTestResult impl)
			: base( impl )
		{

		}

		#endregion //Constructor

		#region Cell

		/// <summary>
		/// Gets the <see cref="UltraWinSpreadsheet.SpreadsheetCell"/> that is at the test location.
		/// </summary>
		public global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell Cell
		{
			get
			{
				// Builds a new struct wrapper on every read. It carries only the core cell, so
				// repeated reads compare equal while the core cell is unchanged.
				return new global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell( this.Implementation.Cell );
			}
		}

		#endregion //Cell

		#region Implementation

		/// <summary>
		/// The cast holds because the only constructor accepts the core cell hit-test type.
		/// </summary>
		internal new global::Infragistics.Controls.Grids.Core.SpreadsheetCellHitTestResult Implementation { get { return (global::Infragistics.Controls.Grids.Core.SpreadsheetCellHitTestResult)this._implementation; } }

		#endregion //Implementation

		#region Pane

		/// <summary>
		/// Gets the <see cref="UltraWinSpreadsheet.SpreadsheetPane"/> that is at the test location.
		/// </summary>
		public global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetPane Pane
		{
			// Maps the core pane to its registered public wrapper. The cast assumes that wrapper
			// is a SpreadsheetPane.
			get { return (global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetPane)WidgetUtilities.ToExternalObject( this.Implementation.Pane ); }
		}

		#endregion //Pane

		#region Methods

		#region Reset

		/// <summary>
		/// Resets all properties of this instance.
		/// </summary>
		public override void Reset()
		{
			base.Reset();
		}

		#endregion // Reset

		#endregion //Methods
	}
}
