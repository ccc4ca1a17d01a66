/*
 * Defines an animated indicator view and the RPIndicatorSnapshot behind it. The view's properties
 * read and write snapshot fields through _lastSnapshot, and Setup adds a single RPIndicatorLayer
 * after base.Setup. The snapshot holds the current value, the previous value, a variation, three
 * colors, number-format settings, a shape, notice and no-data texts, and a difference mode.
 * Invalidate only refreshes the frame size, CopyTo copies every field, and Transition interpolates
 * the numeric and color fields toward a target snapshot, treating a NaN starting variation as 0.
 */
using System.Windows.Media;
using Infragistics.Shared;

namespace Infragistics
{
	/// <summary>
	/// Each property casts _lastSnapshot to RPIndicatorSnapshot, the type that CreateNewSnapshot
	/// creates.
	/// </summary>
	public class RPIndicator : AnimatedSnapshotView
	{
		public RPIndicator(string contextId)
			: base(contextId)
		{}

		/// <summary>
		/// setDefaults is forwarded, so the snapshot constructor decides whether to fill in default
		/// colors, formats and difference mode.
		/// </summary>
		protected override SnapshotBase CreateNewSnapshot(bool setDefaults)
		{
			return new RPIndicatorSnapshot(ContextId, setDefaults);
		}

		public override void Setup()
		{
			base.Setup();

			canvas.Layers.Add(new RPIndicatorLayer());
		}

