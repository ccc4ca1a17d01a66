/*
 * Supplies a SimpleDashboardHeaderView, built from the context id, as this header-and-filters
 * view's header and exposes it through a typed property.
 */
namespace Infragistics
{
    public class SimpleDashboardHeaderAndFiltersView : BaseDashboardHeaderAndFiltersView
    {
        public SimpleDashboardHeaderAndFiltersView(IDataClientFactory dataClientFactory, string contextId) : base(dataClientFactory, contextId) { }

        protected override BaseDashboardHeaderView LoadHeaderView()
        {
            return new SimpleDashboardHeaderView(ContextId);
        }

        /// <summary>
        /// The cast throws InvalidCastException if _headerView holds any other view type.
        /// </summary>
        public SimpleDashboardHeaderView Header => (SimpleDashboardHeaderView)_headerView;
    }
}
