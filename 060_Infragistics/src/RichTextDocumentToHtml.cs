/*
 * Turns a `RichTextDocument` into an HTML string by walking its element tree, with each `Visit`
 * override appending an opening tag, letting the base class visit the children, then appending the
 * closing tag. All output goes into one shared `StringBuilder`, so `Reset` must run before each
 * document, and `ToHtml` keeps one instance per context and reuses it. Inline formatting goes
 * through `AppendSpan` and `AppendOpenTag`, which add foreground and background colors to the
 * inline style. Those colors are first mapped onto a light theme, so the HTML uses light-theme
 * colors even when another theme is active. Text and URLs are HTML-escaped before they go into
 * content or single-quoted attributes.
 */
using System;
using System.Text;
using System.Globalization;
using Core.NetStandard;
using System.Windows;

namespace Infragistics
{
    /// <summary>Provides functionality for converting the RichEditorDocument into a html string</summary>
    internal class RichTextDocumentToHtml : RichTextElementTreeVisitor
    {
        /// <summary>
        /// Context used to look up the active theme and the named colors.
        /// </summary>
        private string _contextId;
        /// <summary>
        /// The active theme if it is the light theme, otherwise a separate `CPThemeLight`;
        /// `ConvertToLightColor` and named-color parsing resolve against it.
        /// </summary>
        private CPTheme _light;
        /// <summary>
        /// Receives every `Append`; `Reset` replaces it, so text from an earlier document does not
        /// carry over.
        /// </summary>
        private StringBuilder _sb;
        /// <summary>
        /// Private, so instances come only from `ToHtml`, which caches them per context.
        /// </summary>
        private RichTextDocumentToHtml(string contextId) : base()
        {
            _contextId = contextId;
            _light = ThemeManager.Theme(contextId).Name == ThemeManager.LightTheme ? ThemeManager.Theme(contextId) : new CPThemeLight(contextId);
            Reset();
        }

        private void Reset()
        {
            _sb = NativeStringUtility.CreateStringBuilder(20);
        }

        private string GetText()
        {
            return NativeStringUtility.GetStringFromBuilder(_sb);
        }

        private void Append(string s)
        {
            _sb.Append(s);
        }


        /// <summary>
        /// Returns null for a null document; otherwise it returns the markup for the document's
        /// blocks only, with no surrounding html or body element.
        /// </summary>
        public static string ToHtml(string contextId, RichTextDocument doc)
        {
            if (doc == null) return null;
            
            //since this class is quite stateless, we can reuse the instance across executions
            RichTextDocumentToHtml vis = (RichTextDocumentToHtml)CPMemoryStateManager.Manager(contextId).GetValue("rtDocToHtml");
            if (vis == null)
            {
                vis = new RichTextDocumentToHtml(contextId);
                CPMemoryStateManager.Manager(contextId).SetValueNonSession("rtDocToHtml", vis);
            }

            // The cached visitor still holds the last document's text, so the builder is replaced
            // before visiting.
            vis.Reset();
            doc.Blocks.Accept(vis);
            return vis.GetText();
        }

       
        public override void VisitBold(RichTextBold bold)
        {
            AppendSpan("b", null, null, bold);
        }

        /// <summary>
        /// Carries only indent styling; `&lt;hr&gt;` is a void element, so no closing tag is
        /// written.
        /// </summary>
        public override void VisitHorizontalRule(RichTextHorizontalRule horizontalRule)
        {
            
            string style = BuildIndentStyle(null, horizontalRule);
            
            Append("<hr");
            AppendStyle(style);
            Append(">");
        }

        public override void VisitHyperlink(RichTextHyperlink hyperlink)
        {
            string attributes = "";
            // The URI is escaped so a quote in it cannot end the single-quoted href early; with no
            // URI the anchor gets no href.
            if (!CPStringUtility.IsNullOrEmpty(hyperlink.Uri)) attributes += "href='" + EscapeText(hyperlink.Uri) + "'";
            
            AppendSpan("a", attributes, null, hyperlink);
        }
        /// <summary>
        /// A URL is preferred over the embedded image's data URI, and with neither the tag has no
        /// src.
        /// </summary>
        public override void VisitInlineImage(RichTextInlineImage image)
        {
            Append("<img");
            if (image.Image != null)
            {
                if (!CPStringUtility.IsNullOrEmpty(image.Image.Url))
                {
                    Append(" src='" + EscapeText(image.Image.Url) + "'");
                }
                else if (image.Image.Image != null)
                {
                    Append(" src='" + EscapeText(image.Image.Image.GetDataUri()) + "'");
                }
            }

            string style = "";
            if (image.LayoutWidth > 0)
            {
                // Sizes are dedensified and formatted with the invariant culture, so a width of
                // 120.5 is written as "120.5px" rather than with a locale comma.
                double width = NativeUIUtility.Utility().Dedensify(image.LayoutWidth);
                style = BuildStyle(style, "width", width.ToString(CultureInfo.InvariantCulture) + "px");
            }
            if (image.LayoutHeight > 0)
            {
                double height = NativeUIUtility.Utility().Dedensify(image.LayoutHeight);
                style = BuildStyle(style, "height", height.ToString(CultureInfo.InvariantCulture) + "px");
            }

            AppendStyle(style);

            Append(">");
        }

