/*
 * Column version of the scroll region: its overrides answer the base class's selection queries
 * from the column lists of the active selection, and state that this region is not the row header.
 */
namespace Infragistics.Controls.Grids.Core
{
	using System;
	using System.Collections.Generic;

	internal class SpreadsheetColumnScrollRegion : SpreadsheetScrollRegion
	{
		#region External Object

		internal override Win.UltraWinSpreadsheet.SpreadsheetScrollRegion CreateExternalObject()
		{
			return new Win.UltraWinSpreadsheet.SpreadsheetColumnScrollRegion(this);
		}

		#endregion External Object

		#region Constructor

		internal SpreadsheetColumnScrollRegion()
			: base()
		{
		}

		#endregion // Constructor

		#region Base class overrides

		/// <summary>
		/// With no active selection this returns null, not an empty list. Otherwise it returns the
		/// ranges of wholly selected columns, while GetItemsWithSelection below returns AllColumns.
		/// </summary>
		internal override IList<IntRange> GetFullySelectedItems()
		{
            if (this.ActiveSelection == null)
                return null;
            
            return this.ActiveSelection.SelectedColumns;
		}

        internal override IList<IntRange> GetItemsWithSelection()
		{
            if (this.ActiveSelection == null)
                return null;
            
            return this.ActiveSelection.AllColumns;
		}

        internal override bool IsRowHeader
        {
            get { return false; }
        }



        #endregion // Base class overrides
    }
}
