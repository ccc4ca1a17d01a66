using System;
using System.Net;
using System.Text.RegularExpressions;
using HtmlAgilityPack;

namespace BMScommon
{
    public static class StringOperations
    {
        [Obsolete]
        public static string RemoveSpecialCharacters(string inputStr)
        {
            try
            {
                // Keeps only word characters, dots, @ and hyphens, e.g. "a b/c.txt" becomes
                // "abc.txt".
                var regExp = new Regex(@"[^\w\.@-]");
                inputStr = regExp.Replace(inputStr, string.Empty);

                // No spaces, instead -
                var regExp2 = new Regex("[ ]");
                return regExp2.Replace(inputStr, "-");
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error removing special chars from filename - " + ex.Message);
            }
        }

        [Obsolete]
        public static string RemoveHtmlTags(string html)
        {
            if (string.IsNullOrEmpty(html))
                return string.Empty;
                
            // Tags are stripped before entities are decoded, so an encoded tag such as &lt;b&gt;
            // survives as the literal text "<b>".
            return WebUtility.HtmlDecode(Regex.Replace(html, @"<[^>]+>", ""));
        }

        public static string CleanHtmlText(string html)
        {
            try
            {
                // Null, empty or whitespace-only input gives an empty string.
                if (string.IsNullOrWhiteSpace(html))
                    return string.Empty;

                // Load the HTML into HtmlDocument
                var doc = new HtmlDocument();
                doc.LoadHtml(html);

                // Extract the text from HTML
                var text = doc.DocumentNode.InnerText;

                // Decode HTML entities like &amp; to &
                text = WebUtility.HtmlDecode(text);

                text = Regex.Replace(text, "", string.Empty);

                // Optionally, replace multiple spaces/newlines with a single space
                text = Regex.Replace(text, @"(\s|&nbsp;)+", " ");

                return text.Trim();
            }
            catch (Exception ex)
            {
                // Any parse failure is rethrown as an ApplicationException carrying only the
                // message.
                throw new ApplicationException("Error cleaning HTML text: " + ex.Message);
            }
        }
    }
}
