/*
 * Describes one mapped JSON column: its name, optional label, path into the JSON, dashboard data
 * type, date format and an optional value converter.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.JSON
{
	public class JSONProperty
	{
		public string Name { get; set; }
		public string Label { get; set; }
		public CPList Path { get; set; }
		public DashboardDataType Type { get; set; }
		public bool IsSelectable { get; set; }
		public string ProviderDataType { get; set; }
		public string DateTimeFormat { get; set; }

		
		public ValueConverter ValueConverter { get; set; }

	}
}
