using Infragistics.Win;
using System.Windows.Forms;
using CultureInfo = System.Globalization.CultureInfo;

namespace Infragistics.Win.UltraWinGanttView.Printing
{
	/// <summary>
	/// Provides UIElement for rendering legend key bar.
	///	</summary>
	public class GanttViewKeyBarUIElement : UIElement
	{
		/// <summary>
		/// This element only adds a solid border on all sides. It has no children and no layout of
		/// its own.
		/// </summary>
		internal GanttViewKeyBarUIElement(UIElement parent)
			: base(parent)
		{
		}

		#region Base Class Overrides

		/// <summary>
		/// Gets the border sides.
		/// </summary>
		public override Border3DSide BorderSides
		{
			get { return Border3DSide.All; }
		}

		/// <summary>
		/// Returns the border style for the element. Derived classes should override this to provide the border that should be drawn directly by this element.
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				return UIElementBorderStyle.Solid;
			}
		}

		#endregion
	}
}
