/*
 * A DashboardContext subtype used by widget resource requests; both constructors simply pass to
 * the base.
 */
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer
{
    public class ResourceContext : DashboardContext
    {
        public ResourceContext()
        {
        }

        public ResourceContext(Dictionary<string, object> json)
            : base(json)
        {
        }
    }
}
