/*
 * A formatting block that can also carry colours and the styling block it came from. It is built
 * through two factory methods: one copies offset, length and formats from a formatting block, the
 * other converts a styling block's start-to-end range and colours.
 */
namespace Infragistics
{
    internal class HybridFormattingBlock : CPRichTextFormattingBlock
    {
        public int TextColor { get; set; }
        public int BackgroundColor { get; set; }

        public CPRichTextStylingBlock StylingBlock { get; set; }

        public static HybridFormattingBlock FromCPRichTextFormattingBlock(
            CPRichTextFormattingBlock richTextFormattingBlock)
        {
            return new HybridFormattingBlock()
            {
                Offset = richTextFormattingBlock.Offset,
                Length = richTextFormattingBlock.Length,
                Formats = richTextFormattingBlock.Formats
            };
        }

        public static HybridFormattingBlock FromCPRichTextStylingBlock(
            CPRichTextStylingBlock richTextStylingBlock)
        {
            // Length is End minus Start, so Start 5 and End 12 give Offset 5 and Length 7.
            return new HybridFormattingBlock()
            {
                Offset = richTextStylingBlock.Start,
                Length = richTextStylingBlock.End - richTextStylingBlock.Start,
                TextColor = richTextStylingBlock.TextColor,
                BackgroundColor = richTextStylingBlock.BackgroundColor,
                StylingBlock = richTextStylingBlock
            };
        }
    }
}
