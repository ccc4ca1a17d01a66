/*
 * Wraps a CPJSONObject that holds a plain-text string under "text" and a list of block
 * dictionaries under "blocks", and defines the short string keys and type tags those block
 * dictionaries use. FromTextAndBlocks builds the wrapper from parts, and the PlainText and Blocks
 * properties read the two fields back on each access. The visitor and utility code use the public
 * key and type constants to walk and edit the blocks. The paragraph-style and font-size helpers
 * map enum values onto the same tags that the visitor maps back.
 */
using System.Collections.Generic;


    namespace Infragistics
    {
        /// <summary>
        /// Represents a document in the simple form most useful for serialization.
        /// </summary>
        /// <remarks>
        /// This document is the editor format. This should be turned into a <see cref="Infragistics.RichTextDocument"/>
        /// before saving for better memory usage and object model/type safety.
        /// </remarks>
        public class RichTextEditorDocument
        {
            /// <summary>
            /// Several keys share one string: "c" serves as InlinesKey, ListItemsKey and
            /// ListItemBlocksKey, and "i", "s" and "l" recur across unrelated keys and values. The
            /// block's type tag under "t" decides which meaning applies, as the visitor shows by
            /// reading "c" as inlines for paragraphs, links and mentions, as items for lists, and
            /// as blocks for list items.
            /// </summary>
            public static string TypeKey = "t";
            public static string InlinesKey = "c";
            public static string ListItemsKey = "c";
            public static string ListStyleKey = "s";
            public static string ListStartKey = "v";
            public static string ListItemBlocksKey = "c";
            public static string OffsetKey = "o";
            public static string LengthKey = "l";
            public static string BoldKey = "b";
            public static string ItalicKey = "i";
            public static string UnderlineKey = "u";
            public static string StrikeThroughKey = "s";
            public static string SizeKey = "sz";
            public static string ForeColorKey = "fc";
            public static string BackColorKey = "bc";
            public static string LinkUriKey = "uri";
            public static string MentionIdKey = "id";
            public static string MentionTextKey = "text";
            public static string IndentKey = "i";
            public static string AlignKey = "a";
            public static string ImageIdKey = "id";
            public static string ImageSrcKey = "src";
            public static string ImageWidthKey = "w";
            public static string ImageHeightKey = "h";
            public static string ImageActualWidthKey = "aw";
            public static string ImageActualHeightKey = "ah";
            public static string FontSizeLarge = "l";
            public static string FontSizeMedium = "m";
            public static string FontSizeSmall = "s";
            public static string AlignLeft = "l";
            public static string AlignCenter = "c";
            public static string AlignRight = "r";
            /// <summary>
            /// The visitor's ToListStyle reads these list style codes back; a missing code or one
            /// not in this set falls back to the default style the caller passes in.
            /// </summary>
            public static string ListStyleDisc = "d";
            public static string ListStyleCircle = "c";
            public static string ListStyleSquare = "s";
            public static string ListStyleLowerAlpha = "a";
            public static string ListStyleUpperAlpha = "A";
            public static string ListStyleLowerRoman = "i";
            public static string ListStyleUpperRoman = "I";
            public static string ListStyleDecimal = "n";
            internal static string NamedForeColorAttrib = "--igrichtext-color";
            internal static string NamedBackColorAttrib = "--igrichtext-highlight";

            /// <summary>
            /// Type tags stored under TypeKey. The visitor dispatches the paragraph, heading,
            /// monospace, rule and list tags as blocks, and the run, line break, link, mention and
            /// image tags as inlines, ignoring any other tag.
            /// </summary>
            public static string TypeParagraph = "p";
            public static string TypeHeading1 = "h1";
            public static string TypeHeading2 = "h2";
            public static string TypeHeading3 = "h3";
            public static string TypeMonospace = "pre";
            public static string TypeRun = "r";
            public static string TypeHorizontalRule = "hr";
            public static string TypeLineBreak = "br";
            public static string TypeImage = "i";
            public static string TypeLink = "a";
            public static string TypeMention = "m";
            public static string TypeListItem = "li";
            public static string TypeNumberList = "ol";
            public static string TypeBulletList = "ul";

            public static string NewLine = "\n";

            #region Members

            private CPJSONObject _document;
            internal static string TextField = "text";
            internal static string BlocksField = "blocks";
            #endregion

            #region Constructor

            /// <summary>
            /// Keeps the given CPJSONObject reference as the backing store without checking that it
            /// holds "text" or "blocks"; every property reads through to it.
            /// </summary>
            public RichTextEditorDocument(CPJSONObject document)
            {
                this._document = document;
            }

            /// <summary>
            /// A convenient method for creating a RichTextEditorDocument
            /// </summary>
            /// <param name="plainText"></param>
            /// <param name="blocks"></param>
            /// <returns></returns>
            public static RichTextEditorDocument FromTextAndBlocks(string plainText, CPList blocks)
            {
                // Blocks may be null or empty, because TrimEnd and GetImagesFromBlocks in
                // RichTextDocumentUtilities pass them straight through; GetImagesFromBlocks also
                // passes an empty string as the text when only the blocks matter.
                CPJSONObject newDocument = new CPJSONObject();
                newDocument.SetValueForKey(RichTextEditorDocument.TextField, plainText);
                newDocument.SetValueForKey(RichTextEditorDocument.BlocksField, blocks);
                return new RichTextEditorDocument(newDocument);
            }

            #endregion

            #region Public Interface

            /// <summary>
            /// Returns the plain text.
            /// </summary>
            public string PlainText
            {
                get
                {
                    // Resolves the "text" field on every call instead of caching it, so the result
                    // follows any later change to the backing object.
                    return _document.ResolveStringForKey(TextField);
                }
            }

            /// <summary>
            /// Returns the array of block data.
            /// </summary>
            public CPList Blocks
            {
                // TrimEnd and the visitors treat a null or empty result as a document with no
                // blocks.
                get { return _document.ResolveListForKey(BlocksField); }
            }

            /// <summary>
            /// Returns a mapping of the document representation into a dictionary.
            /// </summary>
            public Dictionary<string, object> JSONObject
            {
                get { return this._document.JSONObject; }
            }

            /// <summary>
            /// Returns the plain text value.
            /// </summary>
            public override string ToString()
            {
                return PlainText;
            }

            public CPJSONObject CPJSONObject
            {
                get
                {
                    return this._document;
                }
            }

            public RichTextEditorDocument CloneDocument()
            {
                // Builds a new wrapper around the result of CloneJSON on the backing object.
                return new RichTextEditorDocument(this._document.CloneJSON());
            }

            public string ConvertToString()
            {
                return this._document.ConvertToString();
            }
            #endregion

            #region Private conversions

            /// <summary>
            /// The default branch maps any unlisted style to "p". These tags are the inverse of the
            /// type checks in the visitor's ProcessBlock, so a new ParagraphStyle needs a tag here
            /// and a branch there.
            /// </summary>
            internal static string GetParagraphStyleString(ParagraphStyle style)
            {
                switch (style)
                {
                    case ParagraphStyle.Heading1: return TypeHeading1;
                    case ParagraphStyle.Heading2: return TypeHeading2;
                    case ParagraphStyle.Heading3: return TypeHeading3;
                    case ParagraphStyle.Monospaced: return TypeMonospace;
                    case ParagraphStyle.Paragraph:
                    default:
                        return TypeParagraph;
                }
            }

            /// <summary>
            /// Unlisted sizes, like Medium, become "m".
            /// </summary>
            internal static string GetRelativeSizeString(RichTextRelativeFontSize fontSize)
            {
                switch (fontSize)
                {
                    case RichTextRelativeFontSize.Small: return FontSizeSmall;
                    case RichTextRelativeFontSize.Large: return FontSizeLarge;
                    case RichTextRelativeFontSize.Medium:
                    default:
                        return FontSizeMedium;
                }
            }
            #endregion
        }
    }
