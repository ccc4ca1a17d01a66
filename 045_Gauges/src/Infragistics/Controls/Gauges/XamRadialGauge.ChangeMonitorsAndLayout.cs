using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Runtime.CompilerServices;
using Infragistics;
namespace Infragistics.Controls.Gauges
{
	public partial class XamRadialGauge : System.Windows.Controls.Control
	{
		#region Implementation

		#region General

		#region Data Change Monitors

		private void OnPropertyChanged( string propertyName, object oldValue, object newValue )
		{
			switch ( propertyName )
			{
				case NeedleBrushPropertyName:
				case NeedleOutlinePropertyName:
				case NeedlePivotBrushPropertyName:
				case NeedlePivotOutlinePropertyName:
				case BackingBrushPropertyName:
				case BackingOutlinePropertyName:
				case ScaleBrushPropertyName:
				case TickBrushPropertyName:
				case MinorTickBrushPropertyName:
				case TitleBrushPropertyName:
				case SubtitleBrushPropertyName:
				{
					View.OnBrushChanged( propertyName, oldValue, newValue );
					break;
				}
				case RangeBrushesPropertyName:
				{
					View.OnRangeBrushesChanged( (BrushCollection)oldValue, (BrushCollection)newValue );
					break;
				}
				case RangeOutlinesPropertyName:
				{
					View.OnRangeOutlinesChanged( (BrushCollection)oldValue, (BrushCollection)newValue );
					break;
				}
				case  PixelScalingRatioPropertyName:
					{
						// A ratio that clamps to NaN falls back to 1, so ActualPixelScalingRatio
						// always holds a number.
						if( double.IsNaN( Infragistics.DeviceUtils.ClampPixelScalingRatio(PixelScalingRatio)) )
						{
							ActualPixelScalingRatio = 1;
						}
						else
						{
							ActualPixelScalingRatio = Infragistics.DeviceUtils.ClampPixelScalingRatio(PixelScalingRatio);
						}
						break;
					}
				case  ActualPixelScalingRatioPropertyName:
					{
						this.View.PixelScalingRatioChanged();
						break;
					}
			}

			// Some property names appear in both switches: the first one pushes brushes into the
			// view at once, and the second one marks the layout dirty.
			switch (propertyName)
			{
                // <property name="LabelFormat">
                // Gets/sets the format string which controls how the text below is rendered.
                // </property>
				case LabelFormatPropertyName:
                case LabelFormatSpecifiersPropertyName:
				{
					// A null format removes the formatter. Any format change builds a new
					// formatter, because the format string and the specifiers are always set
					// together.
					if( this.LabelFormat != null )
					{
						this.BindingFormatter = new BindingFormatter();
						this.BindingFormatter.FormatString = this.LabelFormat;
                        this.BindingFormatter.FormatSpecifiers = this.LabelFormatSpecifiers;
					}
					else
					{
						this.BindingFormatter = null;
					}

					this.IsDirty = true;
					this.View.ScheduleArrange();

					break;
				}

                // <property name="SubtitleFormat">
                // Gets/sets the format string which controls how the text below is rendered.
                // </property>
				case SubtitleFormatPropertyName:
                case SubtitleFormatSpecifiersPropertyName:
				{
					if( this.SubtitleFormat != null )
					{
						this.SubtitleFormatter = new BindingFormatter();
						this.SubtitleFormatter.FormatString = this.SubtitleFormat;
                        this.SubtitleFormatter.FormatSpecifiers = this.SubtitleFormatSpecifiers;
					}
					else
					{
						this.SubtitleFormatter = null;
					}

					this.IsDirty = true;
					this.View.ScheduleArrange();

					break;
				}

                // <property name="TitleFormat">
                // Gets/sets the format string which controls how the text below is rendered.
                // </property>
				case TitleFormatPropertyName:
                case TitleFormatSpecifiersPropertyName:
				{
					if( this.TitleFormat != null )
					{
						this.TitleFormatter = new BindingFormatter();
						this.TitleFormatter.FormatString = this.TitleFormat;
                        this.TitleFormatter.FormatSpecifiers = this.TitleFormatSpecifiers;
					}
					else
					{
						this.TitleFormatter = null;
					}

					this.IsDirty = true;
					this.View.ScheduleArrange();

					break;
				}

                // <property name="SubtitleFontFamily">
                // Gets/sets the font used for rendering subtitle on XamRadialGauge.
                // </property>
				case SubtitleFontFamilyPropertyName:
				case SubtitleFontSizePropertyName:
				case SubtitleFontStretchPropertyName:
				case SubtitleFontWeightPropertyName:
				case SubtitleFontStylePropertyName:
				{
					this._SubtitleTextStyle = this.ResolveSubtitleFont();

					this.IsDirty = true;
					this.View.ScheduleArrange();

					break;
				}

                // <property name="TitleFontFamily">
                // Gets/sets the font used for rendering title on XamRadialGauge.
                // </property>
				case TitleFontFamilyPropertyName:
				case TitleFontSizePropertyName:
				case TitleFontStretchPropertyName:
				case TitleFontWeightPropertyName:
				case TitleFontStylePropertyName:
				{
					this._TitleTextStyle = this.ResolveTitleFont();

					this.IsDirty = true;
					this.View.ScheduleArrange();

					break;
				}

                // <property name="Value">
                // Gets/sets the value that will be indicated on the radial scale with a needle element.
                // </property>
				case ValuePropertyName:
				{
					if ( this.ValueChanged != null )
						this.ValueChanged( this, new DoubleValueChangedEventArgs( (double)oldValue, (double)newValue ) );

					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}

                // <property name="HighlightValue">
                // Gets/sets the value that will be indicated on the radial scale with a needle element and a filled range.
                // </property>
				case HighlightValuePropertyName:
				{
					if ( this.HighlightValueChanged != null )
					{
						this.HighlightValueChanged( this, new Infragistics.DoubleValueChangedEventArgs( (double)oldValue, (double)newValue ) );
					}

					// The highlight needle only animates when the mode crosses to or from
					// AsNeedleAndFillingRange. A value change inside the same mode leaves the
					// needle state as it is.
					bool oldShouldShow = this.ActualHighlightValueDisplayMode == Infragistics.HighlightedValueDisplayMode.AsNeedleAndFillingRange;

					this.UpdateActualHighlightValueDisplayMode();

					bool newShouldShow = this.ActualHighlightValueDisplayMode == Infragistics.HighlightedValueDisplayMode.AsNeedleAndFillingRange;

					this.IsDirty = true;

					if ( !oldShouldShow && newShouldShow)
					{
						this._highlightNeedleState = HighlightState.Showing;
					}
					else if ( oldShouldShow && !newShouldShow)
					{
						this._highlightNeedleState = HighlightState.Hiding;
					}

					this.View.ScheduleArrange();
					break;
				}

                // <property name="HighlightValueDisplayMode">
                // Gets/sets HighlightedValueDisplayMode of the highlighted value.
                // </property>
				case HighlightValueDisplayModePropertyName:
				{
					bool oldShouldShow = this.ActualHighlightValueDisplayMode == Infragistics.HighlightedValueDisplayMode.AsNeedleAndFillingRange;

					this.UpdateActualHighlightValueDisplayMode();

					bool newShouldShow = this.ActualHighlightValueDisplayMode == Infragistics.HighlightedValueDisplayMode.AsNeedleAndFillingRange;

					this.IsDirty = true;

					if (!oldShouldShow && newShouldShow)
					{
						this._highlightNeedleState = HighlightState.Showing;
					}
					else if (oldShouldShow && !newShouldShow)
					{
						this._highlightNeedleState = HighlightState.Hiding;
					}

					this.View.ScheduleArrange();
					 break;
				}

                // <property name="HighlightingOpacity">
                // Gets/sets the opacity level for higlighted range in case HighlightValueDisplayMode is set to FillingRange.
                // </property>
				case HighlightingOpacityPropertyName:
				{
					this.UpdateActualHighlightingOpacity();

					break;
				}

                // <property name="ActualHighlightingOpacity">
                // Gets/sets ActualHighlightingOpacity value.
                // </property>
				case ActualHighlightingOpacityPropertyName:
				{
					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}

                // <property name="BackingBrush">
                // Gets/sets the brush used to fill the backing element of XamRadialGauge.
                // </property>
				case BackingBrushPropertyName:
                case BackingOutlinePropertyName:
				case BackingStrokeThicknessPropertyName:
				case BackingShapePropertyName:
				case BackingInnerExtentPropertyName:
				case BackingOuterExtentPropertyName:
				case BackingOversweepPropertyName:
				case BackingCornerRadiusPropertyName:
				{
					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}

                // <property name="ScaleSweepDirection">
                // Gets/sets the ScaleSweepDirection based on which endAngle should be chosen.
                // </property>
				case ScaleSweepDirectionPropertyName:
				case ScaleStartAnglePropertyName:
				case ScaleEndAnglePropertyName:
				case ScaleOversweepPropertyName:
				case ScaleOversweepShapePropertyName:
				{
					// The scaler holds the range and the angles, so any of them changing needs a
					// new scaler before the next arrange.
					this.Scaler = new RadialGaugeScaler( this.ActualMinimumValue, this.ActualMaximumValue, this.ScaleStartAngle, this.ScaleEndAngle, this.ScaleSweepDirection );

					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}

                // <property name="MinimumValue">
                // Gets/sets the value which represents 0% in the scale range of XamRadialGauge.
                // </property>
				case MinimumValuePropertyName:
				case MaximumValuePropertyName:
				{
					double minVal = this.MinimumValue;
					double maxVal = this.MaximumValue;

					// NOTE: We don't want to set the MinimumValue to a NaN value. 
					// Players of the control are expected to prevent this.
					if ( double.IsInfinity( minVal ) || double.IsNaN( minVal ) )
						minVal = 0.0;
					if ( double.IsInfinity( maxVal ) || double.IsNaN( maxVal ) )
						maxVal = MaximumValueDefaultValue;

					this.ActualMinimumValue = Math.Min( minVal, maxVal );
					this.ActualMaximumValue = Math.Max( minVal, maxVal );
					this.Scaler = new RadialGaugeScaler( this.ActualMinimumValue, this.ActualMaximumValue, this.ScaleStartAngle, this.ScaleEndAngle, this.ScaleSweepDirection );

					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}

                // <property name="Interval">
                // Gets/sets the interval in which ticks should be rendered on the scale.
                // </property>
				case IntervalPropertyName:
				{
					// Recompute the normalized size factor in case the scale is not linear anymore and its normalized size needs to be changed.
					this.Scaler = new RadialGaugeScaler( this.ActualMinimumValue, this.ActualMaximumValue, this.ScaleStartAngle, this.ScaleEndAngle, this.ScaleSweepDirection );

					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}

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
				{
					// Recompute the normalized size factor in case the scale is not linear anymore and its normalized size needs to be changed.
					this.Scaler = new RadialGaugeScaler( this.ActualMinimumValue, this.ActualMaximumValue, this.ScaleStartAngle, this.ScaleEndAngle, this.ScaleSweepDirection );

					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}			

                // <property name="TitleAngle">
                // Gets/sets the TitleAngle element of XamRadialGauge.
                // </property>
				case TitleAnglePropertyName:
                case SubtitleAnglePropertyName:
				case TitleExtentPropertyName:
				case SubtitleExtentPropertyName:
				case TitleBrushPropertyName:
				case SubtitleBrushPropertyName:
				case TitleDisplaysValuePropertyName:
				case SubtitleDisplaysValuePropertyName:
				case TitleSnapsToNeedlePivotPropertyName:
				case SubtitleSnapsToNeedlePivotPropertyName:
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
				{
					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}

                // <property name="TransitionDuration">
                // Gets/sets the TransitionDuration in case user wants the needle, scale to animate.
                // </property>
				case TransitionDurationPropertyName:
				{
					// A duration of 0 turns animation off, because ShouldAnimate checks for a
					// duration greater than 0.
					this.Animator.IntervalMilliseconds = this.TransitionDuration;

					this.View.ScheduleArrange();
					break;
				}

                    // <property name="TransitionEasingFunction">
                    // Gets/sets the TransitionEasingFunction based on which the animation will occur.
                    // </property>
				case TransitionEasingFunctionPropertyName:
				{
					this.Animator.EasingFunction = this.TransitionEasingFunction;
					break;
				}

                // <property name="TransitionProgress">
                // Gets/sets the TransitionProgress which indicated the current progress of the scale animations.
                // </property>
				case TransitionProgressPropertyName:
				{
					// Reaching progress 1.0 ends the transition: the animator is stopped before
					// anything else so the loop cannot tick again and re-enter this case while the
					// final frame is being built.
					if ( this.TransitionProgress >= 1.0 )
					{
						// First to stop so that the animation loop doesn't tick again.
						this.Animator.Stop();

						// The finished target frame becomes the previous frame and the old
						// previous frame is reused as the new target, so PrepareBacking,
						// PrepareNeedle and PrepareScale below rebuild NextFrame from the current
						// settings; nothing is allocated per transition.
						RadialGaugeFrame temp = this.NextFrame;
						this.NextFrame = this.PreviousFrame;
						this.PreviousFrame = temp;
						
						this.PrepareBacking();
						this.PrepareNeedle();
						this.PrepareScale();

						this.RenderBacking( this.NextFrame );
						this.RenderNeedle( this.NextFrame, this.NextFrame.HighlightNeedleFrame, true );
						this.RenderNeedle( this.NextFrame, this.NextFrame.NeedleFrame, false );
						this.RenderScale( this.NextFrame );

						// A highlight needle still hiding is removed only once the tween has fully
						// played, and a highlight needle that was showing moves on to ShowingNew,
						// so each state is settled only at the end of an animation.
						if ( this._highlightNeedleState == HighlightState.HidingNew )
						{
							this.HideHighlightNeedle();
						}
						else if ( this._highlightNeedleState == HighlightState.ShowingOld )
						{
							this._highlightNeedleState = HighlightState.ShowingNew;
						}

						this.View.ArrangeComplete();
					}
					else
					{
						// Between 0 and 1 the drawn frame is a blend of PreviousFrame and
						// NextFrame; for example progress 0.25 places the needle a quarter of the
						// way from its old frame toward its new one.
						this.CurrentFrame.Interpolate( this.TransitionProgress, this.PreviousFrame, this.NextFrame );

						this.RenderBacking( this.CurrentFrame );
						this.RenderNeedle( this.CurrentFrame, this.CurrentFrame.HighlightNeedleFrame, true );
						this.RenderNeedle( this.CurrentFrame, this.CurrentFrame.NeedleFrame, false );
						this.RenderScale( this.CurrentFrame );

						this.View.ArrangeComplete();
					}

					break;
				}

				// <property name="Ranges">
				// Gets the collection of <see cref="XamRadialGaugeRange"/> that are contained by this XamRadialGauge.
				// </property>
				case RangesPropertyName:
				{
					RadialGaugeRangeCollection oldRanges = (RadialGaugeRangeCollection)oldValue;
					RadialGaugeRangeCollection newRanges = (RadialGaugeRangeCollection)newValue;

					// The handler is moved from the old collection to the new one, so that a
					// replaced collection no longer causes redraws.
					if ( oldRanges != null )
					{
						( (System.Collections.Specialized.INotifyCollectionChanged)oldRanges ).CollectionChanged -= this.Ranges_CollectionChanged;
						foreach ( XamRadialGaugeRange range in oldRanges )
						{
							range.PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler( this.Range_PropertyChanged );
						}
					}

					if ( newRanges != null )
					{
						( (System.Collections.Specialized.INotifyCollectionChanged)newRanges ).CollectionChanged += this.Ranges_CollectionChanged;
						foreach ( XamRadialGaugeRange range in newRanges )
						{
							range.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler( this.Range_PropertyChanged );
						}
					}

					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}
				case RangeOutlinesPropertyName:
				case RangeBrushesPropertyName:
				{
					this.IsDirty = true;
					this.View.ScheduleArrange();
					break;
				}
			}
		}

