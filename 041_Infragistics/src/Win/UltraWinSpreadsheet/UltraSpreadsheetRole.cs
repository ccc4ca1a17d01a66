using System.ComponentModel;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinSpreadsheet;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// Component Role for supporting AppStyle on the spreadsheet.
	/// </summary>
	public class UltraSpreadsheetRole : ComponentRole
	{
		#region Private Members
		internal const string ULTRASPREADSHEET_ROLE_NAME = "UltraSpreadsheet";

		// Caches the role names array returned by GetRoleNames.
		private string[] cachedRoleNames;

		private UltraSpreadsheet spreadsheet;
		#endregion Private Members


		/// <summary>
		/// An ultrawinspreadsheet component role for supporting AppStyle.
		/// </summary>
		/// <param name="spreadsheet">The control with this role.</param>
		public UltraSpreadsheetRole(UltraSpreadsheet spreadsheet) : 
			base(spreadsheet, ULTRASPREADSHEET_ROLE_NAME)
		{
			this.spreadsheet = spreadsheet;
			// Size of the style property cache this role uses; it should match the number of
			// cached role properties.
			this.PropertiesCacheCount = 83;
		}

		#region Public Properties
		/// <summary>
		/// The attached UltraSpreadsheet control
		/// </summary>
		public UltraSpreadsheet Spreadsheet
		{
			get { return this.spreadsheet; }
		}
		#endregion // Public Properties

		#region Protected Methods
		// Returns this role's role names used by the Style system to cache a Style's Properties array.
		protected override string[] GetRoleNames( )
		{
			// Built once on first use and reused for every later call.
			if ( this.cachedRoleNames == null )
				cachedRoleNames = StyleUtils.GetSortedRoleNamesForCaching( );

			return cachedRoleNames;
		}

		/// <summary>
		/// On a style change, cached values are cleared first, then font metrics, and only then are
		/// the child elements rebuilt, so the new layout uses the new metrics.
		/// </summary>
		protected override void OnStyleChanged()
		{
			StyleUtils.DirtyCachedPropertyVals( spreadsheet );

			this.spreadsheet.DirtyFontMetrics();

			this.Spreadsheet.SafeDirtyChildElements( true );
		}

		protected override ISynchronizeInvoke SynchronizingObject
		{
			// Style change notifications are marshalled onto the control's UI thread.
			get { return this.spreadsheet; }
		}
		#endregion // Protected Methods
	}
}
