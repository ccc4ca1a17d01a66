/*
 * Extends the button bridge so that icon-related properties of a button are routed to the button's
 * Content instead of the button. For the eight icon name, view-box and size properties, a private
 * XamIconBridge does the reading and writing, and writes are then also passed on to the button
 * bridge's own SetValue.
 */
using Infragistics.Reveal.Controls;
using System.Windows;

namespace Infragistics.Reveal.Controls.Inputs
{
	internal class XamIconButtonBridge : XamButtonBridge
	{
        public override object GetTargetForBuildInProperty(object ele, NativeUIBuiltInProperties property)
        {
			switch (property)
			{
				case NativeUIBuiltInProperties.IconCollectionName:
				case NativeUIBuiltInProperties.IconName:
				case NativeUIBuiltInProperties.IconViewBoxLeft:
				case NativeUIBuiltInProperties.IconViewBoxTop:
				case NativeUIBuiltInProperties.IconViewBoxWidth:
				case NativeUIBuiltInProperties.IconViewBoxHeight:
				case NativeUIBuiltInProperties.IconWidth:
				case NativeUIBuiltInProperties.IconHeight:
					// Content is returned as is; the icon bridge later casts its target to
					// XamIcon, so Content is expected to be one.
					return ((XamButton)ele).Content;
				default:
					return base.GetTargetForBuildInProperty(ele, property);
			}
		}
		public override object GetTargetForProperty(UIElementPropertyId property, object target)
		{
			switch (property)
			{
				case UIElementPropertyId.Icon:
				case UIElementPropertyId.IconName:
				case UIElementPropertyId.IconCollectionName:
					return ((XamButton)target).Content;
				default:
					return base.GetTargetForProperty(property, target);
			}
		}
		/// <summary>
		/// One icon bridge per button bridge, so the icon and collection names it stores belong to
		/// this instance.
		/// </summary>
		private XamIconBridge _iconBridge = new XamIconBridge();

		public override object GetValue(object target, NativeUIBuiltInProperties property)
		{
			object v = null;
			switch (property)
			{
				case NativeUIBuiltInProperties.IconCollectionName:
				case NativeUIBuiltInProperties.IconName:
				case NativeUIBuiltInProperties.IconViewBoxLeft:
				case NativeUIBuiltInProperties.IconViewBoxTop:
				case NativeUIBuiltInProperties.IconViewBoxWidth:
				case NativeUIBuiltInProperties.IconViewBoxHeight:
				case NativeUIBuiltInProperties.IconWidth:
				case NativeUIBuiltInProperties.IconHeight:
					// Reads of these properties stop here and do not consult the base bridge.
					v = _iconBridge.GetValue(target, property);
					break;
				default:
					v = base.GetValue(target, property);
					break;
			}
			return v;
		}
		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.IconCollectionName:
				case NativeUIBuiltInProperties.IconName:
				case NativeUIBuiltInProperties.IconViewBoxLeft:
				case NativeUIBuiltInProperties.IconViewBoxTop:
				case NativeUIBuiltInProperties.IconViewBoxWidth:
				case NativeUIBuiltInProperties.IconViewBoxHeight:
				case NativeUIBuiltInProperties.IconWidth:
				case NativeUIBuiltInProperties.IconHeight:
					_iconBridge.SetValue(target, property, value);
					break;
			}
			// Runs for every property, icon ones included, after the icon bridge has handled them.
			base.SetValue(target, property, value);
		}
	}
}
