/*
 * Builds a grid footer cell holding one link-style button, with a plus icon and the title, and an
 * optional divider line along its top. The constructor adds both views to ContentContainer. A
 * click passes the button to the stored callback. Resizing stretches the divider across the full
 * width, and center-area layout sizes the button to fit, centers it vertically, and also centers
 * it horizontally when it has no text or DisplayButtonInTheCenter is set.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{

    public class CPGridViewButtonFooterCell : CPGridViewItemCellBase
	{
		private CPIconLabelButton _button;
		private ObjectBlock _callback;
		private CPViewBase _separator;
		private double _separatorSize;


		// Methods
		public CPGridViewButtonFooterCell( string contextId, string title, ObjectBlock callback, string itemGuideStyle, string identifier ) : base( contextId, itemGuideStyle, identifier )
		{
			this.SetCornerRadius( 0 );
			this.SetBackgroundColor( CPTheme.CurrentTheme.MainBackgroundColor.Native );

			_separatorSize = CPTheme.CurrentTheme.BorderWidth1;

			this.SetCursor( CPCursors.Default );

			_callback = callback;

			_button = new CPIconLabelButton( this.ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.StandardLink );
			_button.AddClickHandler( ( x, y ) => { this.Clicked(); });
			_button.SetIcon( UIPathIcons.Icons().GetPlusIcon() );
			_button.SetText( title );
			UIUtility.SetAccessibilityName( _button, title );

			this.ContentContainer.AddSubview( _button );

			_separator = new CPViewBase( contextId );
			_separator.SetBackgroundColor( CPTheme.CurrentTheme.DividerColor.Native );
			// The divider starts hidden until HasSeparator is set to true.
			_separator.IsHidden = true;
			this.ContentContainer.AddSubview( _separator );
		}

		private void Clicked()
		{
			// With no callback, a click does nothing.
			if ( _callback != null )
			{
				_callback.Invoke( _button );
			}
		}

		protected override bool SupportsHighlightBackgroundView
		{
			get { return false; }
		}

		public override bool HasCenterContentArea
		{
			get { return true; }
		}

		protected override bool SupportsEdgePadding
		{
			get { return false; }
		}

		public bool HasSeparator
		{
			get { return _separator.IsHidden == false; }
			set { _separator.IsHidden = value == false; }
		}

		public bool DisplayButtonInTheCenter { get; set; }

		public void SetIcon( PathIcon icon )
		{
			_button.SetIcon( icon );
		}

		public override void SizeChanged( double w, double h )
		{
			base.SizeChanged( w, h );

			// The divider sits at the top-left, full width and one border thickness tall, and is
			// placed even while hidden.
			this.ContentContainer.MeasureView( _separator, 0, 0, w, _separatorSize, 1 );
		}

		protected override void LayoutCenterContentArea( double x, double w, double h, CPItemLayoutGuide guide )
		{
			base.LayoutCenterContentArea( x, w, h, guide );

			_button.CalculateSizeToFit();

			double bw = _button.GetCalculatedWidth();
			double bh = _button.GetCalculatedHeight();

			// For example, x=10, w=200, bw=40 gives x = 10 + 100 - 20 = 90.
			if ( _button.HasText == false || this.DisplayButtonInTheCenter )
			{
				// If we don't have text, we center our image
				x = x + ( w / 2 ) - ( bw / 2 );
			}

			// The width is capped at w, and y centers the button: h=44, bh=24 gives y=10.
			this.ContentContainer.MeasureView( _button, x, (h/2) - (bh/2), Math.Min( bw, w ), bh, 1 );
		}

	}

}
