/*
 * Builds a local data source from an items source and receives notice when the content size
 * changes.
 */
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal interface IExternalToolbar
	{
        IDataSource CreateLocalDataSource(object itemsSource);

		void OnContentSizeChanged();
	}
}