		[Weak()]
		private void Ranges_CollectionChanged( object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e )
		{
			// Every range added to or removed from the collection has its PropertyChanged handler
			// attached or detached, so that changes inside a single range also redraw the gauge.
			if ( e.OldItems != null )
			{
				foreach ( object item in e.OldItems )
				{
					( (XamRadialGaugeRange)item ).PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler( this.Range_PropertyChanged );
				}
			}

			if ( e.NewItems != null )
			{
				foreach ( object item in e.NewItems )
				{
					( (XamRadialGaugeRange)item ).PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler( this.Range_PropertyChanged );
				}
			}

			this.IsDirty = true;
			this.View.ScheduleArrange();
		}

		[Weak()]
		private void Range_PropertyChanged( object sender, System.ComponentModel.PropertyChangedEventArgs e )
		{
			this.IsDirty = true;
			this.View.ScheduleArrange();
		}

        #endregion // Data Change Monitors

        #region Layout

        protected internal Rect Viewport
        {
            get
            {
                return this._viewport;
            }
            set
            {
                Rect oldValue = this._viewport;
                this._viewport = value;

                // OnViewportChanged runs only when the rectangle really changes. Setting the same
                // viewport in every arrange therefore does not start a new measure pass.
                if ( !( oldValue.Equals( this._viewport ) ) )
                {
                    this.OnViewportChanged( oldValue, this._viewport );
                }
            }
        }
		private void OnViewportChanged( Rect oldViewport, Rect newViewport )
		{
			this.IsDirty = true;
			this.InvalidateMeasure();
		}


