/*
 * Writes raw values into an IDataRow, converting each one to its column's schema type. String
 * columns store text or null. Number columns store a double, with NaN for null or non-numeric
 * input. Date, DateTime and Time columns parse strings into dates. When any column declares a
 * DateFormat, each column with a format gets its own parser. Otherwise six default parsers are
 * tried in order, and the first one that works is remembered per column.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;


namespace Infragistics.ReportPlus.DataLayer.Engine
{
    /// <summary>
    /// Wrapper for a data row capable of casting the appropriate types based on the schema of the row.
    /// </summary>
    public class DataRowWrapper
    {
        private List<TableSchemaColumn> _schema;
        private IDataRow _row;

        /// <summary>
        /// A copy of the schema's column types, indexed by column.
        /// </summary>
        private DashboardDataType[] _types;

        /// <summary>
        /// Has one of two layouts. In per-column mode it has one slot per column, and slots are
        /// null for columns without a DateFormat until first used. In default mode it holds the six
        /// shared parsers.
        /// </summary>
        private NativeDateTimeParser[] _dateTimeParsers;
        private bool _useDefaultDateTimeParsers;
        /// <summary>
        /// Allocated only in default mode. It holds, per column, the index of the default parser
        /// chosen for that column, with -1 meaning none has been chosen yet.
        /// </summary>
        private int[] _selectedParser;

        /// <summary>
        ///  Initializes a wrapper for a given data row
        /// </summary>
        /// <param name="row">The datarow.</param>
        /// <param name="schema">The schema o fthe row</param>
        public DataRowWrapper(IDataRow row, List<TableSchemaColumn> schema)
        {
            _schema = schema;
            _row = row;
            _types = new DashboardDataType[schema.Count];
            _useDefaultDateTimeParsers = true;
            _dateTimeParsers = null;
            int n = schema.Count;

            for (int i = 0; i < n; i++)
            {

            
                _types[i] = schema[i].Type;

                // A single column with a DateFormat switches the whole wrapper to per-column mode.
                if(!NativeDataLayerUtility.IsEmptyValue(schema[i].DateFormat))
                {
                    if(_useDefaultDateTimeParsers)
                    {
                        _dateTimeParsers = new NativeDateTimeParser[schema.Count];
                        _useDefaultDateTimeParsers = false;
                    }

                    _dateTimeParsers[i] = new NativeDateTimeParser(schema[i].DateFormat);
                }
            }

            if(_useDefaultDateTimeParsers)
            {
                // The order matters because the first parser that returns a non-null date wins for
                // the column.
                _dateTimeParsers = new NativeDateTimeParser[6];
                _dateTimeParsers[0] = new NativeDateTimeParser();
                _dateTimeParsers[1] = new NativeDateTimeParser("yyyy-MM-dd'T'HH:mm:ssK");
                _dateTimeParsers[2] = new NativeDateTimeParser("yyyy-MM-dd");
                _dateTimeParsers[3] = new NativeDateTimeParser("yyyy-MM-dd'T'HH:mm:ss.SSSZ");
                _dateTimeParsers[4] = new NativeDateTimeParser("yyyy-MM-dd'T'HH:mm:ssxxx");
                _dateTimeParsers[5] = new NativeDateTimeParser("yyyy-MM-dd'T'HH:mm:ss.fffK");
                _selectedParser = new int[n];
                for(int i = 0; i < n; i++)
                {
                    _selectedParser[i] = -1;
                }
            }
            
        }

        /// <summary>
        /// Sets a value at a given index, converting it to the type of the column.
        /// </summary>
        /// <param name="index">The index.</param>
        /// <param name="value">The value.</param>
        public void setValue(int index, object value)
        {          
            // Index must be within the schema. Types other than the five handled below leave the
            // cell unchanged.
            switch (_types[index])
            {
                case DashboardDataType.String:
                    // The comparison with the literal text is case-sensitive, so "null" becomes a
                    // null cell while "NULL" is stored as text.
                    if (NativeDataLayerUtility.IsNull(value) || value.ToString().Equals("null"))
                    {
                        _row.SetNullValue(index);
                    } else
                    {
                        // Non-string values are stored as their text.
                        _row.SetStringValue(index, value.ToString());
                    }
                    break;
                case DashboardDataType.Number:
                    double d;
                    if (value is string)
                    {
                        // Non-numeric text such as "abc" is stored as NaN rather than raising an
                        // error.
                        if (!NativeStringUtility.IsNumeric((string)value))
                        {
                            d = double.NaN;
                        }
                        else
                        {
                            d = NativeStringUtility.ParseNumber((string)value);
                        }
                    }
                    else if (value is bool)
                    {
                        // Booleans are converted to a number.
                        d = NativeDataLayerUtility.ToDouble(value);
                    }
                    else 
                    {
                        // A null value is stored as NaN, not as a null cell.
                        d = NativeDataLayerUtility.IsNull(value) ? double.NaN : NativeDataLayerUtility.ToDouble(value);
                    }
                    _row.SetNumericValue(index, d);
                    break;
                case DashboardDataType.Date:
                case DashboardDataType.DateTime:
                case DashboardDataType.Time:
                    // Empty values and null become a null cell before any parsing is attempted.
                    if (NativeDataLayerUtility.IsEmptyValue(value) || value == null)
                    {
                        _row.SetNullValue(index);
                        break;
                    }
                    DateTime? date = null;
                    if (value is DateTime)
                    {
                        // This would happen if the transform has a returns a date.
                        date = (DateTime)value;
                        _row.SetDateValue(index, NativeNullableUtility.UnwrapDateTime(date));
                        break;
                    }

                    // Values that are neither DateTime nor string, such as numbers, become a null
                    // cell.
                    if(!(value is string))
                    {
                        _row.SetNullValue(index);
                        break;
                    }

                    if (_useDefaultDateTimeParsers)
                    {
                        // The parsers are tried in order on the first value that needs one. The
                        // index of the parser that succeeds is kept for the column, and later
                        // values use only that parser. If no parser succeeds, the index stays -1
                        // and the next value tries all six again. Once a parser is chosen, a later
                        // value in another format parses to null.
                        if (_selectedParser[index] < 0)
                        {
                            for (int i = 0; i < _dateTimeParsers.Length; i++)
                            {
                                date = _dateTimeParsers[i].ParseDateTime((string)value);
                                if (!NativeDataLayerUtility.IsNull(date))
                                {
                                    _selectedParser[index] = i;
                                    break;
                                }
                            }
                        }
                        else
                        {
                            date = _dateTimeParsers[_selectedParser[index]].ParseDateTime((string)value);
                        }
                    }
                    else
                    {
                       // With per-column formats, a column with no DateFormat gets a default
                       // parser the first time it needs one.
                       if (_dateTimeParsers[index] == null)
                       {
                           _dateTimeParsers[index] = new NativeDateTimeParser();
                       }
                       date = _dateTimeParsers[index].ParseDateTime((string)value);
                    }

                    // Text that no parser could read becomes a null cell.
                    if (NativeDataLayerUtility.IsNull(date))
                    {
                        _row.SetNullValue(index);
                        break;
                    }
                    _row.SetDateValue(index, NativeNullableUtility.UnwrapDateTime(date));
                    break;
            }
        }


        /// <summary>
        /// Sets a value at a given index to be null
        /// </summary>
        /// <param name="index">The index.</param>
        public void setNullValue(int index)
        {
            _row.SetNullValue(index);
        }

    }
}
