using System;
using System.Collections.Generic;
using System.Globalization;


    namespace Infragistics
    {


        /// <summary>
        /// Provides utilities for serializing and deserializing <see cref="RichTextDocument"/>s.
        /// </summary>
        public class RichTextDocumentUtilities
        {
            /// <summary>
            /// Colour names that start with this prefix are highlight colours; ParseNamedColor
            /// applies the theme's highlight opacity to them.
            /// </summary>
            internal static string HighlightColorPrefix = "h";
            /// <summary>
            /// Colour names that start with this prefix are font colours. Both prefixes index into
            /// the same theme RichTextFontColors table.
            /// </summary>
            internal static string FontColorPrefix = "f";
            /// <summary>
            /// Built lazily on the first ToRoman call and then reused. If two threads race here,
            /// each may build its own table, but the tables are identical.
            /// </summary>
            private static CPList _romanNumerals;

            #region static methods

            /// <summary>
            /// Creates a <see cref="RichTextDocument">RichTextDocument</see> from a <see cref="RichTextEditorDocument"/>
            /// </summary>
            /// <param name="contextId">The context id as provided by <see cref="ThemeManager.CreateContextId()"/></param>
            /// <param name="editorDocument">The <see cref="RichTextEditorDocument"/> to convert from.</param>
            /// <param name="mentionIncludesMe">The callback to invoke to determine if a mention includes the current user</param>
            /// <returns></returns>
            public static RichTextDocument FromEditorDocument(string contextId, RichTextEditorDocument editorDocument, BoolForObjectBlock mentionIncludesMe)
            {
                return RichTextDocumentBuilder.FromEditorDocument(contextId, editorDocument, mentionIncludesMe);
            }

            /// <summary>
            /// Returns true if the document contains more than just whitespace
            /// </summary>
            /// <param name="document">The RichTextDocument</param>
            /// <returns>True if the document contains actual content; false otherwise</returns>
            public static bool HasContent(RichTextDocument document)
            {
                return RichTextHasContentVisitor.GetHasContent(document);
            }

            /// <summary>
            /// Converts the rich text document to an html string, preserving all formatting including paragraphs, links, and text colors.
            /// </summary>
            /// <param name="contextId">
            /// The context id as provided by <see cref="ThemeManager.CreateContextId()"/>
            /// </param>
            /// <param name="document">
            /// The document to convert.
            /// </param>
            /// <returns>
            /// An html string representation of the given rich text document.
            /// </returns>
            public static string GetHtml(string contextId, RichTextDocument document)
            {
                return RichTextDocumentToHtml.ToHtml(contextId, document);
            }

            /// <summary>
            /// If a string ends with a newline, removes a single newline at the end of the string
            /// </summary>
            /// <param name="t">The string to trim</param>
            /// <returns>The new string if it was trimmed; otherwise the same string is returned.</returns>
            public static string RemoveTrailingNewline(string t)
            {
                // Null and empty strings are returned unchanged. Only one '\n' is removed, so
                // "a\n\n" becomes "a\n".
                if (!CPStringUtility.IsNullOrEmpty(t))
                {
                    if (NativeStringUtility.CharAt(t, t.Length - 1) == '\n')
                    {
                        return NativeStringUtility.Substring(t, 0, t.Length - 1);
                    }
                }

                return t;
            }

            /// <summary>
            /// Removes trailing whitespace
            /// </summary>
            /// <param name="t">The string to trim.</param>
            /// <returns>The new string if it was trimmed; otherwise the same string is returned.</returns>
            public static string TrimStringEnd(string t)
            {
                if (!CPStringUtility.IsNullOrEmpty(t))
                {
                    // Trim removes whitespace from both ends. The steps below put the leading part
                    // back, so only the end is trimmed.
                    string trimmed = NativeStringUtility.Trim(t);
                    // If the string had whitespace at the front, then we need to retain that offset for accurate block offsets
                    if (!CPStringUtility.IsNullOrEmpty(trimmed))
                    {
                       // Finds where the trimmed text begins in the original. For example, t = "
                       // ab  " gives trimmed "ab", offset 2 and lastIndx 4, so the result is "
                       // ab".
                       int trimOffset = NativeStringUtility.IndexOf(t, trimmed);
                       if (trimOffset > 0)
                       {
                           int lastIndx = trimOffset + trimmed.Length;
                           // In reality this should not be true
                           if (lastIndx == t.Length)
                           {
                               return t;
                           }
                           else
                           {
                               trimmed = NativeStringUtility.Substring(t, 0, lastIndx);
                           }
                       }
                    }
                    // An all-whitespace input makes trimmed empty, so an empty string is returned.
                    // When there is no leading whitespace, the Trim result is returned as it is.
                    return trimmed;
                }

                return t;
            }

            /// <summary>
            /// Clones the given blocks.
            /// </summary>
            /// <param name="blocks">The list of blocks to clone.</param>
            /// <returns>A copy, deep or otherwise, of the given list.</returns>
            public static CPList CloneBlocks(CPList blocks)
            {
                // Null or empty input is returned as the same instance, not as a new empty list.
                if (blocks != null && (blocks as List<object>).Count > 0)
                {
                    // One wrapper is reused for every block. SetJSON points it at the next
                    // dictionary, and CloneJSON produces the independent copy.
                    CPJSONObject mapHelper = new CPJSONObject();
                    CPList cloneList = new CPList();
                    for (int i = 0; i < (blocks as List<object>).Count; i++)
                    {
                        // Any entry that is not a Dictionary<string, object> becomes null here,
                        // and SetJSON then receives null.
                        var block = ((blocks as List<object>))[i] as Dictionary<string, object>;
                        mapHelper.SetJSON(block);
                        CPJSONObject clone = mapHelper.CloneJSON();
                        cloneList.Add((clone.JSONObject as Dictionary<string, object>));
                    }
                    return cloneList;
                }

                return blocks;
            }
            
            /// <summary>
            /// Sets the id for an image in given image json.
            /// </summary>
            /// <param name="imgJson">The image json.</param>
            /// <param name="id">The new id.</param>
            public static void SetImageId(Dictionary<string, object> imgJson, string id)
            {
                RichTextImagesVisitor.SetImageId(imgJson, id);
            }

            /// <summary>
            /// Sets the id and url for an image in the given image json.
            /// </summary>
            /// <param name="imgJson">The image json.</param>
            /// <param name="id">The new id for the image.</param>
            /// <param name="url">The new image url.</param>
            public static void SetImageIdAndUrl(Dictionary<string, object> imgJson, string id, string url)
            {
                RichTextImagesVisitor.SetImageId(imgJson, id);
                RichTextImagesVisitor.SetImageSrc(imgJson, url);
            }

            /// <summary>
            /// Gets the image url from the given image json.
            /// </summary>
            /// <param name="imgJson">The image json.</param>
            /// <returns>The image url if it exists; otherwise null.</returns>
            public static string GetUrlForImage(Dictionary<string, object> imgJson)
            {
                return RichTextImagesVisitor.GetImageSrc(imgJson);
            }

            /// <summary>
            /// Gets the image id from the given image json.
            /// </summary>
            /// <param name="imgJson">The image to json.</param>
            /// <returns>The image id if it exists; otherwise null.</returns>
            public static string GetIdForImage(Dictionary<string, object> imgJson)
            {
                return RichTextImagesVisitor.GetImageId(imgJson);
            }

            /// <summary>
            /// Gets a list of image json objects from the list of blocks.
            /// </summary>
            /// <param name="blocks">The blocks to find all images in.</param>
            /// <returns>A list of image json objects that exist in the given list of blocks.</returns>
            public static CPList GetImagesFromBlocks(CPList blocks)
            {
                // Null or empty blocks give null rather than an empty list, so callers must check
                // for null.
                if (blocks == null || (blocks as List<object>).Count == 0)
                    return null;

                // The blocks are wrapped with empty plain text because only the blocks are walked
                // when collecting images.
                return GetImagesFromDoc(RichTextEditorDocument.FromTextAndBlocks("", blocks));
            }

            /// <summary>
            /// Gets a list of image json objects from the document.
            /// </summary>
            /// <param name="doc">The <see cref="RichTextEditorDocument"/> to find all images in.</param>
            /// <returns>A list of image json objects that exist in the given document.</returns>
            public static CPList GetImagesFromDoc(RichTextEditorDocument doc)
            {
                if (doc == null)
                    return null;

                return RichTextImagesVisitor.GetImages(doc);
            }

            /// <summary>
            /// Used by the editor when creating the document. Gets the theme color index of a named color.
            /// </summary>
            /// <param name="color">the color</param>
            /// <returns>The index of the named color; otherwise -1.</returns>
            internal static int GetNamedColorIndex(string contextId, string color)
            {
                if (!CPStringUtility.IsNullOrEmpty(color))
                {
                    // Accepts names such as "h3" or "f0". The prefix is one character, so
                    // everything after the first character must be an integer.
                    if (color.Length > 0 && (NativeStringUtility.StartsWith(color, RichTextDocumentUtilities.HighlightColorPrefix) || NativeStringUtility.StartsWith(color, RichTextDocumentUtilities.FontColorPrefix)))
                    {
                        string id = CPStringUtility.Substring(color, 1);
                        if (IsInteger(id))
                        {
                            // The index must fall inside the current theme's RichTextFontColors;
                            // otherwise the name is rejected and -1 is returned.
                            int indx = (int)NativeStringUtility.ParseNumber(id);
                            int[] colors = ThemeManager.Theme(contextId).RichTextFontColors;
                            if (indx >= 0 && indx < colors.Length)
                            {
                                return indx;
                            }
                        }
                    }
                }

                return -1;
            }

            /// <summary>
            /// Creates a themed color if the given color is a named color.
            /// </summary>
            /// <param name="color">The color, either a web color or named color</param>
            /// <param name="theme">The theme to reference for themed colors</param>
            /// <returns>The parsed theme color if 'color' is a named color; otherwise null.</returns>
            internal static CPThemeColor ParseNamedColor(string contextId, string color, CPTheme theme)
            {
                int indx = GetNamedColorIndex(contextId, color);
                if (indx >= 0)
                {
                    // A null theme falls back to the context's theme. GetNamedColorIndex has
                    // already checked the index against that theme.
                    if (theme == null)
                    {
                        theme = ThemeManager.Theme(contextId);
                    }

                    int[] colors = theme.RichTextFontColors;
                    // This check is repeated because a theme passed in may have a shorter colour
                    // table than the context theme.
                    if (indx >= 0 && indx < colors.Length)
                    {
                        int clr = colors[indx];
                        if (NativeStringUtility.StartsWith(color, RichTextDocumentUtilities.HighlightColorPrefix))
                        {
                            // The highlight opacity is a fraction from 0 to 1 and is scaled to an
                            // 8-bit alpha. For example, 0.5 gives alpha 127.
                            clr = ColorUtility.ApplyAlphaToColor((int)(theme.RichTextHighlightOpacity * 255), clr);
                        }
                        return new CPThemeColor(clr);
                    }
                }

                return null;
            }

            /// <summary>
            /// Parses a CSS web color
            /// </summary>
            /// <param name="color">The css color to parse.</param>
            /// <returns>The parsed ThemeColor if parsing was successful; otherwise null.</returns>
            internal static CPThemeColor ParseWebColor(string contextId, string color)
            {
                if (!CPStringUtility.IsNullOrEmpty(color))
                {
                    // Trimming must happen before the prefix checks below, so " #fff" is still
                    // recognised.
                    color = NativeStringUtility.Trim(color);

                    // Named theme colours take precedence over the CSS forms.
                    CPThemeColor named = RichTextDocumentUtilities.ParseNamedColor(contextId, color, null);
                    if (named != null)
                        return named;

                    if (NativeStringUtility.StartsWith(color, "#"))
                    {
                        int len = color.Length - 1;
                        // Only #RGB, #RGBA, #RRGGBB and #RRGGBBAA are accepted. Alpha is the last
                        // component, not the first.
                        if (len == 3 || len == 4 || len == 6 || len == 8)
                        {
                            string subStr = CPStringUtility.Substring(color, 1);
                            if (IsHexString(subStr))
                            {
                                // Eight hex digits with a high first digit overflow Int32 to a
                                // negative value. The masks below still extract each byte
                                // correctly.
                                int c = FromHex(subStr);
                                int a, r, b, g;
                                if (len <= 4)
                                {
                                    if (len == 3)
                                        a = 0xf;
                                    else
                                    {
                                        a = c & 0xf;
                                        // In the 4-digit form, removing alpha leaves RGB in the
                                        // low 12 bits.
                                        c = c >> 4;
                                    }

                                    b = c & 0xf;
                                    g = (c >> 4) & 0xf;
                                    r = (c >> 8) & 0xf;

                                    // Each nibble is doubled into a full byte, for example 0xA
                                    // becomes 0xAA. So "#f0c" becomes r = 255, g = 0, b = 204.
                                    r = r | (r << 4);
                                    g = g | (g << 4);
                                    b = b | (b << 4);
                                    a = a | (a << 4);
                                }
                                else
                                {
                                    if (len == 6)
                                        a = 0xff;
                                    else
                                    {
                                        a = c & 0xff;
                                        c = c >> 8;
                                    }

                                    b = c & 0xff;
                                    g = (c >> 8) & 0xff;
                                    r = (c >> 16) & 0xff;
                                }

                                // The alpha is passed to the constructor as a fraction from 0 to
                                // 1, while r, g and b stay in the 0 to 255 range.
                                return new CPThemeColor(((double)a / 255.0), r, g, b);
                            }
                        }
                    }
                    
                    if (NativeStringUtility.StartsWith(color, "rgb(") && NativeStringUtility.EndsWith(color, ")"))
                    {
                        // Strips "rgb(" and ")". For "rgb(1,2,3)" that leaves "1,2,3".
                        return ParseRGB(NativeStringUtility.Substring(color, 4, color.Length - 5));
                    }
                    else if (NativeStringUtility.StartsWith(color, "rgba(") && NativeStringUtility.EndsWith(color, ")"))
                    {
                        // Also reached for "rgba(" because "rgba(" does not begin with "rgb(".
                        return ParseRGB(NativeStringUtility.Substring(color, 5, color.Length - 6));
                    }
                }

                return null;
            }

            private static CPThemeColor ParseRGB(string colorValues)
            {
                string[] rgba = NativeStringUtility.Split(colorValues, ",");
                // Exactly three or four components are required. Any other count yields null.
                if (rgba == null || rgba.Length < 3 || rgba.Length > 4)
                    return null;

                for (int i = 0; i < rgba.Length; i++)
                {
                    if (!NativeStringUtility.IsNumeric(rgba[i]))
                        return null;
                }

                int red = (int)NativeStringUtility.ParseNumber(rgba[0]);
                int green = (int)NativeStringUtility.ParseNumber(rgba[1]);
                int blue = (int)NativeStringUtility.ParseNumber(rgba[2]);

                // A missing alpha defaults to 1, fully opaque. Alpha is a fraction that is scaled
                // to 0 to 255 below.
                double alpha = rgba.Length == 3 ? 1 : NativeStringUtility.ParseNumber(rgba[3]);

                return new CPThemeColor(ColorUtility.CreateColor((int)(alpha * 255), red, green, blue));
            }

            private static bool IsHexString(string hex)
            {
                int val;
                // The hex style does not allow a "0x" prefix or a sign, so those inputs fail here.
                return Int32.TryParse(hex, NumberStyles.HexNumber, null, out val);
            }

            private static bool IsInteger(string num)
            {
                int val;
                return Int32.TryParse(num, NumberStyles.Integer, null, out val);
            }

            internal static string ColorIntToWebColor(int c)
            {
                int a = ColorUtility.getAlpha(c);
                if (a < 255)
                {
                    // Alpha is rounded to whole percent before output. For example, a = 128 gives
                    // 50, which is written as "0.5". The invariant culture forces a dot as the
                    // decimal separator.
                    int percent = (int)Math.Round((double)a / 255d * 100d);
                    string alpha = ((double)percent / 100d).ToString(CultureInfo.InvariantCulture);
                    int r = ColorUtility.getRed(c);
                    int g = ColorUtility.getGreen(c);
                    int b = ColorUtility.getBlue(c);
                    return "rgba(" + r.ToString() + "," + g.ToString() + "," + b.ToString() + "," + alpha + ")";
                }

                // Fully opaque colours are written as #RRGGBB, and the alpha byte is masked off.
                return "#" + RichTextDocumentUtilities.ToHex(c & 0xffffff, 6);
            }

            internal static string NativeToWebColor(System.Windows.Media.Color c)
            {
                return ColorIntToWebColor(ColorUtility.ConvertToInt(c));
            }

            /// <summary>
            /// Converts the given color to a CSS web format color
            /// </summary>
            /// <param name="color">the color to convert</param>
            /// <returns>A CSS color string</returns>
            internal static string ThemeToWebColor(CPThemeColor color)
            {
                if (color == null)
                    return null;

                return ColorIntToWebColor(color.Color);
            }

            /// <summary>
            /// Returns a hex color represented as a string.
            /// </summary>
            /// <param name="c">int representation of color</param>
            /// <returns>hex color as string</returns>
            public static string ConvertColorIntToRGBAHexString(int c)
            {
                // Always eight digits with alpha last, for example opaque red gives "#FF0000FF".
                return "#" + RichTextDocumentUtilities.ToHex(c & 0xffffff, 6) + RichTextDocumentUtilities.ToHex(ColorUtility.getAlpha(c), 2);
            }

            private static string ToHex(int n, int len)
            {
                return n.ToString("X" + len.ToString());
            }

            private static int FromHex(string s)
            {
                return Int32.Parse(s, NumberStyles.HexNumber);
            }

            /// <summary>
            /// Gets the marker for the given item type at the specified item index.
            /// </summary>
            /// <param name="itemIndex">The item index, zero based.</param>
            /// <param name="style">The <see cref="RichTextListStyle"/> to use.</param>
            /// <returns></returns>
            public static string GetListItemMarker(int itemIndex, RichTextListStyle style)
            {
                switch (style)
                {
                    // The roman and alpha styles receive itemIndex unchanged. ToAlpha turns 0 or
                    // negative values into digits, so callers are expected to pass 1-based values.
                    case RichTextListStyle.LowerRoman: return ToRoman(itemIndex, true) + ".";
                    case RichTextListStyle.UpperRoman: return ToRoman(itemIndex, false) + ".";
                    case RichTextListStyle.LowerAlpha: return ToAlpha(itemIndex, true) + ".";
                    case RichTextListStyle.UpperAlpha: return ToAlpha(itemIndex, false) + ".";
                    case RichTextListStyle.Decimal: return (itemIndex).ToString() + ".";
                    // We want the marker to be a string so we can store it in a dummy run
           
                    case RichTextListStyle.Circle: return char.ConvertFromUtf32(0x25cb);
                    case RichTextListStyle.Square: return char.ConvertFromUtf32(0x25AA);
                    case RichTextListStyle.Disc:
                    default:
                        // Any style that is not handled above falls back to a disc bullet.
                        return char.ConvertFromUtf32(0x2022);
                }
            }

            private static string ToRoman(int n, bool isLower)
            {
                // Values outside 0 to 4000 come back as plain digits. A value of 0 produces an
                // empty string.
                if (n < 0 || n > 4000)
                {
                    return n.ToString();
                }

                // A local copy is used so that the table is published to the static field only
                // after it is fully built.
                CPList romanNumerals = _romanNumerals;
                if (romanNumerals == null)
                {
                    romanNumerals = new CPList();
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("M", 1000));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("CM", 900));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("D", 500));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("CD", 400));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("C", 100));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("XC", 90));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("L", 50));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("XL", 40));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("X", 10));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("IX", 9));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("V", 5));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("IV", 4));
                    (romanNumerals as List<object>).Add(new CPKeyedNumber("I", 1));
                    _romanNumerals = romanNumerals;
                }

                string r = "";
                for (int i = 0; i < (romanNumerals as List<object>).Count; i++)
                {
                    CPKeyedNumber kn = (CPKeyedNumber)(romanNumerals as List<object>)[i];
                    int val = (int)kn.Value;
                    // Greedy subtraction, largest value first. The table order matters: 1994 gives
                    // M, CM, XC, IV, which reads MCMXCIV.
                    while (n >= val)
                    {
                        string str = kn.Key;
                        n -= val;
                        r += isLower ? str.ToLower() : str;
                    }
                }

                return r;
            }

            private static string ToAlpha(int n, bool isLower)
            {
                if (n <= 0)
                {
                    return n.ToString();
                }

                // 97 is 'a' and 65 is 'A'.
                int f = isLower ? 97 : 65;

                string t = "";
                while (n > 0)
                {
                    // This is bijective base 26 with no zero digit: 1 gives a, 26 gives z, 27
                    // gives aa, and 28 gives ab.
                    int i = (n - 1) % 26;
                    t = NativeStringUtility.CharToString((char)(f + i)) + t;
                    n = (n - i - 1) / 26;
                }

                return t;
            }

            internal static bool IsBulletStyle(RichTextListStyle style)
            {
                switch (style)
                {
                    case RichTextListStyle.Disc:
                    case RichTextListStyle.Circle:
                    case RichTextListStyle.Square:
                        return true;
                }

                return false;
            }

            internal static string GetListType(RichTextListStyle style)
            {
                // This starting value only matters for a style the switch does not list.
                string listType = RichTextDocumentUtilities.IsBulletStyle(style) ? "disc" : "1";
                switch (style)
                {
                    case RichTextListStyle.Disc:
                        listType = "disc";
                        break;
                    case RichTextListStyle.Circle:
                        listType = "circle";
                        break;
                    case RichTextListStyle.Square:
                        listType = "square";
                        break;
                    case RichTextListStyle.Decimal:
                        listType = "1";
                        break;
                    case RichTextListStyle.LowerAlpha:
                        listType = "a";
                        break;
                    case RichTextListStyle.UpperAlpha:
                        listType = "A";
                        break;
                    case RichTextListStyle.LowerRoman:
                        listType = "i";
                        break;
                    case RichTextListStyle.UpperRoman:
                        listType = "I";
                        break;
                }

                return listType;
            }

            // Colors for mentions and links

            /// <summary>
            /// Returns the default color theme for the given theme for mentions.
            /// </summary>
            /// <param name="contextId">
            /// The context id as provided by <see cref="ThemeManager.CreateContextId()"/>
            /// </param>
            /// <returns>
            /// A color that can be used for text where no color is provided for a mention inline.
            /// </returns>
            public static CPThemeColor GetDefaultMentionColor(string contextId)
            {
                return ThemeManager.Theme(contextId).AccentColorTextOnly;
            }

            /// <summary>
            /// Returns the color for the given theme for links.
            /// </summary>
            /// <param name="contextId">
            /// The context id as provided by <see cref="ThemeManager.CreateContextId()"/>
            /// </param>
            /// <returns>
            /// A color that can be used for the text of a link inline.
            /// </returns>
            public static CPThemeColor GetLinkColor(string contextId)
            {
                return ThemeManager.Theme(contextId).AccentColorTextOnly;
            }

            /// <summary>
            /// Returns the mention color scheme to use for mentions targeted directly at the current user.
            /// </summary>
            /// <param name="contextId">
            /// The context id as provided by <see cref="ThemeManager.CreateContextId()"/>
            /// </param>
            /// <returns>
            /// A color to use for text where the mention targets the user.
            /// </returns>
            public static CPThemeColor GetMyMentionColor(string contextId)
            {
                return ThemeManager.Theme(contextId).NotificationColor;
            }

            /// <summary>
            /// Determines if the document has Images or Mentions, requiring a minimum of some blocks
            /// </summary>
            /// <param name="src"></param>
            /// <returns></returns>
            public static bool NeedsBlocks(RichTextEditorDocument src)
            {
                // A null document needs no blocks.
                return src != null && RichTextNeedsBlocksVisitor.NeedsBlocks(src.Blocks);
            }

            /// <summary>
            /// Trims a document updating its blocks if necessary
            /// </summary>
            /// <param name="src"></param>
            /// <returns></returns>
            public static RichTextEditorDocument TrimEnd(RichTextEditorDocument src)
            {
                return TrimEnd(src, false);
            }

            /// <summary>
            /// Trims a document updating its blocks if necessary
            /// </summary>
            /// <param name="src"></param>
            /// <returns></returns>
            public static RichTextEditorDocument TrimEnd(RichTextEditorDocument src, bool onlyConsiderText)
            {
                // src must not be null, because it is read here without a check.
                string trimmedText = src.PlainText;
                CPList blocks = src.Blocks;
                // With no blocks there are no offsets to adjust, so trimming the text alone is
                // enough.
                if (blocks == null || (blocks as List<object>).Count == 0)
                {
                    string trimmed = RichTextDocumentUtilities.TrimStringEnd(trimmedText);
                    if (!CPStringUtility.AreStringsEqual(trimmedText, trimmed))
                    {
                        // A new document is made only when the text actually changed; otherwise
                        // the same instance is returned.
                        return RichTextEditorDocument.FromTextAndBlocks(trimmed, blocks);
                    }

                    return src;
                }

                return RichTextDocumentTrimVisitor.Trim(src, onlyConsiderText);
            }

            /// <summary>
            /// Returns the max image size in device units which the editor config uses.
            /// </summary>
            public static int MaxImageExtent
            {
                get
                {
                    return CPImageUtility.RichTextThumbnailSize;
                }
            }

            /// <summary>
            /// Returns the default margin to be used for image elements.
            /// </summary>
            public static int ImageMarginTop
            {
                get
                {
                    // Five units, scaled for screen density.
                    return (int)NativeUIUtility.Utility().Densify(5);
                }
            }
            #endregion
            #region Internal Helpers

            /// <summary>
            /// Gets the blocks for a given key.
            /// </summary>
            public static CPList GetListForKey(CPJSONObject jsonObject, string key)
            {
                return NativeJSONUtility.ConvertJsonArrayToList(jsonObject.ResolveObjectForKey(key));
            }

            #endregion
        }
    }
