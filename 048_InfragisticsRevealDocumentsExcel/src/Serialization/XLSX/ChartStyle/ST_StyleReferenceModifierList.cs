/*
 * Holds a list of ST_StyleReferenceModifier values parsed from one attribute string. Parse splits
 * the text with the shared ParseList helper and classifies each item. ToXLSX writes each item
 * followed by a space. A null List, which is left when ParseList returns null, is written as null.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    /// <summary>
    /// Represents a list of style reference modifier values.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/XSD/ColorStyle.xsd.cs
    /// </remarks>
    internal class ST_StyleReferenceModifierList
    {
        private List<ST_StyleReferenceModifier> _list;
        public List<ST_StyleReferenceModifier> List
        {
            get { return _list; }
            set { _list = value; }
        }

        #region Parse method

        internal static ST_StyleReferenceModifierList Parse(string attributeValue)
        {
            return ParseInternal(attributeValue);
        }
        #endregion //Parse method

        #region ToXLSX method
        internal string ToXLSX()
        {
            return this.ToXLSXInternal();
        }
        #endregion //ToXLSX method

        #region Helpers

        internal static ST_StyleReferenceModifierList ParseInternal(string attributeValue)
        {
            ST_StyleReferenceModifierList ret = new ST_StyleReferenceModifierList();
            // The identity converter passes each item through unchanged, and the items are then
            // parsed one by one.
            List<string> l = OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseList<string>(
                attributeValue,
                (s) => { return s; });

            if (l != null)
            {
                // The list is sized to the item count, and items are added in the order ParseList
                // returns them.
                ret.List = new List<ST_StyleReferenceModifier>(l.Count);
                foreach (string s in l)
                {
                    ST_StyleReferenceModifier newEntry = ST_StyleReferenceModifier.Parse(s);
                    if (newEntry != null)
                    {
                        if (ret.List == null)
                            ret.List = new List<ST_StyleReferenceModifier>();

                        ret.List.Add(newEntry);
                    }
                }
            }

            return ret;
        }

        internal string ToXLSXInternal()
        {
            // A null List gives null, while an empty List gives an empty string.
            if (List == null)
                return null;

            StringBuilder sb = new StringBuilder();
            int i, count = this.List.Count;
            for (i = 0; i < count; ++i)
            {
                ST_StyleReferenceModifier entry = this.List[i];
                // Every entry is followed by one space, the last one included, so entries x and y
                // give "x y ".
                sb.Append(entry.ToXLSX());

                // Space separated
                sb.Append(" ");
            }

            return sb.ToString();
        }
        #endregion //Helpers

    }
}
