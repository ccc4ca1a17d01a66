/*
 * Builds a local data source from an items source and receives notice of content size changes.
 */
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal interface IExternalToolPanel
	{
        IDataSource CreateLocalDataSource(object itemsSource);

		void OnContentSizeChanged();
	}
}
