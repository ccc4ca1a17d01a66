/*
 * X axis values for a chart series, kept either as literals or as a formula and read as numbers,
 * as strings or as multi-level string arrays. When a formula range is more than one row or column
 * deep, RefreshAreaWidth works out how many values form one category point, using _plotByRows or,
 * when that is unknown, the owner series' value count; VerifyDataType then switches the data type
 * to StringArray. GetXValues groups the flat base values into XValue entries for the current data
 * type, and GetValues joins each multi-level entry into one string. DeSerialize restores the
 * grouping width from the number of distinct levels.
 */
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Documents.Excel.Serialization;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Infragistics.Reveal.Documents.Excel.Charts
{
	/// <summary>
	/// Specifies X values for a chart series. This class represents the values that will be displayed along the X axis for a particular series, if the chart uses X values.
	/// </summary>
	/// <seealso cref="CategoryChart.XValuesOverride"/>
	/// <seealso cref="SeriesCollection.XValuesOverride"/>
	/// <seealso cref="Series.XValues"/>
	public class XValues : SeriesValuesBase
	{
        #region Member Variables

        /// <summary>
        /// Level numbers given when loading; DeSerialize derives _areaWidth from how many distinct
        /// values it holds.
        /// </summary>
        internal readonly int[] _levels;
		private Series _owner;

        /// <summary>
        /// Number of consecutive flat values that form one category point; 1 means each value is
        /// its own point.
        /// </summary>
        internal int _areaWidth = 1;
        /// <summary>
        /// Null means the orientation is unknown, in which case RefreshAreaWidth infers it from the
        /// owner's value count.
        /// </summary>
        internal bool? _plotByRows;
        internal XValuesDataType _dataType;

        #endregion // Member Variables

        #region Constructors
        /// <summary>
		/// Initialzes a new instance of the XValues class.
		/// </summary>
		/// <param name="values">Supplies the X values for the series.</param>
		public XValues( System.Collections.IEnumerable values )
            : base ( values )
		{
		}

        internal XValues(XValuesDataType dataType, System.Collections.IEnumerable values, int[] levels)
            : base(values)
        {
            _dataType = dataType;
            _levels = levels;
        }
        internal XValues(Sheet sheet, SingleTargetFormula formula, XValuesDataType dataType, object[] values, int[] levels)
            : base(sheet, formula, values, dummy: false)
        {
            _dataType = dataType;
            _levels = levels;
        }

		/// <summary>
		/// Initializes a new instance of the XValues class.
		/// </summary>
		/// <param name="sheet">The sheet that will contain the cells being referred to in this instance.</param>
		/// <param name="formula">The formula that contains the range of cells to use.</param>
		/// <param name="cellReferenceMode">Indicates how the cell references in <paramref name="formula"/> are to be interpreted.  The default is <see cref="CellReferenceMode.A1"/>.</param>
		public XValues(Sheet sheet, string formula, CellReferenceMode? cellReferenceMode = null )
            : base( sheet, formula, cellReferenceMode )
		{
		}

        internal XValues(Sheet sheet, bool plotByRows, XValuesDataType dataType, string formula, CellReferenceMode? cellReferenceMode = null)
            : base(sheet, formula, cellReferenceMode)
        {
            _dataType = dataType;
            _plotByRows = plotByRows;
        }

        #endregion // Constructors

        /// <summary>
        /// Runs after a shift or undo has replaced the formula, so the range shape and data type
        /// are worked out again.
        /// </summary>
        internal override void OnFormulaChanged()
        {
            base.OnFormulaChanged();
            this.RefreshAreaWidth();
        }

        /// <summary>
        /// Numbers are read through GetNumericValue; String and StringArray are read as cell text
        /// through GetStringValue.
        /// </summary>
        internal override SeriesValuesType ValuesType
        {
            get
            {
                if (_dataType == XValuesDataType.Number)
                    return SeriesValuesType.Numeric;
                else
                    return SeriesValuesType.String;
            }
        }

        internal Series Owner { get { return _owner; } }

        #region CreatedInternally

        internal bool CreatedInternally { get; set; }

        #endregion // CreatedInternally

        #region GetValues
        /// <summary>
        /// Returns the values being referred to.
        /// </summary> 
        public override object[] GetValues()
        {
            // For multi-level categories each point's levels are joined with a space, so a point
            // with levels ["East", "North"] comes back as "East North".
            if ( this._dataType == XValuesDataType.StringArray )
            {
                var res = GetXValues();
                var list = new List<object>();
                var sb = new StringBuilder();
                var separator = ' ';

                foreach ( XValue x in res.Values )
                {
                    sb.Clear();
                    for ( int i = 0; i < x.StringArrayValue.Length; i++ )
                    {
                        if ( i > 0 )
                            sb.Append( separator );

                        sb.Append( x.StringArrayValue[i] );
                    }
                    list.Add( sb.ToString() );
                }
                return list.ToArray();
            }
            else
                return base.GetValues();
        }

        /// <summary>
        /// Flat base values without grouping; for a StringArray series each level of each point is
        /// a separate element.
        /// </summary>
        internal object[] GetValuesFlat()
        {
            return base.GetValues();
        }
        #endregion // GetValues

        /// <summary>
        /// Only ever switches to StringArray; a width of 1 leaves the current type as it is.
        /// </summary>
        private void VerifyDataType()
        {
            if ( _areaWidth > 1 )
                _dataType = XValuesDataType.StringArray;
        }

        /// <summary>
        /// Restores x values from loaded data. Example: levels [0, 0, 1, 1] hold two distinct
        /// values, so _areaWidth becomes 2, while null or one-element levels give 1. A
        /// formula-backed result is built even with no stored values, but a literal one with no
        /// values gives null.
        /// </summary>
        internal static XValues DeSerialize(Sheet sheet, SingleTargetFormula formula, object[] serializedValues, int [] levels, XValuesDataType dataType)
        {
            Utilities.VerifyNotNull(sheet, "sheet");
            
            int areaWidth = 1;
            if ( levels != null && levels.Length > 1 )
            {
                HashSet<int> hash = new HashSet<int>();

                foreach( int lvl in levels )
                    if ( hash.Contains( lvl ) == false )
                        hash.Add( lvl );

                areaWidth = hash.Count;
            }

            XValues xValues;
            if (formula != null)
            {
                xValues = new XValues(sheet, formula, dataType, serializedValues, levels);
            }
            else
            {
                if (serializedValues == null || serializedValues.Length == 0)
                    return null;

                xValues = new XValues(dataType, serializedValues, levels);
            }

            xValues._areaWidth = areaWidth;
            xValues._dataType = dataType;

            return xValues;
        }

        #region GetXValues
        /// <summary>
        /// VerifyDataType runs first so a width above 1 forces StringArray before the branch.
        /// base.GetValues is called rather than GetValues, which itself calls GetXValues for
        /// StringArray data.
        /// </summary>
        internal GetXValuesResult GetXValues()
        {
            this.VerifyDataType();
            object[] values = base.GetValues();

            if (_dataType == XValuesDataType.Number)
                return GetXValues_Number( values );

            if (_dataType == XValuesDataType.StringArray)
                return GetXValues_StringArray( values, _areaWidth );

            return GetXValues_String( values );
        }

        private static GetXValuesResult GetXValues_Number( object[] values )
        {
            List<XValue> list = new List<XValue>(values.Length);

            for ( int i = 0; i < values.Length; i++ )
            {
                object v = values[i];

                double num = 0;
                try
                {
                    num = System.Convert.ToDouble(v);
                }
                catch
                {
                }

                list.Add( new XValue { Index = i, Number = num, StringValue = null, StringArrayValue = null } );
            }

            return new GetXValuesResult( list, XValuesDataType.Number );

        }

        /// <summary>
        /// Number is NaN for every entry and a null value keeps a null StringValue.
        /// </summary>
        private static GetXValuesResult GetXValues_String( object[] values )
        {
            List<XValue> list = new List<XValue>(values.Length);

            for ( int i = 0; i < values.Length; i++ )
            {
                object v = values[i];
                string str = ( v == null ) ? null : v.ToString();
                list.Add( new XValue { Index = i, Number = double.NaN, StringValue = str, StringArrayValue = null } );
            }

            return new GetXValuesResult( list, XValuesDataType.String );
        }

        /// <summary>
        /// Cuts the flat values into rows of areaWidth strings, one row per category point.
        /// Example: values [a, b, c, d, e] with width 2 give [a, b], [c, d], [e]; the last partial
        /// row is kept. Null values become empty strings, and a width below 1 is treated as 1.
        /// </summary>
        private static GetXValuesResult GetXValues_StringArray( object[] values, int areaWidth )
        {
            areaWidth = Math.Max( areaWidth, 1 );

            List<List<string>> table = new List<List<string>>( values.Length / areaWidth );
            List<string> row = null;
            int rowIndex = 0;
            for ( int i = 0; i < values.Length; i++ )  //  Index of linear concatented Levels of categories values
            {
                if ( rowIndex == areaWidth )
                    rowIndex = 0;

                if ( rowIndex == 0 )
                {
                    row = new List<string>();
                    table.Add( row );
                }
                
                string str = values[i] != null ? values[i].ToString() : string.Empty;
                row.Add( str );
                rowIndex++;

            }

            var list = new List<XValue>(values.Length);
            for ( int i = 0; i < table.Count; i++ ) //  Index of Category (point on axis)
            {
                var subList = table[i];
                var arr = subList.ToArray();
                var pt = new XValue { Index = i, Number = double.NaN, StringValue = null, StringArrayValue = arr };
                list.Add( pt );
            }

            return new GetXValuesResult( list, XValuesDataType.StringArray );
        }
        #endregion // GetXValues

        #region InitializeOwner
        /// <summary>
        /// The owner is what RefreshAreaWidth asks for the series' value count when the orientation
        /// is unknown.
        /// </summary>
        internal void InitializeOwner(Series owner)
        {
            this._owner = owner;
        }
        #endregion // InitializeOwner

        #region RefreshAreaWidth
        /// <summary>
        /// Width is only recomputed for a formula made of exactly one token; an area token gives a
        /// width from its range, another single token gives 1, and longer formulas keep the current
        /// width. Example: B2:C6 has height 5 and width 2; with 2 series values width equals
        /// catCount, so _plotByRows becomes true and _areaWidth 5; with 5 values it becomes false
        /// and _areaWidth 2.
        /// </summary>
        internal void RefreshAreaWidth()
        {
            if ( this._formula != null )
            {
                // obtain the direction / orientation of the Area formula. 

                int catCount = 0;
                if (this._plotByRows == null && this._owner != null)
                {
                    var yvals = this._owner.Values;
                    if (yvals != null)
                    {
                        var yvalArr = yvals.GetValues();
                        catCount = (yvalArr != null) ? yvalArr.Length : 0;
                    }
                }

                if (this._plotByRows != null || catCount > 0)
                {

                    if ( this._formula.PostfixTokenList != null && this._formula.PostfixTokenList.Length == 1 )
                    {
                        Area3DToken token = this._formula.PostfixTokenList[0] as Area3DToken;
                        if (token != null)
                        {
                            CellAddressRange addr = token.CellAddressRange;
                            int height = 1 + addr.BottomRightCellAddress.Row - addr.TopLeftCellAddress.Row;
                            int width = 1 + addr.BottomRightCellAddress.Column - addr.TopLeftCellAddress.Column;

                            if (this._plotByRows == null)
                                this._plotByRows = width == catCount;

                            this._areaWidth = (this._plotByRows.Value) ? height : width;
                        }
                        else
                        {
                            this._areaWidth = 1;
                        }
                    }
                }
            }        

            // Runs even without a formula, so a width restored by DeSerialize still sets
            // StringArray.
            this.VerifyDataType();

        }
        #endregion // RefreshAreaWidth
    }

    /// <summary>
    /// Pairs the XValue list built by GetXValues with the data type that was used to build it.
    /// </summary>
    internal class GetXValuesResult
    {
        public GetXValuesResult( List<XValue> values, XValuesDataType dataType )
        {
            this.DataType = dataType;
            this.Values = values;
        }

        public XValuesDataType DataType { get; private set; }
        public List<XValue> Values { get; private set; }

        /// <summary>
        /// min and max start at double.MaxValue and double.MinValue and stay there for an empty
        /// list. If any XAxisValue is NaN, Math.Min and Math.Max make both of them NaN.
        /// </summary>
        public List<double> GetXAxisValues( out double min, out double max )
        {
            List<double> list = new List<double>(this.Values.Count);
            min = double.MaxValue;
            max = double.MinValue;

            for ( int i = 0; i < this.Values.Count; i++ )
            {
                XValue v = this.Values[i];
                double x = v.XAxisValue;
                min = Math.Min( min, x );
                max = Math.Max( max, x );
                list.Add( x );
            }

            return list;
            
        }

    }
}
