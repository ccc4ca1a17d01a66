/*
 * Describes an icon-set conditional format from the 2009 spreadsheet extension schema, together
 * with the per-icon overrides it may carry, and writes or reads their attributes. CT_CfIcon holds
 * one icon choice, an icon set plus an index within it, and its Write always emits both
 * attributes. CT_IconSet_SML2009 keeps the threshold values as base-schema CT_Cfvo items and the
 * overrides as CT_CfIcon items. Its static Read and Write handle only the five attributes of the
 * icon-set element itself. Each Write opens an element under the caller's name and does not close
 * it.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_CfIcon

    /// <summary>
    /// One icon chosen for a threshold: the icon set it comes from and the icon's index within that
    /// set.
    /// </summary>
    internal class CT_CfIcon
    {
        #region Member Variables

        private ST_IconSetType iconSetField;

        /// <summary>
        /// Not nullable, so it is always present and always written.
        /// </summary>
        private uint iconIdField;

        #endregion // Member Variables

        #region Properties

        #region IconSet
        public ST_IconSetType IconSet
        {
            get
            {
                return this.iconSetField;
            }
            set
            {
                this.iconSetField = value;
            }
        }
        #endregion //IconSet

        #region IconId
        public uint IconId
        {
            get
            {
                return this.iconIdField;
            }
            set
            {
                this.iconIdField = value;
            }
        }
        #endregion //IconId
        #endregion //Properties

        #region Write

        /// <summary>
        /// Both attributes are always written: iconId first as an invariant-culture decimal, e.g. 2
        /// becomes "2", then iconSet as its enum attribute string. The element is left open.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, UInt32 iconId, ST_IconSetType iconSet)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrValue;
            string attrName;

            attrName = "iconId";
            attrValue = iconId.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);

            attrName = "iconSet";
            attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(iconSet);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
        }
        #endregion //Write
    }
    #endregion // CT_CfIcon

    #region CT_IconSet_SML2009

    internal class CT_IconSet_SML2009
    {
        /// <summary>
        /// Read reports null rather than these values when a flag is absent, and Write omits null
        /// flags instead of filling them in.
        /// </summary>
        internal const bool DefaultCustom = false;
        internal const bool DefaultReverse = false;
        internal const bool DefaultPercent = true;
        internal const bool DefaultShowValue = true;

        #region Member Variables

        /// <summary>
        /// Threshold values in document order, typed as the base-schema CT_Cfvo, not
        /// CT_Cfvo_SML2009.
        /// </summary>
        private System.Collections.Generic.List<global::Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_Cfvo> cfvoField;

        /// <summary>
        /// Optional per-threshold icon overrides. Like the threshold list, it is null until a
        /// caller assigns it, since the constructor creates neither list.
        /// </summary>
        private System.Collections.Generic.List<global::Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009.CT_CfIcon> cfIconField;

        /// <summary>
        /// Null means the iconSet attribute is absent; the same convention holds for the four flags
        /// below.
        /// </summary>
        private System.Nullable<ST_IconSetType> iconSetField;

        private System.Nullable<bool> showValueField;

        private System.Nullable<bool> percentField;

        private System.Nullable<bool> reverseField;

        private System.Nullable<bool> customField;

        #endregion // Member Variables

        #region Constructor

        public CT_IconSet_SML2009()
        {
        }

        #endregion // Constructor

        #region Properties

        #region Cfvo
        public System.Collections.Generic.List<global::Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_Cfvo> Cfvo
        {
            get
            {
                return this.cfvoField;
            }
            set
            {
                this.cfvoField = value;
            }
        }
        #endregion //Cfvo

        #region CfIcon
        public System.Collections.Generic.List<global::Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009.CT_CfIcon> CfIcon
        {
            get
            {
                return this.cfIconField;
            }
            set
            {
                this.cfIconField = value;
            }
        }
        #endregion //CfIcon

        #region IconSet
        public System.Nullable<ST_IconSetType> IconSet
        {
            get
            {
                return this.iconSetField;
            }
            set
            {
                this.iconSetField = value;
            }
        }
        #endregion //IconSet

        #region ShowValue
        public System.Nullable<bool> ShowValue
        {
            get
            {
                return this.showValueField;
            }
            set
            {
                this.showValueField = value;
            }
        }
        #endregion //ShowValue

        #region Percent
        public System.Nullable<bool> Percent
        {
            get
            {
                return this.percentField;
            }
            set
            {
                this.percentField = value;
            }
        }
        #endregion //Percent

        #region Reverse
        public System.Nullable<bool> Reverse
        {
            get
            {
                return this.reverseField;
            }
            set
            {
                this.reverseField = value;
            }
        }
        #endregion //Reverse

        #region Custom
        public System.Nullable<bool> Custom
        {
            get
            {
                return this.customField;
            }
            set
            {
                this.customField = value;
            }
        }
        #endregion //Custom
        #endregion //Properties

        #region Methods
        #region Read

        /// <summary>
        /// Fills the five outputs from the current element's attributes. Each output starts null,
        /// unknown names are ignored, and a present flag is converted by ST_OnOff.ParseBool.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
         out Nullable<ST_IconSetType> iconSet,
         out Nullable<bool> showValue,
         out Nullable<bool> percent,
         out Nullable<bool> reverse,
         out Nullable<bool> custom)
        {
            iconSet = null;
            showValue = null;
            percent = null;
            reverse = null;
            custom = null;

            foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = attr.AttributeName;

                switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "iconSet":
                        {
                            // Passes the enum's default value as the second argument to the
                            // parser.
                            iconSet = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_IconSetType>(attr.Value, default(ST_IconSetType));
                            break;
                        }
                    case "showValue":
                        {
                            showValue = ST_OnOff.ParseBool(attr.Value);
                            break;
                        }
                    case "percent":
                        {
                            percent = ST_OnOff.ParseBool(attr.Value);
                            break;
                        }
                    case "reverse":
                        {
                            reverse = ST_OnOff.ParseBool(attr.Value);
                            break;
                        }
                    case "custom":
                        {
                            custom = ST_OnOff.ParseBool(attr.Value);
                            break;
                        }
                    // Attributes other than the five above are skipped without error.
                    default:
                        break;
                }
            }
        }
        #endregion //Read

        #region Write
        /// <summary>
        /// Emits the non-null attributes in alphabetical order: custom, iconSet, percent, reverse,
        /// showValue. For example, percent=false with the rest null writes only the percent
        /// attribute, while percent=null writes nothing for it.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
         string elementName,
         System.Nullable<bool> custom = null,
         System.Nullable<ST_IconSetType> iconSet = null,
         System.Nullable<bool> percent = null,
         System.Nullable<bool> reverse = null,
         System.Nullable<bool> showValue = null)
        {
            // Start tag only; the cfvo and cfIcon children and the end tag are not written by this
            // method.
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrValue;
            string attrName;

            if (custom != null)
            {
                attrName = "custom";
                attrValue = ST_OnOff.ToString(custom.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (iconSet != null)
            {
                attrName = "iconSet";
                attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(iconSet.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (percent != null)
            {
                attrName = "percent";
                attrValue = ST_OnOff.ToString(percent.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (reverse != null)
            {
                attrName = "reverse";
                attrValue = ST_OnOff.ToString(reverse.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // showValue is written whenever non-null, including false, and is the last attribute
            // before control returns to the caller.
            if (showValue != null)
            {
                attrName = "showValue";
                attrValue = ST_OnOff.ToString(showValue.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }
        #endregion //Write
        #endregion //Methods
    }
    #endregion // CT_IconSet_SML2009
}
