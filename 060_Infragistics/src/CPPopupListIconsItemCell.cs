/*
 * Shows a row of path icons inside a popup list cell, ahead of the normal text area. SetItem reads
 * the icons and the vertical alignment from a CPPopupListIconsItem and grows a pool of
 * PathIconView subviews as needed. LayoutCenterContentArea places the visible icons left to right,
 * then hands the remaining x to the base layout.
 */
using System;

namespace Infragistics
{
	public class CPPopupListIconsItemCell : CPPopupListViewCellBase
	{
		private CPList _iconViews;
		private int _vAlign;

		public CPPopupListIconsItemCell (string contextId, string identifier) : base (contextId, identifier)
		{
			Disable ();
			IgnoreDisabledOpacity = true;
			SetBackgroundColor (CurrentTheme.ItemBackgroundColor.Native);
			_iconViews = new CPList ();
		}

		public override void SetItem (CPPopupListItemBase item)
		{
			base.SetItem (item);
			_vAlign = ((CPPopupListIconsItem) item).VerticalAlignment;
			CPList icons = ((CPPopupListIconsItem) item).Icons;
			var numberOfIcons = icons.Count;
			// The pool only grows: if a later item has fewer icons, the surplus views stay and are
			// hidden in the loop below.
			if (numberOfIcons > _iconViews.Count) {
				var extra = numberOfIcons - _iconViews.Count;
				for (int x = 0; x < extra; ++x) {
					var view = new PathIconView (ContextId);
					view.OutlineOnly = false;
					ContentContainer.AddSubview (view);
					_iconViews.Add (view);
				}
			}
			for (int n = 0; n < _iconViews.Count; ++n) {
				var view = (PathIconView) _iconViews[n];
				if (n < numberOfIcons) {
					view.SetIcon ((PathIcon) icons[n]);
					view.IsHidden = false;
				} else {
					view.IsHidden = true;
				}
			}
		}

		public override bool HasTextArea {
			get {
				return true;
			}
		}

		protected override void LayoutCenterContentArea (double x, double w, double h, CPItemLayoutGuide guide)
		{
			var padding = CurrentTheme.Padding3;
			var size = CurrentTheme.Padding20;
			var y = 0.0;
			if (_vAlign == CPPopupListIconsItem.IconAlignTop) {
				y = 0.0;
			} else if (_vAlign == CPPopupListIconsItem.IconAlignBottom) {
				// Example: if size is 20 and h is 40, y is 20 for bottom alignment and 10 when
				// centred.
				y = (h - size);
			} else {
				y = ((h / 2) - (size / 2));
			}
			for (int n = 0; n < _iconViews.Count; ++n) {
				var view = (PathIconView) _iconViews[n];
				if (!view.IsHidden) {
					ContentContainer.MeasureView (view, x, y, size, size, 1.0);
					// Hidden views take no room, so only shown icons advance x by size plus
					// padding.
					x = x + size + padding;
				}
			}
			base.LayoutCenterContentArea (x, w, h, guide);
		}
	}
}
