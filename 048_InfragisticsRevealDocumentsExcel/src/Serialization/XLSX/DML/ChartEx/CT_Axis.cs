using System;
using System.Collections.Generic;

using System.Globalization;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Child elements arrive one at a time through SetProperty, while the id and hidden attributes
    /// go through the static Read and Write.
    /// </summary>
    internal class CT_Axis:ISupportSetProperty
    {

        #region Infragistics Code

        /// <summary>
        /// Hidden is a nullable bool, so this default is not applied when reading; an absent
        /// attribute leaves Hidden null.
        /// </summary>
        internal const bool DefaultHidden = false;
        #endregion // Infragistics Code

        private object itemField;

        private CT_AxisTitle titleField;

        private CT_AxisUnits unitsField;

        private CT_Gridlines majorGridlinesField;

        private CT_Gridlines minorGridlinesField;

        private CT_TickMarks majorTickMarksField;

        private CT_TickMarks minorTickMarksField;

        private CT_TickLabels tickLabelsField;

        private CT_NumberFormat numFmtField;

        private uint idField;

        private bool? hiddenField;

        public CT_Axis()
        {
            // The extension list is created up front because SetProperty appends to it without a
            // null check.
            this.ExtLst = new List<CT_Extension>();
        }

        /// <summary>
        /// Gets or sets the CatScaling property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:catScaling
        /// </remarks>
        public CT_CategoryAxisScaling CatScaling { get; set; }


        /// <summary>
        /// Gets or sets the ValScaling property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:valScaling
        /// </remarks>
        public CT_ValueAxisScaling ValScaling { get; set; }

        /// <summary>
        /// Gets or sets the Title property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:title
        /// </remarks>
        public CT_AxisTitle Title
        {
            get
            {
                return this.titleField;
            }
            set
            {
                this.titleField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Units property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:units
        /// </remarks>
        public CT_AxisUnits Units
        {
            get
            {
                return this.unitsField;
            }
            set
            {
                this.unitsField = value;
            }
        }

        /// <summary>
        /// Gets or sets the MajorGridlines property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:majorGridlines
        /// </remarks>
        public CT_Gridlines MajorGridlines
        {
            get
            {
                return this.majorGridlinesField;
            }
            set
            {
                this.majorGridlinesField = value;
            }
        }

        /// <summary>
        /// Gets or sets the MinorGridlines property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:minorGridlines
        /// </remarks>
        public CT_Gridlines MinorGridlines
        {
            get
            {
                return this.minorGridlinesField;
            }
            set
            {
                this.minorGridlinesField = value;
            }
        }

        /// <summary>
        /// Gets or sets the MajorTickMarks property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:majorTickMarks
        /// </remarks>
        public CT_TickMarks MajorTickMarks
        {
            get
            {
                return this.majorTickMarksField;
            }
            set
            {
                this.majorTickMarksField = value;
            }
        }

        /// <summary>
        /// Gets or sets the MinorTickMarks property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:minorTickMarks
        /// </remarks>
        public CT_TickMarks MinorTickMarks
        {
            get
            {
                return this.minorTickMarksField;
            }
            set
            {
                this.minorTickMarksField = value;
            }
        }

        /// <summary>
        /// Gets or sets the TickLabels property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:tickLabels
        /// </remarks>
        public CT_TickLabels TickLabels
        {
            get
            {
                return this.tickLabelsField;
            }
            set
            {
                this.tickLabelsField = value;
            }
        }

        /// <summary>
        /// Gets or sets the NumFmt property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:numFmt
        /// </remarks>
        public CT_NumberFormat NumFmt
        {
            get
            {
                return this.numFmtField;
            }
            set
            {
                this.numFmtField = value;
            }
        }

        /// <summary>
        /// Gets or sets the SpPr property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:spPr
        /// </remarks>
        public CT_ShapeProperties_DML SpPr { get; set; }


        /// <summary>
        /// Gets or sets the TxPr property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:txPr
        /// </remarks>
        public CT_TextBody_DML TxPr { get; set; }


        /// <summary>
        /// Gets or sets the ExtLst property.
        /// </summary>
        /// <remarks>
        /// Element qualified name cx:extLst
        /// </remarks>
        public List<CT_Extension> ExtLst { get; private set; }


        /// <summary>
        /// Gets or sets the Id property.
        /// <para>Attribute qualified name id</para>
        /// </summary>
        public uint Id
        {
            get
            {
                return this.idField;
            }
            set
            {
                this.idField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Hidden property.
        /// <para>Attribute qualified name hidden</para>
        /// </summary>
        public bool? Hidden
        {
            get
            {
                return this.hiddenField;
            }
            set
            {
                this.hiddenField = value;
            }
        }

        #region Infragistics Code

        #region Read

        internal static void Read(XmlPartManagerBase partManager,
            out uint id,
            out bool? hidden)
        {
            // Zero is used when the element has no id attribute, so a missing id cannot be told
            // apart from an explicit id of 0.
            id = 0;
            hidden = null;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case "id":
                        // Invariant culture keeps parsing independent of the machine's locale; a
                        // negative, non-numeric or too large value throws and aborts the read.
                        id = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;

                    case "hidden":
                        hidden = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        #endregion Read

        #region Write

        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            bool? hidden,
            uint id)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

            string attribute = null;
            string elementOrAttributeName = null;

            // write the attributes
            if (hidden.HasValue)
            {
                elementOrAttributeName = "hidden";
                attribute = ST_OnOff.ToString(hidden.Value);
                partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);
            }

            // The id is always written, even when it is 0, since it is a plain uint with no
            // "unset" state.
            elementOrAttributeName = "id";
            attribute = id.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);

        }

        #endregion // Write

        #region ISupportSetProperty Members
        /// <summary>
        /// Each "as" cast turns a value of the wrong type into null, silently clearing the property
        /// instead of throwing; unknown ids are ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.catScaling:
                    this.CatScaling = value as CT_CategoryAxisScaling;
                    break;
                case ElementPropertyIds.valScaling:
                    this.ValScaling = value as CT_ValueAxisScaling;
                    break;
                case ElementPropertyIds.title:
                    this.Title = value as CT_AxisTitle;
                    break;
                case ElementPropertyIds.units:
                    this.Units = value as CT_AxisUnits;
                    break;
                case ElementPropertyIds.majorGridlines:
                    this.MajorGridlines = value as CT_Gridlines;
                    break;
                case ElementPropertyIds.minorGridlines:
                    this.MinorGridlines = value as CT_Gridlines;
                    break;
                case ElementPropertyIds.majorTickMarks:
                    this.MajorTickMarks = value as CT_TickMarks;
                    break;
                case ElementPropertyIds.minorTickMarks:
                    this.MinorTickMarks = value as CT_TickMarks;
                    break;
                case ElementPropertyIds.tickLabels:
                    this.TickLabels = value as CT_TickLabels;
                    break;
                case ElementPropertyIds.numFmt:
                    this.NumFmt = value as CT_NumberFormat;
                    break;
                case ElementPropertyIds.spPr:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;
                case ElementPropertyIds.txPr:
                    this.TxPr = value as CT_TextBody_DML;
                    break;
                case ElementPropertyIds.extLst:
                    // Extensions accumulate in arrival order; a wrong-typed value still appends a
                    // null entry.
                    this.ExtLst.Add(value as CT_Extension);
                    break;
            }
        }
        #endregion ISupportSetProperty Members

        #region ToString
        /// <summary>
        /// Returns a string that represents the current object.
        /// </summary>
        /// <returns>
        /// A string that represents the current object.
        /// </returns>
        public override string ToString()
        {
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion // ToString

        #endregion Infragistics Code
    }
}
