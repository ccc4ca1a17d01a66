/*
 * Maps the two on/off attributes of a pivot field extension element, fillDownLabels and ignore, to
 * nullable booleans and back. Read takes them from the element the read manager is currently on.
 * Write starts a new element and writes each flag that is not null. The properties just hold the
 * values between those calls. Both flags default to false according to the constants at the end,
 * but the conversion code keeps a missing flag as null instead.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    internal class CT_PivotField_SML2009
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_PivotField_SML2009">CT_PivotField_SML2009</see> class.
		/// </summary>
        public CT_PivotField_SML2009()
        {
        }
		#endregion //Constructor
		#region Properties

		#region FillDownLabels
		/// <summary>
        /// Gets or Sets the value of 'fillDownLabels' attribute.
		/// </summary>
        public Nullable<bool> FillDownLabels
        {
            get
            {
                return this.fillDownLabelsField;
            }
            set
            {
                this.fillDownLabelsField = value;
            }
        }
		#endregion //FillDownLabels

		#region Ignore
		/// <summary>
        /// Gets or Sets the value of 'ignore' attribute.
		/// </summary>
        public Nullable<bool> Ignore
        {
            get
            {
                return this.ignoreField;
            }
            set
            {
                this.ignoreField = value;
            }
        }
		#endregion //Ignore

		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Both outputs start at null, so an absent attribute is reported as absent; any attribute
		/// other than the two named ones is skipped.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<bool> fillDownLabels, out Nullable<bool> ignore)
        {
			fillDownLabels = null;

			ignore = null;

			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "fillDownLabels":
						// Converted by ST_OnOff.ParseBool, the helper whose ToString counterpart
						// Write uses.
						fillDownLabels = ST_OnOff.ParseBool(a.Value);
						break;
                    case "ignore":
						ignore = ST_OnOff.ParseBool(a.Value);
						break;
                }
			}
        }
		#endregion

		#region Write
		/// <summary>
		/// Leaves the element open for the caller to end. Setting a flag to false still writes it,
		/// because only null is skipped; pass null to omit the attribute.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<bool> fillDownLabels = null, Nullable<bool> ignore = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);
			string attrStr = null;
			string attrName = null;

			if (fillDownLabels != null)
			{
				attrName = "fillDownLabels";
				attrStr = ST_OnOff.ToString(fillDownLabels.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			// ignore is written after fillDownLabels, keeping the attributes in alphabetical
			// order.
			if (ignore != null)
			{
				attrName = "ignore";
				attrStr = ST_OnOff.ToString(ignore.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		private Nullable<bool> fillDownLabelsField;

		private Nullable<bool> ignoreField;

		#endregion //Member Variables

		#region Fields

		/// <summary>
		/// Neither Read nor Write consults these defaults.
		/// </summary>
		internal const bool DefaultIgnore = false;
		internal const bool DefaultFillDownLabels = false;
		#endregion //Fields
    }
}
