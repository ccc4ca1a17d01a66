/*
 * Exposes the chart's data tooltip text settings as designer-facing properties: summary type,
 * units mode, value formatting, and the font, margin and color of the summary title, summary
 * units, summary value, title and units text. Enum, string and number settings pass straight
 * through to Implementation. Font family, size and style are read from, and folded back into, one
 * shared text style object per text part through DVAPIConverters. Margin sides are read from a
 * nullable margin and written through a Lazy-prefixed one. Each property has a ShouldSerialize and
 * a Reset method that share one hard-coded default.
 */
namespace Infragistics.Win.DataVisualization
{
    using Infragistics.Controls.Charts;
    using Infragistics.Controls.Toolbar;
    using Infragistics.Portable.Runtime;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Design;

    public abstract partial class UltraDomainChart : DVBaseControl, IToolbarTarget, IWidgetExternalObject, IUltraLicensedComponent
    {
        /// <summary>
        /// Size is not a member of its own; it lives inside DataToolTipSummaryTitleTextStyle. The
        /// getter asks GetFontSize for it with 13.0 as the fallback. The same 13.0 appears in
        /// ShouldSerialize, in Reset and in the DataToolTipSummaryTitleTextTextStyle setter, so
        /// changing the default means changing every one of them.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryTitleTextFontSize
        {
            get => 
                DVAPIConverters.GetFontSize(this.Implementation.DataToolTipSummaryTitleTextStyle, 13.0);
            // The setter passes the current style, the new size, and "Verdana" and Regular to
            // SetFontSize. It then assigns the returned object back, so every size change goes
            // through Implementation's DataToolTipSummaryTitleTextStyle setter.
            set => 
                this.Implementation.DataToolTipSummaryTitleTextStyle = DVAPIConverters.SetFontSize(this.Implementation.DataToolTipSummaryTitleTextStyle, value, "Verdana", FontStyle.Regular);
        }

        /// <summary>
        /// The double comparison is exact. 13.0 is treated as default and skipped, but 12.0 or
        /// 13.0000001 is written into designer code. The designer finds this method and
        /// ResetDataToolTipSummaryTitleTextFontSize by name, so renaming the property means
        /// renaming both.
        /// </summary>
        protected bool ShouldSerializeDataToolTipSummaryTitleTextFontSize() => 
            (this.DataToolTipSummaryTitleTextFontSize != 13.0);

        /// <summary>
        /// Advanced keeps this method out of default IntelliSense lists; the property grid's Reset
        /// command still reaches it by naming convention. It assigns through the property rather
        /// than Implementation, so a reset takes the same conversion path as a user edit.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleTextFontSize()
        {
            this.DataToolTipSummaryTitleTextFontSize = 13.0;
        }

        /// <summary>
        /// The null-conditional with ?? 0.0 means that when DataToolTipSummaryTitleTextMargin is
        /// null, every side reads as 0. To ShouldSerialize, a missing margin object and an explicit
        /// zero side look the same.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryTitleTextMarginBottom
        {
            get => 
                this.Implementation.DataToolTipSummaryTitleTextMargin?.Bottom ?? 0.0;
            // Writes go through LazyDataToolTipSummaryTitleTextMargin, not the nullable member the
            // getter reads. Only the Bottom side is assigned; the other three sides keep whatever
            // that object already holds.
            set => 
                this.Implementation.LazyDataToolTipSummaryTitleTextMargin.Bottom = value;
        }

