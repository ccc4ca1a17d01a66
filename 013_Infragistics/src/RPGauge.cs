/*
 * Defines gauge views and the RPGaugeSnapshot that stores their state. Each view's public
 * properties read and write fields of the snapshot held in _lastSnapshot. Colors are kept there as
 * ints and converted to and from Color on every get and set. Each concrete view calls base.Setup
 * and then adds one drawing layer; RPGauge gets its layer from the virtual GetLayer, so
 * RPBulletGauge can supply a different one. The snapshot refreshes its frame size and repairs its
 * range in Invalidate, copies itself field by field in CopyTo, and interpolates numbers and colors
 * toward a target snapshot in Transition.
 */
using System;
using System.Windows.Media;
using Infragistics.Shared;

namespace Infragistics
{
    /// <summary>
    /// Holds the value, color, font and number-format settings shared by every gauge. Each accessor
    /// casts _lastSnapshot to RPGaugeSnapshot, which is the type CreateNewSnapshot creates.
    /// </summary>
    public abstract class RPGaugeBase : AnimatedSnapshotView
    {
        public RPGaugeBase(string contextId)
            : base(contextId)
        {}

        /// <summary>
        /// setDefaults is passed through, so the snapshot constructor decides whether to fill in
        /// the default range, colors and formats.
        /// </summary>
        protected override SnapshotBase CreateNewSnapshot(bool setDefaults)
        {
            return new RPGaugeSnapshot(ContextId, setDefaults);
        }

