using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Windows.Licensing;
using System.Windows.Media.Animation;
using System.ComponentModel;
using Infragistics.Reveal;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Gauges
{
	/// <summary>
	/// Represents a "speedometer"-style gauge capable of displaying a single scalar data value.
	/// </summary>
	/// <remarks>
	/// <para class="body">
	/// <b>XamRadialGauge</b> is a control used to visualize a single scalar data value.
	/// It includes the ability to display an optional subtitle and a highlighted value.
	/// </para>
	/// <para class="body">
	/// The radial gauge is an elegant and intuitive means of visualizing one or more scalar values.
	/// Each instance of the control visualizes a single value <see cref="XamRadialGauge.Value"/> using a needle whose angle, size and
	/// stroke are adjustable.
	/// The gauge also provides elements to illustrate the maximum and minimum values, including a filled pie sector which illustrates
	/// the range of values between the maximum and minimum value (i.e. the 'backing'). Ticks are provided to illustrate the location
	/// of the maximum and minimum values. The maximum and minimum values can be adjusted individually or together using <see cref="XamRadialGauge.MaximumValue"/> and <see cref="XamRadialGauge.MinimumValue"/>.
	/// Note that if the two values are equal, a circle or horizontal line will be drawn instead of a diamond or vertical line.
	/// Subtitles may be used to display a label indicating what the gauge is intended to display.
	/// If a highlighted value is being displayed, it will be communicated to the user using a "highlight needle" contrasted from
	/// the standard needle by using a lower opacity (by default).
	/// </para>
	/// <para class="body">
	/// Since the radial gauge can display a single value, having more than one gauge relieves the cognitive load associated with using the
	/// gauges. The gauges are also perfect for use when you need to limit the space taken up
	/// by each visualization.
	/// </para>
	/// <para class="body">
	/// Consider using a sweep direction of <see cref="RadialGaugeScaleSweepDirection.CounterClockwise"/> if you set
	/// the starting angle greater than the ending angle. This can also be useful if the angles are equal, which effectively
	/// causes a complete circular rotation when the sweep direction is <see cref="RadialGaugeScaleSweepDirection.CounterClockwise"/> instead of the sector being
	/// degenerate (which is the case when the sweep direction is <see cref="RadialGaugeScaleSweepDirection.Clockwise"/>).
	/// </para>
	/// </remarks>
	public partial class XamRadialGauge : Control
	{
		private void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			// check for changes to common visual properties
			switch (propertyName)
			{
				case XamRadialGauge.NeedleBrushPropertyName:
				case XamRadialGauge.NeedleOutlinePropertyName:
				case XamRadialGauge.NeedlePivotBrushPropertyName:
				case XamRadialGauge.NeedlePivotOutlinePropertyName:
				case XamRadialGauge.BackingBrushPropertyName:
				case XamRadialGauge.BackingOutlinePropertyName:
				case XamRadialGauge.ScaleBrushPropertyName:
				case XamRadialGauge.TickBrushPropertyName:
				case XamRadialGauge.MinorTickBrushPropertyName:
				case XamRadialGauge.TitleBrushPropertyName:
				case XamRadialGauge.SubtitleBrushPropertyName:
					this.View.OnBrushChanged(propertyName, oldValue, newValue);
					break;
				case XamRadialGauge.RangeBrushesPropertyName:
					this.View.OnRangeBrushesChanged((BrushCollection)oldValue, (BrushCollection)newValue);
					break;
				case XamRadialGauge.RangeOutlinesPropertyName:
					this.View.OnRangeOutlinesChanged((BrushCollection)oldValue, (BrushCollection)newValue);
					break;
				case XamRadialGauge.PixelScalingRatioPropertyName:
					// A NaN result from the clamp falls back to a ratio of 1.0, so
					// ActualPixelScalingRatio is never NaN.
					if (double.IsNaN(DeviceUtils.ClampPixelScalingRatio(this.PixelScalingRatio)))
					{
						this.ActualPixelScalingRatio = 1.0;
					}
					else
					{
						this.ActualPixelScalingRatio = DeviceUtils.ClampPixelScalingRatio(this.PixelScalingRatio);
					}					
					break;
				// Only the actual ratio reaches the view; a PixelScalingRatio change gets there
				// through the assignment above, which raises this case in turn.
				case XamRadialGauge.ActualPixelScalingRatioPropertyName:
					this.View.PixelScalingRatioChanged();
					break;
				default:
					break;
			}
			switch (propertyName)
			{
				case LabelFormatPropertyName:
				case LabelFormatSpecifiersPropertyName:
					// A null format drops the formatter altogether. Both the format and its
					// specifiers rebuild it, so changing either one alone still takes effect.
					if (LabelFormat != null)
					{
						this.BindingFormatter = new BindingFormatter();
						BindingFormatter.FormatString = LabelFormat;
						BindingFormatter.FormatSpecifiers = LabelFormatSpecifiers;
					}
					else
					{
						this.BindingFormatter = null;
					}
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case SubtitleFormatPropertyName:
				case SubtitleFormatSpecifiersPropertyName:
					if (SubtitleFormat != null)
					{
						this.SubtitleFormatter = new BindingFormatter();
						SubtitleFormatter.FormatString = SubtitleFormat;
						SubtitleFormatter.FormatSpecifiers = SubtitleFormatSpecifiers;
					}
					else
					{
						this.SubtitleFormatter = null;
					}
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case TitleFormatPropertyName:
				case TitleFormatSpecifiersPropertyName:
					if (TitleFormat != null)
					{
						this.TitleFormatter = new BindingFormatter();
						TitleFormatter.FormatString = TitleFormat;
						TitleFormatter.FormatSpecifiers = TitleFormatSpecifiers;
					}
					else
					{
						this.TitleFormatter = null;
					}
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case HighlightLabelFormatPropertyName:
				case HighlightLabelFormatSpecifiersPropertyName:
					if (HighlightLabelFormat != null)
					{
						this.HighlightLabelFormatter = new BindingFormatter();
						HighlightLabelFormatter.FormatString = HighlightLabelFormat;
						HighlightLabelFormatter.FormatSpecifiers = HighlightLabelFormatSpecifiers;
					}
					else
					{
						this.HighlightLabelFormatter = null;
					}
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case SubtitleFontFamilyPropertyName:
				case SubtitleFontSizePropertyName:
				case SubtitleFontStretchPropertyName:
				case SubtitleFontWeightPropertyName:
				case SubtitleFontStylePropertyName:
					this._SubtitleTextStyle = ResolveSubtitleFont();
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case TitleFontFamilyPropertyName:
				case TitleFontSizePropertyName:
				case TitleFontStretchPropertyName:
				case TitleFontWeightPropertyName:
				case TitleFontStylePropertyName:
					this._TitleTextStyle = ResolveTitleFont();
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case HighlightLabelFontFamilyPropertyName:
				case HighlightLabelFontSizePropertyName:
				case HighlightLabelFontStretchPropertyName:
				case HighlightLabelFontWeightPropertyName:
				case HighlightLabelFontStylePropertyName:
					this._HighlightLabelTextStyle = ResolveHighlightLabelFont();
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case ValuePropertyName:
					if (this.ValueChanged != null)
					{
						this.ValueChanged(this, new DoubleValueChangedEventArgs((double)oldValue, (double)newValue));
					}
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case HighlightValuePropertyName:
					if (this.HighlightValueChanged != null)
					{
						this.HighlightValueChanged(this, new DoubleValueChangedEventArgs((double)oldValue, (double)newValue));
					}
					// Only a change across the OpaqueNeedle boundary starts an enable or disable
					// transition; if the opaque state is unchanged, _highlightNeedleState keeps
					// whatever state it had.
					bool wasOpaqueHighlightNeedle = this.ActualHighlightValueDisplayMode == HighlightedValueDisplayMode.OpaqueNeedle; // check if the highlight needle was already opaque before setting the target opacity	
					this.UpdateActualHighlightValueDisplayMode();
					bool isOpaqueHighlightNeedle = this.ActualHighlightValueDisplayMode == HighlightedValueDisplayMode.OpaqueNeedle; // check if the highlight needle will be opaque after setting the target opacity
					this.IsDirty = true;
					// animate to transition from one highlight mode to the other
					if (wasOpaqueHighlightNeedle == false && isOpaqueHighlightNeedle == true)
					{
						this._highlightNeedleState = HighlightState.Enabling;
					}
					else if (wasOpaqueHighlightNeedle == true && isOpaqueHighlightNeedle == false)
					{
						this._highlightNeedleState = HighlightState.Disabling;
					}

					View.ScheduleArrange();
					break;
				case HighlightValueDisplayModePropertyName:
					bool wasOpaqueHighlightNeedle2 = this.ActualHighlightValueDisplayMode == HighlightedValueDisplayMode.OpaqueNeedle; // check if the highlight needle was already opaque before setting the target opacity	
					this.UpdateActualHighlightValueDisplayMode();
					bool isOpaqueHighlightNeedle2 = this.ActualHighlightValueDisplayMode == HighlightedValueDisplayMode.OpaqueNeedle; // check if the highlight needle will be opaque after setting the target opacity
					this.IsDirty = true;
					// animate to transition from one highlight mode to the other
					if (wasOpaqueHighlightNeedle2 == false && isOpaqueHighlightNeedle2 == true)
					{
						this._highlightNeedleState = HighlightState.Enabling;
					}
					else if (wasOpaqueHighlightNeedle2 == true && isOpaqueHighlightNeedle2 == false)
					{
						this._highlightNeedleState = HighlightState.Disabling;
					}
					View.ScheduleArrange();
					break;
				// The requested opacity is only resolved here; the redraw happens when
				// ActualHighlightValueOpacity changes as a result.
				case HighlightValueOpacityPropertyName:
					this.UpdateActualHighlightValueOpacity();
					break;
				case ActualHighlightValueOpacityPropertyName:
					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				case BackingBrushPropertyName:
				case BackingOutlinePropertyName:
				case BackingStrokeThicknessPropertyName:
				case BackingShapePropertyName:
				case BackingInnerExtentPropertyName:
				case BackingOuterExtentPropertyName:
				case BackingOversweepPropertyName:
				case BackingCornerRadiusPropertyName:
					// backing related property changed
					this.IsDirty = true;
					View.ScheduleArrange();
					break;
				case ScaleSweepDirectionPropertyName:
				case ScaleStartAnglePropertyName:
				case ScaleEndAnglePropertyName:
				case ScaleOversweepPropertyName:
				case ScaleOversweepShapePropertyName:
					// The scaler holds the range, angles and sweep direction by value, so it must
					// be rebuilt whenever any of them change, or values would map to stale angles.
					this.Scaler = new RadialGaugeScaler(ActualMinimumValue, ActualMaximumValue, ScaleStartAngle, ScaleEndAngle, ScaleSweepDirection);
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case MinimumValuePropertyName:
				case MaximumValuePropertyName:
					{
						// Non-finite bounds fall back to 0 and the default maximum, and the pair
						// is ordered with Min/Max, so ActualMinimumValue <= ActualMaximumValue
						// even when MinimumValue is set above MaximumValue. Example: MinimumValue
						// 100, MaximumValue 20 gives an actual range of 20 to 100.
						double newMinimum = MinimumValue;
						double newMaximum = MaximumValue;
						if (double.IsInfinity(newMinimum) || double.IsNaN(newMinimum))
						{
							newMinimum = 0.0;
						}
						if (double.IsInfinity(newMaximum) || double.IsNaN(newMaximum))
						{
							newMaximum = MaximumValueDefaultValue;
						}
						this.ActualMinimumValue = Math.Min(newMinimum, newMaximum);
						this.ActualMaximumValue = Math.Max(newMinimum, newMaximum);

						this.Scaler = new RadialGaugeScaler(ActualMinimumValue, ActualMaximumValue, ScaleStartAngle, ScaleEndAngle, ScaleSweepDirection);
						IsDirty = true;
						View.ScheduleArrange();
					}
					break;
				case IntervalPropertyName:
				case ScaleStartExtentPropertyName:
				case ScaleEndExtentPropertyName:
				case LabelExtentPropertyName:
				case TickStartExtentPropertyName:
				case TickEndExtentPropertyName:
				case TickBrushPropertyName:
				case ScaleBrushPropertyName:
				case LabelIntervalPropertyName:
				case MinorTickCountPropertyName:
				case TickStrokeThicknessPropertyName:
				case MinorTickStrokeThicknessPropertyName:
				case MinorTickBrushPropertyName:
				case MinorTickStartExtentPropertyName:
				case MinorTickEndExtentPropertyName:
				case CenterXPropertyName:
				case CenterYPropertyName:
				case RadiusMultiplierPropertyName:
				case DuplicateLabelOmissionStrategyPropertyName:
					// scale-related properties changed
					this.Scaler = new RadialGaugeScaler(ActualMinimumValue, ActualMaximumValue, ScaleStartAngle, ScaleEndAngle, ScaleSweepDirection);
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case TitleAnglePropertyName:
				case SubtitleAnglePropertyName:
				case HighlightLabelAnglePropertyName:
				case TitleExtentPropertyName:
				case SubtitleExtentPropertyName:
				case HighlightLabelExtentPropertyName:
				case TitleBrushPropertyName:
				case SubtitleBrushPropertyName:
				case HighlightLabelBrushPropertyName:
				case TitleDisplaysValuePropertyName:
				case SubtitleDisplaysValuePropertyName:
				case HighlightLabelDisplaysValuePropertyName:
				case TitleSnapsToNeedlePivotPropertyName:
				case SubtitleSnapsToNeedlePivotPropertyName:
				case HighlightLabelSnapsToNeedlePivotPropertyName:
				case OpticalScalingSizePropertyName:
				case OpticalScalingEnabledPropertyName:
				case NeedleStartExtentPropertyName:
				case NeedleEndExtentPropertyName:
				case NeedleBrushPropertyName:
				case NeedleOutlinePropertyName:
				case NeedleStartWidthRatioPropertyName:
				case NeedleEndWidthRatioPropertyName:
				case NeedlePivotBrushPropertyName:
				case NeedlePivotOutlinePropertyName:
				case NeedleStrokeThicknessPropertyName:
				case NeedlePivotStrokeThicknessPropertyName:
				case NeedleBaseFeatureExtentPropertyName:
				case NeedleBaseFeatureWidthRatioPropertyName:
				case NeedlePointFeatureExtentPropertyName:
				case NeedlePointFeatureWidthRatioPropertyName:
				case NeedlePivotWidthRatioPropertyName:
				case NeedlePivotInnerWidthRatioPropertyName:
				case NeedlePivotShapePropertyName:
				case NeedleShapePropertyName:
					IsDirty = true;
					View.ScheduleArrange();
					break;
				case TransitionDurationPropertyName:
					// The duration is pushed to the animator and an arrange is scheduled so the
					// next transition uses the new value.
					this.Animator.IntervalMilliseconds = this.TransitionDuration;
					View.ScheduleArrange();
					break;
				case TransitionEasingFunctionPropertyName:
					this.Animator.EasingFunction = TransitionEasingFunction;
					break;
				case TransitionProgressPropertyName:
					if (TransitionProgress >= 1.0)
					{
						// At the end of a transition the frame just reached becomes PreviousFrame
						// for the next transition; swapping the two frames reuses the old one as
						// the next target instead of allocating a new one.
						Animator.Stop();

						// we can swap the meaning of the frames for efficiency
						RadialGaugeFrame oldPreviousFrame = this.NextFrame;
						this.NextFrame = this.PreviousFrame;
						this.PreviousFrame = oldPreviousFrame;

						// invalidate geometry
						this.PrepareBacking();								
						this.PrepareNeedle();
						this.PrepareScale();

						// final rendering pass before reaching the end of the animation
						this.RenderBacking(this.NextFrame);
						this.RenderNeedle(this.NextFrame, this.NextFrame.HighlightNeedleFrame, true);
						this.RenderNeedle(this.NextFrame, this.NextFrame.NeedleFrame, false);
						this.RenderScale(this.NextFrame);

						// hide highlight needle if disabling after animation completes
						if (this._highlightNeedleState == HighlightState.HideOnComplete)
						{
							this.HideHighlightNeedle();
						}
						else if (this._highlightNeedleState == HighlightState.FullyEnabled)
						{
							this._highlightNeedleState = HighlightState.InitialStyle; // reset animation state to initial style now that the animation has completed
						}
						this.View.ArrangeComplete();
					}
					else
					{
						// interpolate
						this.CurrentFrame.Interpolate(TransitionProgress, this.PreviousFrame, this.NextFrame);

						// render				
						this.RenderBacking(this.CurrentFrame);
						this.RenderNeedle(this.CurrentFrame, this.CurrentFrame.HighlightNeedleFrame, true);
						this.RenderNeedle(this.CurrentFrame, this.CurrentFrame.NeedleFrame, false);
						this.RenderScale(this.CurrentFrame);
						this.View.ArrangeComplete();
					}
					break;
				case RangesPropertyName:
					{
						// Handlers move from the old collection to the new one so a replaced
						// collection no longer triggers redraws on this gauge.
						RadialGaugeRangeCollection oldRanges = (RadialGaugeRangeCollection)oldValue;
						RadialGaugeRangeCollection newRanges = (RadialGaugeRangeCollection)newValue;
						if (oldRanges != null)
						{
							((System.Collections.Specialized.INotifyCollectionChanged)oldRanges).CollectionChanged -= this.Ranges_CollectionChanged;
							foreach (XamRadialGaugeRange range in oldRanges)
							{
								range.PropertyChanged -= this.Range_PropertyChanged;
							}
						}
						if (newRanges != null)
						{
							((System.Collections.Specialized.INotifyCollectionChanged)newRanges).CollectionChanged += this.Ranges_CollectionChanged;
							foreach (XamRadialGaugeRange range in newRanges)
							{
								range.PropertyChanged += this.Range_PropertyChanged;
							}
						}
						IsDirty = true;
						View.ScheduleArrange();
					}
					break;
				case RangeOutlinesPropertyName:
				case RangeBrushesPropertyName:
					IsDirty = true;
					View.ScheduleArrange();
					break;
				default:
					break;
			}
		}

		[Weak]
		private void Ranges_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
		{
			// Removed ranges are unsubscribed and added ones subscribed, so only ranges in the
			// current collection cause redraws through Range_PropertyChanged.
			if (e.OldItems != null)
			{
				foreach (XamRadialGaugeRange range in e.OldItems)
				{
					range.PropertyChanged -= this.Range_PropertyChanged;
				}
			}

			if (e.NewItems != null)
			{
				foreach (XamRadialGaugeRange range in e.NewItems)
				{
					range.PropertyChanged += this.Range_PropertyChanged;
				}
			}

			IsDirty = true;
			View.ScheduleArrange();
		}

		[Weak]
		private void Range_PropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			IsDirty = true;
			View.ScheduleArrange();
		}

		protected internal Rect Viewport
		{
			get
			{
				return _viewport;
			}
			set
			{
				// Only a real size change marks the gauge dirty and asks for a new measure;
				// assigning an equal rectangle does nothing.
				Rect oldValue = _viewport;
				_viewport = value;
				if (!oldValue.Equals(_viewport))
				{
					OnViewportChanged(oldValue, _viewport);
				}
			}
		}

		private void OnViewportChanged(Rect oldViewport, Rect newViewport)
		{
			this.IsDirty = true;
			InvalidateMeasure();
		}

		protected override Size ArrangeOverride(Size finalSize)
		{
			Size size = base.ArrangeOverride(finalSize);
			// The viewport follows the root canvas size when the template provides one, otherwise
			// the arranged size.
			bool wasViewportEmpty = Viewport.IsEmpty;

			if (this.View.RootCanvas != null)
			{
				Viewport = new Rect(0, 0, this.View.RootCanvas.ActualWidth, this.View.RootCanvas.ActualHeight);
			}
			else
			{
				Viewport = new Rect(0, 0, size.Width, size.Height);
			}

			// A change in arranged size marks the gauge dirty even when the viewport stays the
			// same.
			if (this._lastSize.Width != finalSize.Width ||
				this._lastSize.Height != finalSize.Height)
			{
				this.IsDirty = true;
			}

			// _lastSize is updated before ArrangeGauge so the next arrange compares against this
			// size.
			this._lastSize = finalSize;

			ArrangeGauge();
			return size;
		}

		protected virtual Boolean IsValid()
		{
			// A gauge with NaN bounds or value, an empty viewport, or a view that isn't ready
			// counts as invalid.
			if (Double.IsNaN(this.ActualMinimumValue) ||
				Double.IsNaN(this.ActualMaximumValue) ||
				Double.IsNaN(this.Value) ||
				Viewport.IsEmpty ||
				View.Ready() == false)
			{
				return false;
			}
			return true;
		}
	}
}
