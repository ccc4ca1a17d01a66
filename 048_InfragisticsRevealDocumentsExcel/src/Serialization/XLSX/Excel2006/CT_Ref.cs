/*
 * Holds three boolean flags and one string behind plain get/set properties with no checks, so a
 * caller can store any value, null included, and read it back unchanged.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006
{
	#region CT_Ref

	internal class CT_Ref
	{

		#region Member Variables

		/// <summary>
		/// Every flag starts false and Value starts null; nothing in the class sets them until a
		/// caller does.
		/// </summary>
		private bool editedField;

		private bool adjustedField;

		private bool adjustField;

		private string valueField;

		#endregion //Member Variables

		#region Properties

		#region PUBLIC

		#region Edited

		public bool Edited
		{
			get { return editedField; }
			set { editedField = value; }
		}

		#endregion //Edited
		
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

		#region Value

		public string Value
		{
			get { return valueField; }
			set { valueField = value; }
		}

		#endregion //Value

		#endregion //PUBLIC

		#endregion //Properties
	}

	#endregion //CT_Ref
}
