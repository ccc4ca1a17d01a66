using System;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_PivotEditValue Class

	/// <summary>
	/// Represents CT_PivotEditValue
	/// </summary>	
	internal class CT_PivotEditValue
	{
		#region Member Variables
		
		/// <summary>
		/// The value type is not nullable, so an unassigned instance holds the enum's zero value.
		/// </summary>
		private ST_PivotEditValueType valueTypeField;
		
		/// <summary>
		/// The value is kept as raw text, whatever the value type says.
		/// </summary>
		private string valueField;
		
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_PivotEditValue"/> class.
		/// </summary>
		public CT_PivotEditValue()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the value of the valueType attribute
		/// </summary>
		public ST_PivotEditValueType ValueType
		{
			get { return this.valueTypeField; }
			set { this.valueTypeField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the Value element
		/// </summary>
		public string Value
		{
			get { return this.valueField; }
			set { this.valueField = value; }
		}
	
		#endregion // Properties

	}
    #endregion CT_PivotEditValue Class
}