        public override void VisitItalic(RichTextItalic italic)
        {
            AppendSpan("i", null, null, italic);
        }

        public override void VisitLineBreak(RichTextLineBreak lineBreak)
        {
            Append("<br>");
        }

        /// <summary>
        /// Bullet styles become `&lt;ul&gt;` and all others `&lt;ol&gt;`; a start attribute is
        /// written only when `Start` is not 1, e.g. `Start` 3 gives `&lt;ol start=3 type='…'`.
        /// </summary>
        public override void VisitList(RichTextList list)
        {
            RichTextListStyle style = list.Style;
            string d = RichTextDocumentUtilities.IsBulletStyle(style) ? "ul" : "ol";

            Append("<" + d);
            if (list.Start != 1)
            {
                Append(" start=" + list.Start.ToString());
            }

            string listType = RichTextDocumentUtilities.GetListType(style);
            Append(" type='" + listType + "'");

            string css = BuildIndentStyle(null, list);
            AppendStyle(css);
            Append(">");

            base.VisitList(list);
            Append("</" + d + ">");
        }

        public override void VisitListItem(RichTextListItem item)
        {
            Append("<li>");
            base.VisitListItem(item);
            Append("</li>");
        }

        public override void VisitMention(RichTextMention mention)
        {
            AppendSpan("span", null, null, mention);
        }


         
        /// <summary>
        /// Always returns a margin, so every caller ends up with a style attribute. For example,
        /// indent 2 yields "--indent-level:2;margin:0 0 0 (2×IndentWidthNoDensify)px;", while
        /// indent 0 yields just "margin:0px;".
        /// </summary>
        private string BuildIndentStyle(string style, RichTextBlock block)
        {
            int indent = block.Indent;
            string margin = indent == 0 ? "0px" : "0 0 0 " + (indent * RichTextBuilder.IndentWidthNoDensify).ToString() + "px";
            //the indent css class may be overwritten by MS Word when we copy it, so we append our own margin on the element style as well 
            //just so our copies always have some semblance of indentation
            if (indent > 0) style = BuildStyle(style, "--indent-level", block.Indent.ToString());
            style = BuildStyle(style, "margin", margin);
            return style;
        }

        /// <summary>
        /// Any paragraph style other than the three headings and `Monospaced` falls back to
        /// `&lt;p&gt;`.
        /// </summary>
        public override void VisitParagraph(RichTextParagraph paragraph)
        {
            string tag;

            switch (paragraph.Style)
            {
                case ParagraphStyle.Heading1:
                    tag = "h1";
                    break;
                case ParagraphStyle.Heading2:
                    tag = "h2";
                    break;
                case ParagraphStyle.Heading3:
                    tag = "h3";
                    break;
                case ParagraphStyle.Monospaced:
                    tag = "pre";
                    break;
                case ParagraphStyle.Paragraph:
                default:
                    tag = "p";
                    break;
            }

            string style = null;
            // Left alignment writes nothing, `Right` writes "right", and every other alignment
            // writes "center". The text-align entry comes before the indent entries.
            if (paragraph.TextAlignment != TextAlignment.Left)
            {
                string v = paragraph.TextAlignment == TextAlignment.Right ? "right" : "center";
                style = BuildStyle(style, "text-align", v);
            }

            style = BuildIndentStyle(style, paragraph);

            Append("<" + tag);
            AppendStyle(style);
            Append(">");
            
            base.VisitParagraph(paragraph);

            Append("</" + tag + ">");
        }

        /// <summary>
        /// Null or empty styles add no attribute, which keeps tags like `&lt;br&gt;` or a plain
        /// run's `&lt;span&gt;` bare.
        /// </summary>
        private void AppendStyle(string style)
        {
            if (!CPStringUtility.IsNullOrEmpty(style))
            {
                Append(" style='");
                Append(style);
                Append("'");
            }
        }

        public override void VisitRelativeSize(RichTextRelativeSize relativeSize)
        {
            RichTextRelativeFontSize size = relativeSize.RelativeSize;
            // Any size other than `Large` or `Small` stays "medium".
            string fontSize = "medium";
            switch (size)
            {
                case RichTextRelativeFontSize.Large:
                    fontSize = "larger";
                    break;
                case RichTextRelativeFontSize.Small:
                    fontSize = "smaller";
                    break;
            }

            AppendSpan("span", null, "font-size:" + fontSize + ";", relativeSize);
        }

