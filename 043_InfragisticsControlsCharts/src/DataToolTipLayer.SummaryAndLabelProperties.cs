using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Charts
{
    public partial class DataToolTipLayer
    {
        /// <summary>
        /// SummaryRowMargin has no XML summary. It follows the same pattern as the other properties
        /// here: the value lives in SummaryRowMarginProperty, and this wrapper only forwards to
        /// GetValue and SetValue.
        /// </summary>
        [WidgetPropertyToFlatten("SummaryRowMargin", null)]
        [JSSuppressWidgetMember]        public System.Windows.Thickness SummaryRowMargin
        
        {
            // WPF bindings, styles and XAML read and write the dependency property directly,
            // without calling this getter. Any logic added here would be skipped for those
            // callers, so it belongs in the property metadata instead.
            get
            {
                // Thickness is a struct, so this cast unboxes the stored object. It needs a
                // non-null Thickness in the store, or it throws.
                return (System.Windows.Thickness)this.GetValue(DataToolTipLayer.SummaryRowMarginProperty);
            }
            // Like the getter, this setter is bypassed when the value comes from a style or
            // binding. Validation or change handling placed here would not run in those cases.
            set
            {
                // SetValue sets a local value, which takes precedence over style and inherited
                // values until ClearValue removes it.
                this.SetValue(DataToolTipLayer.SummaryRowMarginProperty, value);
            }
        }
        /// <summary>
        /// SummaryValueTextColor controls the summary value color.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryValueTextColorProperty)</para>
        /// </summary>
        /// <value>
        /// Type: Brush
        /// </value>
        public System.Windows.Media.Brush SummaryValueTextColor
        {
            get
            {
                // Brush is a reference type, so a null stored value passes through this cast and
                // comes back as null. Callers that draw with this brush must handle null.
                return (System.Windows.Media.Brush)this.GetValue(DataToolTipLayer.SummaryValueTextColorProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryValueTextColorProperty, value);
            }
        }
        /// <summary>
        /// SummaryValueTextFontFamily controls font family for the summary value
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryValueTextFontFamilyProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontFamily
        /// </value>
        public System.Windows.Media.FontFamily SummaryValueTextFontFamily
        {
            get
            {
                // FontFamily is a reference type, so a null stored value comes back as null rather
                // than throwing.
                return (System.Windows.Media.FontFamily)this.GetValue(DataToolTipLayer.SummaryValueTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryValueTextFontFamilyProperty, value);
            }
        }
        /// <summary>
        /// SummaryValueTextFontSize controls font size for the summary value
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryValueTextFontSizeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.Double
        /// </value>
        public double SummaryValueTextFontSize
        {
            get
            {
                // The double is unboxed from the stored object, so the store must hold a boxed
                // double. A boxed int would make this cast throw.
                return (double)this.GetValue(DataToolTipLayer.SummaryValueTextFontSizeProperty);
            }
            set
            {
                // The value is stored as given. This wrapper does not clamp it, so zero, negative
                // or NaN sizes reach the store unchanged.
                this.SetValue(DataToolTipLayer.SummaryValueTextFontSizeProperty, value);
            }
        }
        /// <summary>
        /// SummaryValueTextFontStretch controls font stretch for the summary value
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryValueTextFontStretchProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStretch
        /// </value>
        public System.Windows.FontStretch SummaryValueTextFontStretch
        {
            get
            {
                // FontStretch, FontStyle and FontWeight are structs, so this getter and its
                // siblings unbox. A null in the store would throw here.
                return (System.Windows.FontStretch)this.GetValue(DataToolTipLayer.SummaryValueTextFontStretchProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryValueTextFontStretchProperty, value);
            }
        }
        /// <summary>
        /// SummaryValueTextFontStyle controls font style for the summary value
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryValueTextFontStyleProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStyle
        /// </value>
        public System.Windows.FontStyle SummaryValueTextFontStyle
        {
            get
            {
                return (System.Windows.FontStyle)this.GetValue(DataToolTipLayer.SummaryValueTextFontStyleProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryValueTextFontStyleProperty, value);
            }
        }
        /// <summary>
        /// SummaryValueTextFontWeight controls font weight for the summary value
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryValueTextFontWeightProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontWeight
        /// </value>
        public System.Windows.FontWeight SummaryValueTextFontWeight
        {
            get
            {
                return (System.Windows.FontWeight)this.GetValue(DataToolTipLayer.SummaryValueTextFontWeightProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryValueTextFontWeightProperty, value);
            }
        }
        /// <summary>
        /// SummaryLabelText controls the summary label text
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryLabelTextProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.String
        /// </value>
        public string SummaryLabelText
        {
            get
            {
                // The string is a reference cast, so null comes back as null. Null and the empty
                // string are two different stored values.
                return (string)this.GetValue(DataToolTipLayer.SummaryLabelTextProperty);
            }
            set
            {
                // Setting null here stores null as a local value. This is not the same as
                // ClearValue, which returns the property to its non-local value.
                this.SetValue(DataToolTipLayer.SummaryLabelTextProperty, value);
            }
        }
        /// <summary>
        /// SummaryLabelTextColor controls the summary label color.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryLabelTextColorProperty)</para>
        /// </summary>
        /// <value>
        /// Type: Brush
        /// </value>
        public System.Windows.Media.Brush SummaryLabelTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(DataToolTipLayer.SummaryLabelTextColorProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryLabelTextColorProperty, value);
            }
        }
        /// <summary>
        /// SummaryLabelTextFontFamily controls font family for the summary label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryLabelTextFontFamilyProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontFamily
        /// </value>
        public System.Windows.Media.FontFamily SummaryLabelTextFontFamily
        {
            get
            {
                return (System.Windows.Media.FontFamily)this.GetValue(DataToolTipLayer.SummaryLabelTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryLabelTextFontFamilyProperty, value);
            }
        }
        /// <summary>
        /// SummaryLabelTextFontSize controls font size for the summary label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryLabelTextFontSizeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.Double
        /// </value>
        public double SummaryLabelTextFontSize
        {
            get
            {
                return (double)this.GetValue(DataToolTipLayer.SummaryLabelTextFontSizeProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryLabelTextFontSizeProperty, value);
            }
        }
        /// <summary>
        /// SummaryLabelTextFontStretch controls font stretch for the summary label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryLabelTextFontStretchProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStretch
        /// </value>
        public System.Windows.FontStretch SummaryLabelTextFontStretch
        {
            get
            {
                return (System.Windows.FontStretch)this.GetValue(DataToolTipLayer.SummaryLabelTextFontStretchProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryLabelTextFontStretchProperty, value);
            }
        }
        /// <summary>
        /// SummaryLabelTextFontStyle controls font style for the summary label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryLabelTextFontStyleProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStyle
        /// </value>
        public System.Windows.FontStyle SummaryLabelTextFontStyle
        {
            get
            {
                return (System.Windows.FontStyle)this.GetValue(DataToolTipLayer.SummaryLabelTextFontStyleProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryLabelTextFontStyleProperty, value);
            }
        }
        /// <summary>
        /// SummaryLabelTextFontWeight controls font weight for the summary label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryLabelTextFontWeightProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontWeight
        /// </value>
        public System.Windows.FontWeight SummaryLabelTextFontWeight
        {
            get
            {
                return (System.Windows.FontWeight)this.GetValue(DataToolTipLayer.SummaryLabelTextFontWeightProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryLabelTextFontWeightProperty, value);
            }
        }
        /// <summary>
        /// SummaryUnitsText controls the summary units text
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryUnitsTextProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.String
        /// </value>
        public string SummaryUnitsText
        {
            get
            {
                // Like SummaryLabelText, the cast here passes null through unchanged.
                return (string)this.GetValue(DataToolTipLayer.SummaryUnitsTextProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryUnitsTextProperty, value);
            }
        }
        /// <summary>
        /// SummaryUnitsTextColor controls the summary units color.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryUnitsTextColorProperty)</para>
        /// </summary>
        /// <value>
        /// Type: Brush
        /// </value>
        public System.Windows.Media.Brush SummaryUnitsTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(DataToolTipLayer.SummaryUnitsTextColorProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryUnitsTextColorProperty, value);
            }
        }
        /// <summary>
        /// SummaryUnitsTextFontFamily controls font family for the summary units.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryUnitsTextFontFamilyProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontFamily
        /// </value>
        public System.Windows.Media.FontFamily SummaryUnitsTextFontFamily
        {
            get
            {
                return (System.Windows.Media.FontFamily)this.GetValue(DataToolTipLayer.SummaryUnitsTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryUnitsTextFontFamilyProperty, value);
            }
        }
        /// <summary>
        /// SummaryUnitsTextFontSize controls font size for the summary units
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryUnitsTextFontSizeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.Double
        /// </value>
        public double SummaryUnitsTextFontSize
        {
            get
            {
                return (double)this.GetValue(DataToolTipLayer.SummaryUnitsTextFontSizeProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryUnitsTextFontSizeProperty, value);
            }
        }
        /// <summary>
        /// SummaryUnitsTextFontStretch controls font stretch for the summary units
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryUnitsTextFontStretchProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStretch
        /// </value>
        public System.Windows.FontStretch SummaryUnitsTextFontStretch
        {
            get
            {
                return (System.Windows.FontStretch)this.GetValue(DataToolTipLayer.SummaryUnitsTextFontStretchProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryUnitsTextFontStretchProperty, value);
            }
        }
        /// <summary>
        /// SummaryUnitsTextFontStyle controls font style for the summary units
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryUnitsTextFontStyleProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStyle
        /// </value>
        public System.Windows.FontStyle SummaryUnitsTextFontStyle
        {
            get
            {
                return (System.Windows.FontStyle)this.GetValue(DataToolTipLayer.SummaryUnitsTextFontStyleProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryUnitsTextFontStyleProperty, value);
            }
        }
        /// <summary>
        /// SummaryUnitsTextFontWeight controls font weight for the summary units
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.SummaryUnitsTextFontWeightProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontWeight
        /// </value>
        public System.Windows.FontWeight SummaryUnitsTextFontWeight
        {
            get
            {
                return (System.Windows.FontWeight)this.GetValue(DataToolTipLayer.SummaryUnitsTextFontWeightProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.SummaryUnitsTextFontWeightProperty, value);
            }
        }
        /// <summary>
        /// BadgeMargin has no XML summary. It carries the same two attributes as the other
        /// Thickness margins in this class.
        /// </summary>
        [WidgetPropertyToFlatten("BadgeMargin", null)]
        [JSSuppressWidgetMember]        public System.Windows.Thickness BadgeMargin
        
        {
            get
            {
                return (System.Windows.Thickness)this.GetValue(DataToolTipLayer.BadgeMarginProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.BadgeMarginProperty, value);
            }
        }
        /// <summary>
        /// Controls the shape of legend badges.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.BadgeShapeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: LegendItemBadgeShape
        /// </value>
        [WidgetDefaultString("automatic")]        public LegendItemBadgeShape BadgeShape
        
        {
            // The enum is unboxed from the stored object. The store must hold a
            // LegendItemBadgeShape, not its underlying integer type, or this cast throws.
            get
            {
                return (LegendItemBadgeShape)this.GetValue(DataToolTipLayer.BadgeShapeProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.BadgeShapeProperty, value);
            }
        }
        /// <summary>
        /// Controls the units display mode.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.UnitsDisplayModeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: DataLegendUnitsMode
        /// </value>
        [WidgetDefaultString("auto")]        public DataLegendUnitsMode UnitsDisplayMode
        
        {
            // This unboxes a DataLegendUnitsMode. A boxed value of any other enum or integer type
            // makes the cast throw.
            get
            {
                return (DataLegendUnitsMode)this.GetValue(DataToolTipLayer.UnitsDisplayModeProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsDisplayModeProperty, value);
            }
        }
        /// <summary>
        /// UnitsText controls the UnitsText label text
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.UnitsTextProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.String
        /// </value>
        public string UnitsText
        {
            get
            {
                // The cast passes null through unchanged. UnitsText and SummaryUnitsText are
                // separate properties, and setting one leaves the other alone.
                return (string)this.GetValue(DataToolTipLayer.UnitsTextProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsTextProperty, value);
            }
        }
        /// <summary>
        /// UnitsTextColor controls the UnitsText color.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.UnitsTextColorProperty)</para>
        /// </summary>
        /// <value>
        /// Type: Brush
        /// </value>
        public System.Windows.Media.Brush UnitsTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(DataToolTipLayer.UnitsTextColorProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsTextColorProperty, value);
            }
        }
        /// <summary>
        /// UnitsTextMargin has no XML summary. Like the other Thickness margins here, it is a
        /// struct value that is unboxed on read.
        /// </summary>
        [WidgetPropertyToFlatten("UnitsTextMargin", null)]
        [JSSuppressWidgetMember]        public System.Windows.Thickness UnitsTextMargin
        
        {
            get
            {
                return (System.Windows.Thickness)this.GetValue(DataToolTipLayer.UnitsTextMarginProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsTextMarginProperty, value);
            }
        }
        /// <summary>
        /// UnitsTextFontFamily controls font family for the UnitsText.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.UnitsTextFontFamilyProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontFamily
        /// </value>
        public System.Windows.Media.FontFamily UnitsTextFontFamily
        {
            get
            {
                return (System.Windows.Media.FontFamily)this.GetValue(DataToolTipLayer.UnitsTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsTextFontFamilyProperty, value);
            }
        }
        /// <summary>
        /// UnitsTextFontSize controls font size for the UnitsText
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.UnitsTextFontSizeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.Double
        /// </value>
        public double UnitsTextFontSize
        {
            get
            {
                return (double)this.GetValue(DataToolTipLayer.UnitsTextFontSizeProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsTextFontSizeProperty, value);
            }
        }
        /// <summary>
        /// UnitsTextFontStretch controls font stretch for the UnitsText
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.UnitsTextFontStretchProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStretch
        /// </value>
        public System.Windows.FontStretch UnitsTextFontStretch
        {
            get
            {
                return (System.Windows.FontStretch)this.GetValue(DataToolTipLayer.UnitsTextFontStretchProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsTextFontStretchProperty, value);
            }
        }
        /// <summary>
        /// UnitsTextFontStyle controls font style for the UnitsText
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.UnitsTextFontStyleProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStyle
        /// </value>
        public System.Windows.FontStyle UnitsTextFontStyle
        {
            get
            {
                return (System.Windows.FontStyle)this.GetValue(DataToolTipLayer.UnitsTextFontStyleProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsTextFontStyleProperty, value);
            }
        }
        /// <summary>
        /// UnitsTextFontWeight controls font weight for the UnitsText
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.UnitsTextFontWeightProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontWeight
        /// </value>
        public System.Windows.FontWeight UnitsTextFontWeight
        {
            get
            {
                return (System.Windows.FontWeight)this.GetValue(DataToolTipLayer.UnitsTextFontWeightProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.UnitsTextFontWeightProperty, value);
            }
        }
        /// <summary>
        /// TitleTextMargin has no XML summary and follows the same attribute pattern as
        /// SummaryRowMargin, BadgeMargin, UnitsTextMargin and LabelTextMargin.
        /// </summary>
        [WidgetPropertyToFlatten("TitleTextMargin", null)]
        [JSSuppressWidgetMember]        public System.Windows.Thickness TitleTextMargin
        
        {
            get
            {
                return (System.Windows.Thickness)this.GetValue(DataToolTipLayer.TitleTextMarginProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.TitleTextMarginProperty, value);
            }
        }
        /// <summary>
        /// TitleTextColor controls the title color.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.TitleTextColorProperty)</para>
        /// </summary>
        /// <value>
        /// Type: Brush
        /// </value>
        public System.Windows.Media.Brush TitleTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(DataToolTipLayer.TitleTextColorProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.TitleTextColorProperty, value);
            }
        }
        /// <summary>
        /// TitleTextFontFamily controls font family for the title
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.TitleTextFontFamilyProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontFamily
        /// </value>
        public System.Windows.Media.FontFamily TitleTextFontFamily
        {
            get
            {
                return (System.Windows.Media.FontFamily)this.GetValue(DataToolTipLayer.TitleTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.TitleTextFontFamilyProperty, value);
            }
        }
        /// <summary>
        /// TitleTextFontSize controls font size for the title
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.TitleTextFontSizeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.Double
        /// </value>
        public double TitleTextFontSize
        {
            get
            {
                // The title font size is stored independently of the label, value and unit sizes.
                // Changing one does not change the others.
                return (double)this.GetValue(DataToolTipLayer.TitleTextFontSizeProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.TitleTextFontSizeProperty, value);
            }
        }
        /// <summary>
        /// TitleTextFontStretch controls font stretch for the title
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.TitleTextFontStretchProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStretch
        /// </value>
        public System.Windows.FontStretch TitleTextFontStretch
        {
            get
            {
                return (System.Windows.FontStretch)this.GetValue(DataToolTipLayer.TitleTextFontStretchProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.TitleTextFontStretchProperty, value);
            }
        }
        /// <summary>
        /// TitleTextFontStyle controls font style for the title
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.TitleTextFontStyleProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStyle
        /// </value>
        public System.Windows.FontStyle TitleTextFontStyle
        {
            get
            {
                return (System.Windows.FontStyle)this.GetValue(DataToolTipLayer.TitleTextFontStyleProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.TitleTextFontStyleProperty, value);
            }
        }
        /// <summary>
        /// TitleTextFontWeight controls font weight for the title
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.TitleTextFontWeightProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontWeight
        /// </value>
        public System.Windows.FontWeight TitleTextFontWeight
        {
            get
            {
                return (System.Windows.FontWeight)this.GetValue(DataToolTipLayer.TitleTextFontWeightProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.TitleTextFontWeightProperty, value);
            }
        }
        /// <summary>
        /// Controls the Label Display Mode.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.LabelDisplayModeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: DataLegendLabelMode
        /// </value>
        [WidgetDefaultString("auto")]        public DataLegendLabelMode LabelDisplayMode
        
        {
            // This unboxes a DataLegendLabelMode. The store must hold that exact enum type, or the
            // cast throws.
            get
            {
                return (DataLegendLabelMode)this.GetValue(DataToolTipLayer.LabelDisplayModeProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.LabelDisplayModeProperty, value);
            }
        }
        /// <summary>
        /// LabelTextColor controls the label color.
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.LabelTextColorProperty)</para>
        /// </summary>
        /// <value>
        /// Type: Brush
        /// </value>
        public System.Windows.Media.Brush LabelTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(DataToolTipLayer.LabelTextColorProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.LabelTextColorProperty, value);
            }
        }
        /// <summary>
        /// LabelTextMargin has no XML summary. Its Thickness is unboxed from the dependency
        /// property store on every read.
        /// </summary>
        [WidgetPropertyToFlatten("LabelTextMargin", null)]
        [JSSuppressWidgetMember]        public System.Windows.Thickness LabelTextMargin
        
        {
            get
            {
                return (System.Windows.Thickness)this.GetValue(DataToolTipLayer.LabelTextMarginProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.LabelTextMarginProperty, value);
            }
        }
        /// <summary>
        /// LabelTextFontFamily controls font family for the label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.LabelTextFontFamilyProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontFamily
        /// </value>
        public System.Windows.Media.FontFamily LabelTextFontFamily
        {
            get
            {
                return (System.Windows.Media.FontFamily)this.GetValue(DataToolTipLayer.LabelTextFontFamilyProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.LabelTextFontFamilyProperty, value);
            }
        }
        /// <summary>
        /// LabelTextFontSize controls font size for the label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.LabelTextFontSizeProperty)</para>
        /// </summary>
        /// <value>
        /// Type: System.Double
        /// </value>
        public double LabelTextFontSize
        {
            get
            {
                return (double)this.GetValue(DataToolTipLayer.LabelTextFontSizeProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.LabelTextFontSizeProperty, value);
            }
        }
        /// <summary>
        /// LabelTextFontStretch controls font stretch for the label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.LabelTextFontStretchProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStretch
        /// </value>
        public System.Windows.FontStretch LabelTextFontStretch
        {
            get
            {
                return (System.Windows.FontStretch)this.GetValue(DataToolTipLayer.LabelTextFontStretchProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.LabelTextFontStretchProperty, value);
            }
        }
        /// <summary>
        /// LabelTextFontStyle controls font style for the label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.LabelTextFontStyleProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontStyle
        /// </value>
        public System.Windows.FontStyle LabelTextFontStyle
        {
            get
            {
                return (System.Windows.FontStyle)this.GetValue(DataToolTipLayer.LabelTextFontStyleProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.LabelTextFontStyleProperty, value);
            }
        }
        /// <summary>
        /// LabelTextFontWeight controls font weight for the label
        /// <para>Read/Write:</para>
        /// <para>Yes</para>
        /// <para>Reset Method:</para>
        /// <para>ClearValue(DataToolTipLayer.LabelTextFontWeightProperty)</para>
        /// </summary>
        /// <value>
        /// Type: FontWeight
        /// </value>
        public System.Windows.FontWeight LabelTextFontWeight
        {
            get
            {
                return (System.Windows.FontWeight)this.GetValue(DataToolTipLayer.LabelTextFontWeightProperty);
            }
            set
            {
                this.SetValue(DataToolTipLayer.LabelTextFontWeightProperty, value);
            }
        }

    }
}
