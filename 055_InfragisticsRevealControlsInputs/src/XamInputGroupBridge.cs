/*
 * Adapts a XamInputGroup to the native UI bridge, sending value, type, alignment, spinner and
 * colour properties, every event, focus and selection to the group's first input while density,
 * appearance, base theme and disabled state stay on the group. Enum values are mapped case by case
 * between the native UI enums and the control enums. GetValue and SetValue cast their target to
 * whichever of the two the property belongs to, so the target passed must match the choice made by
 * GetTargetForBuildInProperty. Every redirect indexes Inputs[0], so the group needs at least one
 * input.
 */
using Infragistics.Reveal.Controls.Theming.Implementation;
using System.Linq;
using System.Windows;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Inputs
{
	internal class XamInputGroupBridge : NativeUIElementBridge, INativeUIInputBridge, INativeUIElementBridge
	{

		public override object GetTargetForBuildInEvent(object ele, NativeUIBuiltInEvents property)
		{
			// Ignores which event is asked for and always returns the first input.
			return (((XamInputGroup)ele).Inputs)[0];
		}

		/// <summary>
		/// Properties not listed, such as density, appearance, theme and IsDisabled, fall to the
		/// base bridge, which decides their target.
		/// </summary>
		public override object GetTargetForBuildInProperty(object ele, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.InputValue:
				case NativeUIBuiltInProperties.InputType:
				case NativeUIBuiltInProperties.InputAlign:
				case NativeUIBuiltInProperties.XamInputShowSpinner:
				case NativeUIBuiltInProperties.InputColor:
					return (((XamInputGroup)ele).Inputs)[0];
				default:
					return base.GetTargetForBuildInProperty(ele, property);
			}
		}
		/// <summary>
		/// A single slot: only one Changing handler and its component are kept, so a later
		/// AddHandler replaces the stored pair.
		/// </summary>
		private NativeUIInputChangingEventHandler _changingHandler;
		private object _changingHandlerTarget;
		public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
		{
            
			// Events other than Changing are ignored here; nothing is subscribed for them.
			if (ev == NativeUIBuiltInEvents.Changing)
			{
				((XamInput)target).Changing += XamInput_Changing;
				_changingHandler = (NativeUIInputChangingEventHandler)handler;
				_changingHandlerTarget = component;
			}
			
		}

		/// <summary>
		/// The native handler receives the stored component as sender and a newly created
		/// NativeUIInputChangingEventArgs, not the input or its InputChangeEventArgs.
		/// </summary>
		private void XamInput_Changing(object sender, InputChangeEventArgs args)
		{
			if(_changingHandler != null)
			{
				NativeUIInputChangingEventArgs a = new NativeUIInputChangingEventArgs();
				_changingHandler(_changingHandlerTarget, a);
			}
		}

		public override object GetValue(object target, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.InputValue:
					return ((XamInput)target).Value;
				case NativeUIBuiltInProperties.InputDensity:
					ControlDisplayDensity d = ((XamInputGroup)target).Density;
					// Defaults to Comfortable, so an unmatched density value is reported as
					// Comfortable.
					NativeUIDisplayDensity dd = NativeUIDisplayDensity.Comfortable;
					switch (d)
					{
						case ControlDisplayDensity.Comfortable:
							dd = NativeUIDisplayDensity.Comfortable;
							break;
						case ControlDisplayDensity.Cosy:
							dd = NativeUIDisplayDensity.Cosy;
							break;
						case ControlDisplayDensity.Compact:
							dd = NativeUIDisplayDensity.Compact;
							break;
						case ControlDisplayDensity.Condensed:
							dd = NativeUIDisplayDensity.Condensed;
							break;
					}
					return dd;
				case NativeUIBuiltInProperties.InputAppearance:
					InputGroupDisplayType dt = ((XamInputGroup)target).DisplayType;
					// Unmatched display types are reported as Border.
					NativeUIInputDisplayType ddt = NativeUIInputDisplayType.Border;
					switch (dt)
					{
						case InputGroupDisplayType.Line:
							ddt = NativeUIInputDisplayType.Line;
							break;
						case InputGroupDisplayType.Border:
							ddt = NativeUIInputDisplayType.Border;
							break;
						case InputGroupDisplayType.Box:
							ddt = NativeUIInputDisplayType.Box;
							break;
					}
					return ddt;

				case NativeUIBuiltInProperties.BaseTheme:
					return (((XamInputGroup)target).BaseTheme);

				case NativeUIBuiltInProperties.InputType:
					return ((XamInput)target).InputType;
				case NativeUIBuiltInProperties.InputAlign:
					HorizontalAlignment talign = ((XamInput)target).TextAlignment;
					switch (talign)
					{
						case HorizontalAlignment.Left:
							return NativeUIComponentHorizontalAlignment.Left;
						case HorizontalAlignment.Right:
							return NativeUIComponentHorizontalAlignment.Right;
						case HorizontalAlignment.Center:
							return NativeUIComponentHorizontalAlignment.Center;
						case HorizontalAlignment.Stretch:
							return NativeUIComponentHorizontalAlignment.Stretch;
					}
					// An alignment outside the four cases falls out of the switch and ends up
					// returning null.
					break;
				case NativeUIBuiltInProperties.XamInputShowSpinner:
					return ((XamInput)target).ShowSpinner;
				case NativeUIBuiltInProperties.IsDisabled:
					return ((XamInputGroup)target).IsDisabled;
				case NativeUIBuiltInProperties.InputColor:
					return ((XamInput)target).TextColor;
			}
			
			// Properties not handled above return null rather than deferring to base.GetValue.
			return null;
		}

		public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
		{
			// Unsubscribes and clears both fields whatever handler is passed, since only one is
			// ever stored.
			if (ev == NativeUIBuiltInEvents.Changing)
			{
				((XamInput)target).Changing -= XamInput_Changing;
				_changingHandler = null;
				_changingHandlerTarget = null;
			}
		}

		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			switch (property)
			{
				// Value and InputValue both write the first input's text, cast to string.
				case NativeUIBuiltInProperties.Value:
				case NativeUIBuiltInProperties.InputValue:
					((XamInput)target).Value = (string)value;
					break;
				case NativeUIBuiltInProperties.InputDensity:
					// An unrecognised density still assigns Comfortable to the group.
					ControlDisplayDensity d = ControlDisplayDensity.Comfortable;
					switch ((NativeUIDisplayDensity)value)
					{
						case NativeUIDisplayDensity.Comfortable:
							d = ControlDisplayDensity.Comfortable;
							break;
						case NativeUIDisplayDensity.Cosy:
							d = ControlDisplayDensity.Cosy;
							break;
						case NativeUIDisplayDensity.Compact:
							d = ControlDisplayDensity.Compact;
							break;
						case NativeUIDisplayDensity.Condensed:
							d = ControlDisplayDensity.Condensed;
							break;
					}
					((XamInputGroup)target).Density = d;
					break;
				case NativeUIBuiltInProperties.InputAppearance:
					NativeUIInputDisplayType t = (NativeUIInputDisplayType)value;
					InputGroupDisplayType td = InputGroupDisplayType.Border;
					switch (t)
					{
						case NativeUIInputDisplayType.Line:
							td = InputGroupDisplayType.Line;
							break;
						case NativeUIInputDisplayType.Border:
							td = InputGroupDisplayType.Border;
							break;
						case NativeUIInputDisplayType.Box:
							td = InputGroupDisplayType.Box;
							break;
					}
					((XamInputGroup)target).DisplayType = td;
					break;
				case NativeUIBuiltInProperties.BaseTheme:
					((XamInputGroup)target).BaseTheme = (BaseControlTheme)value;
					break;
				case NativeUIBuiltInProperties.InputType:
					// Only Text and Number change the input type, to "text" and "number"; other
					// values leave it as it was.
					switch ((NativeUIInputType)value)
					{
						case NativeUIInputType.Text:
							((XamInput)target).InputType = "text";
							break;
						case NativeUIInputType.Number:
							((XamInput)target).InputType = "number";
							break;
					}
					break;
				case NativeUIBuiltInProperties.InputAlign:
					switch ((NativeUIComponentHorizontalAlignment)value)
					{
						case NativeUIComponentHorizontalAlignment.Left:
							((XamInput)target).TextAlignment = HorizontalAlignment.Left;
							break;
						case NativeUIComponentHorizontalAlignment.Right:
							((XamInput)target).TextAlignment = HorizontalAlignment.Right;
							break;
						case NativeUIComponentHorizontalAlignment.Center:
							((XamInput)target).TextAlignment = HorizontalAlignment.Center;
							break;
						case NativeUIComponentHorizontalAlignment.Stretch:
							((XamInput)target).TextAlignment = HorizontalAlignment.Stretch;
							break;
					}
					break;
				case NativeUIBuiltInProperties.XamInputShowSpinner:
					((XamInput)target).ShowSpinner = (bool)value;
					break;
				// Disabled state is written to both the group and its first input so the two
				// agree; reading IsDisabled only looks at the group.
				case NativeUIBuiltInProperties.IsDisabled:
					{
						XamInputGroup g = (XamInputGroup)target;
						XamInput i = (XamInput)(g.Inputs)[0];

						g.IsDisabled = (bool)value;
						i.IsDisabled = (bool)value;
					}
					break;
				case NativeUIBuiltInProperties.InputColor:
					((XamInput)target).TextColor = (System.Windows.Media.Brush)value;
					break;
			}
		}

		/// <summary>
		/// Like Select and SetSelectionRange below, this acts on the first input, so the group
		/// itself never takes the focus or the selection.
		/// </summary>
		public override void Focus(object nativeElement)
		{
			((XamInput)(((XamInputGroup)nativeElement).Inputs)[0]).Implementation.Focus(false);
		}

		public void Select(object target)
		{
			((XamInput)(((XamInputGroup)target).Inputs)[0]).Select();
		}

		public void SetSelectionRange(object target, int selectionStart, int selectionEnd)
		{
			((XamInput)(((XamInputGroup)target).Inputs)[0]).SetSelectionRange(selectionStart, selectionEnd);
		}
	}
}
