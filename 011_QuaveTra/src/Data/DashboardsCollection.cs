/*
 * Holds dashboard metadata entries in a BindingList, which raises change events for bound
 * controls.
 */
namespace QuaveTra.Data;
using System.ComponentModel;
using System.Windows;

public class DashboardsCollection
{

    public BindingList<DashboardExtraInfo> DashboardFiles { get; set; }

    public DashboardsCollection()
    {
        DashboardFiles = new BindingList<DashboardExtraInfo>();
    }

}
