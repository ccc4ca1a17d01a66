using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;

namespace Infragistics.Win.DataVisualization
{
    public partial class UltraDomainChart
    {
        #region DataToolTipSummaryRowMargin

        /// <summary>
        /// Gets or sets the bottom margin of the data tooltip summary row.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryRowMarginBottom
        {
            // Reading goes through the nullable margin so a get never creates it; when no margin
            // exists every side reads as 0, which is also the default that the serialize check
            // compares against.
            get { return Implementation.DataToolTipSummaryRowMargin?.Bottom ?? 0; }
            // Writing goes through the lazy margin, which the name indicates is created on first
            // write, so setting one side leaves the other three at 0.
            set { Implementation.LazyDataToolTipSummaryRowMargin.Bottom = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryRowMarginBottom()
        {
            // Equals(0d) compares exactly, so a value such as 0.0000001 still counts as changed
            // and is saved. Negative zero equals 0 and is not saved.
            return !DataToolTipSummaryRowMarginBottom.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryRowMarginBottom()
        {
            // Reset writes 0 through the lazy margin, so it may create a margin object that holds
            // only zeros; the getter then still reports 0 and nothing is saved.
            DataToolTipSummaryRowMarginBottom = 0d;
        }

        /// <summary>
        /// Gets or sets the left margin of the data tooltip summary row.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryRowMarginLeft
        {
            get { return Implementation.DataToolTipSummaryRowMargin?.Left ?? 0; }
            set { Implementation.LazyDataToolTipSummaryRowMargin.Left = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryRowMarginLeft()
        {
            return !DataToolTipSummaryRowMarginLeft.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryRowMarginLeft()
        {
            DataToolTipSummaryRowMarginLeft = 0d;
        }

        /// <summary>
        /// Gets or sets the right margin of the data tooltip summary row.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryRowMarginRight
        {
            get { return Implementation.DataToolTipSummaryRowMargin?.Right ?? 0; }
            set { Implementation.LazyDataToolTipSummaryRowMargin.Right = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryRowMarginRight()
        {
            return !DataToolTipSummaryRowMarginRight.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryRowMarginRight()
        {
            DataToolTipSummaryRowMarginRight = 0d;
        }

        /// <summary>
        /// Gets or sets the top margin of the data tooltip summary row.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryRowMarginTop
        {
            get { return Implementation.DataToolTipSummaryRowMargin?.Top ?? 0; }
            set { Implementation.LazyDataToolTipSummaryRowMargin.Top = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryRowMarginTop()
        {
            return !DataToolTipSummaryRowMarginTop.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryRowMarginTop()
        {
            DataToolTipSummaryRowMarginTop = 0d;
        }
        #endregion //DataToolTipSummaryRowMargin

        #region DataToolTipSummaryTitleText

        /// <summary>
        /// The text that will be displayed in the data tooltip's summary title
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public string DataToolTipSummaryTitleText
        {
            get { return Implementation.DataToolTipSummaryTitleText; }
            set { Implementation.DataToolTipSummaryTitleText = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryTitleText()
        {
            // Null is the unset state. An empty string is not null, so an explicitly empty title
            // is saved.
            return DataToolTipSummaryTitleText != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleText()
        {
            // Reset returns to null, not to an empty string, so the title goes back to whatever
            // the implementation does when none is set.
            DataToolTipSummaryTitleText = null;
        }
        #endregion //DataToolTipSummaryTitleText

        #region DataToolTipSummaryTitleTextColor

        /// <summary>
        /// Gets or sets the text color for the data tooltip summary title.
        /// </summary>
        public Brush DataToolTipSummaryTitleTextColor
        {
            get
            {
                return _dataToolTipSummaryTitleTextColor;
            }
            set
            {
                // The check compares references, not colours, so assigning a new brush with the
                // same colour still converts and pushes it again; assigning the same instance
                // twice does nothing.
                if (!object.ReferenceEquals(_dataToolTipSummaryTitleTextColor, value))
                {
                    _dataToolTipSummaryTitleTextColor = value;
                    // The caller's brush is kept in the field and only a converted copy is handed
                    // to the implementation, so the getter returns the very object the caller set.
                    Implementation.DataToolTipSummaryTitleTextColor = Brush.ToBrush(value);
                }
            }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryTitleTextColor()
        {
            // Null means no colour has been set; any non-null brush is saved, even one that
            // matches what the chart would draw anyway.
            return DataToolTipSummaryTitleTextColor != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleTextColor()
        {
            // Reset assigns null, which also goes through the reference check and hands the
            // converted null to the implementation.
            DataToolTipSummaryTitleTextColor = null;
        }

        #endregion //DataToolTipSummaryTitleTextColor

        #region DataToolTipSummaryTitleTextFontFamily

        /// <summary>
        /// Gets or sets the font family of the <see cref="DataToolTipSummaryTitleText"/>
        /// The default value is Verdana.
        /// </summary>
		[Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
        public string DataToolTipSummaryTitleTextFontFamily
        {
            // When the implementation holds no style, or the style has no family, Verdana is
            // reported, matching the constant the serialize check compares against.
            get { return DVAPIConverters.GetFontFamily(Implementation.DataToolTipSummaryTitleTextStyle, _DataToolTipSummaryTitleTextDefaultFontFamily); }
            // Only the family changes; the default size 13 and Regular style are passed in with it
            // so that the family can be set before any size or style has been given. Those two
            // arguments are the same defaults the size and style properties use.
            set { Implementation.DataToolTipSummaryTitleTextStyle = DVAPIConverters.SetFontFamily(Implementation.DataToolTipSummaryTitleTextStyle, value, 13d, System.Drawing.FontStyle.Regular ); }
        }
        private const string _DataToolTipSummaryTitleTextDefaultFontFamily = "Verdana";

        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryTitleTextFontFamily()
        {
            // String inequality here is ordinal and case sensitive, so "verdana" differs from
            // "Verdana" and is saved.
            return DataToolTipSummaryTitleTextFontFamily != _DataToolTipSummaryTitleTextDefaultFontFamily;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleTextFontFamily()
        {
            // Reset writes the family back explicitly rather than clearing the style, so size and
            // style already set on the same text style are left as they are.
            DataToolTipSummaryTitleTextFontFamily = _DataToolTipSummaryTitleTextDefaultFontFamily;
        }

        #endregion //DataToolTipSummaryTitleTextFontFamily

        #region DataToolTipShouldUpdateWhenSeriesDataChanges

        /// <summary>
        /// Gets or sets whether the data tool tip should update to reflect new data.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Setting this property to true will result in the data tool tip to automatically update itself if the data for the series it is associated with changes
        /// </para>
        /// </remarks>
        public bool DataToolTipShouldUpdateWhenSeriesDataChanges
        {
            get { return Implementation.DataToolTipShouldUpdateWhenSeriesDataChanges; }
            set { Implementation.DataToolTipShouldUpdateWhenSeriesDataChanges = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipShouldUpdateWhenSeriesDataChanges()
        {
            // The default is true, so only false is saved; keep this and the reset in step if the
            // default changes.
            return !DataToolTipShouldUpdateWhenSeriesDataChanges;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipShouldUpdateWhenSeriesDataChanges()
        {
            // Reset restores true, the default implied by the serialize check above.
            DataToolTipShouldUpdateWhenSeriesDataChanges = true;
        }
        #endregion //DataToolTipShouldUpdateWhenSeriesDataChanges

        #region DataToolTipSummaryLabelText

        /// <summary>
        /// The text of the label in the data tooltip's summary row.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public string DataToolTipSummaryLabelText
        {
            get { return Implementation.DataToolTipSummaryLabelText; }
            set { Implementation.DataToolTipSummaryLabelText = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryLabelText()
        {
            // Only a non-null label text is saved; an empty string counts as set.
            return DataToolTipSummaryLabelText != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryLabelText()
        {
            DataToolTipSummaryLabelText = null;
        }
        #endregion //DataToolTipSummaryLabelText

        #region DataToolTipSummaryLabelTextColor

        /// <summary>
        /// Gets or sets the text color of the <see cref="DataToolTipSummaryLabelText"/>
        /// </summary>
        public Brush DataToolTipSummaryLabelTextColor
        {
            get
            {
                return _dataToolTipSummaryLabelTextColor;
            }
            set
            {
                // Reference comparison: an equal but separate brush instance is treated as a
                // change.
                if (!object.ReferenceEquals(_dataToolTipSummaryLabelTextColor, value))
                {
                    _dataToolTipSummaryLabelTextColor = value;
                    // The original brush stays in the field for the getter and serialization; only
                    // the converted value reaches the implementation.
                    Implementation.DataToolTipSummaryLabelTextColor = Brush.ToBrush(value);
                }
            }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryLabelTextColor()
        {
            // Null is the only state treated as default.
            return DataToolTipSummaryLabelTextColor != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryLabelTextColor()
        {
            DataToolTipSummaryLabelTextColor = null;
        }

        #endregion //DataToolTipSummaryLabelTextColor

        #region DataToolTipSummaryLabelTextFontFamily

        /// <summary>
        /// Gets or sets the font family of the <see cref="DataToolTipSummaryLabelText"/>
        /// The default value is Verdana.
        /// </summary>
		[Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
        public string DataToolTipSummaryLabelTextFontFamily
        {
            get { return DVAPIConverters.GetFontFamily(Implementation.DataToolTipSummaryLabelTextStyle, _DataToolTipSummaryLabelTextDefaultFontFamily); }
            set { Implementation.DataToolTipSummaryLabelTextStyle = DVAPIConverters.SetFontFamily(Implementation.DataToolTipSummaryLabelTextStyle, value, 13d, System.Drawing.FontStyle.Regular ); }
        }
        private const string _DataToolTipSummaryLabelTextDefaultFontFamily = "Verdana";

        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryLabelTextFontFamily()
        {
            return DataToolTipSummaryLabelTextFontFamily != _DataToolTipSummaryLabelTextDefaultFontFamily;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryLabelTextFontFamily()
        {
            DataToolTipSummaryLabelTextFontFamily = _DataToolTipSummaryLabelTextDefaultFontFamily;
        }

        #endregion //DataToolTipSummaryLabelTextFontFamily

        #region DataToolTipSummaryLabelTextFontSize

        /// <summary>
        /// Gets or sets the font size of the <see cref="DataToolTipSummaryLabelText"/>
        /// The default value is 13.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryLabelTextFontSize
        {
            // Size 13 is reported when no style is held, and the same literal is used by the
            // serialize and reset methods below; changing the default means changing all of them
            // together, and the 13d passed by the family and style setters as well.
            get { return DVAPIConverters.GetFontSize(Implementation.DataToolTipSummaryLabelTextStyle, 13d); }
            // The default family and Regular style are passed with the size so that setting only
            // the size still yields a complete style.
            set { Implementation.DataToolTipSummaryLabelTextStyle = DVAPIConverters.SetFontSize(Implementation.DataToolTipSummaryLabelTextStyle, value, _DataToolTipSummaryLabelTextDefaultFontFamily, System.Drawing.FontStyle.Regular); }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryLabelTextFontSize()
        {
	        // An exact comparison with 13, so 13.0001 counts as changed and is saved.
	        return !DataToolTipSummaryLabelTextFontSize.Equals( 13d );
		}
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryLabelTextFontSize()
        {
            DataToolTipSummaryLabelTextFontSize = 13d;
        }

        #endregion //DataToolTipSummaryLabelTextFontSize

        #region DataToolTipSummaryLabelTextTextStyle

        /// <summary>
        /// Gets or sets the font style of the <see cref="DataToolTipSummaryLabelText"/>
        /// The default value is Regular.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public System.Drawing.FontStyle DataToolTipSummaryLabelTextTextStyle
        {
            // Regular is reported when no style is held.
            get { return DVAPIConverters.GetFontStyle(Implementation.DataToolTipSummaryLabelTextStyle, System.Drawing.FontStyle.Regular); }
            // The family and size passed here are the defaults, so the style can be set first on
            // an empty text style.
            set { Implementation.DataToolTipSummaryLabelTextStyle = DVAPIConverters.SetFontStyle(Implementation.DataToolTipSummaryLabelTextStyle, value, _DataToolTipSummaryLabelTextDefaultFontFamily, 13d); }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipSummaryLabelTextTextStyle()
        {
            // FontStyle is a flags enum, so any combination such as Bold | Italic differs from
            // Regular and is saved.
            return DataToolTipSummaryLabelTextTextStyle != System.Drawing.FontStyle.Regular;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryLabelTextTextStyle()
        {
            DataToolTipSummaryLabelTextTextStyle = System.Drawing.FontStyle.Regular;
        }

        #endregion //DataToolTipSummaryLabelTextTextStyle

        #region DataToolTipPositionOffsetX

        /// <summary>
        /// The X offset of the data tooltip from its position. A value of <c>double.NaN</c> will cause the X offset to be dynamically determined based on other properties.
        /// The default value is Double.NaN.
        /// </summary>
        public double DataToolTipPositionOffsetX
        {
            get { return Implementation.DataToolTipPositionOffsetX; }
            set { Implementation.DataToolTipPositionOffsetX = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipPositionOffsetX()
        {
            // double.Equals treats NaN as equal to NaN, so the NaN default is recognised here; the
            // == operator would report NaN as unequal to itself and the default offset would
            // always be saved.
            return !DataToolTipPositionOffsetX.Equals(double.NaN);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipPositionOffsetX()
        {
            // NaN is the "not set" value; the summary says the offset is then worked out from
            // other properties, so resetting to 0 would pin the tooltip instead.
            DataToolTipPositionOffsetX = double.NaN;
        }

        #endregion //DataToolTipPositionOffsetX

        #region DataToolTipPositionOffsetY

        /// <summary>
        /// The Y offset of the data tooltip from its position. A value of <c>double.NaN</c> will cause the Y offset to be dynamically determined based on other properties.
        /// The default value is Double.NaN.
        /// </summary>
        public double DataToolTipPositionOffsetY
        {
            get { return Implementation.DataToolTipPositionOffsetY; }
            set { Implementation.DataToolTipPositionOffsetY = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipPositionOffsetY()
        {
            // Equals is used rather than == because NaN == NaN is false, while
            // double.NaN.Equals(double.NaN) is true; this keeps the unset NaN offset out of the
            // designer output.
            return !DataToolTipPositionOffsetY.Equals(double.NaN);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipPositionOffsetY()
        {
            // Resetting to NaN rather than 0 hands the Y offset back to automatic placement.
            DataToolTipPositionOffsetY = double.NaN;
        }

        #endregion //DataToolTipPositionOffsetY

        #region DataToolTipLabelDisplayMode

        /// <summary>
        /// Gets or sets the display mode of the data tooltip labels.
        /// </summary>
        /// <seealso cref="DataLegendLabelMode"/>
        [LocalizedCategory("LC_Behavior")]
        public DataLegendLabelMode DataToolTipLabelDisplayMode
        {
            get
            {
                return this.Implementation.DataToolTipLabelDisplayMode;
            }
            set
            {
                this.Implementation.DataToolTipLabelDisplayMode = value;
            }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelDisplayMode()
        {
            // SeriesName is the default mode; any other value is saved, and reset returns here.
            return DataToolTipLabelDisplayMode != DataLegendLabelMode.SeriesName;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelDisplayMode()
        {
            // Keep this value equal to the one in the serialize check above.
            DataToolTipLabelDisplayMode = DataLegendLabelMode.SeriesName;
        }
        #endregion //DataToolTipLabelDisplayMode

        #region DataToolTipLabelTextColor

        /// <summary>
        /// Gets or sets the label text color.
        /// </summary>
        public Brush DataToolTipLabelTextColor
        {
            get
            {
                return _dataToolTipLabelTextColor;
            }
            set
            {
                // Unchanged references are skipped; a different instance of the same colour is
                // still pushed.
                if (!object.ReferenceEquals(_dataToolTipLabelTextColor, value))
                {
                    _dataToolTipLabelTextColor = value;
                    // The conversion runs only when the reference changes, and the field keeps the
                    // caller's object.
                    Implementation.DataToolTipLabelTextColor = Brush.ToBrush(value);
                }
            }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelTextColor()
        {
            // Any non-null label brush is saved.
            return DataToolTipLabelTextColor != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelTextColor()
        {
            DataToolTipLabelTextColor = null;
        }
        #endregion //DataToolTipLabelTextColor

        #region DataToolTipLabelTextFontFamily

        /// <summary>
        /// Gets or sets the data tool tip label 's font family.
        /// The default value is Verdana.
        /// </summary>
		[Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
        public string DataToolTipLabelTextFontFamily
        {
            get { return DVAPIConverters.GetFontFamily(Implementation.DataToolTipLabelTextStyle, _DataToolTipLabelTextDefaultFontFamily); }
            // Default size 13 and Regular style go with the family so a first family assignment
            // forms a full style.
            set { Implementation.DataToolTipLabelTextStyle = DVAPIConverters.SetFontFamily(Implementation.DataToolTipLabelTextStyle, value, 13d, System.Drawing.FontStyle.Regular ); }
        }
        private const string _DataToolTipLabelTextDefaultFontFamily = "Verdana";

        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelTextFontFamily()
        {
            // Case sensitive comparison against the Verdana default.
            return DataToolTipLabelTextFontFamily != _DataToolTipLabelTextDefaultFontFamily;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelTextFontFamily()
        {
            DataToolTipLabelTextFontFamily = _DataToolTipLabelTextDefaultFontFamily;
        }

        #endregion //DataToolTipLabelTextFontFamily

        #region DataToolTipLabelTextFontSize

        /// <summary>
        /// Gets or sets the data tool tip label's font size.
        /// The default value is 13.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipLabelTextFontSize
        {
            get { return DVAPIConverters.GetFontSize(Implementation.DataToolTipLabelTextStyle, 13d); }
            // Default family and Regular style go with the size.
            set { Implementation.DataToolTipLabelTextStyle = DVAPIConverters.SetFontSize(Implementation.DataToolTipLabelTextStyle, value, _DataToolTipLabelTextDefaultFontFamily, System.Drawing.FontStyle.Regular); }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelTextFontSize()
        {
	        // Exact comparison with the default of 13.
	        return !DataToolTipLabelTextFontSize.Equals( 13d );
		}
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelTextFontSize()
        {
            DataToolTipLabelTextFontSize = 13d;
        }

        #endregion //DataToolTipLabelTextFontSize

        #region DataToolTipLabelTextMarginBottom

        /// <summary>
        /// Gets or sets the bottom margin of the data tooltip label.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipLabelTextMarginBottom
        {
            // Reads do not create the margin; a missing margin gives 0 on every side.
            get { return Implementation.DataToolTipLabelTextMargin?.Bottom ?? 0; }
            // The first write to any side creates the shared label margin; the other sides then
            // stay at 0.
            set { Implementation.LazyDataToolTipLabelTextMargin.Bottom = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelTextMarginBottom()
        {
            // Only an exact 0 counts as the default.
            return !DataToolTipLabelTextMarginBottom.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelTextMarginBottom()
        {
            DataToolTipLabelTextMarginBottom = 0d;
        }
        #endregion //DataToolTipLabelTextMarginBottom

        #region DataToolTipLabelTextMarginLeft

        /// <summary>
        /// Gets or sets the left margin of the data tooltip label.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipLabelTextMarginLeft
        {
            get { return Implementation.DataToolTipLabelTextMargin?.Left ?? 0; }
            set { Implementation.LazyDataToolTipLabelTextMargin.Left = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelTextMarginLeft()
        {
            return !DataToolTipLabelTextMarginLeft.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelTextMarginLeft()
        {
            DataToolTipLabelTextMarginLeft = 0d;
        }
        #endregion //DataToolTipLabelTextMarginLeft

        #region DataToolTipLabelTextMarginRight

        /// <summary>
        /// Gets or sets the right margin of the data tooltip label.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipLabelTextMarginRight
        {
            get { return Implementation.DataToolTipLabelTextMargin?.Right ?? 0; }
            set { Implementation.LazyDataToolTipLabelTextMargin.Right = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelTextMarginRight()
        {
            return !DataToolTipLabelTextMarginRight.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelTextMarginRight()
        {
            DataToolTipLabelTextMarginRight = 0d;
        }
        #endregion //DataToolTipLabelTextMarginRight

        #region DataToolTipLabelTextMarginTop

        /// <summary>
        /// Gets or sets the top margin of the data tooltip label.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipLabelTextMarginTop
        {
            get { return Implementation.DataToolTipLabelTextMargin?.Top ?? 0; }
            set { Implementation.LazyDataToolTipLabelTextMargin.Top = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelTextMarginTop()
        {
            return !DataToolTipLabelTextMarginTop.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelTextMarginTop()
        {
            DataToolTipLabelTextMarginTop = 0d;
        }
        #endregion //DataToolTipLabelTextMarginTop

        #region DataToolTipLabelTextTextStyle

        /// <summary>
        /// Gets or sets the data tool tip label's font style.
        /// The default value is Regular.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public System.Drawing.FontStyle DataToolTipLabelTextTextStyle
        {
            get { return DVAPIConverters.GetFontStyle(Implementation.DataToolTipLabelTextStyle, System.Drawing.FontStyle.Regular); }
            // Default family and size 13 go with the style so it can be set alone.
            set { Implementation.DataToolTipLabelTextStyle = DVAPIConverters.SetFontStyle(Implementation.DataToolTipLabelTextStyle, value, _DataToolTipLabelTextDefaultFontFamily, 13d); }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipLabelTextTextStyle()
        {
            // Any flag combination other than Regular is saved.
            return DataToolTipLabelTextTextStyle != System.Drawing.FontStyle.Regular;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipLabelTextTextStyle()
        {
            DataToolTipLabelTextTextStyle = System.Drawing.FontStyle.Regular;
        }

        #endregion //DataToolTipLabelTextTextStyle

        #region DataToolTipHeaderRowMarginBottom

        /// <summary>
        /// Gets or sets the bottom margin of the data tooltip header row.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderRowMarginBottom
        {
            // The header row margin is separate from the header text margin further down; reads
            // give 0 while it does not exist.
            get { return Implementation.DataToolTipHeaderRowMargin?.Bottom ?? 0; }
            // The first write creates the header row margin, leaving the other three sides at 0.
            set { Implementation.LazyDataToolTipHeaderRowMargin.Bottom = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderRowMarginBottom()
        {
            return !DataToolTipHeaderRowMarginBottom.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderRowMarginBottom()
        {
            DataToolTipHeaderRowMarginBottom = 0d;
        }

        #endregion //DataToolTipHeaderRowMarginBottom

        #region DataToolTipHeaderRowMarginLeft

        /// <summary>
        /// Gets or sets the left margin of the data tooltip header row.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderRowMarginLeft
        {
            get { return Implementation.DataToolTipHeaderRowMargin?.Left ?? 0; }
            set { Implementation.LazyDataToolTipHeaderRowMargin.Left = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderRowMarginLeft()
        {
            return !DataToolTipHeaderRowMarginLeft.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderRowMarginLeft()
        {
            DataToolTipHeaderRowMarginLeft = 0d;
        }

        #endregion //DataToolTipHeaderRowMarginLeft

        #region DataToolTipHeaderRowMarginRight

        /// <summary>
        /// Gets or sets the right margin of the data tooltip header row.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderRowMarginRight
        {
            get { return Implementation.DataToolTipHeaderRowMargin?.Right ?? 0; }
            set { Implementation.LazyDataToolTipHeaderRowMargin.Right = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderRowMarginRight()
        {
            return !DataToolTipHeaderRowMarginRight.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderRowMarginRight()
        {
            DataToolTipHeaderRowMarginRight = 0d;
        }

        #endregion //DataToolTipHeaderRowMarginRight

        #region DataToolTipHeaderRowMarginTop

        /// <summary>
        /// Gets or sets the top margin of the data tooltip header row.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderRowMarginTop
        {
            get { return Implementation.DataToolTipHeaderRowMargin?.Top ?? 0; }
            set { Implementation.LazyDataToolTipHeaderRowMargin.Top = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderRowMarginTop()
        {
            return !DataToolTipHeaderRowMarginTop.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderRowMarginTop()
        {
            DataToolTipHeaderRowMarginTop = 0d;
        }

        #endregion //DataToolTipHeaderRowMarginTop

        #region DataToolTipHeaderRowVisible

        /// <summary>
        /// Gets or sets whether the data tooltip header row is visible.
        /// The default value is true.
        /// </summary>
        public bool DataToolTipHeaderRowVisible
        {
            get { return Implementation.DataToolTipHeaderRowVisible; }
            set { Implementation.DataToolTipHeaderRowVisible = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderRowVisible()
        {
            // The default is true, so only a hidden header row is saved.
            return !DataToolTipHeaderRowVisible;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderRowVisible()
        {
            // Reset makes the header row visible again, matching the serialize check.
            DataToolTipHeaderRowVisible = true;
        }

        #endregion //DataToolTipHeaderRowVisible

        #region DataToolTipHeaderText

        /// <summary>
        /// Gets or sets the header text of the data tooltip header row.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public string DataToolTipHeaderText
        {
            get { return Implementation.DataToolTipHeaderText; }
            set { Implementation.DataToolTipHeaderText = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderText()
        {
            // Null means unset; an empty header text is saved.
            return DataToolTipHeaderText != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderText()
        {
            DataToolTipHeaderText = null;
        }

        #endregion //DataToolTipHeaderText

        #region DataToolTipHeaderTextColor

        /// <summary>
        /// Gets or sets the data tooltip header text color.
        /// </summary>
        public Brush DataToolTipHeaderTextColor
        {
            get
            {
                return _dataToolTipHeaderTextColor;
            }
            set
            {
                // Reference comparison, so reassigning the same instance does nothing.
                if (!object.ReferenceEquals(_dataToolTipHeaderTextColor, value))
                {
                    _dataToolTipHeaderTextColor = value;
                    // The converted brush goes to the implementation while the field keeps the
                    // caller's instance.
                    Implementation.DataToolTipHeaderTextColor = Brush.ToBrush(value);
                }
            }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderTextColor()
        {
            // Any non-null header brush is saved.
            return DataToolTipHeaderTextColor != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderTextColor()
        {
            DataToolTipHeaderTextColor = null;
        }

        #endregion //DataToolTipHeaderTextColor

        #region DataToolTipHeaderTextFontFamily

        /// <summary>
        /// Gets or sets the font family of the <see cref="DataToolTipHeaderText"/>
        /// The default value is Verdana.
        /// </summary>
		[Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor)), TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
        public string DataToolTipHeaderTextFontFamily
        {
            get { return DVAPIConverters.GetFontFamily(Implementation.DataToolTipHeaderTextStyle, _DataToolTipHeaderTextDefaultFontFamily); }
            // Default size 13 and Regular style go with the family so it can be set on an empty
            // style.
            set { Implementation.DataToolTipHeaderTextStyle = DVAPIConverters.SetFontFamily(Implementation.DataToolTipHeaderTextStyle, value, 13d, System.Drawing.FontStyle.Regular ); }
        }
        private const string _DataToolTipHeaderTextDefaultFontFamily = "Verdana";

        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderTextFontFamily()
        {
            // Case sensitive comparison against Verdana.
            return DataToolTipHeaderTextFontFamily != _DataToolTipHeaderTextDefaultFontFamily;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderTextFontFamily()
        {
            DataToolTipHeaderTextFontFamily = _DataToolTipHeaderTextDefaultFontFamily;
        }

        #endregion //DataToolTipHeaderTextFontFamily

        #region DataToolTipHeaderTextFontSize

        /// <summary>
        /// Gets or sets the font size of the <see cref="DataToolTipHeaderText"/>
        /// The default value is 13.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderTextFontSize
        {
            get { return DVAPIConverters.GetFontSize(Implementation.DataToolTipHeaderTextStyle, 13d); }
            // Default family and Regular style go with the size.
            set { Implementation.DataToolTipHeaderTextStyle = DVAPIConverters.SetFontSize(Implementation.DataToolTipHeaderTextStyle, value, _DataToolTipHeaderTextDefaultFontFamily, System.Drawing.FontStyle.Regular); }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderTextFontSize()
        {
	        // Exact comparison with 13.
	        return !DataToolTipHeaderTextFontSize.Equals( 13d );
		}
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderTextFontSize()
        {
            DataToolTipHeaderTextFontSize = 13d;
        }

        #endregion //DataToolTipHeaderTextFontSize

        #region DataToolTipHeaderTextMarginBottom

        /// <summary>
        /// Gets or sets the bottom margin of the data tooltip header.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderTextMarginBottom
        {
            // This is the header text margin, distinct from the header row margin above; reads
            // give 0 while it does not exist.
            get { return Implementation.DataToolTipHeaderTextMargin?.Bottom ?? 0; }
            // The first write creates the header text margin, with the other sides left at 0.
            set { Implementation.LazyDataToolTipHeaderTextMargin.Bottom = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderTextMarginBottom()
        {
            return !DataToolTipHeaderTextMarginBottom.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderTextMarginBottom()
        {
            DataToolTipHeaderTextMarginBottom = 0d;
        }
        #endregion //DataToolTipHeaderTextMarginBottom

        #region DataToolTipHeaderTextMarginLeft

        /// <summary>
        /// Gets or sets the left margin of the data tooltip header.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderTextMarginLeft
        {
            get { return Implementation.DataToolTipHeaderTextMargin?.Left ?? 0; }
            set { Implementation.LazyDataToolTipHeaderTextMargin.Left = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderTextMarginLeft()
        {
            return !DataToolTipHeaderTextMarginLeft.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderTextMarginLeft()
        {
            DataToolTipHeaderTextMarginLeft = 0d;
        }
        #endregion //DataToolTipHeaderTextMarginLeft

        #region DataToolTipHeaderTextMarginRight

        /// <summary>
        /// Gets or sets the right margin of the data tooltip header.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderTextMarginRight
        {
            get { return Implementation.DataToolTipHeaderTextMargin?.Right ?? 0; }
            set { Implementation.LazyDataToolTipHeaderTextMargin.Right = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderTextMarginRight()
        {
            return !DataToolTipHeaderTextMarginRight.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderTextMarginRight()
        {
            DataToolTipHeaderTextMarginRight = 0d;
        }
        #endregion //DataToolTipHeaderTextMarginRight

        #region DataToolTipHeaderTextMarginTop

        /// <summary>
        /// Gets or sets the top margin of the data tooltip header.
        /// The default value is 0.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipHeaderTextMarginTop
        {
            get { return Implementation.DataToolTipHeaderTextMargin?.Top ?? 0; }
            set { Implementation.LazyDataToolTipHeaderTextMargin.Top = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderTextMarginTop()
        {
            return !DataToolTipHeaderTextMarginTop.Equals(0d);
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderTextMarginTop()
        {
            DataToolTipHeaderTextMarginTop = 0d;
        }
        #endregion //DataToolTipHeaderTextMarginTop

        #region DataToolTipHeaderTextTextStyle

        /// <summary>
        /// Gets or sets the font style of the <see cref="DataToolTipHeaderText"/>
        /// The default value is Regular.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public System.Drawing.FontStyle DataToolTipHeaderTextTextStyle
        {
            get { return DVAPIConverters.GetFontStyle(Implementation.DataToolTipHeaderTextStyle, System.Drawing.FontStyle.Regular); }
            // Default family and size 13 go with the style.
            set { Implementation.DataToolTipHeaderTextStyle = DVAPIConverters.SetFontStyle(Implementation.DataToolTipHeaderTextStyle, value, _DataToolTipHeaderTextDefaultFontFamily, 13d); }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipHeaderTextTextStyle()
        {
            // Any flags other than Regular are saved.
            return DataToolTipHeaderTextTextStyle != System.Drawing.FontStyle.Regular;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipHeaderTextTextStyle()
        {
            DataToolTipHeaderTextTextStyle = System.Drawing.FontStyle.Regular;
        }
        #endregion //DataToolTipHeaderTextTextStyle

        #region DataToolTipIncludedColumns

        /// <summary>
        /// Gets or sets the set of columns included in the data tooltip contents.
        /// </summary>
        public string[] DataToolTipIncludedColumns
        {
            // The array is passed through as is, and the setter hands over the caller's reference.
            get { return Implementation.DataToolTipIncludedColumns; }
            set { Implementation.DataToolTipIncludedColumns = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipIncludedColumns()
        {
            // Null is the unset state. An empty array is not null, so it is saved as an explicit
            // empty set.
            return DataToolTipIncludedColumns != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipIncludedColumns()
        {
            // Reset goes back to null, not to an empty array; the two are distinguished by the
            // serialize check.
            DataToolTipIncludedColumns = null;
        }

        #endregion //DataToolTipIncludedColumns

        #region DataToolTipIncludedSeries

        /// <summary>
        /// Gets or sets the set of series included in the data tooltip contents.
        /// </summary>
        public string[] DataToolTipIncludedSeries
        {
            get { return Implementation.DataToolTipIncludedSeries; }
            set { Implementation.DataToolTipIncludedSeries = value; }
        }
        /// <summary />
        protected bool ShouldSerializeDataToolTipIncludedSeries()
        {
            // Only null is treated as default; an empty series list is saved.
            return DataToolTipIncludedSeries != null;
        }
        /// <summary />
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipIncludedSeries()
        {
            // Reset to null, which differs from an empty array for serialization.
            DataToolTipIncludedSeries = null;
        }
        #endregion //DataToolTipIncludedSeries
    }
}
