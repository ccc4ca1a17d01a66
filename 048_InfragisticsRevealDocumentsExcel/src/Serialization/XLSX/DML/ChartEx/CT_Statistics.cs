/*
 * Holds the optional quartile calculation method and maps it to and from the quartileMethod
 * attribute of a cx-prefixed element. Read reports the value through a nullable out parameter.
 * Write emits the attribute only when the nullable has a value, so an absent attribute reads back
 * as null and is written back out as absent.
 */
using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Statistical calculation settings.
    /// </summary>
    internal class CT_Statistics
    {
        /// <summary>
        /// Specifies the quartile calculation method. If missing, defaults to "exclusive"
        /// </summary>
        private System.Nullable<ST_QuartileMethod> quartileMethodField;

        /// <summary>
        /// Gets or sets the QuartileMethod property.
        /// <para>Attribute qualified name quartileMethod</para>
        /// </summary>
        public System.Nullable<ST_QuartileMethod> QuartileMethod
        {
            get
            {
                return this.quartileMethodField;
            }
            set
            {
                this.quartileMethodField = value;
            }
        }

        #region Infragistics Code

        #region Read

        internal static void Read(XmlPartManagerBase partManager,
            out System.Nullable<ST_QuartileMethod> quartileMethod)
        {
            // Null marks the attribute as missing; only a quartileMethod attribute replaces it.
            quartileMethod = null;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                // Only quartileMethod is matched; other attribute names fall through the switch
                // and are skipped.
                switch (attributeName)
                {
                    case "quartileMethod":
                        // ParseAttributeEnumValue is given inclusive as its fallback argument.
                        quartileMethod = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_QuartileMethod>(attribute.Value, ST_QuartileMethod.inclusive);
                        break;

                }
            }
        }

        #endregion Read

        #region Write

        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            System.Nullable<ST_QuartileMethod> quartileMethod = null)
        {
            // The element is started but not ended in this method.
            partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

            string attribute = null;
            string elementOrAttributeName = null;

            // write the attributes
            if (quartileMethod.HasValue)
            {
                // With no value, which is the parameter default, no quartileMethod attribute is
                // written at all.
                elementOrAttributeName = "quartileMethod";
                attribute = XmlNamespaceDefinitionBase.GetEnumAttributeString(quartileMethod.Value);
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
            // "CT_Statistics".
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion // ToString

        #endregion Infragistics Code
    }

}
