using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Platform-specific side of a ToolPanel; the model calls these members to reach the native UI.
	/// </summary>
	internal interface IToolPanelView
	{
		/// <summary>
		/// Gets or sets the Control.
		/// </summary>
		ToolPanel Model { get; set; }

		void OnInit();

		/// <summary>
		/// Gets or sets the Container that presents the panel
		/// </summary>
		object Container { get; set; }

		/// <summary>
		/// Gets the wrapper of the panel contents.
		/// </summary>
		object Wrapper { get; }

		void OnContainerProvided(object container);

		void OnTemplateProvided(object content, object index);

		void NotifySizeChanged(Size size);

		double MeasureString(string propertyName);

		double MeasureString(string text, FontInfo font);

		FontInfo GetDefaultCellTextStyle();

		FontInfo GetDefaultSubtitleTextStyle();

		double GetAvailableWidth();

		/// <summary>
		/// The container is handed to the callback rather than returned, so it may arrive later.
		/// </summary>
		void GetContainer(object target, System.Action<object> onContainer);

		object GetUIContext();

		void NeedsMeasure();

		void OnOrientationChanged();

		void OnActionsChanged();

	}
}
