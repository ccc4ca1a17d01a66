using System;using Infragistics;

using Infragistics.ReportPlus.DataLayer;
using Microsoft.Win32;
using Infragistics.WebClient;
using Infragistics.ReportPlus.Derivatives;
using Infragistics.ReportPlus.Affordances;
using Infragistics.Shared;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Framework.Resources;
using Infragistics.Reveal.Sdk;

namespace Infragistics {
	/// <summary>
	/// Purpose for which the data source selector opens.
	/// </summary>
	public enum DataSourceSelectorMode {		
		Add,		
		Edit,		
		Blend,
		Filter,
		/// <summary>
		/// Presents the Welcome screen with a pre-selected data source of the native data item type of the provider.
		/// </summary>
		PreSelectedDataSource
	}
}
