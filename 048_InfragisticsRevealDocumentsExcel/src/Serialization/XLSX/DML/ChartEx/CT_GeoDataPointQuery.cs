/*
 * Carries an entity type plus a latitude and longitude, and converts them to and from the
 * attributes of a cx-prefixed element. The parameterless Read wraps the out-parameter Read and
 * builds a new instance from its results. Write takes the three values separately and always emits
 * all three attributes, since none of them is nullable. Numbers are read and written with the
 * invariant culture, so the text does not depend on the thread's locale.
 */
using System;

using System.Globalization;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Query to find the closest entity matching the given geo coordinates.
    /// </summary>
    internal class CT_GeoDataPointQuery
    {
        /// <summary>
        /// Type of entity being queried.
        /// </summary>
        private ST_EntityType entityTypeField;

        /// <summary>
        /// Latitude of the data point.
        /// </summary>
        private double latitudeField;

        /// <summary>
        /// Longitude of the data point.
        /// </summary>
        private double longitudeField;

        /// <summary>
        /// Gets or sets the EntityType property.
        /// <para>Attribute qualified name entityType</para>
        /// </summary>
        public ST_EntityType EntityType
        {
            get
            {
                return this.entityTypeField;
            }
            set
            {
                this.entityTypeField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Latitude property.
        /// <para>Attribute qualified name latitude</para>
        /// </summary>
        public double Latitude
        {
            get
            {
                return this.latitudeField;
            }
            set
            {
                this.latitudeField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Longitude property.
        /// <para>Attribute qualified name longitude</para>
        /// </summary>
        public double Longitude
        {
            get
            {
                return this.longitudeField;
            }
            set
            {
                this.longitudeField = value;
            }
        }

        #region Infragistics Code

        #region Read

        internal static CT_GeoDataPointQuery Read(XmlPartManagerBase partManager)
        {
            // This initial value is replaced, because the overload called next assigns every out
            // parameter before returning.
            ST_EntityType entityType = ST_EntityType.Address;
            double latitude;
            double longitude;

            Read(partManager, out entityType, out latitude, out longitude);

            return new CT_GeoDataPointQuery
            {
                EntityType = entityType,
                Latitude = latitude,
                Longitude = longitude,
            };
        }

        /// <summary>
        /// Missing attributes keep their defaults: Address for the type and 0 for each coordinate.
        /// A missing coordinate therefore cannot be told apart from an explicit 0.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out ST_EntityType entityType, out double latitude, out double longitude)
        {
            entityType = ST_EntityType.Address;
            latitude = 0;
            longitude = 0;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                // Attribute names are compared after each is resolved to its strict qualified name
                // through the document manager; unknown names fall through the switch and are
                // ignored.
                switch (attributeName)
                {
                    case "entityType":
                        // The text is passed to ParseAttributeEnumValue together with Address as
                        // its fallback argument.
                        entityType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_EntityType>(attribute.Value, ST_EntityType.Address);
                        break;

                    case "latitude":
                        // Invariant parsing reads "47.6" as 47.6 even under a culture whose
                        // decimal separator is a comma. double.Parse throws FormatException on
                        // text that is not a number, and nothing here catches it.
                        latitude = double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;

                    case "longitude":
                        longitude = double.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }

        #endregion Read

        #region Write

        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            ST_EntityType entityType,
            double latitude,
            double longitude)
        {
            // The element is only started here; no call in this method ends it.
            partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

            string attribute = null;
            string elementOrAttributeName = null;

            // write the attributes
            elementOrAttributeName = "entityType";
            attribute = XmlNamespaceDefinitionBase.GetEnumAttributeString(entityType);
            partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);

            elementOrAttributeName = "latitude";
            // The "R" round-trip format writes enough digits that parsing the text gives back the
            // same double, so a latitude of 0.1 is written as "0.1" and reads back unchanged.
            attribute = latitude.ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);

            elementOrAttributeName = "longitude";
            // Longitude follows the same round-trip rule; for example, -122.33 is written as
            // "-122.33".
            attribute = longitude.ToString("R", CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);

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
            // GetType on an instance never returns null, so this always returns the class name,
            // "CT_GeoDataPointQuery".
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion // ToString

        #endregion Infragistics Code
    }

}
