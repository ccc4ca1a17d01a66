/*
 * Implements a horizontal or vertical slider made of two track bars split at the thumb, the thumb
 * itself and an opaque backing under it. SizeChanged maps value to a thumb position. Pointer input
 * maps the other way: a press or drag moves the thumb centre, CalculateThumbValue turns that
 * centre into value and calls valueChanged, and the layout is then triggered again from that
 * value. Subviews are created in Setup rather than in the constructor, so methods that touch them
 * need Setup to have run first.
 */
using System;
using System.Linq;
namespace Infragistics
{
	public class CPSlider : CPInteractionView
	{
		private CPView _trackBarMin;
		private CPView _trackBarMax; 
		private CPView _thumb;
		private CPView _disabledThumb;
		private CPThemeColorSet _colorSet;
		public double minValue;
		public double maxValue;
		public double value;
		private double _thumbCenterX;
		private double _thumbCenterY;
		private double _trackStart;
		private double _trackSize;
		private double _thumbSize;
		private double _trackThickness;
		private bool _isOverThumb;
		public CancellableObjectBlock valueChanged;
		private bool _isVertical;
		public CPSlider(string contextId, bool isVertical) : base(contextId)
		{
			_isVertical = isVertical;
		}
		public override void Setup()
		{
			base.Setup();
			_colorSet = CurrentTheme.AccentColor;
			_thumbSize = NativeUIUtility.Utility().Densify(20);
			_trackThickness = NativeUIUtility.Utility().Densify(3);
			_isOverThumb = false;
			_trackBarMin = new CPView(base.ContextId);
			_trackBarMin.SetCornerRadius(_trackThickness / 2);
			_trackBarMin.SetBackgroundColor(CurrentTheme.AccentColor.Native);
			AddSubview(_trackBarMin);
			_trackBarMax = new CPView(base.ContextId);
			_trackBarMax.SetCornerRadius(_trackThickness / 2);
			_trackBarMax.SetBackgroundColor(CurrentTheme.ForegroundColorOverMainAtRest.Native);
			AddSubview(_trackBarMax);
			_disabledThumb = new CPView(base.ContextId);
			_disabledThumb.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			AddSubview(_disabledThumb);
			_thumb = new CPView(base.ContextId);
			UIUtility.SetAccessibilityName(_thumb, "sliderThumb");
			_thumb.SetBackgroundColor(CurrentTheme.AccentColor.Native);
			AddSubview(_thumb);
			CurrentTheme.ApplyLevel1Shadow(_thumb);
		}
		public void SetTrackBarNotSetColor(CPThemeColor color)
		{
			_trackBarMax.SetBackgroundColor(color.Native);
		}
		protected override bool HandlePointerDown(double x, double y, bool quietly)
		{
			UpdateThumbCenter(x, y);
			// A press anywhere jumps the thumb to that point and lets later moves drag it.
			_isOverThumb = true;
			return base.HandlePointerDown(x, y, quietly);
		}
		protected override bool HandlePointerMove(double x, double y)
		{
			if (IsMouseDown() && _isOverThumb) 
			{
				UpdateThumbCenter(x, y);
			}
			return true;
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			// length is the cross-axis size, used only to centre the thumb and track across the
			// slider.
			double length = _isVertical ? w : h;
			_thumb.SetCornerRadius(_thumbSize / 2);
			_disabledThumb.SetCornerRadius(_thumbSize / 2);
			double boundedValue = value;
			// Out-of-range values are clamped for drawing only; value itself is not changed.
			boundedValue = Math.Max(minValue, Math.Min(boundedValue, maxValue));
			if (_isVertical)
			{
				_thumbCenterX = length / 2;
				_trackStart = _thumbCenterX - _trackThickness / 2;
				_trackSize = h - _thumbSize;
				// Vertical sliders put maxValue at the top, so the distance is measured downward
				// from there.
				double normalizedDistFromTop = 1 - (boundedValue - minValue) / (maxValue - minValue);
				_thumbCenterY = (double)(_thumbSize / 2 + normalizedDistFromTop * _trackSize);
			}
			else
			{
				_thumbCenterY = length / 2;
				_trackStart = _thumbCenterY - _trackThickness / 2;
				_trackSize = w - _thumbSize;
				double normalizedDistFromLeft = (boundedValue - minValue) / (maxValue - minValue);
				// Example: w 220 and a 20-unit thumb give a 200-unit track, and value 25 in 0..100
				// puts the thumb centre at 10 + 0.25 * 200 = 60.
				_thumbCenterX = (double)(_thumbSize / 2 + normalizedDistFromLeft * _trackSize);
			}
			if (_isVertical)
			{
				// The max bar runs from the top down to the thumb and the min bar from the thumb
				// to the bottom, so the accent-colored part sits below the thumb.
				MeasureView(_trackBarMax, _trackStart , _thumbSize / 2, _trackThickness, _thumbCenterY - _thumbSize / 2, ResolveOpacity(1, true));
				MeasureView(_trackBarMin, _trackStart, _thumbCenterY, _trackThickness, _trackSize - _thumbCenterY + _thumbSize / 2, ResolveOpacity(1, true));
				MeasureView(_thumb, _thumbCenterX - _thumbSize / 2, _thumbCenterY - _thumbSize / 2, _thumbSize, _thumbSize, ResolveOpacity(1, true));
				// The backing is drawn at full opacity under the thumb, so the track does not show
				// through when the thumb's opacity is reduced.
				MeasureView(_disabledThumb, _thumbCenterX - _thumbSize / 2, _thumbCenterY - _thumbSize / 2, _thumbSize, _thumbSize, 1);
			}
			else
			{
				MeasureView(_trackBarMin, _thumbSize / 2, _trackStart , _thumbCenterX - _thumbSize / 2, _trackThickness, ResolveOpacity(1, true));
				MeasureView(_trackBarMax, _thumbCenterX, _trackStart, _trackSize - _thumbCenterX + _thumbSize / 2, _trackThickness, ResolveOpacity(1, true));
				MeasureView(_thumb, _thumbCenterX - _thumbSize / 2, _thumbCenterY - _thumbSize / 2, _thumbSize, _thumbSize, ResolveOpacity(1, true));
				MeasureView(_disabledThumb, _thumbCenterX - _thumbSize / 2, _thumbCenterY - _thumbSize / 2, _thumbSize, _thumbSize, 1);
			}
		}
		protected override void UpdateInteractionStates(bool over, bool mouseDown)
		{
			base.UpdateInteractionStates(over, mouseDown);
			// Pressed and hover colors are blended over the base accent color at the theme's
			// opacities.
			if (mouseDown)
			{
				_thumb.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CalcluateColorOverColorWithAlpha(_colorSet.Pressed.Color, _colorSet.Color, _colorSet.PressedOpacity)));
			}
			else if (over)
			{
				_thumb.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CalcluateColorOverColorWithAlpha(_colorSet.Hover.Color, _colorSet.Color, _colorSet.HoverOpacity)));
			}
			else
			{
				_thumb.SetBackgroundColor(_colorSet.Native);
			}
		}
		private void UpdateThumbCenter(double x, double y)
		{
			if (_isVertical)
			{
				// The centre is clamped to the track ends, half a thumb in from each edge, which
				// keeps value between minValue and maxValue.
				_thumbCenterY = Math.Min(Math.Max(y, _thumbSize / 2), _thumbSize / 2 + _trackSize);
			}
			else
			{
				_thumbCenterX = Math.Min(Math.Max(x, _thumbSize / 2), _thumbSize / 2 + _trackSize);
			}
			CalculateThumbValue();
			TriggerSizeChanged();
		}
		private void CalculateThumbValue()
		{
			float normalizedValue = 0;
			if (_isVertical)
			{
				// Example: a track of 200, a thumb of 20 and a centre at x 60 give (60 - 10) / 200
				// = 0.25, so a 0..100 range yields value 25; in vertical mode the fraction is
				// inverted.
				normalizedValue = 1 - (float)(_thumbCenterY - _thumbSize / 2) / (float)_trackSize;
			}
			else
			{
				normalizedValue = (float)(_thumbCenterX - _thumbSize / 2) / (float)_trackSize;
			}
			value = normalizedValue * (maxValue - minValue) + minValue;
			if (valueChanged != null)
			{
				valueChanged(value);
			}
		}
	}
}
