/*
 * Sets up a new radial gauge: creates its view, the previous, next and current frames and a 0-to-1
 * animator whose property changes the gauge handles, and object pools for labels, titles,
 * subtitles, ticks and range shapes. Each pool gets its create, activate, deactivate and destroy
 * callbacks from the view. The scale mapper is created last, from the minimum, maximum, angle and
 * sweep values the gauge holds at that point.
 */
namespace Infragistics.Controls.Gauges
{
	using System.Windows;
	using System.Collections;
	using System.Collections.Generic;
	using System.Windows.Controls;
	using System.Windows.Documents;
	using System.Windows.Shapes;
	using System.Runtime.CompilerServices;
	using Infragistics;
	using Infragistics.Controls;
	using Infragistics.Models;
	using Infragistics.Windows.Licensing;

	public partial class XamRadialGauge : Control
	{
		#region Private Members

		private double _actualMaximumValue = 100;
		private double _actualHighlightingOpacity = 0.5;
		private HighlightedValueDisplayMode _actualHighlightValueDisplayMode = HighlightedValueDisplayMode.Hidden;
		/// <summary>
		/// A NaN size marks that no layout size has been recorded yet.
		/// </summary>
		private Size _lastSize = new Size(double.NaN, double.NaN);
		private Stack<TextBlock> _displayedLabels = new Stack<TextBlock>();
		private Stack<TextBlock> _displayedSubtitles = new Stack<TextBlock>();
		private Stack<TextBlock> _displayedTitles = new Stack<TextBlock>();
		private List<Path> _displayedTicks = new List<Path>();
		private List<Path> _displayedRanges = new List<Path>();
		private List<Path> _displayedMinorTicks = new List<Path>();
		/// <summary>
		/// NaN marks this ratio as unset, while the actual ratio that is used starts at 1.
		/// </summary>
		private double _pixelScalingRatio = double.NaN;
		private double _actualPixelScalingRatio = 1;

		#endregion Private Members

		#region BackingForSubtitleTextStyle

		private FontInfo _SubtitleTextStyle = GetDefaultSubtitleFont();

		#endregion BackingForSubtitleTextStyle

		#region TitleTextStyle

		#region BackingForTitleTextStyle

		private FontInfo	_TitleTextStyle = GetDefaultTitleFont();

		#endregion BackingForTitleTextStyle

		#endregion TitleTextStyle
		#region XamRadialGauge Constructor

		/// <summary>
		/// Constructs a <see cref="XamRadialGauge"/>
		/// </summary>
		public XamRadialGauge() : base()
		{
			// Initialize the View property
			View = new XamRadialGaugeView(this);
			// The view is initialized before the pools below take their callbacks from it.
			View.OnInit();

			// The viewport stays empty until a real size is known.
			_viewport = System.Windows.Rect.Empty;

			// Three frames are kept so the animator can move the display from a previous frame
			// toward a next frame, with the result in the current frame.
			PreviousFrame = new RadialGaugeFrame();
			NextFrame = new RadialGaugeFrame();
			CurrentFrame = new RadialGaugeFrame();
			Ranges = new RadialGaugeRangeCollection();
			IsDirty = true;
			// The animator runs from 0 to 1 over TransitionDuration.
			Animator = new DoubleAnimator(0, 1, TransitionDuration);
			Animator.PropertyChanged += Animator_PropertyChanged;

			this.DefaultStyleKey = typeof(XamRadialGauge);
			Infragistics.Windows.Utilities.ValidateLicense(typeof(XamRadialGauge), this);
			this.Labels = new StackPool<TextBlock>
			{
				Activate = View.LabelActivate,
				Deactivate = View.LabelDeactivate,
				Destroy = View.LabelDestroy,
				Create = View.LabelCreate
			};
			// Titles share the label activate and deactivate callbacks but have their own create
			// and destroy.
			this.Titles = new StackPool<TextBlock>
			{
				Activate = View.LabelActivate,
				Deactivate = View.LabelDeactivate,
				Destroy = View.TitleDestroy,
				Create = View.TitleCreate
			};
			this.Subtitles = new StackPool<TextBlock>
			{
				Activate = View.LabelActivate,
				Deactivate = View.LabelDeactivate,
				Destroy = View.SubtitleDestroy,
				Create = View.SubtitleCreate
			};
			this.Ticks = new StackPool<Path>
			{
				Activate = View.PathActivate,
				Deactivate = View.PathDeactivate,
				Destroy = View.PathDestroy,
				Create = View.PathCreate
			};
			// Minor ticks use the same path callbacks as ticks but are kept in a separate pool.
			this.MinorTicks = new StackPool<Path>
			{
				Activate = View.PathActivate,
				Deactivate = View.PathDeactivate,
				Destroy = View.PathDestroy,
				Create = View.PathCreate
			};
			this.RangeShapes = new StackPool<Path>
			{
				Activate = View.RangePathActivate,
				Deactivate = View.RangePathDeactivate,
				Destroy = View.RangePathDestroy,
				Create = View.RangePathCreate
			};
			Scaler = new RadialGaugeScaler(ActualMinimumValue, ActualMaximumValue, ScaleStartAngle, ScaleEndAngle, ScaleSweepDirection);
		}
		#endregion XamRadialGauge Constructor
	}
}
