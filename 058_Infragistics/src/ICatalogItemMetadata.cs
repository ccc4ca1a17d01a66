using System;using Infragistics;


using System.Linq;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Framework.Resources;
using Infragistics.ReportPlus.Derivatives;

namespace Infragistics {
	/// <summary>
	/// The ICatalogItemMetadata interface.
	/// @remarks
	/// It provides the ability to retrieve different kinds of metadata from different types of CatalogItems.
	/// </summary>
	public interface ICatalogItemMetadata {
		// MARK: - Properties
		
		string Name { get; }
		
		/// <summary>
		/// Metadata a catalog item may supply; which members are filled depends on the item type.
		/// </summary>
		string Identifier { get; }
		
		Widget Widget { get; }
		
		RVXmlaItemMetadata XmlaMetadata { get; }
	}
}
