/*
 * Document summary property ids: Category is 2, each following member adds one up to LinksUpToData
 * at 16, and Status is pinned to 27.
 */
namespace Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes
{
    internal enum DocumentSummaryPropertyType
    {
        Category = 2, // 2
        PresentationTarget,
        Bytes, // 4
        Lines, // etc.
        Paragraphs,
        Slides,
        Notes,
        HiddenSlides,
        MMClips,
        ScaleCrop,
        HeadingPairs,
        TitlesOfParts,
        Manager,
        Company,
        LinksUpToData,
        Status = 27
    }
}
