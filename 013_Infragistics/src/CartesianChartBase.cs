namespace Infragistics
{
	/// <summary>
	/// A base class for use with Cartesian charts.
	/// </summary>
	public class CartesianChartBase : ChartBase, ISecondaryAxisFormatting
	{
		/// <summary>
		/// Creates a new Cartesian chart.
		/// </summary>
		/// <param name="contextId">The context id of the chart.</param>
		public CartesianChartBase(string contextId) : base(contextId)
		{
		}

		protected override SnapshotBase CreateNewSnapshot(bool setDefaults)
		{
			// Cartesian charts need SeriesSnapshot, because every property below casts
			// _lastSnapshot to that type.
			return new SeriesSnapshot(ContextId, setDefaults);
		}

		/// <summary>
		/// Gets or sets XAxisTopTitle which can override the top axis title.
		/// </summary>
		/// <value>The xAxisTopTitle.</value>
		public string XAxisTopTitle
		{
			// All these properties write straight into the current snapshot, so they take effect
			// on its next render.
			set => ((SeriesSnapshot) _lastSnapshot).xAxisTopTitle = value;
			get => ((SeriesSnapshot) _lastSnapshot).xAxisTopTitle;
		}

		/// <summary>
		/// Gets or sets XAxisBottomTitle which can override the Bottom axis title.
		/// </summary>
		/// <value>The xAxisBottomTitle.</value>
		public string XAxisBottomTitle
		{
			set => ((SeriesSnapshot) _lastSnapshot).xAxisBottomTitle = value;
			get => ((SeriesSnapshot) _lastSnapshot).xAxisBottomTitle;
		}

		/// <summary>
		/// Gets or sets whether the labels of the top x axis are hidden.
		/// </summary>
		public bool XAxisTopLabelsHidden
		{
			set => ((SeriesSnapshot) _lastSnapshot).xAxisTopLabelsHidden = value;
			get => ((SeriesSnapshot) _lastSnapshot).xAxisTopLabelsHidden;
		}

		/// <summary>
		/// Gets or sets whether the labels of the bottom x axis are hidden.
		/// </summary>
		public bool XAxisBottomLabelsHidden
        {
			set => ((SeriesSnapshot) _lastSnapshot).xAxisBottomLabelsHidden = value;
			get => ((SeriesSnapshot) _lastSnapshot).xAxisBottomLabelsHidden;
		}

		/// <summary>
		/// Gets or sets YAxisLeftTitle which can override the left axis title.
		/// </summary>
		/// <value>The yAxisLeftTitle.</value>
		public string YAxisLeftTitle
		{
			set => ((SeriesSnapshot) _lastSnapshot).yAxisLeftTitle = value;
			get => ((SeriesSnapshot) _lastSnapshot).yAxisLeftTitle;
		}

		/// <summary>
		/// Gets or sets whether the labels of the left y axis are hidden.
		/// </summary>
        public bool YAxisLeftLabelsHidden
		{
			set => ((SeriesSnapshot) _lastSnapshot).yAxisLeftLabelsHidden = value;
			get => ((SeriesSnapshot) _lastSnapshot).yAxisLeftLabelsHidden;
		}

		/// <summary>
		/// Gets or sets the inner padding applied to the axis.
		/// </summary>
		/// <value>The inner axis padding.</value>
		public float InnerAxisPadding
		{
			set => ((SeriesSnapshot) _lastSnapshot).innerAxisPadding = value;
			get => ((SeriesSnapshot) _lastSnapshot).innerAxisPadding;
		}

		/// <summary>
		/// Gets or sets the outer padding applied to the axis.
		/// </summary>
		/// <value>The outer axis padding.</value>
		public float OuterAxisPadding
		{
			set => ((SeriesSnapshot) _lastSnapshot).outerAxisPadding = value;
			get => ((SeriesSnapshot) _lastSnapshot).outerAxisPadding;
		}

		/// <summary>
		/// Gets or sets the gap between the first and last category and the outsides of the chart.
		/// </summary>
		/// <value>The outer padding.</value>
		public float OuterPadding
		{
			set => ((SeriesSnapshot) _lastSnapshot).outerPadding = value;
			get => ((SeriesSnapshot) _lastSnapshot).outerPadding;
		}

		/// <summary>
		/// Indicates whether to use the secondary axis value format for axes attached to the secondary x or y axis.
		/// </summary>
		/// <value>Whether to use the secondary axis value format for axes attached to the secondary x or y axis.</value>
		public bool UseSecondaryFormatForSecondaryAxis
		{
			// This flag lives on SeriesSnapshotBase, while most of the format settings use
			// SeriesSnapshot; both casts refer to the same snapshot object.
			set => ((SeriesSnapshotBase) _lastSnapshot).useSecondaryAxisValueFormat = value;
			get => ((SeriesSnapshotBase) _lastSnapshot).useSecondaryAxisValueFormat;
		}

		/// <summary>
		/// Gets or sets SecondaryAxisValueFormatType which is the category of numbers such as currency, percent, number etc. Also sets the conversion to the correctly scaled symbol for percent categories. This is applied to the secondary axis labels if the axis tick increment is zero and autoScale is true.
		/// </summary>
		/// <value>The SecondaryAxisValueFormatType.</value>
		public FormatSettingsNumberType SecondaryAxisValueFormatType
		{
			// The secondary format settings below only apply when
			// UseSecondaryFormatForSecondaryAxis is on, the tick increment is zero and auto scale
			// is on.
			set => ((SeriesSnapshot) _lastSnapshot).secondaryAxisValueFormatType = value;
			get => ((SeriesSnapshot) _lastSnapshot).secondaryAxisValueFormatType;
		}

		/// <summary>
		/// Gets or sets SecondaryAxisValueFormatFractionDigits which controls the maximum number of digits to display past the decimal point. This is applied to the secondary axis labels if the axis tick increment is zero and autoScale is true.
		/// </summary>
		/// <value>The SecondaryAxisValueFormatFractionDigits.</value>
		public int SecondaryAxisValueFormatFractionDigits
		{
			set => ((SeriesSnapshot) _lastSnapshot).secondaryAxisValueFormatFractionDigits= value;
			get => ((SeriesSnapshot) _lastSnapshot).secondaryAxisValueFormatFractionDigits;
		}

		/// <summary>
		/// Gets or sets SecondaryAxisValueFormatNegativeMode which controls how negative digits are shown. This is applied to the secondary axis labels if the axis tick increment is zero and autoScale is true.
		/// </summary>
		/// <value>The SecondaryAxisValueFormatNegativeMode.</value>
		public FormatSettingsNegativeNumberMode SecondaryAxisValueFormatNegativeMode
		{
			set => ((SeriesSnapshot) _lastSnapshot).secondaryAxisValueFormatNegativeMode = value;
			get => ((SeriesSnapshot) _lastSnapshot).secondaryAxisValueFormatNegativeMode;
		}

		/// <summary>
		/// Gets or sets SecondaryAxisValueFormatMKFormatting which controls how to display values which have a value which is not 1000 or 1000000. e.g. 1.2 vs 1.23 This is applied to the secondary axis labels if the axis tick increment is zero and autoScale is true.
		/// </summary>
		/// <value>The SecondaryAxisValueFormatMKFormatting.</value>
		public CPMKFormattingType SecondaryAxisValueFormatMKFormatting
		{
			set => ((SeriesSnapshot) _lastSnapshot).secondaryAxisValueFormatMKFormatting = value;
			get => ((SeriesSnapshot) _lastSnapshot).secondaryAxisValueFormatMKFormatting;
		}

		/// <summary>
		/// Gets or sets SecondaryAxisValueFormatCurrencySymbol, used when type is currency (could be overridden by a dynamic inline currency marker in the labels). This is applied to the secondary axis labels if the axis tick increment is zero and autoScale is true.
		/// </summary>
		/// <value>The SecondaryAxisValueFormatCurrencySymbol.</value>
		public string SecondaryAxisValueFormatCurrencySymbol
		{
			// An inline currency marker in a label can override this symbol.
			set => ((SeriesSnapshotBase) _lastSnapshot).secondaryAxisValueFormatCurrencySymbol = value;
			get => ((SeriesSnapshotBase) _lastSnapshot).secondaryAxisValueFormatCurrencySymbol;
		}

		/// <summary>
		/// Gets or sets SecondaryAxisValueFormatShowGroupingSeparator which controls whether to show the thousands separator. This is applied to the secondary axis labels if the axis tick increment is zero and autoScale is true.
		/// </summary>
		/// <value>The SecondaryAxisValueFormatShowGroupingSeparator.</value>
		public bool SecondaryAxisValueFormatShowGroupingSeparator
		{
			set => ((SeriesSnapshotBase) _lastSnapshot).secondaryAxisValueFormatShowGroupingSeparator = value;
			get => ((SeriesSnapshotBase) _lastSnapshot).secondaryAxisValueFormatShowGroupingSeparator;
		}
	}
}
