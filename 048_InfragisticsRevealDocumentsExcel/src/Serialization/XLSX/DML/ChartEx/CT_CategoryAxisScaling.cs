/*
 * Holds the optional gap width for a category axis and moves it between this object and the
 * attributes of a cx-prefixed element. Read scans the attributes of the element the reader is
 * positioned on and hands the parsed value back through an out parameter. Write opens the element
 * and emits the attribute only when a value is given.
 */
using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Manual scaling values for this axis.
    /// </summary>
    internal class CT_CategoryAxisScaling
    {
        /// <summary>
        /// Gap Width [%]
        /// </summary>
        private ST_GapWidthRatio gapWidthField;

        /// <summary>
        /// Gets or sets the GapWidth property.
        /// <para>Element qualified name cx:gapWidth</para>
        /// </summary>
        public ST_GapWidthRatio GapWidth
        {
            get
            {
                return this.gapWidthField;
            }
            set
            {
                this.gapWidthField = value;
            }
        }

        #region Infragistics Code

        #region Read

        internal static void Read(XmlPartManagerBase partManager,
            out ST_GapWidthRatio gapWidth)
        {
            // Null stands for an absent attribute, and it stays null unless a gapWidth attribute
            // is found.
            gapWidth = null;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                // Only gapWidth is recognized; any other attribute name falls through the switch
                // and is skipped without error.
                switch (attributeName)
                {
                    case "gapWidth":
                        gapWidth = ST_GapWidthRatio.Parse(attribute.Value);
                        break;

                }
            }
        }

        #endregion Read

        #region Write

        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            ST_GapWidthRatio gapWidth = null)
        {
            // The element is started here but not ended; no call in this method closes it.
            partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

            string attribute = null;
            string elementOrAttributeName = null;

            // write the attributes
            if (gapWidth != null)
            {
                // A null gap width, which is the parameter default, leaves the attribute out, so
                // the element carries no gapWidth at all.
                elementOrAttributeName = "gapWidth";
                attribute = gapWidth.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);
            }

        }

        #endregion // Write

        #region ToString
        /// <summary>
        /// Returns a string that represents the current object.
        /// </summary>
        /// <returns>
        /// A string that represents the current object.
        /// </returns>
        public override string ToString()
        {
            // GetType on an instance never returns null, so this always yields the class name,
            // "CT_CategoryAxisScaling".
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion // ToString

        #endregion Infragistics Code
    }

}
