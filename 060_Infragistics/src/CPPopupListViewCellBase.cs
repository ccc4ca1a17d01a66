/*
 * Base cell for popup list items; it draws the item's selection state and handles clicks. SetItem
 * stores a non-retained item reference and configures a shared border view and a check icon view
 * for the item's SelectionMode (Border, Icon, None or Radial). It then calls the ProcessItem hook
 * and lays the cell out again. SizeChanged, LayoutIcon and LayoutRightContentArea position those
 * views. HandleClick updates selection across the data source, runs the item's Action, then either
 * closes the popup or refreshes every visible cell so their selection marks stay in step.
 */
using System;
using System.Windows.Media;

namespace Infragistics
{
	public class CPPopupListViewCellBase : CPGridViewItemIconCell
	{
		[Weak]
		CPPopupListItemBase _item; // not retained
		public string PopupId { get; set; }
		[Weak]
		public CPPopupContainerView Popup;
		PathIconView _selectedCheckView;

		CPView _selectedBorderView;

		/// <summary>
		/// Set in SizeChanged to the shorter side less a 10% margin on each side.
		/// </summary>
		protected double SelectionBoxBaseSize;

		private int _selectedBorderWidth;
		private Color _selectedBorderColor;
		/// <summary>
		/// True while the border view is set up as the round background of Icon mode, so SetItem
		/// restyles it only when the mode switches.
		/// </summary>
		private bool _isIconSelection;

		public CPPopupListViewCellBase (string contextId, string identifier) : this (contextId, ThemeManager.Theme (contextId).PopupListSizingGuide.Name, identifier) {}
		public CPPopupListViewCellBase (string contextId, string itemGuideStyle, string identifier) : base(contextId, itemGuideStyle, identifier)
		{
			SetCornerRadius (0.0);
			_selectedBorderView = new CPView (ContextId);
			_selectedBorderView.SetBorderWidth (CurrentTheme.BorderWidth1);
			_selectedBorderView.SetBorderColor (CurrentTheme.AccentColor.Native);
			_selectedBorderView.IsHidden = true;
			_selectedBorderView.ShouldSteaFocusFromTextEditors = false;
			AddSubview (_selectedBorderView);
			// The theme's border width and color are saved so Border mode can restore them after
			// Icon mode has cleared them.
			_selectedBorderWidth = _selectedBorderView.GetBorderWidth ();
			_selectedBorderColor = _selectedBorderView.GetBorderColor ();

			_selectedCheckView = new PathIconView (ContextId);
			_selectedCheckView.SetIcon (UIPathIcons.Icons ().GetCheckedIcon (ContextId));
			_selectedCheckView.OutlineOnly = false;
			_selectedCheckView.IconColor = CurrentTheme.CheckedColor.Native;
			_selectedCheckView.IsHidden = true;
			_selectedCheckView.ShouldSteaFocusFromTextEditors = false;
			AddSubview (_selectedCheckView);

			IconRestOpacity = RestOpacity;
		}

		public void CloseItemPopup (bool animate)
		{
			// The item's Popup is always hidden with animation; the animate flag applies only to
			// the popup closed by id.
			if (Popup != null) {
				Popup.Hide (true);
			}

			if (PopupId != null) {
				// generally this would take care of popping this popup
				CPPopupManager.Manager (ContextId).ClosePopup (PopupId, animate);
			}
		}

		protected override string PendoSuffix 
		{
			get {
				return "_ovflwItem";
			}
		}

		/// <summary>
		/// The value is saved as well as applied, so a switch back from Icon mode reuses it.
		/// </summary>
		public void SetSelectedBorderWidth (int width) {
			_selectedBorderWidth = width;
			_selectedBorderView.SetBorderWidth (width);
		}

		public void SetSelectedBorderColor (Color color) {
			_selectedBorderColor = color;
			_selectedBorderView.SetBorderColor (color);
		}

		/// <summary>
		/// Reads from the item without a null check, so the cell must have had SetItem called
		/// first.
		/// </summary>
		public bool SupportsDrillDown {
			get {
				return _item.DoesItemSupportsDrillDown;
			}
		}

		protected virtual bool SupportsSelectedView {
			get {
				// Either the cell's HideSelectedView or the item's NeverShowSelectedView turns
				// selection drawing off; with no item, only the cell flag counts.
				return !HideSelectedView && (_item == null || !_item.NeverShowSelectedView);
			}
		}

		public bool HideSelectedView { get; set; }

