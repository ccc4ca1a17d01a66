/*
 * A single callback asking the host to refresh the URL.
 */
using System; using Infragistics;namespace Infragistics {
		
	public interface DashboardViewNavigationDelegate {
		// MARK: - Methods

		void UpdateUrl();
	}
}
