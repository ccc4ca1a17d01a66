/*
 * Lays out and draws the radial gauge's backing, needles and scale from three reusable frames, and
 * answers hit tests against the needles. ArrangeGauge drives each pass. When settings changed, it
 * swaps frames so the state now on screen becomes the start of a transition, and fills the target
 * frame through PrepareNeedle, PrepareScale and PrepareBacking. It then either starts the animator
 * and draws an interpolated frame, or draws the target directly. While an animation runs with no
 * new changes, a pass only interpolates and redraws. RenderNeedle also stores each needle's
 * rotated outline polygon, which the ContainsPoint methods later test.
 */
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Theming;
using Infragistics.Reveal.Windows.Chart;
using Infragistics.Reveal.Windows.Licensing;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;

namespace Infragistics.Reveal.Controls.Gauges
{
    public partial class XamRadialGauge : Control
    {
        /// <summary>
        /// Runs one layout pass; the frame swaps must happen before the Prepare calls, because
        /// those calls write into NextFrame (and sometimes PreviousFrame), and the rendering that
        /// follows reads whichever frame the swap left in place.
        /// </summary>
        internal void ArrangeGauge()
        {
            if ( !IsValid() )
                return;

            if ( IsDirty )
            {
                if ( Animating )
                {
                    // Synchronize animation with current target values.
                    if ( Animator.NeedsFlush )
                        Animator.Flush();

                    // The interpolated frame becomes the new start, so a transition interrupted
                    // midway continues from where the gauge currently appears instead of jumping;
                    // the old start object is recycled as the interpolation output.
                    RadialGaugeFrame temp = PreviousFrame;
                    PreviousFrame = CurrentFrame;
                    CurrentFrame = temp;
                }
                else
                {
                    // With no animation running, the last target is what is on screen, so it
                    // becomes the start, and the old start object is reused as the next target to
                    // be overwritten.
                    RadialGaugeFrame temp = PreviousFrame;
                    PreviousFrame = NextFrame;
                    NextFrame = temp;
                }
            }
            else if ( Animating )
            {
                // Not dirty but animating: just advance the on-screen frame along the existing
                // transition without preparing anything new.
                CurrentFrame.Interpolate( TransitionProgress, PreviousFrame, NextFrame );

                RenderBacking( CurrentFrame );
                RenderNeedle( CurrentFrame, CurrentFrame.HighlightNeedleFrame, true );
                RenderNeedle( CurrentFrame, CurrentFrame.NeedleFrame, false );
                RenderScale( CurrentFrame );
            }

            if ( IsDirty )
            {
                // A highlight needle that is just appearing gets its start pose set at the main
                // needle's value, so it animates out from the main needle toward HighlightValue.
                if ( _highlightNeedleState == HighlightState.HighlightShowing )
                {
                    _highlightNeedleState = HighlightState.HighlightShown;
                    var value = this.SanitizeScaleSettingToDefault(this.Value, 0);
                    PrepareNeedleFrame( value, PreviousFrame.HighlightNeedleFrame, false );
                }
                else if ( _highlightNeedleState == HighlightState.HighlightHiding )
                {
                    // When hiding with animation, the highlight needle's target is set back at the
                    // main value; the CompletingHide state keeps PrepareNeedle from overwriting
                    // that target with HighlightValue.
                    if ( TransitionDuration > 0 )
                    {
                        _highlightNeedleState = HighlightState.HighlightCompletingHide;
                        var value = SanitizeScaleSettingToDefault(this.Value, 0);
                        PrepareNeedleFrame( value, NextFrame.HighlightNeedleFrame, false );
                    }
                    else
                    {
                        HideHighlightNeedle();
                    }
                }

                // These fill NextFrame, which the swap above made the frame to overwrite.
                PrepareNeedle();
                PrepareScale();
                PrepareBacking();
            }

            // When changes are pending and TransitionDuration is positive, the animator restarts
            // and the first interpolated frame is drawn at once; otherwise the target frame is
            // drawn directly.
            if ( IsDirty && ShouldAnimate )
            {
                StartAnimation();

                CurrentFrame.Interpolate( TransitionProgress, PreviousFrame, NextFrame );

                RenderBacking( CurrentFrame );
                // The highlight needle is drawn before the main needle, so the shared underlay and
                // overlay cap paths end up with the main needle's geometry and brushes.
                RenderNeedle( CurrentFrame, CurrentFrame.HighlightNeedleFrame, true );
                RenderNeedle( CurrentFrame, CurrentFrame.NeedleFrame, false );
                RenderScale( CurrentFrame );
            }
            else if ( IsDirty )
            {
                RenderBacking( NextFrame );
                RenderNeedle( NextFrame, NextFrame.HighlightNeedleFrame, true );
                RenderNeedle( NextFrame, NextFrame.NeedleFrame, false );
                RenderScale( NextFrame );
            }

            // Cleared only after rendering, so the next pass only interpolates unless settings
            // change again.
            IsDirty = false;

            View.ArrangeComplete();
        }

