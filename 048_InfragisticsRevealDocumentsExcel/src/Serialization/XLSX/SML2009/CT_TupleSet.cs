/*
 * Represents a tuple set with header and row child lists and two unsigned size attributes,
 * rowCount and columnCount. Read parses the two sizes from the element the read manager is on, and
 * Write opens an element and emits each size that is not null, columnCount before rowCount.
 * Headers and Rows are plain list properties that neither method reads or writes, and no code here
 * checks the counts against the list sizes. Both sizes have a Default constant of 1, which the
 * conversion methods do not apply.
 */
using System;
using System.Globalization;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_TupleSet
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_TupleSet">CT_TupleSet</see> class.
		/// </summary>
        public CT_TupleSet()
        {
        }
		#endregion //Constructor

		#region Properties

		#region Headers

		/// <summary>
		/// Gets or sets the value of 'headers' subelement.
		/// </summary>
        public List<CT_TupleSetHeader> Headers
        {
            get
            {
                return this.headersField;
            }
            set
            {
                this.headersField = value;
            }
        }
		#endregion //Headers

		#region Rows

		/// <summary>
        /// Gets or Sets the value of 'rows' subelement. 
		/// </summary>
        public List<CT_TupleSetRowItem> Rows
        {
            get
            {
                return this.rowsField;
            }
            set
            {
                this.rowsField = value;
            }
        }
		#endregion //Rows

		#region RowCount

		/// <summary>
        /// Gets or Sets the value of 'rowCount' attribute. 
		/// </summary>
        public Nullable<uint> RowCount
        {
            get
            {
                return this.rowCountField;
            }
            set
            {
                this.rowCountField = value;
            }
        }
		#endregion //RowCount

		#region ColumnCount

		/// <summary>
        /// Gets or Sets the value of 'columnCount' attribute. 
		/// </summary>
        public Nullable<uint> ColumnCount
        {
            get
            {
                return this.columnCountField;
            }
            set
            {
                this.columnCountField = value;
            }
        }
		#endregion //ColumnCount
		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Both outputs start null, so an absent size is reported as absent rather than as 1.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<uint> rowCount, out Nullable<uint> columnCount)
        {
			rowCount = null;

			columnCount = null;

			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "rowCount":
						// uint.Parse in the invariant culture: "0" parses to 0, a negative value
						// or one above 4294967295 throws OverflowException, and non-numeric text
						// throws FormatException. Nothing is caught here.
						rowCount = uint.Parse(a.Value, CultureInfo.InvariantCulture);
						break;
                    case "columnCount":
						columnCount = uint.Parse(a.Value, CultureInfo.InvariantCulture);
						break;
                }
			}
        }
		#endregion

		#region Write
		/// <summary>
		/// The element stays open for the caller to add headers and rows and then end it. The
		/// parameter order is columnCount then rowCount, the reverse of Read's out parameters, so
		/// positional calls must follow this signature.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<uint> columnCount = null, Nullable<uint> rowCount = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);
			string attrStr = null;
			string attrName = null;

			// A count of 1 equals its default but is still written, because only null is skipped.
			if (columnCount != null)
			{
				attrName = "columnCount";
				attrStr = columnCount.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (rowCount != null)
			{
				attrName = "rowCount";
				attrStr = rowCount.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		private List<CT_TupleSetHeader> headersField;

		private List<CT_TupleSetRowItem> rowsField;

		private Nullable<uint> rowCountField;

		private Nullable<uint> columnCountField;

		#endregion //Member Variables

		#region Fields

		/// <summary>
		/// Defaults of one row and one column; Read and Write do not apply them.
		/// </summary>
		internal const uint DefaultColumnCount = 1u;
		internal const uint DefaultRowCount = 1u;
		#endregion //Fields
    }
}
