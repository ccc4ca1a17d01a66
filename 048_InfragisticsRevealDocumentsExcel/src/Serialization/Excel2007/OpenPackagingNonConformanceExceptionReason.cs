/*
 * Reasons an OpenPackagingNonConformanceException reports, covering file, relationship and
 * part-format conformance failures.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    public enum OpenPackagingNonConformanceExceptionReason
    {
        ExtraFile,
        MissingFile,
        MissingRelationship,
        FileAndRelationship,
        RelationshipToMultipleFiles,
        RelationshipAndElementConflict,
        CorruptPartFormat
    }
}