		public CPPopupListItemBase PopupItem {
			get {
				return _item;
			}
		}

		public override void InvalidateData ()
		{
			SetItem (_item);
		}
		public virtual void SetItem (CPPopupListItemBase item)
		{
			_item = item;
			// item must not be null here; InvalidateData applies the stored item again, so it
			// needs an earlier SetItem.
			ShouldSteaFocusFromTextEditors = _item.ShouldSteaFocusFromTextEditors;
			if (SupportsSelectedView) {
				if (_item.SelectionMode == CPPopupListItemSelectionMode.Border) {
					if (_isIconSelection) {
						_isIconSelection = false;
						_selectedBorderView.SetBorderWidth (_selectedBorderWidth);
						_selectedBorderView.SetBorderColor (_selectedBorderColor);
						_selectedBorderView.SetBackgroundColor (NativeColorUtility.ConvertIntToNativeColor (ColorUtility.TransparentColor));
					} 
					_selectedBorderView.IsHidden = !_item.IsSelected;
				}
				else if (_item.SelectionMode == CPPopupListItemSelectionMode.Icon) {
					if (!_isIconSelection) {
						_isIconSelection = true;
						_selectedBorderView.SetBorderWidth (0);
						_selectedBorderView.SetBorderColor (NativeColorUtility.ConvertIntToNativeColor (ColorUtility.TransparentColor));
						_selectedBorderView.SetBackgroundColor (CurrentTheme.DefaultInteractionColorSet.Native);
					}
					_selectedBorderView.IsHidden = !_item.IsSelected;
				} else if (_item.SelectionMode == CPPopupListItemSelectionMode.None) {
					_selectedBorderView.IsHidden = true;
					_selectedCheckView.IsHidden = true;
				} else if (item.AlwaysShowRadialSelectionIndicator) {
					var checkedPathIcon = _item.AllowMultipleSelection ? UIPathIcons.Icons ().GetSelectedIcon (ContextId) : UIPathIcons.Icons ().GetCheckedIcon (ContextId);
					var unCheckedPathIcon = _item.AllowMultipleSelection ? UIPathIcons.Icons ().GetUnselectedIcon (ContextId) : UIPathIcons.Icons ().GetUncheckedIcon (ContextId);
					_selectedCheckView.SetIcon (item.IsSelected ? checkedPathIcon : unCheckedPathIcon);
					_selectedCheckView.IconColor = item.IsSelected ? CurrentTheme.CheckedColor.Native : CurrentTheme.UncheckedColor.Native;
					_selectedCheckView.IsHidden = false;

					_selectedCheckView.Render (false);
					if (item.IsSelected) {
						UIUtility.SetAccessibilityName (_selectedCheckView, "icon_checked");
					} else {
						UIUtility.SetAccessibilityName (_selectedCheckView, "icon_unchecked");
					}
				} else {
					_selectedCheckView.IsHidden =  !_item.IsSelected;
				}
			} else if (_selectedCheckView != null) {
				_selectedCheckView.IsHidden = true;
				_selectedBorderView.IsHidden = true;
			}
			// Subclasses fill their own content in ProcessItem, then the layout is redone at the
			// current size.
			ProcessItem (item);
			SizeChanged (CurrentWidth, CurrentHeight);
		}

		public override void SizeChanged (double w, double h)
		{
			if (HasTextArea) {
				base.SizeChanged (w, h);
			} else {
				// do this directly
				var buttonGuide = SizingGuide.ButtonGuide;
				var iconSize = buttonGuide.IconSize;
				var view = ResolveIconView ();
				if (view != null) {
					ContentContainer.MeasureView (view, (w - iconSize)/2.0, (h - iconSize)/2.0, iconSize, iconSize, ResolveOpacity (RestOpacity, true));
				}
			}

			// selection stuff
			if (SupportsSelectedView) {
				// Example: w = 200 and h = 40 give minSize 40, buffer 4 and SelectionBoxBaseSize
				// 32. In Border mode the border spans (4, 4, 192, 32); in other modes it covers
				// the full cell.
				var minSize = (int) Math.Min (w, h);
				int buffer = (int)(minSize * 0.1);
				SelectionBoxBaseSize = minSize - (buffer * 2);
				if (_item != null && _item.SelectionMode == CPPopupListItemSelectionMode.Border) {
					MeasureSelectedView (buffer, buffer, w - (buffer * 2), h - (buffer * 2), CurrentTheme.ItemCornerRadius);
				} else {
					MeasureSelectedView (0, 0, w, h, CurrentTheme.ItemCornerRadius);
				}
			}
		}

