/*
 * Declares a composite data source item type that adds no members of its own. Every property it
 * carries comes from ADataSourceItemDataSpec or the types above it, such as the Id, Title,
 * DataSourceId, Properties, Parameters and ResourceItem that ReadCompositeDataSourceItemType
 * fills.
 */
using System.Xml.Serialization;
using Infragistics.ReportPlus.Common.Text;
using Infragistics.ReportPlus.DashboardEngine;
using System.Windows.Media.Animation;
using Infragistics.ReportPlus.Common.IO;
using Infragistics.ReportPlus.Common.Media;
using Infragistics.ReportPlus.Controls.Application.Support;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControlsDataSourceProvider;
using Infragistics.ReportPlus.Common;
using Infragistics.ReportPlus.Dashboards;
using Infragistics.ReportPlus.Controls;
using Infragistics.Documents.Excel;
using Infragistics.ReportPlus.DataSource;
using BitMiracle.LibTiff.Classic;
using Infragistics.ReportPlus.Dashboard;
using Infragistics.ReportPlus.Dashboard.Model;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataProcessing;
using Infragistics.ReportPlus.DashboardModel.Enums;
using Infragistics.ReportPlus.Controls.Model;
using Infragistics.ReportPlus.Controls.ApplicationUI.Model;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using System.Runtime.CompilerServices;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// With an empty body it behaves exactly like its base class; only its runtime type sets it
	/// apart.
	/// </summary>
	public class CompositeDataSourceItem
        : ADataSourceItemDataSpec
	{
	}
}