		// <method name="ArrangeOverride" >
		// Arranges the XamRadialGauge control according to the settings supplied by the caller.
		// </method>
		protected override System.Windows.Size ArrangeOverride( Size finalSize )
		{
			Size ret = base.ArrangeOverride( finalSize );

			// The root canvas size takes priority because arrange can run before measure, and
			// finalSize may not match the canvas yet.
			if ( this.View.RootCanvas != null )
			{
				// Usually a widget is always measured before it is arranged,
				// thefore we are ok to assume that the size of the root canvas was set, since it is part of the layout.
				// But there are certain circumstances in which ArrangeOverride method may be invoked before MeasureOverride,
				// and in that case we use the width/height of the  root canvas instead of the widget size.

				this.Viewport = new Rect( 0, 0, this.View.RootCanvas.ActualWidth, this.View.RootCanvas.ActualHeight );
			}
			else
			{
				this.Viewport = new Rect( 0, 0, ret.Width, ret.Height );
			}

			// A new arrange size forces the frames to be rebuilt even when no property has
			// changed.
			if ( this._lastSize.Width != finalSize.Width || this._lastSize.Height != finalSize.Height )
			{
				this.IsDirty = true;
			}

			this._lastSize = finalSize;

			this.ArrangeGauge();
			return ret;
		}

