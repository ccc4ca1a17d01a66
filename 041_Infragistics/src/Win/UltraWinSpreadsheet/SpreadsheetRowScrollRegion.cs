/*
 * Wraps the core row scroll region for the Windows control. The base class stores the core object,
 * links it back to this wrapper and relays its property changes. This class adds only typed
 * constructors and a typed Implementation view.
 */
using Infragistics.Portable.Base;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Runtime;
using Infragistics.Shared;
using Infragistics.Collections;
using System.Drawing.Design;
using System.ComponentModel.Design;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Documents.Excel.Sorting;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// Represents the set of visible rows in a <see cref="SpreadsheetPane"/> that are displayed using vertical scrolling.
	/// </summary>

	public class SpreadsheetRowScrollRegion : SpreadsheetScrollRegion
	{
		#region Constructor

		/// <summary>
		/// Creates a fresh core row region and passes it to the wrapping constructor.
		/// </summary>
		internal SpreadsheetRowScrollRegion()
			: this( new global::Infragistics.Controls.Grids.Core.SpreadsheetRowScrollRegion() )
		{

		}

		internal SpreadsheetRowScrollRegion(global::Infragistics.Controls.Grids.Core.SpreadsheetRowScrollRegion impl)
			: base( impl )
		{

		}

		#endregion //Constructor

		#region Implementation

		/// <summary>
		/// Hides the base property with a cast that cannot fail, because both constructors give the
		/// base a core row region and the base field is readonly.
		/// </summary>
		internal new global::Infragistics.Controls.Grids.Core.SpreadsheetRowScrollRegion Implementation { get { return (global::Infragistics.Controls.Grids.Core.SpreadsheetRowScrollRegion)this._implementation; } }

		#endregion //Implementation

		#region Methods

		#region Reset

		/// <summary>
		/// Resets all properties of this instance.
		/// </summary>
		public override void Reset()
		{
			// The base Reset does the work, so any change there applies here too.
			base.Reset();
		}

		#endregion // Reset

		#endregion //Methods
	}
}
