/*
 * Separates a Toolbar model from its platform view. The model is set through Model, and the view
 * receives a container and per-item templates. It also measures strings, reports available width
 * and the default cell font, and is told of size changes and measure needs.
 */
using System;
using System.Windows;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// An interface that encapsulates the platform-specific behavior of the Toolbar.
	/// </summary>
	internal interface IToolbarView
	{
		Toolbar Model { get; set; }

		void OnInit();

        void OnContainerProvided(object container);

		void SetGridHeight();

		void OnTemplateProvided(object content, object index);

		void NotifySizeChanged(Size size);

		double MeasureString(string propertyName);

		FontInfo GetDefaultCellTextStyle();

		double GetAvailableWidth();

		/// <summary>
		/// The container is handed back through the callback, not returned, so it may not be ready
		/// when this call returns.
		/// </summary>
		void GetContainer(object target, System.Action<object> onContainer);

		object GetUIContext();

		void NeedsMeasure();
	}
}
