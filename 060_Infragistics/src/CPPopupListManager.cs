/*
 * Builds and sizes a popup that shows a list of CPPopupListItemBase entries in one or more
 * columns. ResolveContentView creates the CPPopupListView and hands it the items and the
 * focus-moved callback, so RegisterFocusCellMoved only takes effect if called before that.
 * CalculateContentSize measures every item and stores the width and height that GetContentWidth
 * and GetContentHeight report. UpdateItems swaps the list later and measures it again. The focus
 * handling registers the list view with the keyboard focus manager and makes it the active
 * element.
 */
using System;

namespace Infragistics
{
	public class CPPopupListManager : CPLocalPopupManager
	{
		private int _numberOfColumns;
		private CPList	_items;
		CPPopupHeader _header;
		CPPopupFooter _footer;
		double _contentHeight;
		double _contentWidth;

		private ObjectBlock _focusCellMoved;

		CPPopupListView _listView;
		private double _lw;
		private double _lh;

		/// <summary>
		/// A non-null title becomes a header, and x and y of -1 with no footer are passed to the
		/// full constructor.
		/// </summary>
		public CPPopupListManager (CPViewBase relativeView, CPViewBase captureView, bool forceBackgroundColor, ExecutionBlock dismiss, int numberOfColumns, CPList items, CPPopupPosition preferedLocation, bool supportsBackgroundView, string title, double contentHeight, double contentWidth) : this (relativeView, captureView, forceBackgroundColor, dismiss, numberOfColumns, items, preferedLocation, supportsBackgroundView, contentHeight, contentWidth, (title != null) ? new CPPopupHeader (relativeView.ContextId, title) : null, -1, -1, null)
		{
			
		}

		public CPPopupListManager (CPViewBase relativeView, CPViewBase captureView, bool forceBackgroundColor, ExecutionBlock dismiss, int numberOfColumns, CPList items, CPPopupPosition preferedLocation, bool supportsBackgroundView, double contentHeight, double contentWidth, CPPopupHeader header, double x, double y, CPPopupFooter footer) : base (relativeView, captureView, forceBackgroundColor, dismiss, preferedLocation, supportsBackgroundView, header, x, y, footer)
		{
			_contentHeight = contentHeight;
			_contentWidth = contentWidth;
			_numberOfColumns = numberOfColumns;
			_items = items;
			_header = header;
			_footer = footer;

			// check to see if we have a single item selected that uses check or radio buttons and if so
			// then turn on display of all selection indicators
			bool atLeastItemSelected = false;
			// Items are scanned only until the first one flagged to always show indicators. A
			// selected radial item found before that turns the flag on for every item, so all rows
			// show their radio state. Example: if A is selected and radial, both A and B get the
			// flag; if only B is selected but A already has the flag, the scan stops at A and
			// nothing changes.
			for (int n = 0; n < _items.Count; ++n) {
				var item = (CPPopupListItemBase)_items[n];
				if (item.AlwaysShowRadialSelectionIndicator) {
					// bail if we have explicitly set this to show the indicators
					// everywhere and not wait just for a single item to be selected
					break;
				}
				if (item.IsSelected && item.SelectionMode == CPPopupListItemSelectionMode.Radial) {
					atLeastItemSelected = true;
				}
			}

			if (atLeastItemSelected) {
				for (int n = 0; n < _items.Count; ++n) {
					((CPPopupListItemBase)_items[n]).AlwaysShowRadialSelectionIndicator = true;
				}
			}
		}

		public override  bool AcceptsInput
		{
			get {
				return false;
			}
		}

		public CPPopupListView ListView {
			get {
				return _listView;
			}
		}

		public bool CanOptionKeyClosePopup {  
			get;
			set;
		}

		public int NumberOfItems ()
		{
			return _items.Count;
		}
		protected override CPPopupContentContainerView CreateContentContainer ()
		{
			return new CPPopupListContainerView (ContextId);
		}

		public void RegisterFocusCellMoved (ObjectBlock focusCellMoved)
		{
			_focusCellMoved = focusCellMoved;
		}

