/*
 * Delegate types for handlers of the asynchronous set-catalog and get-catalogs completion events,
 * each taking a sender and event arguments.
 */
namespace Infragistics.Olap.Mdx
{
    public delegate void SetCatalogAsyncCompletedHandler(object sender, Infragistics.Olap.Mdx.SetCatalogAsyncCompletedEventArgs e);
    
    public delegate void GetCatalogsAsyncCompletedHandler(object sender, Infragistics.Olap.Mdx.GetCatalogsAsyncCompletedEventArgs e);
}
