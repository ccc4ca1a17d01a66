/*
 * Specializes the Office document manager for spreadsheet packages. It reports Excel as the
 * application and registers the spreadsheet namespaces and image part manager prototypes during
 * Initialize. While loading, it works out whether the package uses transitional or strict
 * relationship types by scanning the package-level relationships. The two Get...RelationshipType
 * methods then choose the transitional or strict form of a relationship type from Conformance, and
 * fall back to transitional for any other value.
 */
using System.IO;
using System.IO.Packaging;
using System.Windows;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel
{
    using Infragistics.Reveal.Documents.Core.Packaging;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlReadHandlers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;

    /// <summary>
    /// Base class for Excel proxy input managers.
    /// </summary>
    abstract class ExcelDocumentManager : OfficeDocumentManager
    {
        #region Private Members

        /// <summary>
        /// Transitional and strict forms of the external link path relationship type;
        /// GetExternalLinkPathRelationshipType chooses between them.
        /// </summary>
        private const string ExternalLinkPathRelationshipTypeValueTransitional = 
            "http://schemas.openxmlformats.org/officeDocument/2006/relationships/externalLinkPath";

        private const string ExternalLinkPathRelationshipTypeValueStrict =
            "http://purl.oclc.org/ooxml/officeDocument/relationships/externalLinkPath";

        /// <summary>
        /// Transitional and strict forms of the OLE object relationship type, chosen by
        /// GetOleObjectRelationshipType.
        /// </summary>
        private const string OleObjectRelationshipTypeValueTransitional =
            "http://schemas.openxmlformats.org/officeDocument/2006/relationships/oleObject";

        private const string OleObjectRelationshipTypeValueStrict =
            "http://purl.oclc.org/ooxml/officeDocument/relationships/oleObject";

        #endregion // Private Members

        #region Constructor
        /// <summary>
        /// All arguments go straight to the base constructor, and the nullable conformance is
        /// passed on as given.
        /// </summary>
        protected ExcelDocumentManager(IPackageFactory packageFactory, Stream stream, bool isLoading, ST_ConformanceClass? conformance) :
            base(packageFactory, stream, isLoading, conformance)
        {
        }
        #endregion // Constructor

        #region Base class overrides

        #region Application
        /// <summary>
        /// Sealed, so every derived manager reports Excel.
        /// </summary>
        public sealed override OfficeApplication Application
        {
            get { return OfficeApplication.Excel; }
        }
        #endregion // Application

        #region GetConformance
        /// <summary>
        /// Decides the conformance class of the package from its root relationships.
        /// </summary>
        protected override ST_ConformanceClass GetConformance()
        {
            // A package that is not being loaded is always treated as transitional, so the
            // relationship scan below runs only while loading.
            if (IsLoading == false)
                return ST_ConformanceClass.transitional;

            // The first relationship whose type matches either officeDocument form decides the
            // result, and relationships of any other type are skipped. For example, a package
            // whose main document relationship uses the strict officeDocument type returns strict.
            foreach (IPackageRelationship packageRelationship in this.ZipPackage.GetRelationships())
            {
                switch (packageRelationship.RelationshipType)
                {
                    case "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument":
                        return ST_ConformanceClass.transitional;
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/officeDocument":
                        return ST_ConformanceClass.strict;
                }
            }

            // A package with no officeDocument relationship, including one with no relationships
            // at all, is treated as transitional.
            return ST_ConformanceClass.transitional;
        }
        #endregion // GetConformance

        #region Initialize
        /// <summary>
        /// Method overridden to register the Excel namespaces and image part manager prototypes
        /// </summary>
        public override void Initialize()
        {
            // Base initialization runs before the Excel namespaces and image prototypes below are
            // registered.
            base.Initialize();

            //// Register this type of namespace so that the read and write manager push operations function correctly.
            this.RegisterNamespace(DrawingMLSpreadsheetDrawing.Instance);
            this.RegisterNamespace(ExcelNamespace.Instance);
            this.RegisterNamespace(Excel2006Main.Instance);
            this.RegisterNamespace(SpreadsheetMLMain.Instance);
            this.RegisterNamespace(SpreadsheetML2009Main.Instance);

            // Register the prototype part managers in the presence of which drawing parts will be instantiated as their concrete classes for binary parts.
            this.RegisterPartManagerPrototype(BmpPartManager.BmpInstance, throwIfAlreadyRegistered: true);
            this.RegisterPartManagerPrototype(EmfPartManager.Instance, throwIfAlreadyRegistered: true);
            this.RegisterPartManagerPrototype(GifPartManager.Instance, throwIfAlreadyRegistered: true);
            this.RegisterPartManagerPrototype(JpegPartManager.Instance, throwIfAlreadyRegistered: true);
            this.RegisterPartManagerPrototype(PngPartManager.Instance, throwIfAlreadyRegistered: true);
            this.RegisterPartManagerPrototype(TiffPartManager.Instance, throwIfAlreadyRegistered: true);
            this.RegisterPartManagerPrototype(WmfPartManager.Instance, throwIfAlreadyRegistered: true);
        }
        #endregion // Initialize

        #region DrawingPropertiesNamespace

        /// <summary>
        /// Gets the <see cref="DrawingNamespaceDefinitionBase"/> instance of the corresponding for a given proxy and conformance. 
        /// </summary>
        public override DrawingNamespaceDefinitionBase DrawingPropertiesNamespace
        {
            // Drawing properties always come from the spreadsheet drawing namespace, whatever the
            // conformance.
            get { return DrawingMLSpreadsheetDrawing.Instance; }
        }
        #endregion // DrawingPropertiesNamespace
        #endregion // Base class overrides

        #region Methods

        #region GetExternalLinkPathRelationshipType
        /// <summary>
        /// Strict conformance gives the strict external link path type; transitional and any other
        /// value give the transitional form.
        /// </summary>
        public string GetExternalLinkPathRelationshipType()
        {
            switch (this.Conformance)
            {
                case ST_ConformanceClass.transitional: return ExternalLinkPathRelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict: return ExternalLinkPathRelationshipTypeValueStrict;
                default: return ExternalLinkPathRelationshipTypeValueTransitional;
            }
        }
        #endregion // GetExternalLinkPathRelationshipType

        #region GetOleObjectRelationshipType
        /// <summary>
        /// Same selection as GetExternalLinkPathRelationshipType, applied to the OLE object
        /// relationship type.
        /// </summary>
        public string GetOleObjectRelationshipType()
        {
            switch (this.Conformance)
            {
                case ST_ConformanceClass.transitional: return OleObjectRelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict: return OleObjectRelationshipTypeValueStrict;
                default: return OleObjectRelationshipTypeValueTransitional;
            }
        }
        #endregion // GetOleObjectRelationshipType
        #endregion // Methods
    }
}
