/*
 * Display kinds: the inline and block forms, list items, the table family, and None as the last
 * member.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSDisplay : byte
	{
		Inline,
		Block,
		ListItem,
		InlineBlock,
		Table,
		InlineTable,
		TableRowGroup,
		TableHeaderGroup,
		TableFooterGroup,
		TableRow,
		TableColumnGroup,
		TableColumn,
		TableCell,
		TableCaption,
		None
	}
}
