using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Manual scaling values for this axis.
    ///            Each scaling value will only be used if it is valid
    ///            given the other scaling values.
    /// </summary>
    internal class CT_ValueAxisScaling
    {
        /// <summary>
        /// Maximum Value. If value is invalid, the 
        ///            calculated maximum will be used.
        /// </summary>
        private ST_DoubleOrAutomatic maxField;

        /// <summary>
        /// Minimum Value. If value is invalid, the 
        ///            calculated minimum will be used.
        /// </summary>
        private ST_DoubleOrAutomatic minField;

        /// <summary>
        /// Value Axis Units [Major].
        /// </summary>
        private ST_ValueAxisUnit majorUnitField;

        /// <summary>
        /// Value Axis Units [Minor].
        /// </summary>
        private ST_ValueAxisUnit minorUnitField;

        /// <summary>
        /// Gets or sets the Max property.
        /// <para>Element qualified name cx:max</para>
        /// </summary>
        public ST_DoubleOrAutomatic Max
        {
            get
            {
                return this.maxField;
            }
            set
            {
                this.maxField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Min property.
        /// <para>Element qualified name cx:min</para>
        /// </summary>
        public ST_DoubleOrAutomatic Min
        {
            get
            {
                return this.minField;
            }
            set
            {
                this.minField = value;
            }
        }

        /// <summary>
        /// Gets or sets the MajorUnit property.
        /// <para>Element qualified name cx:majorUnit</para>
        /// </summary>
        public ST_ValueAxisUnit MajorUnit
        {
            get
            {
                return this.majorUnitField;
            }
            set
            {
                this.majorUnitField = value;
            }
        }

        /// <summary>
        /// Gets or sets the MinorUnit property.
        /// <para>Element qualified name cx:minorUnit</para>
        /// </summary>
        public ST_ValueAxisUnit MinorUnit
        {
            get
            {
                return this.minorUnitField;
            }
            set
            {
                this.minorUnitField = value;
            }
        }

        #region Infragistics Code

        #region Read

        /// <summary>
        /// Builds the scaling model from the current element's attributes alone; any attribute not
        /// present stays null on the returned object.
        /// </summary>
        internal static CT_ValueAxisScaling Read(XmlPartManagerBase partManager)
        {
            ST_DoubleOrAutomatic max;
            ST_DoubleOrAutomatic min;
            ST_ValueAxisUnit majorUnit;
            ST_ValueAxisUnit minorUnit;

            Read(partManager, out max, out min, out majorUnit, out minorUnit);

            return new CT_ValueAxisScaling
            {
                Max = max,
                Min = min,
                MajorUnit = majorUnit,
                MinorUnit = minorUnit,
            };
        }

        internal static void Read(XmlPartManagerBase partManager,
            out ST_DoubleOrAutomatic max,
            out ST_DoubleOrAutomatic min,
            out ST_ValueAxisUnit majorUnit,
            out ST_ValueAxisUnit minorUnit)
        {
            // Every value starts as null so that an attribute missing from the element means "not
            // set" rather than a default number, and Write later skips it.
            max = null;
            min = null;
            majorUnit = null;
            minorUnit = null;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                // The switch matches the strict qualified name, so an attribute carrying an
                // unexpected namespace prefix falls through and is ignored like any unknown
                // attribute.
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                // If an attribute repeats, the last occurrence wins because each case simply
                // overwrites the out value.
                switch (attributeName)
                {
                    case "max":
                        // Parsing is delegated to the ST type, so whether "auto" or a number is
                        // accepted depends on that type; a value it rejects fails the whole read.
                        max = ST_DoubleOrAutomatic.Parse(attribute.Value);
                        break;

                    case "min":
                        min = ST_DoubleOrAutomatic.Parse(attribute.Value);
                        break;

                    case "majorUnit":
                        majorUnit = ST_ValueAxisUnit.Parse(attribute.Value);
                        break;

                    case "minorUnit":
                        minorUnit = ST_ValueAxisUnit.Parse(attribute.Value);
                        break;
                }
            }
        }

        #endregion Read

        #region Write

        /// <summary>
        /// Writes only the start tag and attributes; the caller must close the element. Parameters
        /// are all optional, and a null one produces no attribute at all.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            ST_ValueAxisUnit majorUnit = null,
            ST_DoubleOrAutomatic max = null,
            ST_DoubleOrAutomatic min = null,
            ST_ValueAxisUnit minorUnit = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

            string attribute = null;
            string elementOrAttributeName = null;

            // write the attributes
            if (majorUnit != null)
            {
                elementOrAttributeName = "majorUnit";
                attribute = majorUnit.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);
            }

            if (max != null)
            {
                elementOrAttributeName = "max";
                attribute = max.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);
            }

            if (min != null)
            {
                elementOrAttributeName = "min";
                attribute = min.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);
            }

            if (minorUnit != null)
            {
                elementOrAttributeName = "minorUnit";
                attribute = minorUnit.ToXLSX();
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
            // GetType never returns null, so this always yields the type name.
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion // ToString

        #endregion Infragistics Code
    }

}