		/// <summary>
		/// The setter stores the number as given, with no clamping. GetValueX clamps it into the
		/// range when it reads it.
		/// </summary>
		public double Value
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).value; }
			set { ((RPGaugeSnapshot)_lastSnapshot).value = value; }
		}

		/// <summary>
		/// The snapshot stores colors as packed ints, so this getter builds a Color on each read
		/// and the setter converts back.
		/// </summary>
		public Color ValueColor
		{
			get { return ColorUtility.ConvertToNative(((RPGaugeSnapshot)_lastSnapshot).valueColor); }
			set { ((RPGaugeSnapshot)_lastSnapshot).valueColor = ColorUtility.ConvertToInt(value); }
		}

		public Color TextColor
		{
			get { return ColorUtility.ConvertToNative(((RPGaugeSnapshot)_lastSnapshot).textColor); }
			set { ((RPGaugeSnapshot)_lastSnapshot).textColor = ColorUtility.ConvertToInt(value); }
		}

		public string FontName
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).fontName; }
			set { ((RPGaugeSnapshot)_lastSnapshot).fontName = value; }
		}

		public FormatSettingsNumberType ValueFormatType
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).valueFormatType; }
			set { ((RPGaugeSnapshot)_lastSnapshot).valueFormatType = value; }
		}

		public int ValueFormatFractionDigits
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).valueFormatFractionDigits; }
			set { ((RPGaugeSnapshot)_lastSnapshot).valueFormatFractionDigits = value; }
		}

		public FormatSettingsNegativeNumberMode ValueFormatNegativeMode
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).valueFormatNegativeMode; }
			set { ((RPGaugeSnapshot)_lastSnapshot).valueFormatNegativeMode = value; }
		}

		public CPMKFormattingType ValueFormatMKFormatting
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).valueFormatMKFormatting; }
			set { ((RPGaugeSnapshot)_lastSnapshot).valueFormatMKFormatting = value; }
		}

		/// <summary>
		/// Backed by the field valueFormattingShowGroupingSeparator, whose name differs from this
		/// property's.
		/// </summary>
		public bool ValueFormatShowGroupingSeparator
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).valueFormattingShowGroupingSeparator; }
			set { ((RPGaugeSnapshot)_lastSnapshot).valueFormattingShowGroupingSeparator = value; }
		}

		public string ValueFormatLocale
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).valueFormatLocale; }
			set { ((RPGaugeSnapshot)_lastSnapshot).valueFormatLocale = value; }
		}

		public string ValueFormatCurrencySymbol
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).valueFormatCurrencySymbol; }
			set { ((RPGaugeSnapshot)_lastSnapshot).valueFormatCurrencySymbol = value; }
		}
    }

	/// <summary>
	/// Draws with an RPLabelGaugeLayer and adds only the shape setting. It exposes no Min or Max,
	/// but the shared snapshot still carries a range and repairs it.
	/// </summary>
	public class RPLabelGauge : RPGaugeBase
	{
		public RPLabelGauge(string contextId)
			: base(contextId)
		{ }

		public override void Setup()
		{
			base.Setup();

			canvas.Layers.Add(new RPLabelGaugeLayer());
		}

		public GaugeShape Shape
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).shape; }
			set { ((RPGaugeSnapshot)_lastSnapshot).shape = value; }
		}
	}

    /// <summary>
    /// Range gauge that adds Min, Max and a non-value color. Setup adds whatever GetLayer returns,
    /// so subclasses change what is drawn without changing Setup.
    /// </summary>
    public class RPGauge : RPGaugeBase
    {
		public RPGauge(string contextId)
            : base(contextId)
        {}

        public override void Setup()
        {
            base.Setup();

			canvas.Layers.Add(GetLayer());
        }

		/// <summary>
		/// Override point: RPBulletGauge returns its own layer here.
		/// </summary>
		protected virtual CalculatedLayer GetLayer()
		{
			return new RPGaugeLayer();
		}

		/// <summary>
		/// Min and Max are stored as set, even when they are equal or NaN. ResolveRange, run from
		/// the snapshot's Invalidate, fixes both cases.
		/// </summary>
		public double Max
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).max; }
			set { ((RPGaugeSnapshot)_lastSnapshot).max = value; }
		}

		public double Min
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).min; }
			set { ((RPGaugeSnapshot)_lastSnapshot).min = value; }
		}

		public Color NonValueColor
		{
			get { return ColorUtility.ConvertToNative(((RPGaugeSnapshot)_lastSnapshot).nonValueColor); }
			set { ((RPGaugeSnapshot)_lastSnapshot).nonValueColor = ColorUtility.ConvertToInt(value); }
		}
    }

	/// <summary>
	/// Bullet variant of RPGauge. It uses the same snapshot and a different layer, and adds target
	/// and band settings plus the pixel position of the value.
	/// </summary>
	public class RPBulletGauge : RPGauge
	{
		public RPBulletGauge(string contextId)
			: base(contextId)
		{ }

		protected override CalculatedLayer GetLayer()
		{
			return new RPBulletGaugeLayer();
		}

		public double TargetValue
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).targetValue; }
			set { ((RPGaugeSnapshot)_lastSnapshot).targetValue = value; }
		}

		/// <summary>
		/// Delegates to the snapshot, so the result depends on the frame width from its last
		/// CalculateSizeInfo.
		/// </summary>
		public int GetValueX()
		{
			return ((RPGaugeSnapshot)_lastSnapshot).GetValueX();
		}

		public Color BandColor
		{
			get { return ColorUtility.ConvertToNative(((RPGaugeSnapshot)_lastSnapshot).bandColor); }
			set { ((RPGaugeSnapshot)_lastSnapshot).bandColor = ColorUtility.ConvertToInt(value); }
		}

		public int BandWidth
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).bandWidth; }
			set { ((RPGaugeSnapshot)_lastSnapshot).bandWidth = value; }
		}

		public double FirstBandValue
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).firstBandValue; }
			set { ((RPGaugeSnapshot)_lastSnapshot).firstBandValue = value; }
		}

		public double SecondBandValue
		{
			get { return ((RPGaugeSnapshot)_lastSnapshot).secondBandValue; }
			set { ((RPGaugeSnapshot)_lastSnapshot).secondBandValue = value; }
		}
	}

    /// <summary>
    /// One snapshot type serves every gauge view, so it carries fields such as targetValue or shape
    /// even for views that do not expose them.
    /// </summary>
    public class RPGaugeSnapshot : SnapshotBase
    {
		#region Public properties

        public double max;

		public double min;

        public double value;
		public double targetValue;
		public double firstBandValue;
		public double secondBandValue;

        public int valueColor;

        public int nonValueColor;

		public int textColor;
		public int bandColor;

		public FormatSettingsNumberType valueFormatType;

		public int valueFormatFractionDigits;
		/// <summary>
		/// Defaults to 2. CopyTo copies it, but Transition does not interpolate it.
		/// </summary>
		public int bandWidth;

		public FormatSettingsNegativeNumberMode valueFormatNegativeMode;

		public bool valueFormattingShowGroupingSeparator;

		public CPMKFormattingType valueFormatMKFormatting;

		public string valueFormatCurrencySymbol;
		public string valueFormatLocale;

		public GaugeShape shape;

		#endregion
		#region Constructors
		public RPGaugeSnapshot(string contextId, bool setDefaults)
			: base(contextId, setDefaults)
		{
			// Without setDefaults every field keeps its type default: zero numbers, null strings
			// and the zero enum value. For example, min and max both stay 0 until ResolveRange
			// turns them into 0..100.
			if (setDefaults) {
				min = 0;
				max = 100;
				value = 0;
				fontSizePercent = 0;

				targetValue = 0;
				firstBandValue = 0;
				secondBandValue = 0;

				bandWidth = 2;

				valueColor = ColorUtility.CreateColor(255, 255, 0, 0);
				nonValueColor = ColorUtility.CreateColor(255, 65, 65, 65);
				textColor = ColorUtility.CreateColor(255, 0, 0, 0);
				bandColor = ColorUtility.CreateColor(255, 0, 0, 0);

				fontName = CurrentTheme.DrawingRegularFont;

				valueFormatFractionDigits = 2;
				valueFormatNegativeMode = FormatSettingsNegativeNumberMode.Sign;
				valueFormatMKFormatting = CPMKFormattingType.Formatting;
				valueFormatType = FormatSettingsNumberType.Number;
				valueFormattingShowGroupingSeparator = true;
				valueFormatCurrencySymbol = "$";

				shape = GaugeShape.None;
			}
		}

		#endregion

		/// <summary>
		/// Clamps value into [min, max], takes its fraction of the range and scales that by
		/// canvasFrameWidth, truncating toward zero. With min 0, max 100 and width 200: value 25
		/// gives 0.25, so 50. Value 150 clamps to 100, giving 200. Value -10 clamps to 0, giving 0.
		/// </summary>
		public int GetValueX()
		{
			double percent = (Math.Max(Math.Min(value, max), min) - min) / (max - min);

			return (int)(canvasFrameWidth * percent);
		}

        /// <summary>
        /// Every gauge snapshot reports itself valid; no range or size checks are made.
        /// </summary>
        public override bool IsValid()
        {
            return true;
        }

        /// <summary>
        /// Size comes first, then range. CalculateSizeInfo fills the frame width that GetValueX
        /// reads, and ResolveRange makes sure max - min is non-zero before GetValueX divides by it.
        /// </summary>
        public override void Invalidate()
        {
			CalculateSizeInfo();
			ResolveRange();
        }

		public void CalculateSizeInfo()
		{
			canvasFrameHeight = Height;
            canvasFrameWidth = Width;
		}

		/// <summary>
		/// Repairs min and max in place. After this, min never equals max, so GetValueX never
		/// divides by zero.
		/// </summary>
		public void ResolveRange()
		{
			// null values come across as NaN, so convert them to defaults
			min = double.IsNaN(min) ? 0 : min;
			max = double.IsNaN(max) ? 100 : max;

			if (min == max) {
				if (min == 0) {
					min = 0;
					max = 100;
				}
				else {
					// These two lines run in order. min is zeroed only when max is positive, and
					// max is zeroed only when the possibly updated min is negative, so exactly one
					// end moves to 0. So 50..50 becomes 0..50, -20..-20 becomes -20..0, and 0..0
					// takes the branch above and becomes 0..100.
					min = max > 0 ? 0 : min;
					max = min < 0 ? 0 : max;
				}
			}
		}

		/// <summary>
		/// Runs base.CopyTo first, then copies every gauge field onto the target. The target must
		/// be an RPGaugeSnapshot, or the cast throws.
		/// </summary>
		public override void CopyTo(SnapshotBase snapshot)
		{
			base.CopyTo(snapshot);

			RPGaugeSnapshot s = (RPGaugeSnapshot)snapshot;

			s.min = min;
			s.max = max;
			s.value = value;
			s.targetValue = targetValue;
			s.valueColor = valueColor;
			s.firstBandValue = firstBandValue;
			s.secondBandValue = secondBandValue;
			s.nonValueColor = nonValueColor;
			s.textColor = textColor;
			s.bandColor = bandColor;
			s.bandWidth = bandWidth;
			s.fontName = fontName;
			s.valueFormatType = valueFormatType;
			s.valueFormatFractionDigits = valueFormatFractionDigits;
			s.valueFormatNegativeMode = valueFormatNegativeMode;
			s.valueFormatMKFormatting = valueFormatMKFormatting;
			s.valueFormatCurrencySymbol = valueFormatCurrencySymbol;
			s.valueFormattingShowGroupingSeparator = valueFormattingShowGroupingSeparator;
			s.valueFormatLocale = valueFormatLocale;
			s.shape = shape;
		}

        /// <summary>
        /// Writes the blend into newSnapshot itself. Each numeric and color field is replaced by an
        /// interpolation from this snapshot's value toward newSnapshot's, by percent. bandWidth,
        /// fontName, the format settings and shape are not touched and keep newSnapshot's values.
        /// </summary>
        public override void Transition(SnapshotBase newSnapshot, double percent)
        {
            base.Transition(newSnapshot, percent);
            RPGaugeSnapshot s = (RPGaugeSnapshot)newSnapshot;

			s.min = CPMathUtility.TransitionDouble(min, s.min, percent);
			s.max = CPMathUtility.TransitionDouble(max, s.max, percent);
			s.value = CPMathUtility.TransitionDouble(value, s.value, percent);
			s.targetValue = CPMathUtility.TransitionDouble(targetValue, s.targetValue, percent);
			s.firstBandValue = CPMathUtility.TransitionDouble(firstBandValue, s.firstBandValue, percent);
			s.secondBandValue = CPMathUtility.TransitionDouble(secondBandValue, s.secondBandValue, percent);
            s.valueColor = ColorUtility.TransitionColor(valueColor, s.valueColor, percent);
            s.nonValueColor = ColorUtility.TransitionColor(nonValueColor, s.nonValueColor, percent);
            s.textColor = ColorUtility.TransitionColor(textColor, s.textColor, percent);
            s.bandColor = ColorUtility.TransitionColor(bandColor, s.bandColor, percent);
        }
	}
}