        /// <summary>
        /// Resets progress to the transition start and restarts the animator, so a change arriving
        /// mid-transition begins a fresh full-length transition.
        /// </summary>
        private void StartAnimation()
        {
            _transitionProgress = 0;

            Animator.Stop();
            Animator.Start();
        }

        private bool ShouldAnimate
        {
            get { return TransitionDuration > 0; }
        }

        /// <summary>
        /// The radius is half the shorter viewport side scaled by the frame's multiplier; for a
        /// 400×300 viewport and a multiplier of 0.9, it is min(200, 150) × 0.9 = 135.
        /// </summary>
        private void RenderBacking( RadialGaugeFrame frame )
        {
            Rect viewport = Viewport;
            Path path = View.GetBackingPath();
            BackingFrame backingFrame = frame.BackingFrame;

            double radius = Math.Min( viewport.Width / 2, viewport.Height / 2 ) * frame.RadiusMultiplier;

            var point = GetGaugeCenter();
            double gaugeCenterX = point.X;
            double gaugeCenterY = point.Y;

            PathGeometry pathGeometry = backingFrame.GetPathGeometry( radius, gaugeCenterX, gaugeCenterY );
            path.Data = pathGeometry;
            path.Fill = backingFrame.Brush;
            path.Stroke = backingFrame.Outline;
            path.StrokeThickness = backingFrame.StrokeThickness;
        }

		/// <summary>
		/// Returns a <see cref="System.Boolean"/> indicating whether the specified point is contained by the XamRadialGauge needle.
		/// </summary>
		/// <param name="point">A <see cref="System.Windows.Point"/> to test against the needle.</param>
		/// <returns>true if the point is contained by the gauge needle; false otherwise.</returns>
		[TSSuppressWidgetMember]
		[DartSuppressWidgetMember]
		public bool NeedleContainsPoint( [Infragistics.Reveal.TreatAsPX]Point point )
		{
			return NeedleContainsPointHelper( point, false, false );
		}
		
		/// <summary>
		/// Returns a <see cref="System.Boolean"/> indicating whether the specified point is contained by the XamRadialGauge needle.
		/// </summary>
		/// <param name="point">A <see cref="System.Windows.Point"/> to test against the needle.</param>
		/// <param name="isFinger">Specifies whether finger touch support is enabled.</param>
		/// <returns>true if the point is contained by the gauge needle; false otherwise.</returns>
		[TSClientName( "needleContainsPoint" )]
        public bool NeedleContainsPoint([Infragistics.Reveal.TreatAsPX]Point point, bool isFinger)
		{
			return NeedleContainsPointHelper( point, isFinger, false );
		}

