/*
 * Models a chart-style font reference: an index that names a theme font collection, optional
 * modifiers, a style color, and a color-choice group. A parser fills the color parts through
 * SetProperty. StyleClr is stored directly, and any other property id goes to the group if the
 * group reports that it knows that id. Create builds a ready instance from an index and a scheme
 * color. Write emits only the start element and its attributes, and never writes an end element
 * itself.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    internal class CT_FontReference_ChartStyle : ISupportSetProperty
    {
        private CT_StyleColor styleClrField;
        private ST_FontCollectionIndex idxField;
        private ST_StyleReferenceModifierList modsField;
        private EG_ColorChoice_DML _group;

        public CT_FontReference_ChartStyle()
        {
        }

        public CT_StyleColor StyleClr
        {
            get
            {
                return this.styleClrField;
            }
            set
            {
                this.styleClrField = value;
            }
        }

        public ST_FontCollectionIndex Idx
        {
            get
            {
                return this.idxField;
            }
            set
            {
                this.idxField = value;
            }
        }

        public ST_StyleReferenceModifierList Mods
        {
            get
            {
                return this.modsField;
            }
            set
            {
                this.modsField = value;
            }
        }

        /// <summary>
        /// The group is created on first read, so this getter never returns null. Any read
        /// allocates a group, including the HasProperty check in SetProperty.
        /// </summary>
        public EG_ColorChoice_DML Group
        {
            get
            {
                if (this._group == null)
                {
                    this._group = new EG_ColorChoice_DML();
                }
                return this._group;
            }
        }

        /// <summary>
        /// The "mods" attribute is written only when mods is non-null. "idx" is always written,
        /// because the index is a non-nullable enum.
        /// </summary>
        internal static void Write(
          XmlPartManagerBase partManager,
          string elementName,
          ST_StyleReferenceModifierList mods,
          ST_FontCollectionIndex idx)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cs");
            string val = (string)null;
            string name = (string)null;
            if (mods != null)
            {
                name = "mods";
                val = mods.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(name, val);
            }
            name = "idx";
            val = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_FontCollectionIndex>(idx);
            partManager.XmlWriteManager.WriteAttribute(name, val);
        }

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if (propId == ElementPropertyIds.StyleClr)
            {
                this.StyleClr = value as CT_StyleColor;
            }
            else
            {
                // Property ids that neither StyleClr nor the group handle are dropped without
                // error.
                if (this.Group.HasProperty(propId))
                {
                    this.Group.SetProperty(propId, value);
                    return;
                }
                return;
            }
        }

        /// <summary>
        /// Returns the runtime type name, for example "CT_FontReference_ChartStyle", rather than
        /// any element content.
        /// </summary>
        public override string ToString()
        {
            System.Type type = this.GetType();
            if (!(type != (System.Type)null))
                return base.ToString();
            return type.Name;
        }

        /// <summary>
        /// lumMod and lumOff are passed unchanged to CT_SchemeColor_DML.Create, so leaving them
        /// null lets that method decide whether any luminance adjustment is emitted.
        /// </summary>
        public static CT_FontReference_ChartStyle Create(
          ST_FontCollectionIndex index,
          ST_SchemeColorVal val,
          double? lumMod = null,
          double? lumOff = null)
        {
            CT_FontReference_ChartStyle fontReference = new CT_FontReference_ChartStyle()
            {
                Idx = index
            };
            // Goes through the Group getter, which creates the group before SchemeClr is assigned.
            fontReference.Group.SchemeClr = CT_SchemeColor_DML.Create(val, lumMod, lumOff);
            return fontReference;
        }
    }
}
