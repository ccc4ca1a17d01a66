/*
 * Keeps a section's background color in a property and applies it to the view as soon as it is
 * set.
 */
using System.Windows.Media;

namespace Infragistics
{
	public class CPPopupSeciton : CPView
	{
		private Color _sectionBackgroundColor;

		public CPPopupSeciton (string contextid) : base(contextid)
		{}

		public Color SectionBackgroundColor {
			get {
				return _sectionBackgroundColor;
			}
			set {
				_sectionBackgroundColor = value;
				SetBackgroundColor (_sectionBackgroundColor);
			}
		}
	}
}