		protected override CPViewBase ResolveContentView (CPPopupContainerView popup)
		{
			_listView = new CPPopupListView (ContextId, _numberOfColumns);
			_listView.SetScrollbarsAlwaysVisible (false, true);
			_listView.SetData (popup, _items);
			_listView.RegisterFocusCellMoved (_focusCellMoved);

			return _listView;
		}

		public void UpdateItems (CPList items)
		{
			_items = items;
			// Before the content view exists, only the list is stored; ResolveContentView picks it
			// up later.
			if ( _listView != null ) {
				CalculateContentSize ();
				_listView.ReplaceData (items);
				InvalidateBounds ();
				GivePopupKeyboardFocus ();
			}
		}

		void GivePopupKeyboardFocus ()
		{
			CPKeyboardEventManager.Manager (ContextId).GetCurrentFocusManager ().SetCurrentActiveElement (_listView, false);
		}

		protected override void CalculateContentSize ()
		{
			var measureLabel = new CPLabel (ContextId);
			var maxItemWidth = 0.0;
			var maxItemHeight = 0.0;
			// The measuring label is attached only for the loop and is removed before the list
			// view is sized.
			_listView.AddSubview (measureLabel);

			double maxStretchWidth = 0;

			for (int n = 0, o = _items.Count; n < o; ++n) {
				var item = (CPPopupListItemBase) _items[n];
				item.CalculateSizeToFit (measureLabel);
				// actualWidth includes the widest non-stretch width seen so far, so a stretch item
				// is never narrower than earlier regular items.
				var actualWidth = Math.Max (maxItemWidth, item.CalculatedWidth);
				if (item.ShouldStretch) {
					maxStretchWidth = Math.Max (maxStretchWidth, actualWidth);
				} else {
					maxItemWidth = Math.Max (maxItemWidth, actualWidth);
				}
				maxItemHeight =  Math.Max (maxItemHeight, item.CalculatedHeight);
			}

			if (maxItemHeight > 0) {
				_listView.RowHeight = maxItemHeight;
			}
			// With no measured width, a column is taken as wide as a row is high.
			if (maxItemWidth == 0) {
				maxItemWidth = _listView.RowHeight;
			}

			// Example: non-stretch widths 40 and 60 in 2 columns give 120; a later stretch item of
			// 100 then yields max(100, 120) = 120.
			_lw = Math.Max (maxStretchWidth, (int) (maxItemWidth * _numberOfColumns));
			_listView.RemoveSubview (measureLabel);
			_listView.CalculateSizeToFit ();
			_lh = (int) _listView.GetCalculatedHeight ();
		}

		protected override double GetContentHeight ()
		{
			// A content height of zero or less means no cap; otherwise the measured height is
			// clamped to it.
			if ( _contentHeight <= 0) {
				return _lh;
			}
			return Math.Min (_lh, _contentHeight);
		}

		protected override double GetContentWidth ()
		{
			// A positive content width replaces the measured width outright rather than capping
			// it.
			if ( _contentWidth <= 0) {
				return _lw;
			}
			return _contentWidth;
		}

		public override void FocusManagerRegistered ()
		{
			base.FocusManagerRegistered ();
			FocusElements.Add (new FocusableElement (new CPWeakObject (_listView)));
			if ( FocusManager != null )
			{
				FocusManager.RegisterFocusableElements (FocusElements, PopupSectionId);
			}
			GivePopupKeyboardFocus ();
		}

		public override CPList GetSupportedKeyCommands ()
		{
			var supportedKeyCommands = base.GetSupportedKeyCommands();
			if (CanOptionKeyClosePopup) {
				supportedKeyCommands.Add (new CPKeyCommand (CPKeyCombo.Option,  new CPKeyboardCommandBlock (k => {
					ClosePopup (true);
				})));
			}
			return supportedKeyCommands;
		}
		public override void CleanUp ()
		{
			base.CleanUp ();
			if (_listView != null)
				_listView.Unload ();
		}
	}
}
