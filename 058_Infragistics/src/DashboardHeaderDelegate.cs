/*
 * Callbacks a dashboard header uses to run and gate its actions and to report title, description
 * and certification edits. It also lets the host reshape a menu's item list before it is
 * displayed.
 */
using System;using Infragistics;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Framework.Resources;

namespace Infragistics {
	public interface DashboardHeaderDelegate {

		// MARK: - Methods
		void HeaderActionInvoked(string action, CPPopupListViewCellBase cell);

		bool HeaderActionCanBeInvoked(string action);

		void HeaderTitleChanged(string title, string description);

		void HeaderCertificationChanged(string certification);

		bool ShowDescription();

		CPList MenuOpening(string contextId, Widget widget, CPList items, string itemLocation, bool isInEditMode);
	}
}
