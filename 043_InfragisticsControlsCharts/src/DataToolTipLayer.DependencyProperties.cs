namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// An <see cref="AnnotationLayer"/> which displays a fully customizable tooltip at a specified data location within a <see cref="XamDataChart"/>.
    /// </summary>
    public partial class DataToolTipLayer : AnnotationLayer
    {
        /// <summary>
        /// Identifies the <see cref="TargetAxis"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="TargetAxis"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to bind to the TargetAxis in XAML.</para>
        /// <code language="xaml">
        /// &lt;!-- Explicit binding.  Using NumericYAxis1 because it is the first NumericYAxis instance defined in XAML. -->
        /// &lt;ig:DataToolTipLayer TargetAxis="{Binding ElementName=NumericYAxis1}"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty TargetAxisProperty = System.Windows.DependencyProperty.Register("TargetAxis", typeof(Axis), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (sender, e) => ((DataToolTipLayer)sender).RaisePropertyChanged("TargetAxis", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UseInterpolation"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UseInterpolation"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty UseInterpolationProperty = System.Windows.DependencyProperty.Register("UseInterpolation", typeof(bool), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(false, (sender, e) => ((DataToolTipLayer)sender).RaisePropertyChanged("UseInterpolation", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ToolTipStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ToolTipStyle"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        ///     &lt;ig:DataToolTipLayer.ToolTipStyle>
        ///         &lt;Style TargetType="{x:Type Border}">
        ///             &lt;Setter Property="Opacity" Value="0.3"/>
        ///             &lt;Setter Property="Background" Value="Aquamarine"/>
        ///             &lt;Setter Property="BorderBrush" Value="Ivory"/>
        ///             &lt;Setter Property="BorderThickness" Value="2"/>
        ///             &lt;Setter Property="CornerRadius" Value="4"/>
        ///             &lt;Setter Property="Padding" Value="10"/>
        ///             &lt;Setter Property="Effect" Value="{x:Null}"/>
        ///         &lt;/Style>
        ///     &lt;/ig:DataToolTipLayer.ToolTipStyle>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty ToolTipStyleProperty = System.Windows.DependencyProperty.Register("ToolTipStyle", typeof(System.Windows.Style), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (sender, e) => ((DataToolTipLayer)sender).RaisePropertyChanged("ToolTipStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="PointerToolTipStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="PointerToolTipStyle"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        ///     &lt;ig:DataToolTipLayer.PointerToolTipStyle>
        ///         &lt;Style TargetType="{x:Type Border}">
        ///             &lt;Setter Property="Opacity" Value="0.3"/>
        ///             &lt;Setter Property="Background" Value="Aquamarine"/>
        ///             &lt;Setter Property="BorderBrush" Value="Ivory"/>
        ///             &lt;Setter Property="BorderThickness" Value="2"/>
        ///             &lt;Setter Property="CornerRadius" Value="4"/>
        ///             &lt;Setter Property="Padding" Value="10"/>
        ///             &lt;Setter Property="Effect" Value="{x:Null}"/>
        ///         &lt;/Style>
        ///     &lt;/ig:DataToolTipLayer.PointerToolTipStyle>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty PointerToolTipStyleProperty = System.Windows.DependencyProperty.Register("PointerToolTipStyle", typeof(System.Windows.Style), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (sender, e) => ((DataToolTipLayer)sender).RaisePropertyChanged("PointerToolTipStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="GroupingMode"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="GroupingMode"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer GroupingMode="Category"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty GroupingModeProperty = System.Windows.DependencyProperty.Register("GroupingMode", typeof(DataToolTipLayerGroupingMode), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataToolTipLayerGroupingMode), (sender, e) => ((DataToolTipLayer)sender).RaisePropertyChanged("GroupingMode", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="PositionOffsetX"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="PositionOffsetX"/> dependency property.</value>
        /// <example>
        /// <para>This example demonstrates binding this property to a DataSource member in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer PositionOffsetX="{Binding PointerToolTipOffsetX}" PositionOffsetY="{Binding PointerToolTipOffsetY}"/>
        /// </code>
        /// <para>This example demonstrates setting this property to a constant value in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer PositionOffsetX="-100" PositionOffsetY="-100"/>
        /// </code>
        /// <para>This example demonstrates setting this property in code.</para>
        /// <code language="cs">
        ///   XamDataToolTipLayer.PositionOffsetX = -100;
        ///   XamDataToolTipLayer.PositionOffsetY = -100;
        /// </code>        
        /// </example>
        public static readonly System.Windows.DependencyProperty PositionOffsetXProperty = System.Windows.DependencyProperty.Register("PositionOffsetX", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(double.NaN, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("PositionOffsetX", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="PositionOffsetY"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="PositionOffsetY"/> dependency property.</value>
        /// <example>
        /// <para>This example demonstrates binding this property to a DataSource member in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer PositionOffsetX="{Binding PointerToolTipOffsetX}" PositionOffsetY="{Binding PointerToolTipOffsetY}"/>
        /// </code>
        /// <para>This example demonstrates setting this property to a constant value in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer PositionOffsetX="-100" PositionOffsetY="-100"/>
        /// </code>
        /// <para>This example demonstrates setting this property in code.</para>
        /// <code language="cs">
        ///   XamDataToolTipLayer.PositionOffsetX = -100;
        ///   XamDataToolTipLayer.PositionOffsetY = -100;
        /// </code> 
        /// </example>
        public static readonly System.Windows.DependencyProperty PositionOffsetYProperty = System.Windows.DependencyProperty.Register("PositionOffsetY", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(double.NaN, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("PositionOffsetY", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="DefaultPositionOffsetX"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="DefaultPositionOffsetX"/> dependency property.</value>
        /// <example>
        /// <para>This example demonstrates setting this property to a constant value in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer DefaultPositionOffsetX="10" DefaultPositionOffsetY="10"/>
        /// </code>
        /// <para>This example demonstrates binding this property to a DataSource member in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer DefaultPositionOffsetX="{Binding DefaultPositionOffsetX}" DefaultPositionOffsetY="{Binding DefaultPositionOffsetY}"/>
        /// </code>
        /// <para>This example demonstrates setting this property in code.</para>
        /// <code language="cs">
        ///   XamDataToolTipLayer.DefaultPositionOffsetX = 10;
        ///   XamDataToolTipLayer.DefaultPositionOffsetY = 10;
        /// </code>        
        /// </example>
        public static readonly System.Windows.DependencyProperty DefaultPositionOffsetXProperty = System.Windows.DependencyProperty.Register("DefaultPositionOffsetX", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(DeviceUtils.ToPixelUnits(10d), (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("DefaultPositionOffsetX", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="DefaultPositionOffsetY"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="DefaultPositionOffsetY"/> dependency property.</value>
        /// <example>
        /// <para>This example demonstrates setting this property to a constant value in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer DefaultPositionOffsetX="10" DefaultPositionOffsetY="10"/>
        /// </code>
        /// <para>This example demonstrates binding this property to a DataSource member in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer DefaultPositionOffsetX="{Binding DefaultPositionOffsetX}" DefaultPositionOffsetY="{Binding DefaultPositionOffsetY}"/>
        /// </code>
        /// <para>This example demonstrates setting this property in code.</para>
        /// <code language="cs">
        ///   XamDataToolTipLayer.DefaultPositionOffsetX = 10;
        ///   XamDataToolTipLayer.DefaultPositionOffsetY = 10;
        /// </code>        
        /// </example>
        public static readonly System.Windows.DependencyProperty DefaultPositionOffsetYProperty = System.Windows.DependencyProperty.Register("DefaultPositionOffsetY", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(DeviceUtils.ToPixelUnits(10d), (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("DefaultPositionOffsetY", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="GroupedPositionModeX"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="GroupedPositionModeX"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty GroupedPositionModeXProperty = System.Windows.DependencyProperty.Register("GroupedPositionModeX", typeof(DataTooltipGroupedPositionX), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataTooltipGroupedPositionX), (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("GroupedPositionModeX", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="GroupedPositionModeY"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="GroupedPositionModeY"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty GroupedPositionModeYProperty = System.Windows.DependencyProperty.Register("GroupedPositionModeY", typeof(DataTooltipGroupedPositionY), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataTooltipGroupedPositionY), (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("GroupedPositionModeY", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ShouldUpdateWhenSeriesDataChanges"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ShouldUpdateWhenSeriesDataChanges"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ShouldUpdateWhenSeriesDataChanges="False"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty ShouldUpdateWhenSeriesDataChangesProperty = System.Windows.DependencyProperty.Register("ShouldUpdateWhenSeriesDataChanges", typeof(bool), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(true, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ShouldUpdateWhenSeriesDataChanges", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="IncludedSeries"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="IncludedSeries"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to set this property in code.</para>
        /// <code language="cs">
        /// _xamDataToolTipLayer.IncludedSeries = new [] { "a", "b", "c" };
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty IncludedSeriesProperty = System.Windows.DependencyProperty.Register("IncludedSeries", typeof(string[]), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("IncludedSeries", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ExcludedSeries"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ExcludedSeries"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to set this property in code.</para>
        /// <code language="cs">
        /// _xamDataToolTipLayer.ExcludedSeries = new[] { "a", "b", "c" };
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty ExcludedSeriesProperty = System.Windows.DependencyProperty.Register("ExcludedSeries", typeof(string[]), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ExcludedSeries", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="IncludedColumns"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="IncludedColumns"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to set this property in code.</para>
        /// <code language="cs">
        /// _xamDataToolTipLayer.IncludedColumns = new [] { "a", "b", "c" };
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty IncludedColumnsProperty = System.Windows.DependencyProperty.Register("IncludedColumns", typeof(string[]), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("IncludedColumns", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ExcludedColumns"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ExcludedColumns"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to set this property in code.</para>
        /// <code language="cs">
        /// _xamDataToolTipLayer.ExcludedColumns = new[] { "a", "b", "c" };
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty ExcludedColumnsProperty = System.Windows.DependencyProperty.Register("ExcludedColumns", typeof(string[]), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ExcludedColumns", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueFormatAbbreviation"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueFormatAbbreviation"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueFormatAbbreviation="Millions"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueFormatAbbreviationProperty = System.Windows.DependencyProperty.Register("ValueFormatAbbreviation", typeof(DataAbbreviationMode), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataAbbreviationMode), (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueFormatAbbreviation", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueFormatMaxFractions"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueFormatMaxFractions"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueFormatMaxFractions="2"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueFormatMaxFractionsProperty = System.Windows.DependencyProperty.Register("ValueFormatMaxFractions", typeof(int), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(-1, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueFormatMaxFractions", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueFormatMinFractions"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueFormatMinFractions"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueFormatMinFractions="2"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueFormatMinFractionsProperty = System.Windows.DependencyProperty.Register("ValueFormatMinFractions", typeof(int), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(-1, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueFormatMinFractions", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueFormatMode"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueFormatMode"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueFormatMode="Percent"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueFormatModeProperty = System.Windows.DependencyProperty.Register("ValueFormatMode", typeof(DataLegendValueMode), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataLegendValueMode), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("ValueFormatMode", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueFormatCulture"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueFormatCulture"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueFormatCulture="FR-fr"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueFormatCultureProperty = System.Windows.DependencyProperty.Register("ValueFormatCulture", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(string.Empty, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("ValueFormatCulture", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueFormatUseGrouping"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueFormatUseGrouping"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueFormatUseGrouping="True"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueFormatUseGroupingProperty = System.Windows.DependencyProperty.Register("ValueFormatUseGrouping", typeof(bool), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(true, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("ValueFormatUseGrouping", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueFormatString"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueFormatString"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueFormatString="{}{0:F}%"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueFormatStringProperty = System.Windows.DependencyProperty.Register("ValueFormatString", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("ValueFormatString", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueFormatSpecifiers"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueFormatSpecifiers"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueFormatSpecifiers="{Binding Converter={StaticResource StringArrayConverter}, ConverterParameter='F'}"/>
        /// </code>
        /// <para>This snippet shows how to set this property in code</para>
        /// <code language="cs">
        /// tp.ValueFormatSpecifiers = new[] {"F"};
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueFormatSpecifiersProperty = System.Windows.DependencyProperty.Register("ValueFormatSpecifiers", typeof(object[]), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueFormatSpecifiers", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueRowMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueRowMargin"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty ValueRowMarginProperty = System.Windows.DependencyProperty.Register("ValueRowMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(5d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("ValueRowMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueRowVisible"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueRowVisible"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty ValueRowVisibleProperty = System.Windows.DependencyProperty.Register("ValueRowVisible", typeof(bool), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(true, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueRowVisible", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextWhenMissingData"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextWhenMissingData"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueTextWhenMissingData="N/A"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueTextWhenMissingDataProperty = System.Windows.DependencyProperty.Register("ValueTextWhenMissingData", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata("N/A", (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueTextWhenMissingData", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextUseSeriesColors"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextUseSeriesColors"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueTextUseSeriesColors="True"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueTextUseSeriesColorsProperty = System.Windows.DependencyProperty.Register("ValueTextUseSeriesColors", typeof(bool), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(false, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueTextUseSeriesColors", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextMargin"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueTextMargin="0,0,8,0"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty ValueTextMarginProperty = System.Windows.DependencyProperty.Register("ValueTextMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(2d, 0d, 2d, 0d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("ValueTextMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextColor"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty ValueTextColorProperty = System.Windows.DependencyProperty.Register("ValueTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty ValueTextFontFamilyProperty = System.Windows.DependencyProperty.Register("ValueTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty ValueTextFontSizeProperty = System.Windows.DependencyProperty.Register("ValueTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty ValueTextFontStretchProperty = System.Windows.DependencyProperty.Register("ValueTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty ValueTextFontStyleProperty = System.Windows.DependencyProperty.Register("ValueTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ValueTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="ValueTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of ValueText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer ValueTextFontWeight="Normal"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty ValueTextFontWeightProperty = System.Windows.DependencyProperty.Register("ValueTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("ValueTextFontWeight", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderFormatString"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderFormatString"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderFormatString="{}{0:dd MMM yy}"/>
        /// </code> 
        /// </example>
	    public static readonly System.Windows.DependencyProperty HeaderFormatStringProperty = System.Windows.DependencyProperty.Register("HeaderFormatString", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("HeaderFormatString", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderFormatSpecifiers"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderFormatSpecifiers"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows using this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderFormatSpecifiers="{Binding Converter={StaticResource StringArrayConverter}, ConverterParameter='F'}"/>
        /// </code>
        /// <para>This snippet shows using this property in code.</para>
        /// <code language="cs">
        /// tooltip.HeaderFormatSpecifiers = new[] {"F"};
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty HeaderFormatSpecifiersProperty = System.Windows.DependencyProperty.Register("HeaderFormatSpecifiers", typeof(object[]), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("HeaderFormatSpecifiers", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderFormatCulture"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderFormatCulture"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderFormatCulture="en-EN"/>
        /// </code> 
        /// </example>
	    public static readonly System.Windows.DependencyProperty HeaderFormatCultureProperty = System.Windows.DependencyProperty.Register("HeaderFormatCulture", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(string.Empty, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("HeaderFormatCulture", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderFormatDate"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderFormatDate"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderFormatDate="DayOFWeek"/>
        /// </code> 
        /// </example>
	    public static readonly System.Windows.DependencyProperty HeaderFormatDateProperty = System.Windows.DependencyProperty.Register("HeaderFormatDate", typeof(DataLegendHeaderDateMode), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataLegendHeaderDateMode), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("HeaderFormatDate", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderFormatTime"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderFormatTime"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderFormatTime="Hours"/>
        /// </code> 
        /// </example>
	    public static readonly System.Windows.DependencyProperty HeaderFormatTimeProperty = System.Windows.DependencyProperty.Register("HeaderFormatTime", typeof(DataLegendHeaderTimeMode), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataLegendHeaderTimeMode), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("HeaderFormatTime", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderText"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderText"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderText="TODAY"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty HeaderTextProperty = System.Windows.DependencyProperty.Register("HeaderText", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("HeaderText", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderTextColor"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderTextColor="Blue"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty HeaderTextColorProperty = System.Windows.DependencyProperty.Register("HeaderTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("HeaderTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderTextMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderTextMargin"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderTextMargin="8,0,0,0"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty HeaderTextMarginProperty = System.Windows.DependencyProperty.Register("HeaderTextMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(2d, 0d, 0d, 0d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("HeaderTextMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderRowMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderRowMargin"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty HeaderRowMarginProperty = System.Windows.DependencyProperty.Register("HeaderRowMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(5d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("HeaderRowMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderRowVisible"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderRowVisible"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty HeaderRowVisibleProperty = System.Windows.DependencyProperty.Register("HeaderRowVisible", typeof(bool), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(true, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("HeaderRowVisible", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty HeaderTextFontFamilyProperty = System.Windows.DependencyProperty.Register("HeaderTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("HeaderTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty HeaderTextFontSizeProperty = System.Windows.DependencyProperty.Register("HeaderTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("HeaderTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty HeaderTextFontStretchProperty = System.Windows.DependencyProperty.Register("HeaderTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("HeaderTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty HeaderTextFontStyleProperty = System.Windows.DependencyProperty.Register("HeaderTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("HeaderTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="HeaderTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="HeaderTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of HeaderText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer HeaderTextFontWeight="Normal"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty HeaderTextFontWeightProperty = System.Windows.DependencyProperty.Register("HeaderTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendHeaderFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("HeaderTextFontWeight", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryTitleTextColor"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryTitleTextColorProperty = System.Windows.DependencyProperty.Register("SummaryTitleTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryTitleTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryTitleTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryTitleTextFontFamilyProperty = System.Windows.DependencyProperty.Register("SummaryTitleTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryTitleTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryTitleTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryTitleTextFontSizeProperty = System.Windows.DependencyProperty.Register("SummaryTitleTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryTitleTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryTitleTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryTitleTextFontStretchProperty = System.Windows.DependencyProperty.Register("SummaryTitleTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryTitleTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryTitleTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryTitleTextFontStyleProperty = System.Windows.DependencyProperty.Register("SummaryTitleTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryTitleTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryTitleTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of SummaryTitleText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer SummaryTitleTextFontWeight="Bold"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty SummaryTitleTextFontWeightProperty = System.Windows.DependencyProperty.Register("SummaryTitleTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryTitleTextFontWeight", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryType"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryType"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer SummaryType="Average"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty SummaryTypeProperty = System.Windows.DependencyProperty.Register("SummaryType", typeof(DataLegendSummaryType), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataLegendSummaryType), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("SummaryType", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryTitleText"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryTitleText"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer SummaryTitleText="VALUE"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty SummaryTitleTextProperty = System.Windows.DependencyProperty.Register("SummaryTitleText", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("SummaryTitleText", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryTitleTextMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryTitleTextMargin"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer SummaryTitleTextMargin="10"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty SummaryTitleTextMarginProperty = System.Windows.DependencyProperty.Register("SummaryTitleTextMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(2d, 0d, 0d, 0d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("SummaryTitleTextMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryRowMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryRowMargin"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty SummaryRowMarginProperty = System.Windows.DependencyProperty.Register("SummaryRowMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(5d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("SummaryRowMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryValueTextColor"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryValueTextColorProperty = System.Windows.DependencyProperty.Register("SummaryValueTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryValueTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryValueTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryValueTextFontFamilyProperty = System.Windows.DependencyProperty.Register("SummaryValueTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryValueTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryValueTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryValueTextFontSizeProperty = System.Windows.DependencyProperty.Register("SummaryValueTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryValueTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryValueTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryValueTextFontStretchProperty = System.Windows.DependencyProperty.Register("SummaryValueTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryValueTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryValueTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryValueTextFontStyleProperty = System.Windows.DependencyProperty.Register("SummaryValueTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryValueTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryValueTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryValueTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of SummaryValueText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer SummaryValueTextFontWeight="Bold"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty SummaryValueTextFontWeightProperty = System.Windows.DependencyProperty.Register("SummaryValueTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryValueTextFontWeight", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryLabelText"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryLabelText"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer SummaryLabelText="TODAY"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty SummaryLabelTextProperty = System.Windows.DependencyProperty.Register("SummaryLabelText", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("SummaryLabelText", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryLabelTextColor"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryLabelTextColorProperty = System.Windows.DependencyProperty.Register("SummaryLabelTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryLabelTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryLabelTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryLabelTextFontFamilyProperty = System.Windows.DependencyProperty.Register("SummaryLabelTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryLabelTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryLabelTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryLabelTextFontSizeProperty = System.Windows.DependencyProperty.Register("SummaryLabelTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryLabelTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryLabelTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryLabelTextFontStretchProperty = System.Windows.DependencyProperty.Register("SummaryLabelTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryLabelTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryLabelTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryLabelTextFontStyleProperty = System.Windows.DependencyProperty.Register("SummaryLabelTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryLabelTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryLabelTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryLabelTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of SummaryLabelText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer SummaryLabelTextFontWeight="Normal"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty SummaryLabelTextFontWeightProperty = System.Windows.DependencyProperty.Register("SummaryLabelTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryLabelTextFontWeight", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsText"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryUnitsText"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty SummaryUnitsTextProperty = System.Windows.DependencyProperty.Register("SummaryUnitsText", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("SummaryUnitsText", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryUnitsTextColor"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryUnitsTextColorProperty = System.Windows.DependencyProperty.Register("SummaryUnitsTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryUnitsTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryUnitsTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryUnitsTextFontFamilyProperty = System.Windows.DependencyProperty.Register("SummaryUnitsTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryUnitsTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryUnitsTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryUnitsTextFontSizeProperty = System.Windows.DependencyProperty.Register("SummaryUnitsTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryUnitsTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryUnitsTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryUnitsTextFontStretchProperty = System.Windows.DependencyProperty.Register("SummaryUnitsTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryUnitsTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryUnitsTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty SummaryUnitsTextFontStyleProperty = System.Windows.DependencyProperty.Register("SummaryUnitsTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryUnitsTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="SummaryUnitsTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="SummaryUnitsTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of SummaryUnitsText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer SummaryUnitsTextFontWeight="Normal"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty SummaryUnitsTextFontWeightProperty = System.Windows.DependencyProperty.Register("SummaryUnitsTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("SummaryUnitsTextFontWeight", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="BadgeMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="BadgeMargin"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty BadgeMarginProperty = System.Windows.DependencyProperty.Register("BadgeMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(0d, 0d, 0d, 0d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("BadgeMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="BadgeShape"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="BadgeShape"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer BadgeShape="Circle"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty BadgeShapeProperty = System.Windows.DependencyProperty.Register("BadgeShape", typeof(LegendItemBadgeShape), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(LegendItemBadgeShape), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("BadgeShape", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsDisplayMode"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsDisplayMode"/> dependency property.</value>
        /// <example>
        /// <para>This snippet shows how to use this property in XAML.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer UnitsDisplayMode="Chart"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty UnitsDisplayModeProperty = System.Windows.DependencyProperty.Register("UnitsDisplayMode", typeof(DataLegendUnitsMode), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataLegendUnitsMode), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("UnitsDisplayMode", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsText"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsText"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty UnitsTextProperty = System.Windows.DependencyProperty.Register("UnitsText", typeof(string), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("UnitsText", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsTextColor"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty UnitsTextColorProperty = System.Windows.DependencyProperty.Register("UnitsTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("UnitsTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsTextMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsTextMargin"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty UnitsTextMarginProperty = System.Windows.DependencyProperty.Register("UnitsTextMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(0d, 0d, 0d, 0d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("UnitsTextMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty UnitsTextFontFamilyProperty = System.Windows.DependencyProperty.Register("UnitsTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("UnitsTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty UnitsTextFontSizeProperty = System.Windows.DependencyProperty.Register("UnitsTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("UnitsTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty UnitsTextFontStretchProperty = System.Windows.DependencyProperty.Register("UnitsTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("UnitsTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty UnitsTextFontStyleProperty = System.Windows.DependencyProperty.Register("UnitsTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("UnitsTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="UnitsTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="UnitsTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of UnitsText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer UnitsTextFontWeight="Bold"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty UnitsTextFontWeightProperty = System.Windows.DependencyProperty.Register("UnitsTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("UnitsTextFontWeight", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="TitleTextMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="TitleTextMargin"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty TitleTextMarginProperty = System.Windows.DependencyProperty.Register("TitleTextMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(0d, 0d, 0d, 0d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("TitleTextMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="TitleTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="TitleTextColor"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty TitleTextColorProperty = System.Windows.DependencyProperty.Register("TitleTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("TitleTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="TitleTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="TitleTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty TitleTextFontFamilyProperty = System.Windows.DependencyProperty.Register("TitleTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("TitleTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="TitleTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="TitleTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty TitleTextFontSizeProperty = System.Windows.DependencyProperty.Register("TitleTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("TitleTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="TitleTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="TitleTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty TitleTextFontStretchProperty = System.Windows.DependencyProperty.Register("TitleTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("TitleTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="TitleTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="TitleTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty TitleTextFontStyleProperty = System.Windows.DependencyProperty.Register("TitleTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("TitleTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="TitleTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="TitleTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of TitleText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer TitleTextFontWeight="Bold"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty TitleTextFontWeightProperty = System.Windows.DependencyProperty.Register("TitleTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("TitleTextFontWeight", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="LabelDisplayMode"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="LabelDisplayMode"/> dependency property.</value>
        /// <example>
        /// <para>The following XAML snippet configures the DataToolTipLayer to display label text from the SeriesTitle.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer LabelDisplayMode="SeriesTitle"/>
        /// </code>
        /// </example>
	    public static readonly System.Windows.DependencyProperty LabelDisplayModeProperty = System.Windows.DependencyProperty.Register("LabelDisplayMode", typeof(DataLegendLabelMode), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(default(DataLegendLabelMode), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("LabelDisplayMode", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="LabelTextColor"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="LabelTextColor"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty LabelTextColorProperty = System.Windows.DependencyProperty.Register("LabelTextColor", typeof(System.Windows.Media.Brush), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(null, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("LabelTextColor", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="LabelTextMargin"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="LabelTextMargin"/> dependency property.</value>
	    public static readonly System.Windows.DependencyProperty LabelTextMarginProperty = System.Windows.DependencyProperty.Register("LabelTextMargin", typeof(System.Windows.Thickness), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(new System.Windows.Thickness(8d, 0d, 0d, 0d), (o, e) => ((DataToolTipLayer)o).RaisePropertyChanged("LabelTextMargin", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="LabelTextFontFamily"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="LabelTextFontFamily"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty LabelTextFontFamilyProperty = System.Windows.DependencyProperty.Register("LabelTextFontFamily", typeof(System.Windows.Media.FontFamily), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontFamily, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("LabelTextFontFamily", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="LabelTextFontSize"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="LabelTextFontSize"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty LabelTextFontSizeProperty = System.Windows.DependencyProperty.Register("LabelTextFontSize", typeof(double), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontSize, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("LabelTextFontSize", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="LabelTextFontStretch"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="LabelTextFontStretch"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty LabelTextFontStretchProperty = System.Windows.DependencyProperty.Register("LabelTextFontStretch", typeof(System.Windows.FontStretch), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStretch, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("LabelTextFontStretch", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="LabelTextFontStyle"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="LabelTextFontStyle"/> dependency property.</value>
        public static readonly System.Windows.DependencyProperty LabelTextFontStyleProperty = System.Windows.DependencyProperty.Register("LabelTextFontStyle", typeof(System.Windows.FontStyle), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontStyle, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("LabelTextFontStyle", e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="LabelTextFontWeight"/> dependency property.
        /// </summary>
        /// <value>The identifier for the <see cref="LabelTextFontWeight"/> dependency property.</value>
        /// <example>
        /// <para>In this XAML snippet the FontWeight of LabelText is changed.</para>
        /// <code language="xaml">
        /// &lt;ig:DataToolTipLayer LabelTextFontWeight="Bold"/>
        /// </code>
        /// </example>
        public static readonly System.Windows.DependencyProperty LabelTextFontWeightProperty = System.Windows.DependencyProperty.Register("LabelTextFontWeight", typeof(System.Windows.FontWeight), typeof(DataToolTipLayer),
            new System.Windows.PropertyMetadata(FontDefaults.DataLegendFontWeight, (s, e) => ((DataToolTipLayer)s).RaisePropertyChanged("LabelTextFontWeight", e.OldValue, e.NewValue)));
    }
}
