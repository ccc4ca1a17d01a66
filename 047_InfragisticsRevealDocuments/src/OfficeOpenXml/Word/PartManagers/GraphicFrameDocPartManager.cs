using System;
using System.Diagnostics;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.PartManagers
{
    /// <summary>
    /// A <see cref="IPartManager"/> that helps manage word/drs/e2oDoc.xml.
    /// </summary>
    internal abstract class GraphicFrameDocPartManager : XmlPartManagerBase
    {
        #region Static Members
        #region Public

        /// <summary>
        /// Gets the default part name for the document.
        /// </summary>
        public const string DefaultPartName = @"/drs/e2oDoc.xml";

        #endregion //Public
        #region Internal

        /// <summary>
        /// The content type for the graphic frame document part. Only one relationship type is
        /// defined for it, with no strict variant.
        /// </summary>
        public const string ContentTypeValue = @"application/vnd.ms-office.DrsE2oDoc+xml";
        #region Relationship Type Values
        /// <summary>
        /// The relationship type for documents as represented in a ST Transitional OOXML Document.
        /// </summary>
        public const string RelationshipTypeValueTransitional = @"http://schemas.microsoft.com/office/2006/relationships/graphicFrameDoc";

        #endregion // Relationship Type Values

        #endregion //Internal
        #endregion // Static Members

        #region Base Class Overrides

        #region ContentType

        /// <summary>
        /// Gets the mime content-type for documents.
        /// </summary>
        public sealed override string ContentType
        {
            [DebuggerHidden] 
            get { return ContentTypeValue; }
        }

        #endregion // ContentType

        #region GetPartName

        /// <summary>
        /// Gets the default part name path for the document part given the specified office application type.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            // Only Word has a default location for this part. Any other application gets null.
            if (application == OfficeApplication.Word)
                return DefaultPartName;

            return null;
        }

        #endregion // GetPartName

        #region GetRelationshipType

        /// <summary>
        /// Gets the relationship type that represents documents.
        /// </summary>
        /// <returns></returns>
        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            // Returns the same URI for every conformance class.
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    return RelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict:
                    // No strict URI is defined for this part, so strict documents also receive the
                    // transitional relationship type.
                    return RelationshipTypeValueTransitional;

                default:
                    return RelationshipTypeValueTransitional;
            }
        }
        #endregion // GetRelationshipType

        #region IsNumbered

        /// <summary>
        /// Gets a value that indicates whether the part is numbered.
        /// </summary>
        public override bool IsNumbered
        {
            // This part is reported as not numbered.
            [DebuggerHidden] 
            get { return false; }
        }

        #endregion // IsNumbered

        #endregion // Base Class Overrides
    }
}
