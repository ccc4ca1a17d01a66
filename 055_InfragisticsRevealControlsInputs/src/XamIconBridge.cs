/*
 * Translates built-in property reads and writes onto a XamIcon, keeping the icon's collection and
 * icon names on the bridge itself and turning them into graphic content through the shared
 * SvgIconRegistry. Geometry, size and SVG colour properties pass straight to the icon, while a
 * change to either name clears the icon's content and resolves it afresh from both current names.
 */
using System;

namespace Infragistics.Reveal.Controls.Inputs
{
	internal class XamIconBridge : NativeUIElementBridge
	{
		/// <summary>
		/// Starts as "default", so setting only an icon name already has a collection to look up
		/// in.
		/// </summary>
		private string _collectionName = "default";
		private string _iconName;
		/// <summary>
		/// The two names come from the bridge fields, not the target, so they give the last value
		/// set through this instance; the rest are read from the target cast to XamIcon, and
		/// unmatched properties go to the base bridge.
		/// </summary>
		public override object GetValue(object target, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.IconCollectionName:
					return _collectionName;
				case NativeUIBuiltInProperties.IconName:
					return _iconName;
				case NativeUIBuiltInProperties.IconViewBoxLeft:
					return ((XamIcon)target).ViewBoxLeft;
				case NativeUIBuiltInProperties.IconViewBoxTop:
					return ((XamIcon)target).ViewBoxTop;
				case NativeUIBuiltInProperties.IconViewBoxWidth:
					return ((XamIcon)target).ViewBoxWidth;
				case NativeUIBuiltInProperties.IconViewBoxHeight:
					return ((XamIcon)target).ViewBoxHeight;
				case NativeUIBuiltInProperties.IconWidth:
					return ((XamIcon)target).Width;
				case NativeUIBuiltInProperties.IconHeight:
					return ((XamIcon)target).Height;
				case NativeUIBuiltInProperties.SVGFillColors:
					return ((XamIcon)target).FillColors;
				case NativeUIBuiltInProperties.SVGStrokeColors:
					return ((XamIcon)target).StrokeColors;
				case NativeUIBuiltInProperties.SVGStrokeWidth:
					return ((XamIcon)target).StrokeWidth;
			}
			return base.GetValue(target, property);
		}
		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.IconCollectionName:
					_collectionName = (string)value;
					UpdateIcon(target as XamIcon, value);
					// Name changes return here and never reach base.SetValue; the other cases
					// break and then also pass the value on to the base bridge.
					return;
				case NativeUIBuiltInProperties.IconName:
					_iconName = (string)value;
					UpdateIcon(target as XamIcon, value);
					return;
				case NativeUIBuiltInProperties.IconViewBoxLeft:
					((XamIcon)target).ViewBoxLeft = (double)value;
					break;
				case NativeUIBuiltInProperties.IconViewBoxTop:
					((XamIcon)target).ViewBoxTop = (double)value;
					break;
				case NativeUIBuiltInProperties.IconViewBoxWidth:
					((XamIcon)target).ViewBoxWidth = (double)value;
					break;
				case NativeUIBuiltInProperties.IconViewBoxHeight:
					((XamIcon)target).ViewBoxHeight = (double)value;
					break;
				case NativeUIBuiltInProperties.IconWidth:
					((XamIcon)target).Width = (double)value;
					break;
				case NativeUIBuiltInProperties.IconHeight:
					((XamIcon)target).Height = (double)value;
					break;
				case NativeUIBuiltInProperties.SVGFillColors:
					((XamIcon)target).FillColors = (BrushCollection)value;
					break;
				case NativeUIBuiltInProperties.SVGStrokeColors:
					((XamIcon)target).StrokeColors = (BrushCollection)value;
					break;
				case NativeUIBuiltInProperties.SVGStrokeWidth:
					((XamIcon)target).StrokeWidth = (double)value;
					break;
			}
			base.SetValue(target, property, value);
		}
		/// <summary>
		/// The target must be a XamIcon, as the clearing below dereferences it; the lookup uses
		/// both fields, so when both names are set in turn, the second call sees the full pair.
		/// </summary>
		private void UpdateIcon(XamIcon icon, object value)
		{
			// Clearing first keeps a previous icon's graphic from surviving the switch; DataURL is
			// cleared here too.
			icon.SVG = null;
			icon.SVGPath = null;
			icon.SVGPaths = null;
			icon.DataURL = null;

			string s = SvgIconRegistry.Instance.GetSvgPathString(_collectionName, _iconName);
			if (s != null)
			{
				// A single string starting with "<svg" is treated as whole SVG markup; anything
				// else is taken as path data.
				if (s.StartsWith("<svg"))
				{
					icon.SVG = s;
				}
				else
				{
					icon.SVGPath = s;
				}
				return;
			}
			// Falls back to multiple paths, then a data URL; if every lookup returns null the icon
			// stays empty after the clearing above.
			string[] ss = SvgIconRegistry.Instance.GetSvgPathsString(_collectionName, _iconName);
			if (ss != null)
			{
				icon.SVGPaths = ss;
				return;
			}
			string url = SvgIconRegistry.Instance.GetDataURLString(_collectionName, _iconName);
			if (url != null)
			{
				icon.DataURL = url;
				return;
			}
		}

		public override object ExportVisualData(object target)
		{
			return ((XamIcon)target).ExportVisualModel();
		}
	}
}
