/*
 * Describes the DownRev XML part: a single fixed name, /drs/downrev.xml, for every application,
 * its content type, and one relationship type used for all conformance classes.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class DownRevPartManager : XmlPartManagerBase
    {
        public const string ContentTypeValue = "application/vnd.ms-office.DrsDownRev+xml";
        public const string DefaultPartName = "/drs/downrev.xml";
        private const string RelationshipTypeValueTransitional = "http://schemas.microsoft.com/office/2006/relationships/downRev";

        public sealed override string ContentType
        {
            get { return ContentTypeValue; }
        }

        public sealed override string GetPartName(OfficeApplication application)
        {
            return DefaultPartName;
        }

        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    return RelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict:
                    // Strict packages get the same transitional URI; there is no separate strict
                    // constant, so every branch returns one value.
                    return RelationshipTypeValueTransitional;
                default:
                    return RelationshipTypeValueTransitional;
            }
        }

        /// <summary>
        /// Not sealed, unlike the other overrides, so a subclass may change it; here the part is
        /// not numbered.
        /// </summary>
        public override bool IsNumbered
        {
            get { return false; }
        }
    }
}