		public double Value
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).value; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).value = value; }
		}

		/// <summary>
		/// Stored on its own. Nothing in this view derives PrevValue or Variation from Value, so
		/// callers set all three.
		/// </summary>
		public double PrevValue
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).prevValue; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).prevValue = value; }
		}

		/// <summary>
		/// May hold NaN. Transition treats a NaN starting variation as 0.
		/// </summary>
		public double Variation
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).variation; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).variation = value; }
		}

		/// <summary>
		/// Colors are packed ints in the snapshot, converted on each get and set.
		/// </summary>
		public Color ValueColor
		{
			get { return ColorUtility.ConvertToNative(((RPIndicatorSnapshot)_lastSnapshot).valueColor); }
			set { ((RPIndicatorSnapshot)_lastSnapshot).valueColor = ColorUtility.ConvertToInt(value); }
		}

		public Color NoticeColor
		{
			get { return ColorUtility.ConvertToNative(((RPIndicatorSnapshot)_lastSnapshot).noticeColor); }
			set { ((RPIndicatorSnapshot)_lastSnapshot).noticeColor = ColorUtility.ConvertToInt(value); }
		}

		public Color TextColor
		{
			get { return ColorUtility.ConvertToNative(((RPIndicatorSnapshot)_lastSnapshot).textColor); }
			set { ((RPIndicatorSnapshot)_lastSnapshot).textColor = ColorUtility.ConvertToInt(value); }
		}

		public string FontName
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).fontName; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).fontName = value; }
		}

		public FormatSettingsNumberType ValueFormatType
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).valueFormatType; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).valueFormatType = value; }
		}

		public int ValueFormatFractionDigits
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).valueFormatFractionDigits; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).valueFormatFractionDigits = value; }
		}

		public FormatSettingsNegativeNumberMode ValueFormatNegativeMode
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).valueFormatNegativeMode; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).valueFormatNegativeMode = value; }
		}

		public CPMKFormattingType ValueFormatMKFormatting
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).valueFormatMKFormatting; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).valueFormatMKFormatting = value; }
		}

		/// <summary>
		/// Backed by the field valueFormattingShowGroupingSeparator, whose name differs from this
		/// property's.
		/// </summary>
		public bool ValueFormatShowGroupingSeparator
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).valueFormattingShowGroupingSeparator; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).valueFormattingShowGroupingSeparator = value; }
		}

		public string ValueFormatCurrencySymbol
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).valueFormatCurrencySymbol; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).valueFormatCurrencySymbol = value; }
		}

		public string ValueFormatLocale
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).valueFormatLocale; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).valueFormatLocale = value; }
		}

		public GaugeShape Shape
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).shape; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).shape = value; }
		}

		public string NoticeTextFirstLine
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).noticeTextFirstLine; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).noticeTextFirstLine = value; }
		}

		public string NoticeTextSecondLine
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).noticeTextSecondLine; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).noticeTextSecondLine = value; }
		}

		public string NoDataText
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).noDataText; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).noDataText = value; }
		}

		/// <summary>
		/// Defaults to Percentage when the snapshot is built with defaults.
		/// </summary>
		public IndicatorDifferenceMode DifferenceMode
		{
			get { return ((RPIndicatorSnapshot)_lastSnapshot).differenceMode; }
			set { ((RPIndicatorSnapshot)_lastSnapshot).differenceMode = value; }
		}
	}

	/// <summary>
	/// State for the indicator. Unlike the gauge snapshot it has no min or max, so Invalidate has
	/// no range to repair.
	/// </summary>
	public class RPIndicatorSnapshot : SnapshotBase
	{
		public double value;
		public double prevValue;
		public double variation;

		public int valueColor;
		public int textColor;
		public int noticeColor;

		public FormatSettingsNumberType valueFormatType;

		public int valueFormatFractionDigits;

		public FormatSettingsNegativeNumberMode valueFormatNegativeMode;

		public bool valueFormattingShowGroupingSeparator;

		public CPMKFormattingType valueFormatMKFormatting;

		public string valueFormatCurrencySymbol;

		public string valueFormatLocale;

		public GaugeShape shape;

		public string noticeTextFirstLine;
		public string noticeTextSecondLine;
		public string noDataText;

		public IndicatorDifferenceMode differenceMode;

		public RPIndicatorSnapshot(string contextId, bool setDefaults)
			: base(contextId, setDefaults)
		{
			// Without setDefaults the fields keep their type defaults. Even with defaults, this
			// constructor does not set valueFormatLocale, the two notice texts or noDataText, so
			// they stay null.
			if (setDefaults) {
				value = 0;
				prevValue = 0;
				variation = 0;

				valueColor = ColorUtility.CreateColor(255, 255, 0, 0);
				noticeColor = ColorUtility.CreateColor(255, 255, 255, 0);
				textColor = ColorUtility.CreateColor(255, 0, 0, 0);

				fontName = CurrentTheme.DrawingRegularFont;

				valueFormatFractionDigits = 2;
				valueFormatNegativeMode = FormatSettingsNegativeNumberMode.Sign;
				valueFormatMKFormatting = CPMKFormattingType.Formatting;
				valueFormatType = FormatSettingsNumberType.Number;
				valueFormattingShowGroupingSeparator = true;
				valueFormatCurrencySymbol = "$";

				shape = GaugeShape.None;

				differenceMode = IndicatorDifferenceMode.Percentage;
			}
		}

		/// <summary>
		/// Always reports valid; no checks are made.
		/// </summary>
		public override bool IsValid()
		{
			return true;
		}

		/// <summary>
		/// Only the frame size is recomputed, because there is no range to resolve.
		/// </summary>
		public override void Invalidate()
		{
			CalculateSizeInfo();
		}

		/// <summary>
		/// The frame takes the snapshot's full Width and Height, with no margin taken off, the same
		/// as in the gauge snapshot.
		/// </summary>
		public void CalculateSizeInfo()
		{
			canvasFrameHeight = Height;
			canvasFrameWidth = Width;
		}

		/// <summary>
		/// Runs base.CopyTo first, then copies every indicator field onto the target. The target
		/// must be an RPIndicatorSnapshot, or the cast throws.
		/// </summary>
		public override void CopyTo(SnapshotBase snapshot)
		{
			base.CopyTo(snapshot);

			RPIndicatorSnapshot s = (RPIndicatorSnapshot)snapshot;

			s.value = value;
			s.variation = variation;
			s.prevValue = prevValue;
			s.valueColor = valueColor;
			s.noticeColor = noticeColor;
			s.textColor = textColor;
			
			s.fontName = fontName;
			s.valueFormatType = valueFormatType;
			s.valueFormatFractionDigits = valueFormatFractionDigits;
			s.valueFormatNegativeMode = valueFormatNegativeMode;
			s.valueFormatMKFormatting = valueFormatMKFormatting;
			s.valueFormatCurrencySymbol = valueFormatCurrencySymbol;
			s.valueFormattingShowGroupingSeparator = valueFormattingShowGroupingSeparator;
			s.valueFormatLocale = valueFormatLocale;
			s.shape = shape;
			s.noticeTextFirstLine = noticeTextFirstLine;
			s.noticeTextSecondLine = noticeTextSecondLine;
			s.noDataText = noDataText;
			s.differenceMode = differenceMode;
		}

		/// <summary>
		/// Overwrites newSnapshot with in-between values, moving from this snapshot toward
		/// newSnapshot's own. value, prevValue, variation and the three colors are interpolated by
		/// percent. The texts, formats, shape and differenceMode keep newSnapshot's values.
		/// </summary>
		public override void Transition(SnapshotBase newSnapshot, double percent)
		{
			base.Transition(newSnapshot, percent);
			RPIndicatorSnapshot s = (RPIndicatorSnapshot)newSnapshot;

			s.value = CPMathUtility.TransitionDouble(value, s.value, percent);
			s.prevValue = CPMathUtility.TransitionDouble(prevValue, s.prevValue, percent);

			// Only the starting side is cleaned. A NaN variation here is treated as 0, so the
			// blend starts from zero, while a NaN in newSnapshot.variation is passed to the
			// interpolation unchanged.
			double variation1 = double.IsNaN(variation) ? 0 : variation;
			s.variation = CPMathUtility.TransitionDouble(variation1, s.variation, percent);

			s.valueColor = ColorUtility.TransitionColor(valueColor, s.valueColor, percent);
			s.noticeColor = ColorUtility.TransitionColor(noticeColor, s.noticeColor, percent);
			s.textColor = ColorUtility.TransitionColor(textColor, s.textColor, percent);
		}
	}
}