        protected bool ShouldSerializeDataToolTipSummaryTitleTextMarginBottom() => 
            (this.DataToolTipSummaryTitleTextMarginBottom != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleTextMarginBottom()
        {
            // Reset stores 0.0 through the setter, so it writes into the Lazy margin rather than
            // clearing the nullable one. Afterwards the getter returns 0.0 either way, and
            // ShouldSerialize reports false.
            this.DataToolTipSummaryTitleTextMarginBottom = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryTitleTextMarginLeft
        {
            get => 
                this.Implementation.DataToolTipSummaryTitleTextMargin?.Left ?? 0.0;
            // Same pattern as Bottom: read from the nullable margin, write through the Lazy one.
            // Setting Left to 5 then reading it back returns 5, provided both members refer to the
            // same margin object on Implementation.
            set => 
                this.Implementation.LazyDataToolTipSummaryTitleTextMargin.Left = value;
        }

        protected bool ShouldSerializeDataToolTipSummaryTitleTextMarginLeft() => 
            (this.DataToolTipSummaryTitleTextMarginLeft != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleTextMarginLeft()
        {
            this.DataToolTipSummaryTitleTextMarginLeft = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryTitleTextMarginRight
        {
            get => 
                this.Implementation.DataToolTipSummaryTitleTextMargin?.Right ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipSummaryTitleTextMargin.Right = value;
        }

        /// <summary>
        /// A negative or fractional side such as -2.5 is still non-zero, so it is serialized. No
        /// range check is made here before the value reaches the margin object.
        /// </summary>
        protected bool ShouldSerializeDataToolTipSummaryTitleTextMarginRight() => 
            (this.DataToolTipSummaryTitleTextMarginRight != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleTextMarginRight()
        {
            this.DataToolTipSummaryTitleTextMarginRight = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryTitleTextMarginTop
        {
            get => 
                this.Implementation.DataToolTipSummaryTitleTextMargin?.Top ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipSummaryTitleTextMargin.Top = value;
        }

        protected bool ShouldSerializeDataToolTipSummaryTitleTextMarginTop() => 
            (this.DataToolTipSummaryTitleTextMarginTop != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleTextMarginTop()
        {
            this.DataToolTipSummaryTitleTextMarginTop = 0.0;
        }

        /// <summary>
        /// FontStyle is a flags enum, so Bold | Italic is one value here. The getter falls back to
        /// Regular, the zero member. The setter sends "Verdana" and 13.0 to SetFontStyle along with
        /// the new style, the same defaults the size property uses.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public FontStyle DataToolTipSummaryTitleTextTextStyle
        {
            get => 
                DVAPIConverters.GetFontStyle(this.Implementation.DataToolTipSummaryTitleTextStyle, FontStyle.Regular);
            set => 
                this.Implementation.DataToolTipSummaryTitleTextStyle = DVAPIConverters.SetFontStyle(this.Implementation.DataToolTipSummaryTitleTextStyle, value, "Verdana", 13.0);
        }

        /// <summary>
        /// Any flag combination other than Regular serializes. Bold alone and Bold | Underline both
        /// count as changed.
        /// </summary>
        protected bool ShouldSerializeDataToolTipSummaryTitleTextTextStyle() => 
            (this.DataToolTipSummaryTitleTextTextStyle != FontStyle.Regular);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryTitleTextTextStyle()
        {
            this.DataToolTipSummaryTitleTextTextStyle = FontStyle.Regular;
        }

        /// <summary>
        /// This is a plain pass-through with no local field or conversion, so the getter returns
        /// exactly what Implementation holds. None is the value this class treats as default for
        /// serialization and Reset.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        public DataLegendSummaryType DataToolTipSummaryType
        {
            get => 
                this.Implementation.DataToolTipSummaryType;
            set => 
                this.Implementation.DataToolTipSummaryType = value;
        }

        protected bool ShouldSerializeDataToolTipSummaryType() => 
            (this.DataToolTipSummaryType != DataLegendSummaryType.None);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryType()
        {
            this.DataToolTipSummaryType = DataLegendSummaryType.None;
        }

        /// <summary>
        /// The default here is null, not an empty string. ShouldSerialize tests against null, so
        /// assigning "" counts as a change and is written to designer code.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public string DataToolTipSummaryUnitsText
        {
            get => 
                this.Implementation.DataToolTipSummaryUnitsText;
            set => 
                this.Implementation.DataToolTipSummaryUnitsText = value;
        }

        protected bool ShouldSerializeDataToolTipSummaryUnitsText() => 
            (this.DataToolTipSummaryUnitsText != null);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryUnitsText()
        {
            this.DataToolTipSummaryUnitsText = null;
        }

        /// <summary>
        /// Unlike the font properties, this color keeps the caller's Brush in
        /// _dataToolTipSummaryUnitsTextColor. The getter returns that field; it never reads
        /// anything back from Implementation.
        /// </summary>
        public Brush DataToolTipSummaryUnitsTextColor
        {
            get => 
                this._dataToolTipSummaryUnitsTextColor;
            set
            {
                // The object casts force a reference comparison and bypass any == overload on
                // Brush. Reassigning the same instance does nothing. A separate Brush describing
                // the same color still counts as different, so it is stored and converted again.
                if ((object)this._dataToolTipSummaryUnitsTextColor != (object)value)
                {
                    this._dataToolTipSummaryUnitsTextColor = value;
                    // Implementation receives the result of Brush.ToBrush, while the field keeps
                    // the original instance. The two are therefore different objects, and callers
                    // get back what they assigned.
                    this.Implementation.DataToolTipSummaryUnitsTextColor = Brush.ToBrush(value);
                }
            }
        }

        /// <summary>
        /// Any non-null brush is serialized. Reset assigns null through the setter. If a brush was
        /// set before, the setter stores null and passes null to Brush.ToBrush; if the field was
        /// already null, the reference check skips both steps.
        /// </summary>
        protected bool ShouldSerializeDataToolTipSummaryUnitsTextColor() => 
            ((object)this.DataToolTipSummaryUnitsTextColor != null);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryUnitsTextColor()
        {
            this.DataToolTipSummaryUnitsTextColor = null;
        }

        /// <summary>
        /// FontNameEditor gives the property grid a font-name picker, and FontNameConverter turns
        /// typed text into a family name. The editor is named by an assembly-qualified string, so
        /// its type is resolved by name when the designer asks for it.
        /// </summary>
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor)), TypeConverter(typeof(FontConverter.FontNameConverter)), LocalizedCategory("LC_Appearance")]
        public string DataToolTipSummaryUnitsTextFontFamily
        {
            get => 
                DVAPIConverters.GetFontFamily(this.Implementation.DataToolTipSummaryUnitsTextStyle, "Verdana");
            // The family setter passes 13.0 and Regular to SetFontFamily with the new family.
            // Those match the defaults that DataToolTipSummaryUnitsTextFontSize and
            // DataToolTipSummaryUnitsTextTextStyle compare against.
            set => 
                this.Implementation.DataToolTipSummaryUnitsTextStyle = DVAPIConverters.SetFontFamily(this.Implementation.DataToolTipSummaryUnitsTextStyle, value, 13.0, FontStyle.Regular);
        }

        /// <summary>
        /// String != is ordinal and case-sensitive, so "verdana" or "Verdana " counts as
        /// non-default and is serialized. They would likely render the same font, yet they are
        /// still written out.
        /// </summary>
        protected bool ShouldSerializeDataToolTipSummaryUnitsTextFontFamily() => 
            (this.DataToolTipSummaryUnitsTextFontFamily != "Verdana");

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryUnitsTextFontFamily()
        {
            this.DataToolTipSummaryUnitsTextFontFamily = "Verdana";
        }

        /// <summary>
        /// Family, size and style of the summary units text all read and replace the same
        /// DataToolTipSummaryUnitsTextStyle object. Each setter hands in the style as the other two
        /// properties last left it.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryUnitsTextFontSize
        {
            get => 
                DVAPIConverters.GetFontSize(this.Implementation.DataToolTipSummaryUnitsTextStyle, 13.0);
            set => 
                this.Implementation.DataToolTipSummaryUnitsTextStyle = DVAPIConverters.SetFontSize(this.Implementation.DataToolTipSummaryUnitsTextStyle, value, "Verdana", FontStyle.Regular);
        }

        protected bool ShouldSerializeDataToolTipSummaryUnitsTextFontSize() => 
            (this.DataToolTipSummaryUnitsTextFontSize != 13.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryUnitsTextFontSize()
        {
            this.DataToolTipSummaryUnitsTextFontSize = 13.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public FontStyle DataToolTipSummaryUnitsTextTextStyle
        {
            get => 
                DVAPIConverters.GetFontStyle(this.Implementation.DataToolTipSummaryUnitsTextStyle, FontStyle.Regular);
            set => 
                this.Implementation.DataToolTipSummaryUnitsTextStyle = DVAPIConverters.SetFontStyle(this.Implementation.DataToolTipSummaryUnitsTextStyle, value, "Verdana", 13.0);
        }

        /// <summary>
        /// Reset goes through the setter, which rebuilds the style with "Verdana" and 13.0 as the
        /// companion values. It does not bypass DVAPIConverters.
        /// </summary>
        protected bool ShouldSerializeDataToolTipSummaryUnitsTextTextStyle() => 
            (this.DataToolTipSummaryUnitsTextTextStyle != FontStyle.Regular);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryUnitsTextTextStyle()
        {
            this.DataToolTipSummaryUnitsTextTextStyle = FontStyle.Regular;
        }

        /// <summary>
        /// This uses the same store-then-convert pattern as the summary units color, but with its
        /// own field. Each of the four color properties in this class keeps a separate backing
        /// field, so they share no state.
        /// </summary>
        public Brush DataToolTipSummaryValueTextColor
        {
            get => 
                this._dataToolTipSummaryValueTextColor;
            set
            {
                if ((object)this._dataToolTipSummaryValueTextColor != (object)value)
                {
                    this._dataToolTipSummaryValueTextColor = value;
                    // This push happens only inside the reference-change check. If
                    // Implementation's value is changed by some other path, this field and the
                    // getter will not reflect it.
                    this.Implementation.DataToolTipSummaryValueTextColor = Brush.ToBrush(value);
                }
            }
        }

        protected bool ShouldSerializeDataToolTipSummaryValueTextColor() => 
            ((object)this.DataToolTipSummaryValueTextColor != null);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryValueTextColor()
        {
            this.DataToolTipSummaryValueTextColor = null;
        }

        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor)), TypeConverter(typeof(FontConverter.FontNameConverter)), LocalizedCategory("LC_Appearance")]
        public string DataToolTipSummaryValueTextFontFamily
        {
            get => 
                DVAPIConverters.GetFontFamily(this.Implementation.DataToolTipSummaryValueTextStyle, "Verdana");
            // The summary value text has its own style object, DataToolTipSummaryValueTextStyle.
            // Changing its family leaves the units and title styles untouched.
            set => 
                this.Implementation.DataToolTipSummaryValueTextStyle = DVAPIConverters.SetFontFamily(this.Implementation.DataToolTipSummaryValueTextStyle, value, 13.0, FontStyle.Regular);
        }

        protected bool ShouldSerializeDataToolTipSummaryValueTextFontFamily() => 
            (this.DataToolTipSummaryValueTextFontFamily != "Verdana");

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryValueTextFontFamily()
        {
            this.DataToolTipSummaryValueTextFontFamily = "Verdana";
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipSummaryValueTextFontSize
        {
            get => 
                DVAPIConverters.GetFontSize(this.Implementation.DataToolTipSummaryValueTextStyle, 13.0);
            set => 
                this.Implementation.DataToolTipSummaryValueTextStyle = DVAPIConverters.SetFontSize(this.Implementation.DataToolTipSummaryValueTextStyle, value, "Verdana", FontStyle.Regular);
        }

        /// <summary>
        /// As with the other sizes, the comparison is exact against 13.0. A value made by
        /// arithmetic, such as 6.5 * 2, equals 13.0 exactly and is not serialized.
        /// </summary>
        protected bool ShouldSerializeDataToolTipSummaryValueTextFontSize() => 
            (this.DataToolTipSummaryValueTextFontSize != 13.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryValueTextFontSize()
        {
            this.DataToolTipSummaryValueTextFontSize = 13.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public FontStyle DataToolTipSummaryValueTextTextStyle
        {
            get => 
                DVAPIConverters.GetFontStyle(this.Implementation.DataToolTipSummaryValueTextStyle, FontStyle.Regular);
            set => 
                this.Implementation.DataToolTipSummaryValueTextStyle = DVAPIConverters.SetFontStyle(this.Implementation.DataToolTipSummaryValueTextStyle, value, "Verdana", 13.0);
        }

        protected bool ShouldSerializeDataToolTipSummaryValueTextTextStyle() => 
            (this.DataToolTipSummaryValueTextTextStyle != FontStyle.Regular);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipSummaryValueTextTextStyle()
        {
            this.DataToolTipSummaryValueTextTextStyle = FontStyle.Regular;
        }

        public Brush DataToolTipTitleTextColor
        {
            get => 
                this._dataToolTipTitleTextColor;
            set
            {
                if ((object)this._dataToolTipTitleTextColor != (object)value)
                {
                    this._dataToolTipTitleTextColor = value;
                    // The tooltip title color follows the same pattern: _dataToolTipTitleTextColor
                    // keeps the original Brush, and Implementation gets the converted one only
                    // when a new instance arrives.
                    this.Implementation.DataToolTipTitleTextColor = Brush.ToBrush(value);
                }
            }
        }

        protected bool ShouldSerializeDataToolTipTitleTextColor() => 
            ((object)this.DataToolTipTitleTextColor != null);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipTitleTextColor()
        {
            this.DataToolTipTitleTextColor = null;
        }

        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor)), TypeConverter(typeof(FontConverter.FontNameConverter)), LocalizedCategory("LC_Appearance")]
        public string DataToolTipTitleTextFontFamily
        {
            get => 
                DVAPIConverters.GetFontFamily(this.Implementation.DataToolTipTitleTextStyle, "Verdana");
            // The setter writes DataToolTipTitleTextStyle, which the size and style properties of
            // the title text below also read and replace.
            set => 
                this.Implementation.DataToolTipTitleTextStyle = DVAPIConverters.SetFontFamily(this.Implementation.DataToolTipTitleTextStyle, value, 13.0, FontStyle.Regular);
        }

        protected bool ShouldSerializeDataToolTipTitleTextFontFamily() => 
            (this.DataToolTipTitleTextFontFamily != "Verdana");

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipTitleTextFontFamily()
        {
            this.DataToolTipTitleTextFontFamily = "Verdana";
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipTitleTextFontSize
        {
            get => 
                DVAPIConverters.GetFontSize(this.Implementation.DataToolTipTitleTextStyle, 13.0);
            set => 
                this.Implementation.DataToolTipTitleTextStyle = DVAPIConverters.SetFontSize(this.Implementation.DataToolTipTitleTextStyle, value, "Verdana", FontStyle.Regular);
        }

        protected bool ShouldSerializeDataToolTipTitleTextFontSize() => 
            (this.DataToolTipTitleTextFontSize != 13.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipTitleTextFontSize()
        {
            this.DataToolTipTitleTextFontSize = 13.0;
        }

        /// <summary>
        /// Title margins use their own pair, DataToolTipTitleTextMargin and
        /// LazyDataToolTipTitleTextMargin. Setting a title side leaves the summary title margins
        /// untouched.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipTitleTextMarginBottom
        {
            get => 
                this.Implementation.DataToolTipTitleTextMargin?.Bottom ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipTitleTextMargin.Bottom = value;
        }

        protected bool ShouldSerializeDataToolTipTitleTextMarginBottom() => 
            (this.DataToolTipTitleTextMarginBottom != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipTitleTextMarginBottom()
        {
            this.DataToolTipTitleTextMarginBottom = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipTitleTextMarginLeft
        {
            get => 
                this.Implementation.DataToolTipTitleTextMargin?.Left ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipTitleTextMargin.Left = value;
        }

        protected bool ShouldSerializeDataToolTipTitleTextMarginLeft() => 
            (this.DataToolTipTitleTextMarginLeft != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipTitleTextMarginLeft()
        {
            this.DataToolTipTitleTextMarginLeft = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipTitleTextMarginRight
        {
            // If the title margin object is null, the getter reports 0.0 and nothing is
            // serialized. Setting Right to 4 goes through the Lazy member, and a later read
            // returns 4 from the nullable one, provided both resolve to the same margin object.
            get => 
                this.Implementation.DataToolTipTitleTextMargin?.Right ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipTitleTextMargin.Right = value;
        }

        protected bool ShouldSerializeDataToolTipTitleTextMarginRight() => 
            (this.DataToolTipTitleTextMarginRight != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipTitleTextMarginRight()
        {
            this.DataToolTipTitleTextMarginRight = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipTitleTextMarginTop
        {
            get => 
                this.Implementation.DataToolTipTitleTextMargin?.Top ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipTitleTextMargin.Top = value;
        }

        protected bool ShouldSerializeDataToolTipTitleTextMarginTop() => 
            (this.DataToolTipTitleTextMarginTop != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipTitleTextMarginTop()
        {
            this.DataToolTipTitleTextMarginTop = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public FontStyle DataToolTipTitleTextTextStyle
        {
            get => 
                DVAPIConverters.GetFontStyle(this.Implementation.DataToolTipTitleTextStyle, FontStyle.Regular);
            // Title text style passes "Verdana" and 13.0 to SetFontStyle, the same companion
            // values as every other text style setter in this class.
            set => 
                this.Implementation.DataToolTipTitleTextStyle = DVAPIConverters.SetFontStyle(this.Implementation.DataToolTipTitleTextStyle, value, "Verdana", 13.0);
        }

        protected bool ShouldSerializeDataToolTipTitleTextTextStyle() => 
            (this.DataToolTipTitleTextTextStyle != FontStyle.Regular);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipTitleTextTextStyle()
        {
            this.DataToolTipTitleTextTextStyle = FontStyle.Regular;
        }

        /// <summary>
        /// This passes straight through to Implementation with None as the designer default.
        /// Nothing here links it to DataToolTipUnitsText, so either can be set without the other.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        public DataLegendUnitsMode DataToolTipUnitsDisplayMode
        {
            get => 
                this.Implementation.DataToolTipUnitsDisplayMode;
            set => 
                this.Implementation.DataToolTipUnitsDisplayMode = value;
        }

        protected bool ShouldSerializeDataToolTipUnitsDisplayMode() => 
            (this.DataToolTipUnitsDisplayMode != DataLegendUnitsMode.None);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsDisplayMode()
        {
            this.DataToolTipUnitsDisplayMode = DataLegendUnitsMode.None;
        }

        [LocalizedCategory("LC_Appearance")]
        public string DataToolTipUnitsText
        {
            get => 
                this.Implementation.DataToolTipUnitsText;
            set => 
                this.Implementation.DataToolTipUnitsText = value;
        }

        /// <summary>
        /// As with the summary units text, null is the default. An empty string is serialized as an
        /// explicit value.
        /// </summary>
        protected bool ShouldSerializeDataToolTipUnitsText() => 
            (this.DataToolTipUnitsText != null);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsText()
        {
            this.DataToolTipUnitsText = null;
        }

        public Brush DataToolTipUnitsTextColor
        {
            get => 
                this._dataToolTipUnitsTextColor;
            set
            {
                // The reference check guards the field and the Implementation push together. An
                // assignment either updates both or changes neither.
                if ((object)this._dataToolTipUnitsTextColor != (object)value)
                {
                    this._dataToolTipUnitsTextColor = value;
                    this.Implementation.DataToolTipUnitsTextColor = Brush.ToBrush(value);
                }
            }
        }

        protected bool ShouldSerializeDataToolTipUnitsTextColor() => 
            ((object)this.DataToolTipUnitsTextColor != null);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsTextColor()
        {
            this.DataToolTipUnitsTextColor = null;
        }

        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor)), TypeConverter(typeof(FontConverter.FontNameConverter)), LocalizedCategory("LC_Appearance")]
        public string DataToolTipUnitsTextFontFamily
        {
            // The units text reads and writes DataToolTipUnitsTextStyle, separate from the summary
            // units style above. Changing one family leaves the other at its own value.
            get => 
                DVAPIConverters.GetFontFamily(this.Implementation.DataToolTipUnitsTextStyle, "Verdana");
            set => 
                this.Implementation.DataToolTipUnitsTextStyle = DVAPIConverters.SetFontFamily(this.Implementation.DataToolTipUnitsTextStyle, value, 13.0, FontStyle.Regular);
        }

        protected bool ShouldSerializeDataToolTipUnitsTextFontFamily() => 
            (this.DataToolTipUnitsTextFontFamily != "Verdana");

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsTextFontFamily()
        {
            this.DataToolTipUnitsTextFontFamily = "Verdana";
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipUnitsTextFontSize
        {
            get => 
                DVAPIConverters.GetFontSize(this.Implementation.DataToolTipUnitsTextStyle, 13.0);
            set => 
                this.Implementation.DataToolTipUnitsTextStyle = DVAPIConverters.SetFontSize(this.Implementation.DataToolTipUnitsTextStyle, value, "Verdana", FontStyle.Regular);
        }

        protected bool ShouldSerializeDataToolTipUnitsTextFontSize() => 
            (this.DataToolTipUnitsTextFontSize != 13.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsTextFontSize()
        {
            this.DataToolTipUnitsTextFontSize = 13.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipUnitsTextMarginBottom
        {
            get => 
                this.Implementation.DataToolTipUnitsTextMargin?.Bottom ?? 0.0;
            // The units text margins read from the nullable DataToolTipUnitsTextMargin and write
            // through LazyDataToolTipUnitsTextMargin, the same split as the title margins.
            set => 
                this.Implementation.LazyDataToolTipUnitsTextMargin.Bottom = value;
        }

        protected bool ShouldSerializeDataToolTipUnitsTextMarginBottom() => 
            (this.DataToolTipUnitsTextMarginBottom != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsTextMarginBottom()
        {
            this.DataToolTipUnitsTextMarginBottom = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipUnitsTextMarginLeft
        {
            get => 
                this.Implementation.DataToolTipUnitsTextMargin?.Left ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipUnitsTextMargin.Left = value;
        }

        protected bool ShouldSerializeDataToolTipUnitsTextMarginLeft() => 
            (this.DataToolTipUnitsTextMarginLeft != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsTextMarginLeft()
        {
            this.DataToolTipUnitsTextMarginLeft = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipUnitsTextMarginRight
        {
            get => 
                this.Implementation.DataToolTipUnitsTextMargin?.Right ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipUnitsTextMargin.Right = value;
        }

        protected bool ShouldSerializeDataToolTipUnitsTextMarginRight() => 
            (this.DataToolTipUnitsTextMarginRight != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsTextMarginRight()
        {
            this.DataToolTipUnitsTextMarginRight = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public double DataToolTipUnitsTextMarginTop
        {
            get => 
                this.Implementation.DataToolTipUnitsTextMargin?.Top ?? 0.0;
            set => 
                this.Implementation.LazyDataToolTipUnitsTextMargin.Top = value;
        }

        protected bool ShouldSerializeDataToolTipUnitsTextMarginTop() => 
            (this.DataToolTipUnitsTextMarginTop != 0.0);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsTextMarginTop()
        {
            // All four units margin Reset methods assign 0.0 one side at a time. Each call
            // therefore goes through the Lazy member separately.
            this.DataToolTipUnitsTextMarginTop = 0.0;
        }

        [LocalizedCategory("LC_Appearance")]
        public FontStyle DataToolTipUnitsTextTextStyle
        {
            get => 
                DVAPIConverters.GetFontStyle(this.Implementation.DataToolTipUnitsTextStyle, FontStyle.Regular);
            set => 
                this.Implementation.DataToolTipUnitsTextStyle = DVAPIConverters.SetFontStyle(this.Implementation.DataToolTipUnitsTextStyle, value, "Verdana", 13.0);
        }

        protected bool ShouldSerializeDataToolTipUnitsTextTextStyle() => 
            (this.DataToolTipUnitsTextTextStyle != FontStyle.Regular);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipUnitsTextTextStyle()
        {
            this.DataToolTipUnitsTextTextStyle = FontStyle.Regular;
        }

        /// <summary>
        /// Off is the default this class serializes against, and the enum is handed to
        /// Implementation unchanged.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        public DataAbbreviationMode DataToolTipValueFormatAbbreviation
        {
            get => 
                this.Implementation.DataToolTipValueFormatAbbreviation;
            set => 
                this.Implementation.DataToolTipValueFormatAbbreviation = value;
        }

        protected bool ShouldSerializeDataToolTipValueFormatAbbreviation() => 
            (this.DataToolTipValueFormatAbbreviation != DataAbbreviationMode.Off);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipValueFormatAbbreviation()
        {
            this.DataToolTipValueFormatAbbreviation = DataAbbreviationMode.Off;
        }

        /// <summary>
        /// The culture name is passed through as a string, with no parsing or validation in this
        /// class.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        public string DataToolTipValueFormatCulture
        {
            get => 
                this.Implementation.DataToolTipValueFormatCulture;
            set => 
                this.Implementation.DataToolTipValueFormatCulture = value;
        }

        /// <summary>
        /// The default is string.Empty, not null. A null value compares as different from "" and is
        /// therefore serialized. Reset stores "" rather than null.
        /// </summary>
        protected bool ShouldSerializeDataToolTipValueFormatCulture() => 
            (this.DataToolTipValueFormatCulture != string.Empty);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipValueFormatCulture()
        {
            this.DataToolTipValueFormatCulture = string.Empty;
        }

        /// <summary>
        /// The integer is passed through without range checks here. -1 is the value that
        /// ShouldSerialize and Reset treat as default, so 0 and any positive count are serialized.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        public int DataToolTipValueFormatMaxFractions
        {
            get => 
                this.Implementation.DataToolTipValueFormatMaxFractions;
            set => 
                this.Implementation.DataToolTipValueFormatMaxFractions = value;
        }

        protected bool ShouldSerializeDataToolTipValueFormatMaxFractions() => 
            (this.DataToolTipValueFormatMaxFractions != -1);

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDataToolTipValueFormatMaxFractions()
        {
            // Reset writes -1 through the property, so Implementation receives the same assignment
            // a user edit would make.
            this.DataToolTipValueFormatMaxFractions = -1;
        }
    }
}