		protected virtual void MeasureSelectedView (double x, double y, double w, double h, int cornerRadius)
		{
			// Only Border mode sizes the border view here; Icon mode places it in LayoutIcon
			// instead.
			if (_item != null && _item.SelectionMode == CPPopupListItemSelectionMode.Border) {
				_selectedBorderView.SetCornerRadius (cornerRadius);
				MeasureView (_selectedBorderView, x, y, w, h);
			}
		}

		protected override  bool  LayoutIcon (CPViewBase view, int supportedIndex, int index, double x, CPItemLayoutGuide guide)
		{

			if (base.LayoutIcon (view, supportedIndex, index, x, guide))
			{
				// special case where the seleced look is a lollipop like background view
				// behind selected icon
				if (_item != null && _item.SelectionMode == CPPopupListItemSelectionMode.Icon) {
					var size = ResolveButtonGuide (guide).Size;
					_selectedBorderView.SetCornerRadius (size / 2.0);
					MeasureView (_selectedBorderView, x, CurrentHeight / 2.0 - size / 2.0, size, size, ResolveOpacity (IconRestOpacity, true));
				}
				return true;
			}
			return false;
		}

		protected override double RightEdgePadding {
			get {
				return LeftEdgePadding; // same as left
			}
		}

		public override  bool HasRightContent {
			get {
				// Right content exists only for radial items that always show indicators, which is
				// where LayoutRightContentArea places the check view.
				return SupportsSelectedView && _item != null && _item.AlwaysShowRadialSelectionIndicator && _item.SelectionMode == CPPopupListItemSelectionMode.Radial;
			}
		}

		protected override void LayoutRightContentArea (int index, double x, CPItemLayoutGuide guide)
		{
			base.LayoutRightContentArea (index, x, guide);
			LayoutIcon (_selectedCheckView, 0, index, x, guide);
		}


		protected virtual void ProcessItem (CPPopupListItemBase item)
		{
		}

		public object CellTag {
			get {
				return _item.Tag;
			}
		}

		protected override void HandleClick (double x, double y)
		{
			base.HandleClick (x, y);
			var allowMultipleSelection = _item != null && _item.AllowMultipleSelection;
			var hideSelectedView = _item != null && _item.NeverShowSelectedView;
			// In single-selection mode, other items that share this item's SelectionGroup are
			// deselected first; with no item, every entry is deselected.
			if (GridView != null && !allowMultipleSelection && !hideSelectedView) {
				// un select everything first
				var ds = GridView.GetDataSource ();
				if (ds != null) {
					var data = ds.Data;
					for (int n = 0; n < data.Count; ++n) {
						var dataItem = (CPPopupListItemBase) data [n];
						if (_item == null || (dataItem != _item && CPStringUtility.AreStringsEqual (dataItem.SelectionGroup, _item.SelectionGroup))) {
							dataItem.IsSelected = false;
						}
					}
				}
			}

			if (_item != null) {
				if (!hideSelectedView) {
					// Multiple selection toggles this cell and redraws it at once. Single
					// selection only sets the flag, and the other cells are redrawn below if the
					// popup stays open.
					if (allowMultipleSelection) {
						// invert current state
						_item.IsSelected = !_item.IsSelected;
						SetItem (_item);
					} else {
						_item.IsSelected = true;
					}
				}
				// The action receives either the cell itself or the item's tag; returning true
				// closes the popup.
				var item = _item.ReturnCellInCallback ? (object) this : _item.Tag;
				if (_item.Action != null && _item.Action (item)) {
					CloseItemPopup (true);
				} else {
					// if we didn't close the parent popup, we need tp refresh 
					// all the cell that could be affected by click on one item
					if (Popup != null && GridView != null) {
						var ds = GridView.GetDataSource ();
						if (ds != null && ds.Data != null) {
							var data = ds.Data;
							for (int n = 0; n < data.Count; ++n) {
								// Cells are looked up through the data source path, and rows with
								// no live cell are skipped.
								var cellPath = ds.ResolveCellPathForData (data [n]);
								var cell = (CPPopupListViewCellBase) GridView.CellAtPath (cellPath);
								if (cell != null) {
									cell.SetItem (cell.PopupItem);
								}
							}
						}
					}
				}
			}
		}

		protected override bool SupportsTooltips
		{
			get {
				return false;
			}
		}
	}
}
