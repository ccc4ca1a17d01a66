using Infragistics.Portable.Runtime;
using System;
using System.Collections;
using System.Collections.Generic;
using Infragistics.Portable.VisualData;
using System.Text;
using System.Globalization;

namespace Infragistics.Win.UltraWinSpreadsheet.VisualData
{
    /// <summary>
    /// Represents information about the visual elements of the scrollable area of a spreadsheet.
    /// </summary>
    [DontObfuscate]
    public class SpreadsheetVisualData : SpreadsheetVisualDataBase
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetVisualData"/> class.
        /// </summary>
        public SpreadsheetVisualData()
        {
            // Initialize our collections here.
            this.CellAreas = new SpreadsheetCellAreaVisualDataList();
            this.RowHeaderAreas = new SpreadsheetHeaderAreaVisualDataList();
            this.ColumnHeaderAreas = new SpreadsheetHeaderAreaVisualDataList();
        }

        #endregion // Constructor

#region Properties

        /// <summary>
        /// Gets or sets the <see cref="SpreadsheetTabItemAreaVisualData"/> that contains information about the visual element containing the spreadsheet tabs.
        /// </summary>
        public SpreadsheetTabItemAreaVisualData TabArea
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets a collection of <see cref="SpreadsheetCellAreaVisualData"/> objects that provide the data used to represent the cells in the spreadsheet.
        /// </summary>
        public SpreadsheetCellAreaVisualDataList CellAreas
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets a collection of <see cref="SpreadsheetHeaderAreaVisualData"/> objects that provide the data used to represent row headers of the spreadsheet.
        /// </summary>
        public SpreadsheetHeaderAreaVisualDataList RowHeaderAreas
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets a collection of <see cref="SpreadsheetHeaderAreaVisualData"/> objects that provide the data used to represent column headers of the spreadsheet.
        /// </summary>
        public SpreadsheetHeaderAreaVisualDataList ColumnHeaderAreas
        {
            get;
            set;
        }

#endregion // Properties

        #region Methods

        /// <summary>
        /// Returns a string containing a JSON object representation of the instance.
        /// </summary>
        /// <returns></returns>
        public override string Serialize()
        {
            // Property names are written unquoted and in this order; a null TabArea is skipped
            // rather than written as null.
            string result = SerializeValues(new string[] { "cellAreas", "rowHeaderAreas", "columnHeaderAreas", "tabArea" }, new object[] { this.CellAreas, this.RowHeaderAreas, this.ColumnHeaderAreas, this.TabArea });
            return result;
        }

        /// <summary>
        /// Returns null for null and for values with no known form, so callers can drop the member.
        /// Strings escape only double quotes; backslashes and control characters pass through
        /// unchanged.
        /// </summary>
        internal static string SerializeValue(object value)
        {
            if (value == null)
                return null;

            if (value is string)
                return "\"" + ((string)value).Replace("\"", "\\\"") + "\"";

            // DateTime is checked before IConvertible because DateTime also implements
            // IConvertible and would otherwise use the invariant general format instead of the
            // round-trip "o" format.
            if (value is DateTime)
                return ((DateTime)value).ToString("o");

            if (value is bool)
                return (bool)value ? "true" : "false";

            // Numbers go through the invariant culture so a decimal is always written
            // with a period, e.g. 1.5 rather than "1,5". Booleans come out as "true" or "false".
            IConvertible convertibleValue = value as IConvertible;
            if (convertibleValue != null)
                return convertibleValue.ToString(CultureInfo.InvariantCulture);

            // Checked before IEnumerable so a visual data object that is also enumerable is
            // written as an object, not as an array.
            IVisualData visualDataValue = value as IVisualData;
            if (visualDataValue != null)
                return visualDataValue.Serialize();

            SpreadsheetVisualDataBase spreadsheetVisualDataValue = value as SpreadsheetVisualDataBase;
            if (spreadsheetVisualDataValue != null)
                return spreadsheetVisualDataValue.Serialize();

            IEnumerable enumerableValue = value as IEnumerable;
            if (enumerableValue != null)
                return SerializeItems(enumerableValue);

            return null;
        }

        /// <summary>
        /// An empty sequence yields null, not "[]", so the enclosing member is omitted altogether.
        /// Items that serialize to null are written as the literal null so positions are kept.
        /// </summary>
        internal static string SerializeItems(IEnumerable values)
        {
            bool hasItem = false;
            StringBuilder sb = null;
            foreach (object item in values)
            {
                // The builder is created on the first item, so the separator branch never sees a
                // null builder.
                if (hasItem)
                {
                    sb.AppendLine(", ");
                }
                else
                {
                    sb = new StringBuilder();
                    sb.AppendLine("[");
                    hasItem = true;
                }

                string serializedItem = SerializeValue(item);
                if (serializedItem == null)
                    serializedItem = "null";

                sb.Append(serializedItem);
            }

            if (sb == null)
                return null;

            sb.AppendLine("]");
            return sb.ToString();
        }

        /// <summary>
        /// The two arrays are matched by index and must have the same length; properties sets the
        /// count. Null values and values that serialize to null are left out. startedObject tracks
        /// whether a comma is needed before the next member.
        /// </summary>
        internal static string SerializeValues(string[] properties, object[] values)
        {
            StringBuilder sb = new StringBuilder();
            bool startedObject = false;
            sb.AppendLine("{");

            for (int i = 0; i < properties.Length; i++)
            {
                object value = values[i];

                if (value == null)
                    continue;

                // Sequences of IVisualData are written by the shared helper, which is told whether
                // it is the first member. The flag stays true once any member has been written.
                IEnumerable<IVisualData> visualDataItemsValue = value as IEnumerable<IVisualData>;
                if (visualDataItemsValue != null)
                {
                    // Prefer the helper's result, but never reset the flag once set.
                    startedObject = AppearanceHelper.SerializeItems(sb, properties[i], visualDataItemsValue, !startedObject) || startedObject;
                }
                else
                {
                    string serializedValue = SerializeValue(value);
                    if (serializedValue != null)
                    {
                        if (startedObject)
                            sb.AppendLine(", ");

                        sb.Append(properties[i]);
                        sb.Append(": ");
                        sb.Append(serializedValue);
                        startedObject = true;
                    }
                }
            }

            sb.AppendLine("}");
            return sb.ToString();
        }

#endregion // Methods
    }
}
