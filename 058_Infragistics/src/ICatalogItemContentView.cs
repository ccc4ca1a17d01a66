using System;using Infragistics;



using Infragistics.ReportPlus.Derivatives;

namespace Infragistics {
	/// <summary>
	/// The CatalogItemContentView interface.
	/// </summary>
	public interface ICatalogItemContentView {
		// MARK: - Methods
		void EnableChangeDatasource();		
		/// <summary>
		/// Returns a string to the caller.
		/// </summary>
		string ShowContentView(CPViewBase relativeView);		
	}
}
