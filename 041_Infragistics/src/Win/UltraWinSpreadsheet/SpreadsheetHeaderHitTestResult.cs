using System;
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
	/// Contains information about a row or column header at a specified location.
	/// <seealso cref="UltraSpreadsheet.HitTest(global::System.Drawing.Point)"/>
	/// </summary>

	public class SpreadsheetHeaderHitTestResult : SpreadsheetHitTestResult
	{
		#region Constructor

		internal SpreadsheetHeaderHitTestResult(global::Infragistics.Controls.Grids.Core.SpreadsheetHeaderHitTestResult impl)
			: base( impl )
		{

		}

		#endregion //Constructor

		#region Implementation

		/// <summary>
		/// The cast holds because the only constructor takes the core header hit-test type.
		/// </summary>
		internal new global::Infragistics.Controls.Grids.Core.SpreadsheetHeaderHitTestResult Implementation { get { return (global::Infragistics.Controls.Grids.Core.SpreadsheetHeaderHitTestResult)this._implementation; } }

		#endregion //Implementation

		#region Index

		/// <summary>
		/// Gets the zero-based index of the row or column at the hit test location.
		/// </summary>
		public int Index
		{
			get
			{
				// The same index serves both rows and columns; the ScrollRegion type tells which
				// one was hit.
				return this.Implementation.Index;
			}
		}

		#endregion //Index

		#region ScrollRegion

		/// <summary>
		/// Gets the <see cref="UltraWinSpreadsheet.SpreadsheetScrollRegion"/> that thie column or row belongs to.
		/// </summary>
		public global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetScrollRegion ScrollRegion
		{
			// Maps the core region to its registered wrapper. It is typed as the abstract base, so
			// callers test for the row or column subclass.
			get { return (global::Infragistics.Win.UltraWinSpreadsheet.SpreadsheetScrollRegion)WidgetUtilities.ToExternalObject( this.Implementation.ScrollRegion ); }
		}

		#endregion //ScrollRegion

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
