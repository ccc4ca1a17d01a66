using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_PivotUserEdit Class

	/// <summary>
	/// Represents CT_PivotUserEdit
	/// </summary>	
	internal class CT_PivotUserEdit
	{
		#region Member Variables
		
		/// <summary>
		/// Typed as object, so callers must check the runtime type before using it.
		/// </summary>
		private object itemField;
		
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_PivotUserEdit"/> class.
		/// </summary>
		public CT_PivotUserEdit()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the value of the Item element
		/// </summary>
		public object Item
		{
			get { return this.itemField; }
			set { this.itemField = value; }
		}
	
		#endregion // Properties

	}
    #endregion CT_PivotUserEdit Class
}
