/*
 * Turns an items source into a local data source limited to the named schema properties, and is
 * told when the content size changes.
 */
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal interface IExternalListPanel
	{
        IDataSource CreateLocalDataSource(object itemsSource, string[] schemaIncludedProperties);

        void OnContentSizeChanged();
    }
}
