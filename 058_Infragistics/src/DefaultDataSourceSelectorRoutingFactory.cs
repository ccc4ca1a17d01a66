/*
 * Creates AddVisualizationRoutingHelper instances with UIServiceLocator.Instance, giving each one
 * the canAddDataSources flag fixed when the factory was constructed.
 */
using System;
using Infragistics.Reveal;

namespace Infragistics
{
    public class DefaultDataSourceSelectorRoutingFactory : IDataSourceSelectorRoutingFactory
    {
        private readonly bool canAddDataSources;

        public DefaultDataSourceSelectorRoutingFactory(bool canAddDataSources)
        {
            this.canAddDataSources = canAddDataSources;
        }

        public IDataSourceSelectorRouting Create(string contextId, IDataClientFactory dataClientFactory, Action<SelectedDataSourceItemInfo> callback,
            CPViewBase initialView)
        {
            return new AddVisualizationRoutingHelper(contextId, UIServiceLocator.Instance, canAddDataSources, dataClientFactory, callback, initialView);
        }
    }
}
