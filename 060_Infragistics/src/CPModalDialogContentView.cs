/*
 * Holds one content view and lays it out at the top-left, full width, using the height the popup
 * manager stores in ContentHeight rather than its own height.
 */
namespace Infragistics
{
	public class CPModalDialogContentView : CPView
	{
		CPViewBase _content;
        public double ContentHeight;

		public CPModalDialogContentView(string contextid)
            :
            base(contextid)
		{

		}

		public void SetContent(CPViewBase content)
		{
			_content = content;

			AddSubview(_content);
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

            if (_content != null)
			{
				MeasureView(_content, 0, 0, w, ContentHeight, 1);
			}
		}
	}
}
