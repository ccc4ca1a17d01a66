using System;
using System.Collections.Generic;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_PivotEdit Class

	/// <summary>
	/// Represents CT_PivotEdit
	/// </summary>	
	internal class CT_PivotEdit
	{
		#region Member Variables
		
		/// <summary>
		/// This element has only child parts and no attributes of its own.
		/// </summary>
		private CT_PivotUserEdit userEditField;
		
		private List<string> tupleItemsField;
		
		private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_PivotArea pivotAreaField;
		
		private CT_ExtensionList extLstField;
		
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_PivotEdit"/> class.
		/// </summary>
		public CT_PivotEdit()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the values of the <see cref="CT_PivotUserEdit CT_PivotUserEdit"/> instance
		/// </summary>
		public CT_PivotUserEdit UserEdit
		{
			get { return this.userEditField; }
			set { this.userEditField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the <see cref="List&lt;T&gt;"/>
		/// </summary>
		public List<string> TupleItems
		{
			get { return this.tupleItemsField; }
			set { this.tupleItemsField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the values of the <see cref="CT_PivotArea CT_PivotArea"/> instance
		/// </summary>
		public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_PivotArea PivotArea
		{
			get { return this.pivotAreaField; }
			set { this.pivotAreaField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the values of the <see cref="CT_ExtensionList CT_ExtensionList"/> instance
		/// </summary>
		public CT_ExtensionList ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}
	
		#endregion // Properties

		#region AttributeMethods

		#region Read

		/// <summary>
		/// This throws NotSupportedException every time. Callers must not route this element
		/// through the generic attribute read.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
		}

		#endregion Read

		#region Write

		/// <summary>
		/// This throws NotSupportedException every time. Callers must open the element themselves
		/// rather than call this method.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName)
		{
			throw new NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion Write
	
		#endregion AttributeMethods
    }
    #endregion CT_PivotEdit Class
}
