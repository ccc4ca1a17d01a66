/*
 * Holds the mods attribute as a list of ST_StyleEntryModifier values. Parse splits the text with
 * the shared ParseList helper and parses each item. ToXLSX joins each item's own text with single
 * spaces. If ParseList returns null, List stays null and ToXLSX returns null.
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
    /// Represents a list of style entry modifier values.
    /// </summary>
    /// <remarks>
    /// Written according to ggx/src/schemas/ChartStyle/XSD/ColorStyle.xsd.cs
    /// </remarks>
    internal class ST_StyleEntryModifierList
    {
        private List<ST_StyleEntryModifier> _list;
        public List<ST_StyleEntryModifier> List
        {
            get { return _list; }
            set { _list = value; }
        }

        #region Parse method

        internal static ST_StyleEntryModifierList Parse(string attributeValue)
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

        internal static ST_StyleEntryModifierList ParseInternal(string attributeValue)
        {
            ST_StyleEntryModifierList ret = new ST_StyleEntryModifierList();
            // The identity converter leaves each item as a string, so that
            // ST_StyleEntryModifier.Parse can classify every item.
            List<string> l = OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseList<string>(
                attributeValue,
                (s) => { return s; });
         
            // If ParseList returns null, List stays null, and ToXLSX then returns null rather than
            // an empty string.
            if (l != null)
            {
                ret.List = new List<ST_StyleEntryModifier>(l.Count);
                foreach (string s in l)
                {
                    ST_StyleEntryModifier newEntry = ST_StyleEntryModifier.Parse(s);
                    // Parse always returns an object, so every item from ParseList is added, in
                    // order.
                    if (newEntry != null)
                        ret.List.Add(newEntry);
                }
            }

            return ret;
        }

        internal string ToXLSXInternal()
        {
            if (List == null)
                return null;

            StringBuilder sb = new StringBuilder();
            // countMinus1 is the last index. For an empty list it is -1, the loop does not run and
            // the result is "". Three entries a, b and c give "a b c".
            int i, count = this.List.Count, countMinus1 = count - 1;
            for (i = 0; i < count; ++i)
            {
                ST_StyleEntryModifier entry = this.List[i];
                sb.Append(entry.ToXLSX());

                // Space separated, but don't add a space after the last entry
                if (i < countMinus1)
                    sb.Append(" ");
            }

            return sb.ToString();
        }
        #endregion //Helpers

    }
}
