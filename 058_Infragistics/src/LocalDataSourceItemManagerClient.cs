/*
 * Implements IDataSourceItemManagerClient with a single call forwarded to IRevealBackend, passing
 * null and returning its task unchanged.
 */
using Infragistics.Reveal;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Infragistics
{
    public class LocalDataSourceItemManagerClient : IDataSourceItemManagerClient
    {
        private readonly IRevealBackend revealBackend;

        public LocalDataSourceItemManagerClient(IRevealBackend revealBackend)
        {
            this.revealBackend = revealBackend;
        }

        public Task<IEnumerable<DataSourceItemInfo>> GetDataSourceItemsAvailableForSelection()
        {
            return revealBackend.GetDataSourceItemsAvailableForSelection(null);
        }
    }
}
