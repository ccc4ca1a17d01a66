/*
 * Represents a named color scheme with twelve color slots and an extension list. The name
 * attribute travels through the static Read and Write methods, which deal only with the part
 * manager and a string. The color children come in one at a time through SetProperty, keyed by
 * element id. An instance is therefore built in two steps: the caller reads the name and assigns
 * Name, then feeds each parsed child to SetProperty. Slots whose child never arrives stay null,
 * and nothing here checks that a scheme is complete.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_ColorScheme   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        /// <summary>
        /// First of the twelve CT_Color_DML slots. All twelve are plain fields behind pass-through
        /// properties, with no defaults and no validation.
        /// </summary>
        private CT_Color_DML dk1Field;
        private CT_Color_DML lt1Field;
        private CT_Color_DML dk2Field;
        private CT_Color_DML lt2Field;
        /// <summary>
        /// The six accent slots follow in order from accent1 to accent6. Each has its own element
        /// id and its own case in SetProperty.
        /// </summary>
        private CT_Color_DML accent1Field;
        private CT_Color_DML accent2Field;
        private CT_Color_DML accent3Field;
        private CT_Color_DML accent4Field;
        private CT_Color_DML accent5Field;
        private CT_Color_DML accent6Field;
        /// <summary>
        /// The last two color slots map to the hlink and folHlink ids.
        /// </summary>
        private CT_Color_DML hlinkField;
        private CT_Color_DML folHlinkField;
        private CT_OfficeArtExtensionList extLstField;
        /// <summary>
        /// The only value backed by an attribute; the color fields come from child elements
        /// instead.
        /// </summary>
        private string nameField;
        public CT_ColorScheme()
        {
        }
        public CT_Color_DML Dk1
        {
            get
            {
                return this.dk1Field;
            }
            set
            {
                this.dk1Field = value;
            }
        }
        public CT_Color_DML Lt1
        {
            get
            {
                return this.lt1Field;
            }
            set
            {
                this.lt1Field = value;
            }
        }
        public CT_Color_DML Dk2
        {
            get
            {
                return this.dk2Field;
            }
            set
            {
                this.dk2Field = value;
            }
        }
        public CT_Color_DML Lt2
        {
            get
            {
                return this.lt2Field;
            }
            set
            {
                this.lt2Field = value;
            }
        }
        public CT_Color_DML Accent1
        {
            get
            {
                return this.accent1Field;
            }
            set
            {
                this.accent1Field = value;
            }
        }
        public CT_Color_DML Accent2
        {
            get
            {
                return this.accent2Field;
            }
            set
            {
                this.accent2Field = value;
            }
        }
        public CT_Color_DML Accent3
        {
            get
            {
                return this.accent3Field;
            }
            set
            {
                this.accent3Field = value;
            }
        }
        public CT_Color_DML Accent4
        {
            get
            {
                return this.accent4Field;
            }
            set
            {
                this.accent4Field = value;
            }
        }
        public CT_Color_DML Accent5
        {
            get
            {
                return this.accent5Field;
            }
            set
            {
                this.accent5Field = value;
            }
        }
        public CT_Color_DML Accent6
        {
            get
            {
                return this.accent6Field;
            }
            set
            {
                this.accent6Field = value;
            }
        }
        public CT_Color_DML Hlink
        {
            get
            {
                return this.hlinkField;
            }
            set
            {
                this.hlinkField = value;
            }
        }
        public CT_Color_DML FolHlink
        {
            get
            {
                return this.folHlinkField;
            }
            set
            {
                this.folHlinkField = value;
            }
        }
        public CT_OfficeArtExtensionList ExtLst
        {
            get
            {
                return this.extLstField;
            }
            set
            {
                this.extLstField = value;
            }
        }
        public string Name
        {
            get
            {
                return this.nameField;
            }
            set
            {
                this.nameField = value;
            }
        }
        /// <summary>
        /// Walks the attributes of the element the read manager is positioned on and keeps the one
        /// whose strict qualified name is exactly "name". Name is null if that attribute is absent,
        /// and a later duplicate overrides an earlier one. No other attribute is read.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out string name)
        {
            name = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qname = attr.AttributeName;
                string strictName = qname.GetStrictQualifiedName(partManager.DocumentManager);
                if (strictName == "name")
                {
                    name = attr.Value;
                    continue;
                }
            }
        }
        /// <summary>
        /// Opens the element with the "a" prefix and adds name only when it is not null, so a
        /// scheme without a name writes a bare start tag. The color children and the end tag are
        /// not written by this method, so the caller has to write the twelve colors before the
        /// element is closed.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string name)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string strValue;
            string qname;
            if (name != null)
            {
                qname = "name";
                strValue = name;
                partManager.XmlWriteManager.WriteAttribute(qname, strValue);
            }
        }
        /// <summary>
        /// Thirteen ids are recognized: the twelve colors and extLst. Each case assigns through the
        /// property, so a second child with the same id replaces the first. A value that is not the
        /// expected type arrives as null through as and clears its slot. Unknown ids are ignored
        /// without error.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.dk1 :
                    this.Dk1 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.lt1 :
                    this.Lt1 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.dk2 :
                    this.Dk2 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.lt2 :
                    this.Lt2 =  value as CT_Color_DML ;
                    return ;
                // Only the id picks the slot. A child tagged accent3 that holds a CT_Color_DML
                // lands in Accent3 and leaves Accent1, Accent2 and the other slots unchanged.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.accent1 :
                    this.Accent1 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.accent2 :
                    this.Accent2 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.accent3 :
                    this.Accent3 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.accent4 :
                    this.Accent4 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.accent5 :
                    this.Accent5 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.accent6 :
                    this.Accent6 =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.hlink :
                    this.Hlink =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.folHlink :
                    this.FolHlink =  value as CT_Color_DML ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.extLst :
                    this.ExtLst =  value as CT_OfficeArtExtensionList ;
                    return ;
            }
        }
        /// <summary>
        /// Returns "CT_ColorScheme", the runtime type name, which says nothing about the scheme's
        /// name or colors.
        /// </summary>
        public override string ToString()
        {
            Type t = this.GetType();
            if (t != null)
            {
                return t.Name;
            }
            return base.ToString();
        }
    }
}
