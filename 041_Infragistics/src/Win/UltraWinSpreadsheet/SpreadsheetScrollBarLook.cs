using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Infragistics.Win.UltraWinScrollBar;

namespace Infragistics.Win.UltraWinSpreadsheet
{


	/// <summary>
	/// A <see cref="ScrollBarLook"/> implement to be used for the UltraSpreadsheet control. Uses a custom <see cref="DefaultViewStyle"/> (aka <see cref="ScrollBarViewStyle.Spreadsheet"/>.
	/// </summary>
	[Serializable]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class SpreadsheetScrollBarLook : ScrollBarLook
	{


		/// <summary>
		/// Initairalizes a nw instance of the <see cref="SpreadsheetScrollBarLook"/> class.
		/// </summary>
		/// <param name="appearances"></param>
		public SpreadsheetScrollBarLook(AppearancesCollection appearances) : base(appearances)
		{
			// ViewStyle is set in the constructor so the Spreadsheet style applies from the start,
			// not only when the base falls back to its default.
			this.ViewStyle = this.DefaultViewStyle;
		}

		/// <summary>
		/// The base uses this value as its default, so ViewStyle set to Spreadsheet counts as
		/// unchanged.
		/// </summary>
		protected override ScrollBarViewStyle DefaultViewStyle
		{
			get
			{
				return ScrollBarViewStyle.Spreadsheet;
			}
		}
	}
}
