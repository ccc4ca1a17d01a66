/*
 * Handles the second custom UI extensibility part, /customUI/customUI14.xml. It wires the shared
 * round-trip logic of OfficeExtensibilityPartManagerBase to the document manager's
 * Office2010Extensibility property, which receives the data on load and supplies it on save.
 */
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal class Office2010ExtensibilityPartManager : OfficeExtensibilityPartManagerBase
    {
        private Office2010ExtensibilityPartManager()
        {
        }

        public static readonly Office2010ExtensibilityPartManager Instance = new Office2010ExtensibilityPartManager();

        public const string DefaultPartName = "/customUI/customUI14.xml";

        /// <summary>
        /// This is the single relationship URI for the part, and it is used whatever the
        /// conformance class.
        /// </summary>
        private const string RelationshipTypeValueTransitional = "http://schemas.microsoft.com/office/2007/relationships/ui/extensibility";

        /// <summary>
        /// Stored on the document manager, not on this instance, so the value outlives the clone
        /// made by CloneForSerialization.
        /// </summary>
        protected override RoundTripControlData ExtensibilityInfo
        {
            get
            {
                return DocumentManager.Office2010Extensibility;
            }
            set
            {
                DocumentManager.Office2010Extensibility = value;
            }
        }

        #region PartManagerBase implementation

        /// <summary>
        /// Returns the same name for every application.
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