		/// <summary>
		/// Returns a <see cref="System.Boolean"/> indicating whether the specified point is contained by the XamRadialGauge Highlight needle.
		/// </summary>
		/// <param name="point">A <see cref="System.Windows.Point"/> to test against the needle.</param>
		/// <returns>true if the point is contained by the gauge needle; false otherwise.</returns>
		[TSSuppressWidgetMember]
		[DartSuppressWidgetMember]
        public bool HighlightNeedleContainsPoint( [Infragistics.Reveal.TreatAsPX]Point point )
		{
			return NeedleContainsPointHelper( point, false, true );
		}

		/// <summary>
		/// Returns a <see cref="System.Boolean"/> indicating whether the specified point is contained by the XamRadialGauge Highlight needle.
		/// </summary>
		/// <param name="point">A <see cref="System.Windows.Point"/> to test against the needle.</param>
		/// <param name="isFinger">Specifies whether finger touch support is enabled.</param>
		/// <returns>true if the point is contained by the gauge needle; false otherwise.</returns>
		[TSClientName( "highlightNeedleContainsPoint" )]
        public bool HighlightNeedleContainsPoint( [Infragistics.Reveal.TreatAsPX]Point point, bool isFinger )
		{
			return NeedleContainsPointHelper( point, isFinger, true );
		}

		/// <summary>
		/// All four public hit-test overloads route here, choosing the main or highlight polygon
		/// and the touch or plain variant.
		/// </summary>
		private bool NeedleContainsPointHelper( Point point, bool isFinger, bool isHighlight )
		{
			IList<Point> boundingPoints;
			IList<Point> touchBoundingPoints;
			if ( isHighlight )
			{
				boundingPoints = _highlightNeedleBoundingPoints;
				touchBoundingPoints = _highlightNeedleTouchBoundingPoints;
			}
			else
			{
				boundingPoints = _needleBoundingPoints;
				touchBoundingPoints = _needleTouchBoundingPoints;
			}

			// The lists are null until RenderNeedle has run for that needle, so a hit test before
			// the first render reports no hit.
			if ( boundingPoints == null )
				return false;

			// Both polygons are in viewport coordinates, already rotated by the needle angle, so
			// the point needs no transform.
			return Infragistics.Reveal.PolygonUtil.PolygonContainsPoint( isFinger ? touchBoundingPoints : boundingPoints, point );
		}

