/*
 * One call asking the host to close the current dashboard link.
 */
using System; using Infragistics;

using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics {
	public interface DashboardViewLinkingDelegate {
		// MARK: - Methods
		void CloseCurrentDashboardLink();
	}
}
