/*
 * Holds the attributes of a gradient fill element and its ordered list of gradient stops, and
 * moves those attributes between XML and nullable values. Read pulls the type, degree and four
 * edge positions off the current element into out parameters. Write starts an element and emits
 * only the arguments that are not null. SetProperty collects child stops as the reader hands them
 * over. Write never ends the element it starts, so the caller adds any stop children and closes it
 * afterwards.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_GradientFill : ISupportSetProperty
    {
        #region Class Constants

        /// <summary>
        /// These zero values are named as defaults for the edge and degree attributes, but Read
        /// does not apply them, so an attribute missing from the XML comes back as null rather than
        /// 0.
        /// </summary>
        internal const double DefaultBottom = 0;
        internal const double DefaultTop = 0;
        internal const double DefaultRight = 0;
        internal const double DefaultLeft = 0;
        internal const double DefaultDegree = 0;

        #endregion Constants

        #region Private Variables

        private ST_GradientType DefaultType;

        #endregion Private Variables
        #region Public Properties
        #region Child collections

        /// <summary>
        /// The stop.
        /// </summary>
        public List<CT_GradientStop> Stop { get; private set; }

        #endregion Child collections

        /// <summary>
        /// The type.
        /// </summary>
        public ST_GradientType? Type { get; set; }

        /// <summary>
        /// The degree.
        /// </summary>
        public double? Degree { get; set; }

        /// <summary>
        /// The left.
        /// </summary>
        public double? Left { get; set; }

        /// <summary>
        /// The right.
        /// </summary>
        public double? Right { get; set; }

        /// <summary>
        /// The top.
        /// </summary>
        public double? Top { get; set; }

        /// <summary>
        /// The bottom.
        /// </summary>
        public double? Bottom { get; set; }

        #endregion Public Properties
        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        public CT_GradientFill()
        {
            // The list is created here so SetProperty can append stops without a null check; a
            // fill with no stop children keeps an empty list.
            this.Stop = new List<CT_GradientStop>();
        }

        #endregion Constructor

        #region Internal Methods
        #region Read

        /// <summary>
        /// The read.
        /// </summary>
        /// <param name="partManager">
        /// The part manager.
        /// </param>
        /// <param name="type">
        /// The type.
        /// </param>
        /// <param name="degree">
        /// The degree.
        /// </param>
        /// <param name="left">
        /// The left.
        /// </param>
        /// <param name="right">
        /// The right.
        /// </param>
        /// <param name="top">
        /// The top.
        /// </param>
        /// <param name="bottom">
        /// The bottom.
        /// </param>
        internal static void Read(XmlPartManagerBase partManager, out ST_GradientType? type, out double? degree, out double? left, out double? right, out double? top, out double? bottom)
        {
            // Every out value starts as null, so an attribute absent from the element is reported
            // as null and callers can tell a missing attribute from an explicit 0.
            type = null;
            degree = null;
            left = null;
            right = null;
            top = null;
            bottom = null;

            // Each name is resolved to its strict qualified form through the document manager
            // before matching. Unrecognised attributes fall through the switch and are ignored,
            // and if a name repeats, the last occurrence wins.
            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var strictQualifiedName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (strictQualifiedName)
                {
                    case Constants.ATTR_TYPE:
                        // The enum parse is given default(ST_GradientType) as its fallback value.
                        type = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_GradientType>(attr.Value, default(ST_GradientType));
                        break;
                    case Constants.ATTR_DEGREE:
                        // With the invariant culture, "90.5" parses with a dot as the decimal
                        // separator whatever the thread culture; a value that is not a number
                        // makes Double.Parse throw and ends the read.
                        degree = Double.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case Constants.ATTR_LEFT:
                        left = Double.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case Constants.ATTR_RIGHT:
                        right = Double.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case Constants.ATTR_TOP:
                        top = Double.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                    case Constants.ATTR_BOTTOM:
                        bottom = Double.Parse(attr.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }

        #endregion Read
        #region Write

        /// <summary>
        /// The write.
        /// </summary>
        /// <param name="partManager">
        /// The part manager.
        /// </param>
        /// <param name="elementName">
        /// The element name.
        /// </param>
        /// <param name="bottom">
        /// The bottom.
        /// </param>
        /// <param name="degree">
        /// The degree.
        /// </param>
        /// <param name="left">
        /// The left.
        /// </param>
        /// <param name="right">
        /// The right.
        /// </param>
        /// <param name="top">
        /// The top.
        /// </param>
        /// <param name="type">
        /// The type.
        /// </param>
        internal static void Write(XmlPartManagerBase partManager, string elementName, double? bottom = default(double?), double? degree = default(double?), double? left = default(double?), double? right = default(double?), double? top = default(double?), ST_GradientType? type = default(ST_GradientType?))
        {
            // The start element is written first because the attributes that follow attach to it;
            // the method never ends the element, which leaves room for stop children.
            partManager.XmlWriteManager.WriteStartElement(elementName);

            string attrValue = null;
            string attrName = null;

            // A null argument is skipped, so only supplied attributes appear; they are emitted in
            // the fixed order bottom, degree, left, right, top, type, not in the order of the
            // properties.
            if (bottom != null)
            {
                attrName = Constants.ATTR_BOTTOM;
                // The "R" round-trip format with the invariant culture writes a double so that
                // Double.Parse in Read gets back the same value; for example, 0.1 is written as
                // "0.1", and 1/3 keeps its full digits.
                attrValue = bottom.Value.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (degree != null)
            {
                attrName = Constants.ATTR_DEGREE;
                attrValue = degree.Value.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (left != null)
            {
                attrName = Constants.ATTR_LEFT;
                attrValue = left.Value.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (right != null)
            {
                attrName = Constants.ATTR_RIGHT;
                attrValue = right.Value.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (top != null)
            {
                attrName = Constants.ATTR_TOP;
                attrValue = top.Value.ToString("R", CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // The type is turned into its attribute string by the shared enum helper, the
            // counterpart of the enum parse in Read.
            if (type != null)
            {
                attrName = Constants.ATTR_TYPE;
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(type.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }

        #endregion Write
        #endregion Internal Methods
        #region ISupportSetProperty

        /// <summary>
        /// The set property.
        /// </summary>
        /// <param name="propId">
        /// The prop id.
        /// </param>
        /// <param name="value">
        /// The value to set.
        /// </param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Only gradient stop children are handled, and any other property id is ignored; each
            // call appends, so Stop holds the stops in the order the reader delivered them.
            switch (propId)
            {
                case ElementPropertyIds.GradientStop:
                    this.Stop.Add(value as CT_GradientStop);
                    break;
            }
        }

        #endregion ISupportSetProperty

        #region overrides
        /// <summary>
        /// Returns a <see cref="string"/> of generic type information for this object.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // This reports just the class name, for example "CT_GradientFill", rather than any
            // attribute values.
            Type elementType = this.GetType();
            return elementType != null ? elementType.Name : base.ToString();
        }
        #endregion
    }
}
