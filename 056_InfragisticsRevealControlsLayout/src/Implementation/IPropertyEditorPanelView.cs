/*
 * Declares the platform view a PropertyEditorPanel uses. The model is assigned through Model,
 * containers and templates are supplied, and text and available width are measured. Unlike the
 * list panel view, it also sets up a filter, and NeedsMeasure takes no size.
 */
using System.Windows;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal interface IPropertyEditorPanelView
	{
		PropertyEditorPanel Model { get; set; }

		void OnInit();

		void OnContainerProvided(object container);

		void SetupFilter();

		void SetGridHeight();

		void OnTemplateProvided(object content, object index);
		
		void NotifySizeChanged(Size size);

		double MeasureString(string propertyName);

		FontInfo GetDefaultCellTextStyle();

		double GetAvailableWidth();

		void GetContainer(object target, System.Action<object> onContainer);

		object GetUIContext();

		void NeedsMeasure();
	}
}
