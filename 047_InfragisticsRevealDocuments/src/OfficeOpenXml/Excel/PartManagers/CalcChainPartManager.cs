/*
 * Describes the calculation chain part of a spreadsheet package for derived part managers: its
 * content type, its single fixed part name, and the relationship type for each conformance class.
 * Every override is sealed, so subclasses inherit these values unchanged.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// Part manager for CalcChainPartManager derived classes.
    /// </summary>
    abstract class CalcChainPartManager : XmlPartManagerBase
    {
        #region Constants

        /// <summary>
        /// Content type returned by ContentType.
        /// </summary>
        public const string ContentTypeValue = "application/vnd.openxmlformats-officedocument.spreadsheetml.calcChain+xml";

        /// <summary>
        /// Fixed part name; because IsNumbered is false, this name is used as it stands.
        /// </summary>
        public const string DefaultPartName = "/xl/calcChain.xml";

        /// <summary>
        /// Transitional and strict relationship types, selected by GetRelationshipType.
        /// </summary>
        public const string RelationshipTypeValueTransitional =
            "http://schemas.openxmlformats.org/officeDocument/2006/relationships/calcChain";
        public const string RelationshipTypeValueStrict =
            "http://purl.oclc.org/ooxml/officeDocument/relationships/calcChain";

        #endregion // Constants

        #region Base class overrides

        #region ContentType

        /// <summary>
        /// Gets the the content type for this part.
        /// </summary>
        public sealed override string ContentType
        {
            get { return CalcChainPartManager.ContentTypeValue; }
        }

        #endregion // ContentType

        #region GetPartName
        /// <summary>
        /// Only Excel has a calc chain part name here; any other application gets null, which
        /// callers must handle.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            switch (application)
            {
                case OfficeApplication.Excel: return CalcChainPartManager.DefaultPartName;
            }

            return null;
        }
        #endregion // GetPartName

        #region GetRelationshipType
        /// <summary>
        /// Strict conformance returns the strict type; transitional and any unlisted value fall
        /// back to the transitional type, so the result is never null.
        /// </summary>
        public sealed override string GetRelationshipType( ST_ConformanceClass conformance )
        {
            switch ( conformance )
            {
                case ST_ConformanceClass.transitional: return CalcChainPartManager.RelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict: return CalcChainPartManager.RelationshipTypeValueStrict;
            }

            return CalcChainPartManager.RelationshipTypeValueTransitional;
        }
        #endregion // GetRelationshipType
        #region IsNumbered

        /// <summary>
        /// Gets the a value indicating whether a numeric suffix will be appended to <see cref="DefaultPartName"/> to create a unique part name.
        /// </summary>
        public sealed override bool IsNumbered
        {
            get
            {
                // The calc chain part is not numbered, unlike the chart and comments parts in this
                // folder.
                return false;
            }
        }
        #endregion // IsNumbered
        #endregion // Base class overrides
    }
}
