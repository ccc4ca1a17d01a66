using Infragistics;
using Reveal.Sdk.Text;

namespace Reveal.Sdk
{
    /// <summary>
    /// Defines the delegate for the <see cref="RevealView.DashboardSelected"/> event.
    /// </summary>
    /// <param name="dashboardId">
    ///     This argument contains the ID of the dashboard to open.
    /// </param>
    public delegate void DashboardSelectedCallback(string dashboardId);
}
