using System.Windows.Automation.Provider;
using System.Windows.Automation;
using System.Windows.Media.Effects;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;

namespace Infragistics
{
	// This is a the container view for the content area
	// It supports and implements the CPContentPopupDynamicSizingViewDelegate
	// which will pass the calls to the _contentView
	public class CPContentView : CPView, CPContentPopupDynamicSizingViewDelegate, CPPopupViewDelegate
	{
		CPView _containerView;
		bool _contentSupportsPopupDelegate;
		CPViewBase _contentView;
		CPViewBase _headerView;
		bool _hideHeader;
		/// <summary>
		/// Last popup container height; reported as this view's height when header and content
		/// measure to zero.
		/// </summary>
		double _ph;

		public CPContentView(string contextId) : base(contextId)
		{
		}

		public override bool ShouldSteaFocusFromTextEditors
		{
			get
			{
				return base.ShouldSteaFocusFromTextEditors;
			}
			set
			{
				// The container may not exist yet; EnsureContentContainer copies the setting when
				// it creates it.
				if (_containerView != null)
				{
					_containerView.ShouldSteaFocusFromTextEditors = value;
				}
				base.ShouldSteaFocusFromTextEditors = value;
			}
		}

		public void EnsureContentContainer()
		{
			if (_containerView == null)
			{
				_containerView = new CPView(ContextId);
				_containerView.ClipToBounds = true;
				_containerView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
				AddSubview(_containerView);
			}
		}

		protected CPView ContentContainer
		{
			get
			{
				EnsureContentContainer();
				return _containerView;
			}
		}

		/// <summary>
		/// Add a view to be displayed in the content area
		/// </summary>
		/// <param name="content"></param>
		public void AddContentView(CPViewBase content)
		{
			// Only one content view is kept; the previous one is removed from the container first.
			RemoveContent();
			_contentView = content;
			ContentContainer.AddSubview(_contentView);
			if (_contentView is CPPopupViewDelegate)
			{
				// The check is made once here, so the popup calls below forward only while this
				// content is attached.
				_contentSupportsPopupDelegate = true;
			}
		}

		/// <summary>
		/// Clears all views in the content area
		/// </summary>
		public void RemoveContent()
		{
			if (_contentView != null)
			{
				ContentContainer.RemoveSubview(_contentView);
				_contentView = null;
				_contentSupportsPopupDelegate = false;
			}
		}

		public void AddHeaderView(CPViewBase view)
		{
			RemoveHeader();
			_headerView = view;
			ContentContainer.AddSubview(view);
		}

		public void RemoveHeader()
		{
			if (_headerView != null)
			{
				ContentContainer.RemoveSubview(_headerView);
				_headerView = null;
			}
		}

		public override void SetCornerRadius(double cornerRadius)
		{
			EnsureContentContainer();
			_containerView.SetCornerRadius(cornerRadius);
		}
		
		public void SetContainerBackgroundColor(Color color)
		{
			EnsureContentContainer();
			_containerView.SetBackgroundColor(color);
		}

		/// <summary>
		/// Should the header be displayed when a view is shown in the content area.
		/// This is so that we do not have to create new views when one is already setup
		/// and then just hidden when displayed in the content area
		/// </summary>
		/// <param name="val"></param>
		public void SetHeaderHidden(bool val)
		{
			_hideHeader = val;
		}

		/// <summary>
		/// Handles the measuring and arranging of the sizes for each view displayed
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			EnsureContentContainer();
			MeasureView(_containerView, 0, 0, w, h);

			double top = 0;
			if (_headerView != null && _headerView.IsHidden == false)
			{
				_headerView.CalculateSizeToFit();
				double headerHeight = _headerView.GetCalculatedHeight();
				if (_hideHeader)
				{
					// A hidden header stays laid out but is placed just above the container's top
					// edge, where clipping hides it, so it need not be recreated.
					ContentContainer.MeasureView(_headerView, 0, -headerHeight, w, headerHeight);
				}
				else
				{
					ContentContainer.MeasureView(_headerView, 0, top, w, headerHeight);
					top += headerHeight;
					// The content gets the height left below the header.
					h -= headerHeight;
				}
			}

			if (_contentView != null)
			{
				_containerView.MeasureView(_contentView, 0, top, w, h);
			}
		}

		public override double GetCalculatedHeight()
		{
			double height = 0;
			// A hidden header does not count toward the height, matching the layout in
			// SizeChanged.
			if (_headerView != null && _headerView.IsHidden == false && _hideHeader == false)
			{
				_headerView.CalculateSizeToFit();
				height += _headerView.GetCalculatedHeight();
			}
			if (_contentView != null && _contentView.IsHidden == false)
			{
				_contentView.CalculateSizeToFit();
				height += _contentView.GetCalculatedHeight();
			}

			if (height == 0)
			{
				height = _ph;
			}
			return height;
		}

		public override double GetCalculatedWidth()
		{
			// The width comes only from the content; the header never widens the view.
			double width = 0;
			if (_contentView != null && _contentView.IsHidden == false)
			{
				_contentView.CalculateSizeToFit();
				width += _contentView.GetCalculatedWidth();
			}
			return width;
		}

		public CPPopupPosition ForcedPopupPosition
		{
			get {
				if (_contentView is CPContentPopupDynamicSizingViewDelegate)
				{
					return ((CPContentPopupDynamicSizingViewDelegate)_contentView).ForcedPopupPosition;
				}
				return CPPopupPosition.None;
			}
		}

		/// <summary>
		/// can the popup be full screen
		/// </summary>
		public bool CanContentPopupBeFullScreen()
		{
			if (_contentView is CPContentPopupDynamicSizingViewDelegate)
			{
				return ((CPContentPopupDynamicSizingViewDelegate)_contentView).CanContentPopupBeFullScreen();
			}
			return false;
		}

		/// <summary>
		/// The popup container's size has changed.
		/// </summary>
		/// <param name="w"></param>
		/// <param name="h"></param>
		public void ContentPopupContainerSizeChanged(double w, double h)
		{
			// Kept even when the content does not handle dynamic sizing, as the fallback height
			// for GetCalculatedHeight.
			_ph = h;
			if (_contentView is CPContentPopupDynamicSizingViewDelegate)
			{
				((CPContentPopupDynamicSizingViewDelegate)_contentView).ContentPopupContainerSizeChanged(w, h);
			}
		}

		public string PopupId
		{
			get
			{
				if (_contentSupportsPopupDelegate)
				{
					return ((CPPopupViewDelegate)_contentView).PopupId;
				}
				return null;
			}
			set
			{
				if (_contentSupportsPopupDelegate)
				{
					((CPPopupViewDelegate)_contentView).PopupId = value;
				}
			}
		}

		public void PopupFinishedShowing()
		{
			if (_contentSupportsPopupDelegate)
			{
				((CPPopupViewDelegate)_contentView).PopupFinishedShowing();
			}		
		}

		public void PopupClosing()
		{
			if (_contentSupportsPopupDelegate)
			{
				((CPPopupViewDelegate)_contentView).PopupClosing();
			}
		}

		public void CleanupAfterPopupCloses()
		{
			if (_contentSupportsPopupDelegate)
			{
				((CPPopupViewDelegate)_contentView).CleanupAfterPopupCloses();
			}
		}

	}
}
