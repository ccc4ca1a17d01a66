/*
 * Models a shape inside a chart drawing: four attributes (macro, textlink, fLocksText, fPublished)
 * and four children (non-visual properties, shape properties, style, text body). The static Read
 * returns the attributes as out values. The static Write takes them back as arguments, opens the
 * element with the "cd" prefix and writes fLocksText, fPublished, macro and textlink in that
 * order. Each attribute is written only when it is non-null, and the element is left open.
 * Children are not handled by Read or Write; they arrive through SetProperty, keyed by property
 * id.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
    internal class CT_Shape_ChartDrawing : ISupportSetProperty
    {
        /// <summary>
        /// Write never substitutes this value: a null FPublished leaves the attribute out.
        /// </summary>
        internal const bool DefaultFPublished = false;

        /// <summary>
        /// Write never substitutes this value either: a null FLocksText leaves the attribute out
        /// rather than writing true.
        /// </summary>
        internal const bool DefaultFLocksText = true;

        private string _macro;
        private string _textlink;
        /// <summary>
        /// Nullable, so a missing attribute is kept as null rather than collapsed into true or
        /// false.
        /// </summary>
        private bool? _fLocksText;
        private bool? _fPublished;

        /// <summary>
        /// The four child slots below are filled only through SetProperty.
        /// </summary>
        private CT_ShapeNonVisual _nvSpPr;
        private CT_ShapeProperties_DML _spPr;
        private CT_ShapeStyle _style;
        private CT_TextBody_DML _txBody;

        public CT_Shape_ChartDrawing()
        {
        }

        public string Macro
        {
            get
            {
                return _macro;
            }

            set
            {
                _macro = value;
            }
        }

        public string Textlink
        {
            get
            {
                return _textlink;
            }

            set
            {
                _textlink = value;
            }
        }

        public bool? FLocksText
        {
            get
            {
                return _fLocksText;
            }

            set
            {
                _fLocksText = value;
            }
        }

        public bool? FPublished
        {
            get
            {
                return _fPublished;
            }

            set
            {
                _fPublished = value;
            }
        }

        public CT_ShapeNonVisual NvSpPr
        {
            get
            {
                return _nvSpPr;
            }

            set
            {
                _nvSpPr = value;
            }
        }

        public CT_ShapeProperties_DML SpPr
        {
            get
            {
                return _spPr;
            }

            set
            {
                _spPr = value;
            }
        }

        public CT_ShapeStyle Style
        {
            get
            {
                return _style;
            }

            set
            {
                _style = value;
            }
        }

        public CT_TextBody_DML TxBody
        {
            get
            {
                return _txBody;
            }

            set
            {
                _txBody = value;
            }
        }

        internal static void Read(
            XmlPartManagerBase partManager,
            out string macro,
            out string textlink,
            out bool? fLocksText,
            out bool? fPublished)
        {
            // Each out value stays null when its attribute is absent. Callers must treat null as
            // "not present", not as false or an empty string.
            macro = null;
            textlink = null;
            fLocksText = null;
            fPublished = null;

            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attr.AttributeName;

                // Matching uses the strict qualified name. Any other attribute is skipped without
                // error.
                switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    // These two literals have the same spelling as ChartDrawingAttributes.macro
                    // and ChartDrawingAttributes.textlink, which Write uses.
                    case "macro":
                        macro = attr.Value;
                        break;
                    case "textlink":
                        textlink = attr.Value;
                        break;
                    case ChartDrawingAttributes.fLocksText:
                        // The raw text goes through ST_OnOff.ParseBool, the same type Write uses
                        // to turn the bool back into text.
                        fLocksText = ST_OnOff.ParseBool(attr.Value);
                        break;

                    case ChartDrawingAttributes.fPublished:
                        fPublished = ST_OnOff.ParseBool(attr.Value);
                        break;
                }
            }
        }

        internal static void Write(
            XmlPartManagerBase partManager,
            string elementName,
            bool? fLocksText = default(bool?),
            bool? fPublished = default(bool?),
            string macro = null,
            string textlink = null)
        {
            // Only the start tag and attributes are emitted. The caller adds children and closes
            // the element.
            partManager.XmlWriteManager.WriteStartElement(
                 elementName,
                 DMLChartDrawingUtils.NamespacePrefix);

            string attrValue = null, attrName = null;

            // For example, fLocksText false with fPublished null writes only fLocksText, as
            // ST_OnOff.ToString(false).
            if (fLocksText != null)
            {
                attrName = ChartDrawingAttributes.fLocksText;
                attrValue = ST_OnOff.ToString(fLocksText.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (fPublished != null)
            {
                attrName = ChartDrawingAttributes.fPublished;
                attrValue = ST_OnOff.ToString(fPublished.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // Only null is tested, so an empty string is still written as an empty attribute.
            if (macro != null)
            {
                attrName = ChartDrawingAttributes.macro;
                attrValue = macro;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // textlink is written last, after macro, matching the order of the checks above.
            if (textlink != null)
            {
                attrName = ChartDrawingAttributes.textlink;
                attrValue = textlink;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }
        
        public void SetProperty(
            ElementPropertyIds propId,
            object value)
        {
            // Each case casts with as, so a value of another type stores null. Ids not listed are
            // ignored.
            switch (propId)
            {
                case ElementPropertyIds.nvSpPr:
                    this.NvSpPr = value as CT_ShapeNonVisual;
                    break;

                case ElementPropertyIds.spPr:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;

                case ElementPropertyIds.style:
                    this.Style = value as CT_ShapeStyle;
                    break;

                case ElementPropertyIds.txBody:
                    this.TxBody = value as CT_TextBody_DML;
                    break;
            }
        }

        /// <summary>
        /// Reports only the type name.
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();

            return type != null ? type.Name : base.ToString();
        }
    }
}