        /// <summary>
        /// Every run gets a `&lt;span&gt;`, even when it has no colors; this is where the run's
        /// escaped text is written.
        /// </summary>
        public override void VisitRun(RichTextRun run)
        {
            AppendOpenTag("span", null, null, run);
            
            Append(EscapeText(run.Text));
            
            Append("</span>");
        }

        /// <summary>
        /// `&amp;` is replaced first, so the entities added by the later replacements are not
        /// escaped again; "&lt;" becomes "&amp;lt;", not "&amp;amp;lt;". Null or empty text is
        /// returned unchanged.
        /// </summary>
        private string EscapeText(string text)
        {
            if (!CPStringUtility.IsNullOrEmpty(text))
            {
                text = NativeStringUtility.Replace(text, "&", "&amp;");
                text = NativeStringUtility.Replace(text, "<", "&lt;");
                text = NativeStringUtility.Replace(text, ">", "&gt;");
                text = NativeStringUtility.Replace(text, "\"", "&quot;");
                text = NativeStringUtility.Replace(text, "'", "&#39;");
            }
            return text;
        }

        public override void VisitStrikeThrough(RichTextStrikeThrough strikeThrough)
        {
            AppendSpan("s", null, null, strikeThrough);
        }

        public override void VisitUnderline(RichTextUnderline underline)
        {
            AppendSpan("u", null, null, underline);
        }

        /// <summary>
        /// Appends "prop:value;"; an empty value leaves the style as it was, possibly null. For
        /// example, `BuildStyle(null, "width", "10px")` gives "width:10px;".
        /// </summary>
        private string BuildStyle(string style, string prop, string value)
        {
            if (!CPStringUtility.IsNullOrEmpty(value))
            {
                if (CPStringUtility.IsNullOrEmpty(style))
                {
                    style = "";
                }
                return style + prop + ":" + value + ";";
            }
            return style;
        }

        /// <summary>
        /// When the trimmed theme value names a known color, it writes the theme property with the
        /// untrimmed value. It also replaces the color with that name parsed against the light
        /// theme, so both the named entry and a concrete web color are emitted.
        /// </summary>
        private string BuildStyleColor(string style, string colorProp, CPThemeColor colorValue, string themeProp, string themeValue)
        {
            colorValue = ConvertToLightColor(colorValue);
            if (!CPStringUtility.IsNullOrEmpty(themeValue))
            {
                string trimVal = NativeStringUtility.Trim(themeValue);
                int colorIndex = RichTextDocumentUtilities.GetNamedColorIndex(_contextId, trimVal);
                if (colorIndex >= 0)
                {
                    style = BuildStyle(style, themeProp, themeValue);
                    colorValue = RichTextDocumentUtilities.ParseNamedColor(_contextId, trimVal, _light);
                }
            }
            if (colorValue != null)
            {
                style = BuildStyle(style, colorProp, RichTextDocumentUtilities.NativeToWebColor(colorValue.Native));
            }

            return style;
        }

        /// <summary>
        /// Only the accent text color and the notification color are swapped, matched by reference
        /// against the active theme. This happens only when the active theme is not the cached
        /// light theme.
        /// </summary>
        private CPThemeColor ConvertToLightColor(CPThemeColor color)
        {
            if(color != null)
            {
                CPTheme dark = ThemeManager.Theme(_contextId);
                if(_light != dark )
                {
                    if(color == dark.AccentColorTextOnly)
                    {
                        color = _light.AccentColorTextOnly;
                    }
                    else if(color == dark.NotificationColor)
                    {
                        color = _light.NotificationColor;
                    }
                }
            }
            return color;
        }

        /// <summary>
        /// Color entries are appended after any style passed in. For example, a large relative size
        /// gives "font-size:larger;color:…;".
        /// </summary>
        private void AppendOpenTag(string tag, string attributes, string style, RichTextInline item)
        {
            Append("<" + tag);
            if (!CPStringUtility.IsNullOrEmpty(attributes))
            {
                Append(" " + attributes);
            }
            if (item.Foreground != null)
            {
                style = BuildStyleColor(style, "color", item.Foreground, RichTextEditorDocument.NamedForeColorAttrib, item.ForegroundSource);
            }
            if (item.Background != null)
            {
                style = BuildStyleColor(style, "background-color", item.Background, RichTextEditorDocument.NamedBackColorAttrib, item.BackgroundSource);
            }
            AppendStyle(style);
            Append(">");
        }

        /// <summary>
        /// The span's inline children are visited between the open and close tags, so nested
        /// formatting produces nested tags.
        /// </summary>
        private void AppendSpan(string tag, string attributes, string style, RichTextSpan span)
        {
            AppendOpenTag(tag, attributes, style, span);
            span.Inlines.Accept(this);
            Append("</" + tag + ">");
        }

    }
}
