/*
 * Summary property ids numbered from Title at 2, with each member adding one, so Security ends at
 * 19. Inserting a member shifts every id after it.
 */
namespace Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes
{
    internal enum SummaryPropertyType
    {
        Title = 2,
        Subject,
        Author, // 4
        Keywords,
        Comments, // etc.
        Template,
        LastSavedBy,
        RevisionNumber,
        TotalEditingTime,
        LastPrinted,
        CreatedDateTime,
        LastSavedDateTime,
        NumberOfPages,
        NumberOfWords,
        NumberOfCharacters,
        Thumbnail,
        NameOfCreatingApplication,
        Security,
    }
}
