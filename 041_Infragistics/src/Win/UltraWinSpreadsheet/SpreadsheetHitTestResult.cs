/*
 * Abstract base for hit test wrappers. It holds the core hit test result and links that core
 * object back to this wrapper. Subclasses such as the cell and header results cast the stored
 * object to their own core type.
 */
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
	/// Represents common information about the result of a hit test.
	/// </summary>
	/// <seealso cref="UltraSpreadsheet.HitTest(global::System.Drawing.Point)"/>
	public abstract class SpreadsheetHitTestResult : IWidgetExternalObject
	{
		#region Fields

		/// <summary>
		/// Readonly and set only in the constructor, so the subclass casts always see the core
		/// object passed at construction.
		/// </summary>
		internal readonly global::Infragistics.Controls.Grids.Core.SpreadsheetHitTestResult _implementation;

		#endregion //Fields

		#region Constructor

		internal SpreadsheetHitTestResult(global::Infragistics.Controls.Grids.Core.SpreadsheetHitTestResult impl)
		{
			_implementation = impl;
			// The field is stored before the back-link is set. A null impl throws
			// NullReferenceException at this line, so construction fails.
			impl.ExternalObject = this;
		}

		#endregion //Constructor

		#region Implementation

		internal global::Infragistics.Controls.Grids.Core.SpreadsheetHitTestResult Implementation { get { return this._implementation; } }

		/// <summary>
		/// Exposes the core object through the IWidgetExternalObject interface, matching the
		/// back-link set in the constructor.
		/// </summary>
		global::System.Object global::Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#endregion //Implementation

		#region Methods

		#region Reset

		/// <summary>
		/// Resets all properties of this instance.
		/// </summary>
		public virtual void Reset()
		{
		}

		#endregion // Reset

		#endregion //Methods
	}
}
