/*
 * Popup footer wrapping one toolbar, exposed through Toolbar; the footer takes its height from the
 * toolbar, and each resize lays the toolbar over the full footer area.
 */
using System.Windows;

namespace Infragistics
{
	public class CPPopupListFooterWithToolbar : CPPopupFooter
	{
		private CPToolbar _toolbar;

		public CPPopupListFooterWithToolbar(string contextId) : base(contextId)
		{
			_toolbar = new CPToolbar(ContextId);
			AddSubview(_toolbar);
		}

		public CPToolbar Toolbar
		{
			get
			{
				return _toolbar;
			}
		}

		public override double GetCalculatedHeight()
		{
			return _toolbar.GetCalculatedHeight();
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			MeasureView(_toolbar, 0, 0, w, h);
		}
	}
}
