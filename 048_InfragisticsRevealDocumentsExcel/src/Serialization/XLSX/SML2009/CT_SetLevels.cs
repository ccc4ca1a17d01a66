/*
 * Wraps a list of CT_SetLevel items and the count attribute of their containing element. Read
 * picks up count from the element the read manager is on, and Write opens an element and writes
 * count only when a value is given. The SetLevel list itself is neither read nor written here, so
 * its child elements are handled by the caller. Count is stored separately from the list, and
 * nothing in this class keeps it equal to the list's size.
 */
using System;
using System.Globalization;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_SetLevels
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_SetLevels">CT_SetLevels</see> class.
		/// </summary>
        public CT_SetLevels()
        {
        }
		#endregion //Constructor

		#region Properties

		#region SetLevel

		/// <summary>
        /// Gets or Sets the value of 'setLevel' subelement. 
		/// </summary>
        public List<CT_SetLevel> SetLevel
        {
            get
            {
                return this.setLevelField;
            }
            set
            {
                this.setLevelField = value;
            }
        }
		#endregion //SetLevel

		#region Count

		/// <summary>
        /// Gets or Sets the value of 'count' attribute. 
		/// </summary>
        public Nullable<uint> Count
        {
            get
            {
                return this.countField;
            }
            set
            {
                this.countField = value;
            }
        }
		#endregion //Count

		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// count is the only attribute recognised; if it is missing, the output stays null.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<uint> count)
        {
			count = null;

			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "count":
						// Parsed in the invariant culture with no catch. For example, "3" gives 3,
						// "-1" raises OverflowException, and non-numeric text raises
						// FormatException.
						count = uint.Parse(a.Value, CultureInfo.InvariantCulture);
						break;
                }
			}
        }
		#endregion

		#region Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<uint> count = null)
		{
			// The element is left open so the caller can write the set level children and then end
			// it.
			partManager.XmlWriteManager.WriteStartElement(elementName);
			string attrStr = null;
			string attrName = null;

			// When count is null, the element is opened with no attributes at all.
			if (count != null)
			{
				attrName = "count";
				attrStr = count.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		/// <summary>
		/// Null until assigned; Write does not emit its items.
		/// </summary>
		private List<CT_SetLevel> setLevelField;

		private Nullable<uint> countField;

		#endregion //Member Variables
    }
}
