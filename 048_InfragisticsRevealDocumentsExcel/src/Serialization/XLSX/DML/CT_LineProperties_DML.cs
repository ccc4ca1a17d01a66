/*
 * Represents a DrawingML line-properties element such as a:ln, reading its attributes and writing
 * the full element with its children. Read takes the width, cap, compound and alignment attributes
 * through the shared reader. SetProperty attaches child elements: it stores head end, tail end and
 * the extension list directly, and hands any other id to the first of the dash, fill or join
 * groups that recognises it. Save writes the attributes through the private Write, then each group
 * and child element in schema order, then closes the element. The three group properties create
 * their objects the first time they are read.
 */
using Shared = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// DrawingML line properties
    /// </summary>
    internal class CT_LineProperties_DML : Shared.CT_LinePropertiesBase, Shared.ISupportSetProperty
    {
        #region Members

        /// <summary>
        /// Backing fields for the group objects. Each is null until its Group_ property is first
        /// read.
        /// </summary>
        private EG_LineFillProperties _fill;
        private EG_LineDashProperties _dash;
        private EG_LineJoinProperties _join;
        #endregion // Members

        #region Properties

        /// <summary>
        /// Lineproperty's for the a:ln property in either an extension to a dxf or the FormatScheme
        /// </summary>
        public EG_LineFillProperties Group_Fill
        {
            // Creates the fill group on first read, so the getter never returns null and callers
            // can set values into it without checking. The dash and join getters below follow the
            // same pattern.
            get
            {
                if (_fill == null)
                {
                    _fill = new EG_LineFillProperties();
                }
                return _fill;
            }
        }
        public EG_LineDashProperties Group_Dash
        {
            get
            {
                if (_dash == null)
                {
                    _dash = new EG_LineDashProperties();
                }
                return _dash;
            }
        }

        public EG_LineJoinProperties Group_Join
        {
            get
            {
                if (_join == null)
                {
                    _join = new EG_LineJoinProperties();
                }
                return _join;
            }
        }

        /// <summary>
        /// Width as a whole number of EMUs. Save uses it only when W is null.
        /// </summary>
        public int? WidthInEMUs { get; set; }

        public CT_OfficeArtExtensionList ExtLst { get; set; }

        #endregion // Properties

        #region Methods


        /// <summary>
        /// Builds an instance from the four attributes at the reader's current position. The
        /// groups, the end markers and ExtLst are left unset here and are filled only through
        /// SetProperty or direct assignment.
        /// </summary>
        public static CT_LineProperties_DML Read(Shared.PartManagers.XmlPartManagerBase pm)
        {
            Shared.ST_LineWidth? w;
            Shared.ST_LineCap? cap;
            Shared.ST_CompoundLine? cmpd;
            Shared.ST_PenAlignment? algn;

            Shared.NamespaceDefinitions.DrawingMLMain.ReadLnElement(pm, out w, out cap, out cmpd, out algn);

            CT_LineProperties_DML instance = new CT_LineProperties_DML { W = w, Cap = cap, Cmpd = cmpd, Algn = algn };

            return instance;
        }



        /// <summary>
        /// Opens the element under the a prefix and writes its attributes, then leaves it open so
        /// Save can add children and close it. A null instance writes nothing at all, not even the
        /// start tag.
        /// </summary>
        private static void Write(Shared.PartManagers.XmlPartManagerBase partManager, CT_LineProperties_DML instance, string elementName)
        {
            if (instance == null) return;

            Shared.XmlWriteManager writer = partManager.XmlWriteManager;

            // Open the element, a:ln
            writer.WriteStartElement(elementName, "a");

            // Write all the attribute values
            string attributeValue = null;
            string attributeName = null;

            // Each of algn, cap and cmpd is written only when set, using its value's ToString for
            // the attribute text.
            if (instance.Algn != null)
            {
                attributeName = "algn";
                attributeValue = instance.Algn.Value.ToString();
                writer.WriteAttribute(attributeName, attributeValue);
            }
            if (instance.Cap != null)
            {
                attributeName = "cap";
                attributeValue = instance.Cap.Value.ToString();
                writer.WriteAttribute(attributeName, attributeValue);
            }
            if (instance.Cmpd != null)
            {
                attributeName = "cmpd";
                attributeValue = instance.Cmpd.Value.ToString();
                writer.WriteAttribute(attributeName, attributeValue);
            }
            // W takes priority over WidthInEMUs when both are set. For example, with W null and
            // WidthInEMUs 12700 the code writes w="12700". The invariant culture keeps that text
            // independent of the current culture.
            if (instance.W != null)
            {
                attributeName = "w";
                attributeValue = instance.W.Value.ToString();
                writer.WriteAttribute(attributeName, attributeValue);
            }
            else if (instance.WidthInEMUs != null)
            {
                attributeName = "w";
                attributeValue = instance.WidthInEMUs.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                writer.WriteAttribute(attributeName, attributeValue);
            }
        }

        /// <summary>
        /// Writes the whole element in this order: attributes, then the children fill, dash, join,
        /// headEnd, tailEnd and extLst, which matches the child sequence DrawingML defines for line
        /// properties, then the end tag. The group checks always pass because the getters create
        /// the groups, so each group's Save runs every time. The groups are given a null name,
        /// while the other children get a namespace-qualified one.
        /// </summary>
        public void Save(Shared.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Shared.XmlWriteManager writer, string elementName)
        {
            Write(partManager, this, elementName);
            if (Group_Fill != null) Group_Fill.Save(partManager, saveManager, writer, null);
            if (Group_Dash != null) Group_Dash.Save(partManager, saveManager, writer, null);
            if( Group_Join != null) Group_Join.Save(partManager, saveManager, writer, null);
            if (HeadEnd != null) DMLExtensions.Save(HeadEnd, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/headEnd");
            if (TailEnd != null) DMLExtensions.Save(TailEnd, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/tailEnd");
            if (ExtLst != null) ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");


            // Close the element.
            writer.WriteEndElement();
        }

        #region ISupportSetProperty Members

        /// <summary>
        /// Routes a child element to where it belongs. The three named ids are stored with an 'as'
        /// cast, so a value of mismatched type stores null, and a repeated id replaces the earlier
        /// value.
        /// </summary>
        public void SetProperty(Shared.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // - a:headEnd
                case Shared.ElementPropertyIds.CT_LineProperties_HeadEnd:
                    this.HeadEnd = value as Shared.CT_LineEndProperties;
                    break;

                // - a:tailEnd
                case Shared.ElementPropertyIds.CT_LineProperties_TailEnd:
                    this.TailEnd = value as Shared.CT_LineEndProperties;
                    break;
                // - a:extLst
                case Shared.ElementPropertyIds.CT_LineProperties_ExtLst:
                    this.ExtLst = value as CT_OfficeArtExtensionList;
                    break;
                // Any other id goes to the first group whose HasProperty claims it, tried in the
                // order dash, fill, join. Once one group takes the value, the rest are skipped,
                // and an id that no group claims is dropped silently. Reaching each getter here
                // creates that group if it did not exist yet.
                default:
                    if(this.Group_Dash != null && this.Group_Dash.HasProperty(propId)){this.Group_Dash.SetProperty(propId, value);return; }
                    if (this.Group_Fill != null && this.Group_Fill.HasProperty(propId)){ this.Group_Fill.SetProperty(propId, value); return; }
                    if (this.Group_Join != null && this.Group_Join.HasProperty(propId)){ this.Group_Join.SetProperty(propId, value); return; }
                    break;
            }
        }
        #endregion

        #endregion // Methods
    }
}