        /// <summary>
        /// Layout and drawing are skipped while the range or the value is NaN, or while the
        /// viewport is empty; there is then nothing sensible to place on the scale.
        /// </summary>
        protected virtual bool IsValid()
        {
            if (
                !double.IsNaN(this.ActualMinimumValue)
                && !double.IsNaN(this.ActualMaximumValue)
                && !double.IsNaN(this.Value)
                && !this.Viewport.IsEmpty
                )
            {
                return this.View.Ready();
            }

            return false;
        }

		internal void ArrangeGauge()
		{
			if ( !this.IsValid())
				return;

			// IsDirty is copied before the frames are swapped, but the later checks read the
			// property itself, so any code that clears IsDirty between here and the end changes
			// which branches run.
			var isDirty = this.IsDirty;

			// Swap the current and next frame if the
			// widget has implicitly become dirty. This
			// results in the appropriate scale and needle
			// being ticked without changing the markup.
			if ( isDirty )
			{
				// While an animation is running, the partly drawn CurrentFrame becomes the new
				// starting point, so a value change made mid-tween continues from where the needle
				// is now and does not jump back to the old start.
				if ( this.Animating )
				{
					// In case we must flush (display the last thing we were attempting to animate) we must do it on the
					// previous frame and store the results in the current frame; so we can correctly tween from that point
					// forward.
					if ( this.Animator.NeedsFlush )
					{
						this.Animator.Flush();
					}

					RadialGaugeFrame temp = this.PreviousFrame;
					this.PreviousFrame = this.CurrentFrame;
					this.CurrentFrame = temp;
				}
				else
				{
					// When nothing is animating, the last target becomes the start of the next
					// transition and the freed frame is filled in by the Prepare calls below.
					RadialGaugeFrame temp = this.PreviousFrame;
					this.PreviousFrame = this.NextFrame;
					this.NextFrame = temp;
				}
			}
			else if ( this.Animating )
			{
				this.CurrentFrame.Interpolate( this.TransitionProgress, this.PreviousFrame, this.NextFrame );

				this.RenderBacking( this.CurrentFrame );

				this.RenderNeedle( this.CurrentFrame, this.CurrentFrame.HighlightNeedleFrame, true );
				this.RenderNeedle( this.CurrentFrame, this.CurrentFrame.NeedleFrame, false );

				this.RenderScale( this.CurrentFrame );
			}

			if ( this.IsDirty )
			{
				// A highlight needle that is starting to appear is first placed at the main Value
				// in PreviousFrame, so it grows out of the main needle and does not come in from
				// elsewhere.
				if ( this._highlightNeedleState == HighlightState.Showing )
				{
					this._highlightNeedleState = HighlightState.ShowingOld;

					double sanitizedValue = this.SanitizeScaleSettingToDefault( this.Value, 0 );

					this.PrepareNeedleFrame( sanitizedValue, this.PreviousFrame.HighlightNeedleFrame, false );
				}
				else if ( this._highlightNeedleState == HighlightState.Hiding )
				{
					// A hiding highlight needle is aimed at the main Value in NextFrame so that it
					// slides back onto the main needle, and it is hidden when the transition
					// completes; with no transition time it is hidden straight away.
					if ( this.TransitionDuration > 0 )
					{
						this._highlightNeedleState = HighlightState.HidingNew;

						double sanitizedValue = this.SanitizeScaleSettingToDefault( this.Value, 0 );

						this.PrepareNeedleFrame( sanitizedValue, this.NextFrame.HighlightNeedleFrame, false );
					}
					else
					{
						this.HideHighlightNeedle();
					}
				}

				// The Prepare steps run after the frame swap and the highlight setup, because they
				// write the new target into NextFrame.
				this.PrepareNeedle();
				this.PrepareScale();
				this.PrepareBacking();
			}

			// Progress is reset to 0 before the first interpolation, so the first drawn frame
			// equals PreviousFrame and the change does not pop.
			if ( this.IsDirty && this.ShouldAnimate )
			{
				this.StartAnimation();
				this.CurrentFrame.Interpolate( this.TransitionProgress, this.PreviousFrame, this.NextFrame );

				this.RenderBacking( this.CurrentFrame );
				
				this.RenderNeedle( this.CurrentFrame, this.CurrentFrame.HighlightNeedleFrame, true );
				this.RenderNeedle( this.CurrentFrame, this.CurrentFrame.NeedleFrame, false );

				this.RenderScale( this.CurrentFrame );
			}
			else if ( this.IsDirty )
			{
				this.RenderBacking( this.NextFrame );

				this.RenderNeedle( this.NextFrame, this.NextFrame.HighlightNeedleFrame, true );
				this.RenderNeedle( this.NextFrame, this.NextFrame.NeedleFrame, false );

				this.RenderScale( this.NextFrame );
			}

			// The dirty flag is cleared only after rendering, so a change raised during
			// preparation is lost until the next change marks the gauge dirty again.
			this.IsDirty = false;
			this.View.ArrangeComplete();
		}