        /// <summary>
        /// Updates the needle path and the shared pivot cap paths from the frame, and rebuilds that
        /// needle's hit-test polygons from the same radius, center and angle.
        /// </summary>
        private void RenderNeedle( RadialGaugeFrame frame, RadialGaugeNeedleFrame needleFrame, bool isHighlightNeedle )
        {
            if ( isHighlightNeedle )
            {
                // While no highlight is in any state, nothing is drawn for the highlight needle
                // and its previous polygons are left as they are.
                if ( _highlightNeedleState == HighlightState.Neither )
                {
                    return;
                }
                // New lists are allocated on every render, so a hit test always reads a polygon
                // built from one complete render.
                _highlightNeedleBoundingPoints = new List<Point>();
                _highlightNeedleTouchBoundingPoints = new List<Point>();
            }
            else
            {
                _needleBoundingPoints = new List<Point>();
                _needleTouchBoundingPoints = new List<Point>();
            }

            var boundingPoints = isHighlightNeedle ? _highlightNeedleBoundingPoints : _needleBoundingPoints;
            var touchBoundingPoints = isHighlightNeedle ? _highlightNeedleTouchBoundingPoints : _needleTouchBoundingPoints;

            Rect viewport = Viewport;
            double angle = needleFrame.NeedleAngle;
            Brush needleBrush = needleFrame.NeedleBrush;
            Brush needleOutline = needleFrame.NeedleOutline;
            double needleStrokeThickness = needleFrame.NeedleStrokeThickness;
            Brush capBrush = needleFrame.CapBrush;
            Brush capOutline = needleFrame.CapOutline;
            double capStrokeThickness = needleFrame.CapStrokeThickness;

            Path needlePath = isHighlightNeedle ? View.GetHighlightNeedlePath() : View.GetNeedlePath();
            // The same underlay and overlay paths serve both needles, so each render call
            // overwrites the cap.
            Path underlayPath = View.GetUnderlayPath();
            Path overlayPath = View.GetOverlayPath();

            double radius = Math.Min( viewport.Width / 2, viewport.Height / 2 ) * frame.RadiusMultiplier;

            var point = GetGaugeCenter();
            double gaugeCenterX = point.X;
            double gaugeCenterY = point.Y;

            PathGeometry pathGeometry = needleFrame.GetPathGeometry( radius, gaugeCenterX, gaugeCenterY );
            // NeedleAngle is in radians (it also feeds Math.Cos and Math.Sin below), while
            // RotateTransform takes degrees; π/2 becomes 90.
            double angleDegrees = angle * 180 / Math.PI;
            needlePath.Data = pathGeometry;

            // The geometry is built unrotated and pointing along the positive x axis, and is
            // rotated around the gauge center by this transform.
            var renderTransformGroup = new TransformGroup();
            renderTransformGroup.Children.Add(
                new RotateTransform
                {
                    CenterX = gaugeCenterX,
                    CenterY = gaugeCenterY,
                    Angle = angleDegrees
                } );
            needlePath.RenderTransform = renderTransformGroup;

            needlePath.Fill = needleBrush;
            needlePath.Stroke = needleOutline;
            needlePath.StrokeThickness = needleStrokeThickness;
            // The cap geometry is built around the center without the rotation transform.
            underlayPath.Data = needleFrame.GetUnderlayPathGeometry( radius, gaugeCenterX, gaugeCenterY );
            overlayPath.Data = needleFrame.GetOverlayPathGeometry( radius, gaugeCenterX, gaugeCenterY );
            underlayPath.Fill = capBrush;
            underlayPath.Stroke = capOutline;
            underlayPath.StrokeThickness = capStrokeThickness;
            overlayPath.Fill = capBrush;
            overlayPath.Stroke = capOutline;
            overlayPath.StrokeThickness = capStrokeThickness;

            // The polygon is a rectangle running along the needle from the start extent to the end
            // extent, NeedleWidth wide, all scaled by the radius.
            var cosine = Math.Cos( angle );
            var sine = Math.Sin( angle );
            var halfNeedleWidth = needleFrame.NeedleWidth / 2;
            // Local corners before rotation; with radius 100, start extent −0.1, end extent 0.8
            // and width 0.1, A is (−10, 5), B (80, 5), C (80, −5) and D (−10, −5).
            Point pointA = new Point( needleFrame.NeedleStartExtent * radius, halfNeedleWidth * radius );
            Point pointB = new Point( needleFrame.NeedleEndExtent * radius, halfNeedleWidth * radius );
            Point pointC = new Point( needleFrame.NeedleEndExtent * radius, -halfNeedleWidth * radius );
            Point pointD = new Point( needleFrame.NeedleStartExtent * radius, -halfNeedleWidth * radius );
            // Standard 2D rotation, then translation to the center; at angle π/2, A (−10, 5) maps
            // to (centerX − 5, centerY − 10). With y pointing down, a positive angle turns
            // clockwise, matching the RotateTransform.
            pointA = new Point( pointA.X * cosine - pointA.Y * sine + gaugeCenterX, pointA.Y * cosine + pointA.X * sine + gaugeCenterY );
            pointB = new Point( pointB.X * cosine - pointB.Y * sine + gaugeCenterX, pointB.Y * cosine + pointB.X * sine + gaugeCenterY );
            pointC = new Point( pointC.X * cosine - pointC.Y * sine + gaugeCenterX, pointC.Y * cosine + pointC.X * sine + gaugeCenterY );
            pointD = new Point( pointD.X * cosine - pointD.Y * sine + gaugeCenterX, pointD.Y * cosine + pointD.X * sine + gaugeCenterY );
            boundingPoints.Add( pointA );
            boundingPoints.Add( pointB );
            boundingPoints.Add( pointC );
            boundingPoints.Add( pointD );

            //add the touchboundaries too
            halfNeedleWidth = needleFrame.NeedleWidth / 2 * radius;
            // Built from the same extents and scaled width as the polygon above, and stored
            // separately for the isFinger hit test.
            Point touchPointA = new Point( needleFrame.NeedleStartExtent * radius, halfNeedleWidth );
            Point touchPointB = new Point( needleFrame.NeedleEndExtent * radius, halfNeedleWidth );
            Point touchPointC = new Point( needleFrame.NeedleEndExtent * radius, -halfNeedleWidth );
            Point touchPointD = new Point( needleFrame.NeedleStartExtent * radius, -halfNeedleWidth );
            touchPointA = new Point( touchPointA.X * cosine - touchPointA.Y * sine + gaugeCenterX, touchPointA.Y * cosine + touchPointA.X * sine + gaugeCenterY );
            touchPointB = new Point( touchPointB.X * cosine - touchPointB.Y * sine + gaugeCenterX, touchPointB.Y * cosine + touchPointB.X * sine + gaugeCenterY );
            touchPointC = new Point( touchPointC.X * cosine - touchPointC.Y * sine + gaugeCenterX, touchPointC.Y * cosine + touchPointC.X * sine + gaugeCenterY );
            touchPointD = new Point( touchPointD.X * cosine - touchPointD.Y * sine + gaugeCenterX, touchPointD.Y * cosine + touchPointD.X * sine + gaugeCenterY );
            touchBoundingPoints.Add( touchPointA );
            touchBoundingPoints.Add( touchPointB );
            touchBoundingPoints.Add( touchPointC );
            touchBoundingPoints.Add( touchPointD );
        }

