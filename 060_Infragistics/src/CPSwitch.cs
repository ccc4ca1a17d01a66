/*
 * Draws a toggle as a thin rounded bar with a shadowed circle that sits at the bar's left end when
 * off and its right end when on. The child views are created in Setup, not in the constructor.
 * Clicks and the Return and Space keys flip the value through SetValue with animation and
 * notification; direct SetValue calls notify only when asked. The colours come from copies of the
 * on and off colour sets, and the circle is blended further for hover and press states.
 */
namespace Infragistics
{
	using System;
	using System.Windows.Input;

	public class CPSwitch : CPInteractionView
	{
		private bool _value;
		private CPView _circle;
		private CPView _bar;
		private ExecutionBoolBlock _valueChangedBlock;
		private double _circleSize;
		private double _barWidth;
		private double _barHeight;
		private CPThemeColorSet _onColor;
		private CPThemeColorSet _offColor;
		
		public CPSwitch(string contextId, ExecutionBoolBlock valueChanged) : base(contextId)
		{
			_valueChangedBlock = valueChanged;
			_circleSize = NativeUIUtility.Utility().Densify(24);
			_barWidth = CurrentTheme.SmallHitSize;
			_barHeight = NativeUIUtility.Utility().Densify(9);
		}
		public override void Setup()
		{
			// SetValue uses _bar and _circle, so it must not run before Setup has created them.
			base.Setup();
			
			_bar = new CPView(this.ContextId);
			this.AddSubview(_bar);
			_circle = new CPView(this.ContextId);
			this.AddSubview(_circle);
			CurrentTheme.ApplyLevel1Shadow(_circle);
			this.SetColors(CurrentTheme.AccentColor, new CPThemeColorSet(CurrentTheme.ForegroundColorOverMainAtDisabled.Color));
			// _value starts false, so passing true makes the change branch run and apply the
			// colours and layout; passing false here would do nothing.
			this.SetValue(true, false);
		}
		public void SetColors(CPThemeColorSet onColor, CPThemeColorSet offColor)
		{
			// New colour sets show only on the next value change or interaction-state update;
			// nothing is recoloured here.
			_onColor = onColor.Copy();
			_offColor = offColor.Copy();
		}
		public bool Value => _value;
		
		public void SetValue(bool value, bool animate)
		{
			this.SetValue(value, animate, false);
		}
		public void SetValue(bool value, bool animate, bool notify)
		{
			// Setting the current value does nothing: no notification, relayout or recolouring.
			if (value != _value)
			{
				_value = value;
				if (notify && _valueChangedBlock != null)
				{
					_valueChangedBlock(value);
				}
				if (animate)
				{
					this.Animate(CurrentTheme.AnimationDuration, delegate() {
						this.TriggerSizeChanged();
					});
				}
				else
				{
					this.TriggerSizeChanged();
				}
				var colorSet = _value? _onColor : _offColor;
				_bar.SetBackgroundColor(colorSet.Native);
				_circle.SetBackgroundColor(colorSet.Native);
				
				UIUtility.SetAccessibilityName(this, "switch_", NativeStringUtility.ToString(_value).ToLower());
			}
		}
		protected override void UpdateInteractionStates(bool over, bool mouseDown)
		{
			base.UpdateInteractionStates(over, mouseDown);
			var colorSet = _value? _onColor : _offColor;
			// Pressing takes priority over hovering. The pressed colour is blended over the base
			// colour at PressedOpacity. Only the circle is tinted; the bar keeps the base colour.
			if (mouseDown)
			{
				_circle.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CalcluateColorOverColorWithAlpha(colorSet.Pressed.Color, colorSet.Color, colorSet.PressedOpacity)));
			}
			else if (over)
			{
				_circle.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CalcluateColorOverColorWithAlpha(colorSet.Hover.Color, colorSet.Color, colorSet.HoverOpacity)));
			}
			else
			{
				_circle.SetBackgroundColor(colorSet.Native);
			}
		}
		
		public override CPList GetSupportedKeyCommands()
		{
			var result = base.GetSupportedKeyCommands();
			result.Add(new CPKeyCommand(new CPKeyCombo(Key.Return), delegate(CPKeyCombo k) {
				this.TriggerClick();
			}));
			result.Add(new CPKeyCommand(new CPKeyCombo(Key.Space), delegate(CPKeyCombo k) {
				this.TriggerClick();
			}));
			return result;
		}
		protected override void HandleClick(double x, double y)
		{
			base.HandleClick(x, y);
			// User toggles always animate and notify.
			this.SetValue(!_value, true, true);
		}
		public override double GetCalculatedWidth()
		{
			return _barWidth;
		}
		public override double GetCalculatedHeight()
		{
			return _barWidth;
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			
			_circle.SetCornerRadius(_circleSize / 2);
			_bar.SetCornerRadius(_barHeight / 2);
			
			// The bar is centred. Example: w = 48, a 40-wide bar and a 24 circle give barX = 4,
			// and the circle sits at 4 when off and 4 + 40 - 24 = 20 when on.
			double barX = w / 2 - _barWidth / 2;
			this.MeasureView(_bar, barX, h / 2 - _barHeight / 2, _barWidth, _barHeight, this.ResolveOpacity(1.0, false));
			
			double circleX = _value ? (barX + _barWidth - _circleSize) : barX;
			this.MeasureView(_circle, circleX, h / 2 - _circleSize / 2, _circleSize, _circleSize, this.ResolveOpacity(1.0, false));
		}
	}
}
