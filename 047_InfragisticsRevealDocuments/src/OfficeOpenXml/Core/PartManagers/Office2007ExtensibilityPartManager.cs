/*
 * Handles the custom UI extensibility part at /customUI/customUI.xml. It binds the round-trip load
 * and save logic of OfficeExtensibilityPartManagerBase to the document manager's
 * Office2007Extensibility property, so loaded data lands there and is read back from there on
 * save.
 */
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal class Office2007ExtensibilityPartManager : OfficeExtensibilityPartManagerBase
    {
        private Office2007ExtensibilityPartManager()
        {
        }

        public static readonly Office2007ExtensibilityPartManager Instance = new Office2007ExtensibilityPartManager();

        public const string DefaultPartName = "/customUI/customUI.xml";

        /// <summary>
        /// Only one relationship URI exists for this part, and the switch below returns it for
        /// transitional, strict and any other value.
        /// </summary>
        private const string RelationshipTypeValueTransitional = "http://schemas.microsoft.com/office/2006/relationships/ui/extensibility";

        /// <summary>
        /// Reads and writes the document manager's property rather than a field of this object. The
        /// data therefore lives beyond the per-part clone and is seen by anything else using that
        /// manager.
        /// </summary>
        protected override RoundTripControlData ExtensibilityInfo
        {
            get
            {
                return DocumentManager.Office2007Extensibility;
            }

            set
            {
                DocumentManager.Office2007Extensibility = value;
            }
        }

        #region PartManagerBase implementation

        /// <summary>
        /// The application is ignored, so every application gets the same name.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            return DefaultPartName;
        }

        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                case ST_ConformanceClass.strict:
                default:
                    return RelationshipTypeValueTransitional;
            }
        }

        #endregion // PartManagerBase implementation
    }
}