        /// <summary>
        /// CenterX and CenterY are fractions of the viewport, and NaN means centered; a viewport at
        /// left 10 and 400 wide with CenterX NaN gives x = 10 + 0.5 × 400 = 210.
        /// </summary>
        private Point GetGaugeCenter()
        {
            var viewport = Viewport;
            var centerX = double.IsNaN(CenterX) ? 0.5 : CenterX;
            var centerY = double.IsNaN(CenterY) ? 0.5 : CenterY;

            double gaugeCenterX = viewport.Left + centerX * viewport.Width;
            double gaugeCenterY = viewport.Top + centerY * viewport.Height;

            return new Point(gaugeCenterX, gaugeCenterY);
        }

        /// <summary>
        /// Only infinities are mapped to NaN; NaN passes through, so callers handle both as a
        /// single "unset" case.
        /// </summary>
        private double SanitizeNeedleSetting( double value )
        {
            if ( double.IsInfinity( value ) )
                return double.NaN;

            return value;
        }

        /// <summary>
        /// Writes the needle poses into NextFrame only; the highlight needle is included while it
        /// is shown, showing or hiding without animation.
        /// </summary>
        private void PrepareNeedle()
        {
            RadialGaugeFrame frame = NextFrame;

            // Copied here so that rendering and interpolation use the multiplier of the frame
            // being drawn, not the live property.
            frame.RadiusMultiplier = RadiusMultiplier;

            var viewport = Viewport;

            // CompletingHide counts as inactive, so the main needle stops fading and the highlight
            // target prepared in ArrangeGauge is kept.
            bool isHighlightNeedleActive = (_highlightNeedleState != HighlightState.Neither) && (_highlightNeedleState != HighlightState.HighlightCompletingHide);

            var modifiedValue = SanitizeScaleSettingToDefault(this.Value, 0);
            // While a highlight is active, the main needle is drawn with its brushes faded to
            // ActualHighlightValueOpacity.
            PrepareNeedleFrame( modifiedValue, frame.NeedleFrame, isHighlightNeedleActive );

            if ( isHighlightNeedleActive )
            {
                // HighlightValue only has infinities turned into NaN before scaling, unlike the
                // main value.
                var pointLevel = SanitizeNeedleSetting(this.HighlightValue);
                PrepareNeedleFrame( pointLevel, frame.HighlightNeedleFrame, false );
            }
        }

