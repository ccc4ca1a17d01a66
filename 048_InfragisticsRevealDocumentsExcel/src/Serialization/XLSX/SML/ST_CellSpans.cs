/*
 * Holds a cell spans attribute value as a list of string items and converts it between that list
 * and one space-separated string.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class ST_CellSpans
    {
        #region Constructor

        public ST_CellSpans()
        {
            this.List = new List<string>();
        }

        #endregion Constructor
        #region Public Properties
        
        public List<String> List { get; private set; }
			
        #endregion Public Properties
        #region Internal Methods

        internal static ST_CellSpans Parse(string attributeValue)
        {
            return ParseInternal(attributeValue);
        }

        internal String ToXLSX()
        {
            return ToXLSXInternal();
        }

        internal static ST_CellSpans ParseInternal(string attributeValue)
        {
            ST_CellSpans result = new ST_CellSpans();
            // ParseList gets an identity selector, so each item stays a plain string, and its list
            // replaces the empty one made by the constructor.
            result.List = XmlNamespaceDefinitionBase.ParseList(attributeValue, str => str);
            return result;
        }
        
        internal string ToXLSXInternal()
        {
            StringBuilder xmlValue = new StringBuilder();

            // count is the last index, so a space goes only between items: ["1:3", "5:7"] becomes
            // "1:3 5:7" with no trailing space. An empty list gives count -1, skips the loop and
            // returns an empty string.
            int count = List.Count - 1;
            for (int i = 0; i <= count; i++)
            {
                string value = List[i];
                xmlValue.Append(value);

                if (i < count)
                {
                    xmlValue.Append(" ");
                }
            }
            return xmlValue.ToString();
        }

        #endregion Internal Methods
    }
}
