/*
 * Spreadsheet formatted text element that sets ShouldIncludeSpaceAfterParagraph to false and
 * UseForeColorWhenDisabled to true, and leaves everything else to FormattedTextUIElement.
 */
using Infragistics.Win.FormattedLinkLabel;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    internal class SpreadsheetFormattedTextUIElement : FormattedTextUIElement
    {
        internal SpreadsheetFormattedTextUIElement(UIElement parent)
            : base(parent)
        {
        }

        internal override bool ShouldIncludeSpaceAfterParagraph
        {
            get { return false; }
        }

        internal override bool UseForeColorWhenDisabled
        {
            get { return true; }
        }
    }
}
