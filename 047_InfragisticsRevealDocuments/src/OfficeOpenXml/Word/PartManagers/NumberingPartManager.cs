using System;
using System.Diagnostics;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.PartManagers
{
    /// <summary>
    /// A <see cref="IPartManager"/> that helps manage word/numbering.xml.
    /// </summary>
    internal abstract class NumberingPartManager : XmlPartManagerBase
    {
        #region Static Members
        #region Public

        /// <summary>
        /// Gets the default part name for the document.
        /// </summary>
        public const string DefaultPartName = @"/word/numbering.xml";

        #endregion //Public
        #region Internal

        /// <summary>
        /// The content type written for the numbering part.
        /// </summary>
        public const string ContentTypeValue = @"application/vnd.openxmlformats-officedocument.wordprocessingml.numbering+xml";
        #region Relationship Type Values
        /// <summary>
        /// The relationship type for documents as represented in a ST Transitional OOXML Document.
        /// </summary>
        public const string RelationshipTypeValueTransitional = @"http://schemas.openxmlformats.org/officeDocument/2006/relationships/numbering";
        /// <summary>
        /// The relationship type for documents as represented in a ST Strict OOXML Document.
        /// </summary>
        public const string RelationshipTypeValueStrict = @"http://purl.oclc.org/ooxml/officeDocument/relationships/numbering";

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
            // Strict documents use the purl.oclc.org URI. Every other value, including
            // transitional, gets the schemas.openxmlformats.org URI.
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    return RelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict:
                    return RelationshipTypeValueStrict;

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
            // This part is reported as not numbered, so DefaultPartName is its only name.
            [DebuggerHidden] 
            get { return false; }
        }

        #endregion // IsNumbered

        #endregion // Base Class Overrides
    }
}
