using System;
using System.Diagnostics;
using System.IO;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word
{
    /// <summary>
    /// A base class for implementors of <see cref="IOfficeDocumentManager"/> that target <see cref="OfficeApplication.Word"/>.
    /// </summary>
    internal abstract class WordDocumentManager : Core.OfficeDocumentManager
    {
        /// <summary>
        /// The relationship type for hyperlinks as represented in a ST Transitional OOXML Document.
        /// </summary>
        public const string HyperlinkRelationshipTypeValueTransitional = @"http://schemas.openxmlformats.org/officeDocument/2006/relationships/hyperlink";
		/// <summary>
        /// The relationship type for hyperlinks as represented in a ST Strict OOXML Document.
        /// </summary>
        public const string HyperlinkRelationshipTypeValueStrict = @"http://purl.oclc.org/ooxml/officeDocument/relationships/hyperlink";
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="WordDocumentManager"/> class.
        /// </summary>
        protected WordDocumentManager(IPackageFactory packageFactory, Stream stream, bool isLoading, ST_ConformanceClass? conformance)
            : base(packageFactory, stream, isLoading, conformance)
        {
        }

        #endregion // Constructor

        #region Base Class Overrides

        #region Application

        /// <summary>
        /// Gets the <see cref="OfficeApplication"/> to which the implementing <see cref="IOfficeDocumentManager"/> is targeting.
        /// </summary>
        public sealed override OfficeApplication Application
        {
            [DebuggerHidden] 
            get { return OfficeApplication.Word; }
        }

        #endregion // Application

        #region Conformance

        /// <summary>
        /// When saving, the result is always transitional. When loading, the package-level
        /// relationships are searched for the main document relationship, and its URI decides the
        /// class.
        /// </summary>
        protected override ST_ConformanceClass GetConformance()
        {
            if (this.IsLoading == false)
                return ST_ConformanceClass.transitional;

            // The first relationship that matches either document URI decides the result.
            // Relationships of any other type are skipped.
            foreach (var relationship in this.ZipPackage.GetRelationships())
            {
                string type = relationship.RelationshipType;

                switch (type)
                {
                    case PartManagers.DocumentPartManager.RelationshipTypeValueTransitional:
                        return ST_ConformanceClass.transitional;

                    case PartManagers.DocumentPartManager.RelationshipTypeValueStrict:
                        return ST_ConformanceClass.strict;
                }
            }

            // A package with no recognizable document relationship is treated as transitional.
            return ST_ConformanceClass.transitional;
        }

        #endregion // Conformance
        #region Initialize

        /// <summary>
        /// Initializes this instance.
        /// </summary>
        public override void Initialize()
        {
            // The base registrations run first, and the Word namespaces and image part managers
            // are added to them.
            base.Initialize();

            #region Namespaces

            this.RegisterNamespace(NamespaceDefinitions.WordProcessingMLMain.Instance);
            this.RegisterNamespace(NamespaceDefinitions.DrawingMLWordProcessingDrawing.Instance);

            #endregion // Namespaces
            #region Part Managers

            // Registers one part manager prototype per supported image format: BMP, EMF, GIF,
            // JPEG, PNG, TIFF and WMF.
            this.RegisterPartManagerPrototype(BmpPartManager.BmpInstance, true);
            this.RegisterPartManagerPrototype(EmfPartManager.Instance, true);
            this.RegisterPartManagerPrototype(GifPartManager.Instance, true);
            this.RegisterPartManagerPrototype(JpegPartManager.Instance, true);
            this.RegisterPartManagerPrototype(PngPartManager.Instance, true);
            this.RegisterPartManagerPrototype(TiffPartManager.Instance, true);
            this.RegisterPartManagerPrototype(WmfPartManager.Instance, true);

            #endregion // Part Managers
        }

        #endregion // Initialize
        #region DrawingPropertiesNamespace

        /// <summary>
        /// Gets the <see cref="DrawingNamespaceDefinitionBase"/> for the drawing target type for this <see cref="IOfficeDocumentManager"/>, or null if no such namespace exists.
        /// </summary>
        public override DrawingNamespaceDefinitionBase DrawingPropertiesNamespace
        {
            // Word pictures use the DrawingML picture namespace, which has the prefix pic.
            get { return DrawingMLPicture.Instance; }
        }

        #endregion // DrawingPropertiesNamespace

        #endregion // Base Class Overrides

        #region Method
        #region CreateHyperlinkRelationship
        /// <summary>
        /// Creates an external relationship between the document and the specified hyperlink
        /// </summary>
        /// <param name="targetUri">The URI to which the relationship references</param>
        /// <returns>The value to be used for the relationship ID</returns>
        /// <remarks>
        /// The <see cref="WordDocumentManager"/> needs this.
        /// </remarks>
        public string CreateHyperlinkRelationship(Uri targetUri)
        {
            // The hyperlink relationship type follows the document's Conformance. The returned
            // value is the relationship ID to reference from the document.
            string value = CreateExternalRelationship(targetUri, GetHyperlinkRelationshipType());

            return value;
        }
        #endregion //CreateHyperlinkRelationship
        #region GetHyperlinkRelationshipType

        /// <summary>
        /// Gets the relationship type that represents hyperlinks.
        /// </summary>
        /// <returns></returns>
        private string GetHyperlinkRelationshipType()
        {
            // Any conformance value other than strict gets the transitional hyperlink URI.
            switch (this.Conformance)
            {
                case ST_ConformanceClass.transitional:
                    return HyperlinkRelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict:
                    return HyperlinkRelationshipTypeValueStrict;
                default:
                    return HyperlinkRelationshipTypeValueTransitional;
            }
        }
        #endregion //GetHyperlinkRelationshipType
        #endregion // Method
    }
}
