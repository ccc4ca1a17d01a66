/*
 * Turns an axis definition string into a list of axis elements, each with a list of filter names.
 * SourceInitHelper.InitAxis returns null for a null or empty string and otherwise runs
 * AxisDefinitionParser, whose Parse calls ReadNextElement until it returns false. Each call
 * resumes at the Position left by the previous one and yields one bracketed element, with IsFilter
 * telling whether it sits inside a { } group. Filter elements attach to the latest element read
 * outside a group.
 */
using Infragistics.Olap.Core.Data;
using System.Collections.Generic;

namespace Infragistics.Olap.Core
{
    internal static class SourceInitHelper
    {
        /// <summary>
        /// Returns null, not an empty list, for a null or empty string.
        /// </summary>
        public static IList<AxisElement> InitAxis(string initString)
        {
            if (string.IsNullOrEmpty(initString))
            {
                return null;
            }

            AxisDefinitionParser parser = new AxisDefinitionParser(initString);
            IList<AxisElement> axisDefs = parser.Parse();
            if (axisDefs.Count > 0)
            {
                IList<string> filters = new List<string>();
                foreach (AxisElement filter in axisDefs)
                {
                    filters.Add(filter.Name);
                }
            }
            return axisDefs;
        }

    }

    internal class AxisDefinitionParser
    {
        public AxisDefinitionParser(string initString)
        {
            // -1 puts the cursor before the first character, so an empty string already counts as
            // fully read.
            this.Position = -1;
            this.InitString = initString;
        }

        const string ElementBegin = "[";
        const string ElementEnd = "]";

        const string FilterGroupBegin = "{";
        const string FilterGroupEnd = "}";

        const string ElementSeparator = ",";

        public bool IsFilter { get; private set; }

        public string ElementName { get; private set; }

        public int Position { get; private set; }

        public string InitString { get; private set; }

        /// <summary>
        /// pos1 is the first "[" seen and pos2 the last "]" of the run; the element is the text
        /// between them. After a "]" it looks ahead, moving pos2 to each further "]", and stops
        /// before a comma directly after a "]", or before "{" or "}", leaving those to the next
        /// call. Example: "[Date].[Year],[Geo]" returns "[Date].[Year]", then "[Geo]"; a comma
        /// inside brackets, as in "[A].[B, C]", does not split.
        /// </summary>
        public bool ReadNextElement() 
        {
            // Position on the last character means an earlier call consumed the whole string.
            if (this.Position == this.InitString.Length - 1) 
            {
                return false;
            }
            
            int pos1 = -1;
            int pos2 = -1;

            bool stop = false;
            while (this.Position + 1 < this.InitString.Length)
            {
                this.Position++;

                switch (this.InitString.Substring(this.Position, 1))
                {
                    case ElementBegin:
                        if (pos1 == -1) 
                        {
                            pos1 = this.Position;
                        }
                        break;
                    case ElementEnd:
                        pos2 = this.Position;
                        while (this.Position + 1 < this.InitString.Length)
                        {
                            switch (this.InitString.Substring(this.Position + 1, 1))
                            {
                                case ElementEnd:
                                    pos2 = this.Position + 1;
                                    break;

                                case ElementSeparator:
                                    if (ElementEnd == this.InitString.Substring(this.Position, 1))
                                    {
                                        stop = true;
                                    }
                                    break;

                                case FilterGroupBegin:
                                case FilterGroupEnd:
                                    stop = true;
                                    break;
                            }

                            if (stop) 
                            {
                                break;
                            }

                            this.Position++;
                        }

                        stop = true;
                        break;
                    case ElementSeparator:
                        stop = true;
                        break;
                    case FilterGroupBegin:
                        // IsFilter stays set until a "}" is read, so every element between the
                        // braces is reported as a filter.
                        this.IsFilter = true;
                        break;
                    case FilterGroupEnd:
                        stop = true;
                        this.IsFilter = false;
                        break;
                }

                // A stop ends the scan only once both brackets were seen; separators and "}" met
                // before an element are passed over.
                if (stop)
                {
                    stop = false;
                    if (pos1 > -1 && pos2 > -1)
                    {
                        break;
                    }
                }
            }

            // Reaching the end with no complete pair, such as trailing "}" or "," characters,
            // reports no element.
            if (this.Position == this.InitString.Length - 1 
                && (pos2 == -1 || pos1 == -1))
            {
                return false;
            }

            string result = this.InitString.Substring(pos1, pos2 - pos1 + 1).Trim();

            this.ElementName = result;

            return true;
        }

        /// <summary>
        /// Example: "[Product].[Category]{[Bikes],[Clothing]},[Date]" gives "[Product].[Category]"
        /// with filters "[Bikes]" and "[Clothing]", then "[Date]" with none. Filter names read
        /// before any plain element are dropped, since filter is still null.
        /// </summary>
        public IList<AxisElement> Parse()
        {
            IList<AxisElement> result = new List<AxisElement>();
            IList<string> filter = null;

            while (this.ReadNextElement())
            {
                if (!this.IsFilter)
                {
                    filter = new ArrayListCollection<string>();
                    AxisElement axisDef = new AxisElement(this.ElementName, filter);
                    result.Add(axisDef);
                }
                else
                    if (filter != null) 
                    {
                        filter.Add(this.ElementName);
                    }
            }

            return result;
        }
    }

    internal class CoreOlapElementParseResult
    {
        public CoreOlapElementType ElementType { get; private set; }

        public string ElementName { get; private set; }
    }

}