        /// <summary>
        /// Fills one needle frame from the gauge's needle properties and the scaled value, with a
        /// fresh preparer and parameter set on each call.
        /// </summary>
        private void PrepareNeedleFrame( double value, RadialGaugeNeedleFrame needleFrame, bool isHighlighting )
        {
            // The scaler maps the gauge value to the needle angle in radians that RenderNeedle
            // uses.
            double angle = Scaler.Scale( value );

            RadialGaugeNeedlePreparer preparer = new RadialGaugeNeedlePreparer();
            RadialGaugeNeedleParameters parameters = new RadialGaugeNeedleParameters();

            parameters.NeedleShape = NeedleShape;
            parameters.NeedleStrokeThickness = SanitizeNeedleSetting( NeedleStrokeThickness );

            Brush needleBrush = NeedleBrush;
            Brush needleOutline = NeedleOutline;
            
            // Only the needle shaft's fill and outline are faded; the cap brushes are passed
            // unchanged.
            if(isHighlighting)
            {
                needleBrush = BrushUtil.ModifyOpacity(needleBrush, this.ActualHighlightValueOpacity);
                needleOutline = BrushUtil.ModifyOpacity(needleOutline, this.ActualHighlightValueOpacity);
            }
            
            parameters.NeedleBrush = needleBrush;
            parameters.NeedleOutline = needleOutline;

            parameters.MinExtent = SanitizeNeedleSetting( NeedleStartExtent );
            parameters.MaxExtent = SanitizeNeedleSetting( NeedleEndExtent );
            parameters.BaseFeatureExtent = SanitizeNeedleSetting( NeedleBaseFeatureExtent );
            parameters.BaseFeatureWidth = SanitizeNeedleSetting( NeedleBaseFeatureWidthRatio );
            parameters.PointFeatureExtent = SanitizeNeedleSetting( NeedlePointFeatureExtent );
            parameters.PointFeatureWidth = SanitizeNeedleSetting( NeedlePointFeatureWidthRatio );
            parameters.CapWidth = SanitizeNeedleSetting( NeedlePivotWidthRatio );
            parameters.CapInnerWidth = SanitizeNeedleSetting( NeedlePivotInnerWidthRatio );
            parameters.CapFill = NeedlePivotBrush;
            parameters.CapOutline = NeedlePivotOutline;
            parameters.CapShape = NeedlePivotShape;
            parameters.CapStrokeThickness = SanitizeNeedleSetting( NeedlePivotStrokeThickness );
            parameters.MinWidth = SanitizeNeedleSetting( NeedleStartWidthRatio );
            parameters.MaxWidth = SanitizeNeedleSetting( NeedleEndWidthRatio );

            // The two stroke thicknesses fall back to their defaults when unset or infinite; the
            // other NaN parameters go to the preparer as they are.
            if ( double.IsNaN( parameters.NeedleStrokeThickness ) )
                parameters.NeedleStrokeThickness = NeedleStrokeThicknessDefaultValue;

            if ( double.IsNaN( parameters.CapStrokeThickness ) )
                parameters.CapStrokeThickness = NeedlePivotStrokeThicknessDefaultValue;

            preparer.Parameters = parameters;
            preparer.PrepareNeedle( needleFrame );
            // Assigned after PrepareNeedle, so the stored angle is the scaled value no matter what
            // preparation writes into the frame.
            needleFrame.NeedleAngle = angle;
        }

        /// <summary>
        /// Start state of a transition and one of the three frame objects that ArrangeGauge
        /// rotates.
        /// </summary>
        protected RadialGaugeFrame PreviousFrame { get; set; }

        /// <summary>
        /// Target state that the Prepare methods fill and that is drawn directly when there is no
        /// animation.
        /// </summary>
        protected RadialGaugeFrame NextFrame { get; set; }

        /// <summary>
        /// Interpolation output between PreviousFrame and NextFrame, drawn while animating.
        /// </summary>
        protected RadialGaugeFrame CurrentFrame { get; set; }
    }
}
