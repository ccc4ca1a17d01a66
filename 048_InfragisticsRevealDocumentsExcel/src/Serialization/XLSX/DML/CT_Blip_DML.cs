/*
 * Models a DrawingML blip element and the optional image-effect children it can carry, for reading
 * and writing. Read pulls the embed, link and cstate attributes through the shared DrawingML
 * reader and returns a new instance that holds only those three values. The effect properties and
 * the extension list are set only through SetProperty, which maps each element property id to its
 * typed property. Write emits the opening tag with just the cstate attribute and leaves the
 * element open, so whoever calls it writes any content and the end tag.
 */
using Shared = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// Binary Large Image or Picture (BLIP).
    /// </summary>
    internal class CT_Blip_DML : Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Blip, Shared.ISupportSetProperty
    {
        #region Members

        /// <summary>
        /// Compile-time value for the compression state, fixed at default(ST_BlipCompression),
        /// which is the enum's zero-valued member.
        /// </summary>
        private const Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_BlipCompression DefaultCState = default(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_BlipCompression);

        #endregion // Members

        #region Constructor

        public CT_Blip_DML()
        {
        }

        #endregion // Constructor

        #region Properties

        /// <summary>
        /// One slot per effect child the blip can hold. Each stays null until SetProperty or a
        /// direct assignment sets it, and Read never touches any of them.
        /// </summary>
        public CT_AlphaBiLevelEffect AlphaBiLevel { get; set; }
        public CT_AlphaCeilingEffect AlphaCeiling { get; set; }
        public CT_AlphaFloorEffect AlphaFloor { get; set; }
        public CT_AlphaInverseEffect AlphaInv { get; set; }
        public CT_AlphaModulateEffect AlphaMod { get; set; }
        public CT_AlphaModulateFixedEffect AlphaModFix { get; set; }
        public CT_AlphaReplaceEffect AlphaRepl { get; set; }
        public CT_BiLevelEffect BiLevel { get; set; }
        public CT_BlurEffect Blur { get; set; }
        public CT_ColorChangeEffect ClrChange { get; set; }
        public CT_ColorReplaceEffect ClrRepl { get; set; }
        public CT_DuotoneEffect Duotone { get; set; }
        public CT_OfficeArtExtensionList ExtLst { get; set; }
        public CT_FillOverlayEffect FillOverlay { get; set; }
        public CT_GrayscaleEffect Grayscl { get; set; }
        public CT_HSLEffect Hsl { get; set; }
        public CT_LuminanceEffect Lum { get; set; }
        public CT_TintEffect Tint { get; set; }

        #endregion // Properties

        #region Methods

        #region Read
        /// <summary>
        /// Assigns one child element to its property, chosen by id. Every case casts with 'as', so
        /// a value of the wrong type stores null rather than throwing. A second call with the same
        /// id replaces the earlier value. Ids not listed fall out of the switch with no effect,
        /// because there is no default case.
        /// </summary>
        public void SetProperty(Shared.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // alphaBiLevel
                case Shared.ElementPropertyIds.CT_Blip_AlphaBiLevel:
                    this.AlphaBiLevel = value as CT_AlphaBiLevelEffect;
                    break;

                // alphaCeiling
                case Shared.ElementPropertyIds.CT_Blip_AlphaCeiling:
                    this.AlphaCeiling = value as CT_AlphaCeilingEffect;
                    break;

                // alphaFloor
                case Shared.ElementPropertyIds.CT_Blip_AlphaFloor:
                    this.AlphaFloor = value as CT_AlphaFloorEffect;
                    break;

                // alphaInv
                case Shared.ElementPropertyIds.CT_Blip_AlphaInv:
                    this.AlphaInv = value as CT_AlphaInverseEffect;
                    break;

                // alphaMod
                case Shared.ElementPropertyIds.CT_Blip_AlphaMod:
                    this.AlphaMod = value as CT_AlphaModulateEffect;
                    break;

                // alphaModFix
                case Shared.ElementPropertyIds.CT_Blip_AlphaModFix:
                    this.AlphaModFix = value as CT_AlphaModulateFixedEffect;
                    break;

                // alphaRepl
                case Shared.ElementPropertyIds.CT_Blip_AlphaRepl:
                    this.AlphaRepl = value as CT_AlphaReplaceEffect;
                    break;

                // biLevel
                case Shared.ElementPropertyIds.CT_Blip_BiLevel:
                    this.BiLevel = value as CT_BiLevelEffect;
                    break;

                // blur
                case Shared.ElementPropertyIds.CT_Blip_Blur:
                    this.Blur = value as CT_BlurEffect;
                    break;

                // clrChange
                case Shared.ElementPropertyIds.CT_Blip_ClrChange:
                    this.ClrChange = value as CT_ColorChangeEffect;
                    break;

                // clrRepl
                case Shared.ElementPropertyIds.CT_Blip_ClrRepl:
                    this.ClrRepl = value as CT_ColorReplaceEffect;
                    break;

                // duotone
                case Shared.ElementPropertyIds.CT_Blip_Duotone:
                    this.Duotone = value as CT_DuotoneEffect;
                    break;

                // extLst
                case Shared.ElementPropertyIds.CT_Blip_ExtLst:
                    this.ExtLst = value as CT_OfficeArtExtensionList;
                    break;

                // fillOverlay
                case Shared.ElementPropertyIds.CT_Blip_FillOverlay:
                    this.FillOverlay = value as CT_FillOverlayEffect;
                    break;

                // grayscl
                case Shared.ElementPropertyIds.CT_Blip_Grayscl:
                    this.Grayscl = value as CT_GrayscaleEffect;
                    break;
    
                // hsl
                case Shared.ElementPropertyIds.CT_Blip_Hsl:
                    this.Hsl = value as CT_HSLEffect;
                    break;

                // lum
                case Shared.ElementPropertyIds.CT_Blip_Lum:
                    this.Lum = value as CT_LuminanceEffect;
                    break;

                // tint
                case Shared.ElementPropertyIds.CT_Blip_Tint:
                    this.Tint = value as CT_TintEffect;
                    break;
            }
        }

        /// <summary>
        /// Builds a blip from the attributes of the element at the reader's current position. The
        /// false flag goes to ReadBlipElement unchanged.
        /// </summary>
        internal static CT_Blip_DML Read(Shared.PartManagers.XmlPartManagerBase partManager)
        {
            string embed, link;
            Shared.ST_BlipCompression? cstate;

            Shared.NamespaceDefinitions.DrawingMLMain.ReadBlipElement(partManager,
                out embed, out link, out cstate, false);

            // The three read values are copied straight into Embed, Link and CState with no
            // checks. Whatever ReadBlipElement returned, null included, is what the instance
            // holds.
            CT_Blip_DML instance = new CT_Blip_DML
                {
                    Embed = embed,
                    Link = link,
                    CState = cstate
                };

            return instance;
        }

        #endregion // Read

        #region Write

        /// <summary>
        /// Opens an element named elementName under the a prefix and writes only the cstate
        /// attribute, because embed and link are not parameters here. The element is not closed, so
        /// any child content and the end tag are left to the caller.
        /// </summary>
        internal static void Write(Shared.PartManagers.XmlPartManagerBase partManager, string elementName, Shared.ST_BlipCompression? cstate = null)
        {
            // Open the element
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            // Write the attribute values
            string attributeValue = null;
            string attributeName = null;

            // The test is for null, not for DefaultCState. A null cstate writes no attribute at
            // all, while any real value is written, even the enum's default member.
            if (cstate != null)
            {
                attributeName = "cstate";
                // GetEnumAttributeString turns the enum member into the attribute text that is
                // written.
                attributeValue = Shared.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString((Shared.ST_BlipCompression)cstate);

                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
        }
        
        #endregion    // Write

        #endregion // Methods
    }
}
