/*
 * Four grid paging moves: start, previous, next and end.
 */
using System; using Infragistics;using Infragistics.ReportPlus.Derivatives;

namespace Infragistics {
	public enum GridPagingNavigationDirection {
		START,
		PREVIOUS,
		NEXT,
		END
	}
}
