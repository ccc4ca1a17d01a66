/*
 * Holds four boolean flags and a list of strings behind plain get/set properties; nothing is
 * validated or derived, so the object only carries whatever a caller assigns.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006
{
	#region CT_Sqref

	internal class CT_Sqref
	{
		#region Member Variables

		private bool editedField;

		private bool splitField;

		private bool adjustedField;

		private bool adjustField;

		/// <summary>
		/// Stays null after construction because the empty constructor creates no list, so a caller
		/// must assign one before adding strings through Text.
		/// </summary>
		private List<string> textField;

		#endregion //Member Variables

		#region Constructor

		public CT_Sqref()
		{
		}

		#endregion //Constructor

		#region Properties

		#region PUBLIC

		#region Edited

		public bool Edited
		{
			get { return editedField; }
			set { editedField = value; }
		}

		#endregion //Edited

		#region Split

		public bool Split
		{
			get { return splitField; }
			set { splitField = value; }
		}

		#endregion //Split

		#region Adjusted

		public bool Adjusted
		{
			get { return adjustedField; }
			set { adjustedField = value; }
		}

		#endregion //Adjusted

		#region Adjust

		public bool Adjust
		{
			get { return adjustField; }
			set { adjustField = value; }
		}

		#endregion //Adjust

		#region Text

		/// <summary>
		/// The setter keeps the caller's list reference rather than a copy, so later changes
		/// through either reference show up in both.
		/// </summary>
		public List<string> Text
		{
			get { return textField; }
			set { textField = value;}
		}

		#endregion //Text

		#endregion //PUBLIC

		#endregion //Properties

	}

	#endregion //CT_Sqref
}
