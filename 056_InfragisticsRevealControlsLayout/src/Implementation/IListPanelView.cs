/*
 * Separates a ListPanel model from its platform view. The model is assigned through Model, and the
 * view receives its container and a template for each item. The view also measures strings,
 * reports available width and the default cell font, and takes size and measure requests.
 */
using System.Windows;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// An interface that encapsulates the platform-specific behavior of the ListPanel.
	/// </summary>
	internal interface IListPanelView
	{
		ListPanel Model { get; set; }

		void OnInit();

        void OnContainerProvided(object container);

		void SetGridHeight();

		void OnTemplateProvided(object content, object index);

		void NotifySizeChanged(Size size);

		double MeasureString(string propertyName);

		FontInfo GetDefaultCellTextStyle();

		double GetAvailableWidth();

		/// <summary>
		/// The container arrives through the callback rather than as a return value, so callers
		/// cannot rely on having it when the call returns.
		/// </summary>
		void GetContainer(object target, System.Action<object> onContainer);

		object GetUIContext();

		void NeedsMeasure(double width, double height);
	}
}