		/// <summary>
		/// Progress is reset before the animator restarts, so that the new run starts from 0 and
		/// does not continue from where the previous one stopped.
		/// </summary>
		private void StartAnimation()
		{
			this._transitionProgress = 0.0;
			this.Animator.Stop();
			this.Animator.Start();
		}

		#endregion Layout

		#region Rendering

		private bool ShouldAnimate { get { return this.TransitionDuration > 0; } }

		private void RenderBacking( RadialGaugeFrame frame )
		{
			Rect viewport = this.Viewport;
			Path backingPath = this.View.GetBackingPath();
			BackingFrame backing = frame.BackingFrame;

			// The radius is half of the shorter viewport side, scaled by the multiplier. For
			// example, a 400 by 300 viewport with a multiplier of 0.9 gives a radius of 150 × 0.9
			// = 135.
			double radius = Math.Min( viewport.Width / 2, viewport.Height / 2 ) * frame.RadiusMultiplier;
			Point center = this.GetGaugeCenter();

			double centerX = center.X;
			double centerY = center.Y;
			PathGeometry pathGeometry = backing.GetPathGeometry( radius, centerX, centerY );
			backingPath.Data = pathGeometry;
			backingPath.Fill = backing.Brush;
			backingPath.Stroke = backing.Outline;
			backingPath.StrokeThickness = backing.StrokeThickness;
		}

		#endregion Rendering

		#endregion General

		#endregion Implementation
	}
}
