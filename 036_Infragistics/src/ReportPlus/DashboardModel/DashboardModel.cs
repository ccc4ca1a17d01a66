using System;
using System.Xml.Serialization;
using Infragistics.ReportPlus.Common.Controls.Data.UnitLocalization;
using Infragistics.ReportPlus.Common.Dates;
using Infragistics.ReportPlus.Common.IO;
using Infragistics.ReportPlus.Common.Security;
using Infragistics.ReportPlus.Dashboard;
using Infragistics.ReportPlus.Dashboard.Filtering;
using Infragistics.ReportPlus.Dashboard.Model;
using Infragistics.ReportPlus.DashboardEngine;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.Security;
using Infragistics.ReportPlus.Localization;
using System.Security;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using System.Xml.XPath;
using Infragistics.ReportPlus.DashboardModel.Converters.Deserialization;
using Infragistics.ReportPlus.DashboardModel.Converters.Serialization;
using Infragistics.ReportPlus.DashboardModel.AddToExcel;
using Infragistics.ReportPlus.Common;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControlsDataSourceProvider;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.Dashboards;
using Infragistics.ReportPlus.Communications;
using Infragistics.ReportPlus.Dashboard;
using Infragistics.ReportPlus.Controls.Model;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.Controls.ApplicationUI.Model;
using Infragistics.Documents.Excel;
using Infragistics.ReportPlus.Common.Text;
using Infragistics.ReportPlus.ExportProviders;
using Infragistics.ReportPlus.WPF.Visualizations.Composer;
using RequestsCore.Objects;
using RequestsCore.Properties;
using Infragistics.ReportPlus.Common.IO.Extensions;
using MapScopes = Infragistics.ReportPlus.Dashboards.MapScopes;
using System.IO.Compression;
using Infragistics.ReportPlus.Common.Extensions;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControls;
using Infragistics.ReportPlus.ExtensionMethods;
using Infragistics.ReportPlus.Utilities;
using Infragistics.ReportPlus.Common.Media;
using Ionic.Zip;
using Infragistics.ReportPlus.JoinOperations;
using Infragistics.ReportPlus.DataProcessing;
using Infragistics.ReportPlus.Communication.BigQuery;
using Infragistics.ReportPlus.Communication.AmazonCommunication;

namespace Infragistics.ReportPlus.DashboardModel
{
	using Infragistics.ReportPlus.DashboardModel.NativeWPFControls;

	/// <summary>
	/// Class that represents dashboard model that is format version 1.7 or before.
	/// </summary>
	public class DashboardModel
		: ModelBase
	{

		#region Serializable properties

		/// <summary>
		/// Gets the collection of widgets of the dashboard model. 
		/// </summary>
		/// <value>
		/// The widgets.
		/// </value>
		public ModelObservableCollection<Widget> Widgets
		{
			get
			{
				return this.Items;
			}
		}

		/// <summary>
		/// Gets the collection of global filters of the dashboard model. 
		/// </summary>
		/// <value>
		/// The global filter spec list.
		/// </value>
		public ModelObservableCollection<GlobalFilter> GlobalFilters
		{
			get
			{
				return this.GetRequiredItemsCollection<GlobalFilter>();
			}
		}

		/// <summary>
		/// Gets the collection of global variables of the dashboard model. 
		/// </summary>
		/// <value>
		/// The global variables.
		/// </value>
		public ModelObservableCollection<GlobalVariable> GlobalVariables
		{
			get
			{
				return this.GetRequiredItemsCollection<GlobalVariable>();
			}
		}

		/// <summary>
		/// Gets the collection of data sources of the dashboard model. 
		/// </summary>
		/// <value>
		/// The data sources.
		/// </value>
		public ModelObservableCollection<DataSource> DataSources
		{
			get
			{
				return this.GetRequiredItemsCollection<DataSource>();
			}
		}

		/// <summary>
		/// Gets or sets the Description of the DashboardModel.
		/// </summary>
		/// <value>
		/// Description Property.
		/// </value>
		public string Description
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(DescriptionProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[DescriptionProperty] = value;
			}
		}

		/// <summary>
		/// Gets or sets the Title of the DashboardModel.
		/// </summary>
		/// <value>
		/// Title Property.
		/// </value>
		public string Title
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(TitleProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[TitleProperty] = value;
			}
		}

		/// <summary>
		/// Gets or sets the serialized and deserialized ThemeName of the DashboardModel. 
		/// </summary>
		/// <value>
		/// ThemeName Property.
		/// </value>
		public string ThemeName
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(ThemeNameProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[ThemeNameProperty] = value;
			}
		}

		/// <summary>
		/// Gets or sets the CreatedWith - previous version of ReportPlus wiht which this dashboard was created.
		/// </summary>
		/// <value>
		/// CreatedWith Property.
		/// </value>
		public string CreatedWith
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(CreatedWithProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[CreatedWithProperty] = value;
			}
		}

		/// <summary>
		/// Gets or sets the SavedWith version - version of ReportPlus with which this dashboard was saved.
		/// </summary>
		/// <value>
		/// SavedWith  version Property.
		/// </value>
		public string SavedWith
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(SavedWithProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[SavedWithProperty] = value;
			}
		}

		/// <summary>
		/// Gets a value specifying whether the layout of the current dashboard is composed automatically.
		/// </summary>
		public bool UseAutoLayout
		{
			get
			{
				// Auto layout counts as on only when the dashboard has at least one widget and the
				// stored flag is true.
				return this.Items.Count > 0 &&
			this.NonDefaultPropertyValues.SafeGet(UseAutoLayoutProperty) as bool? == true;
			}
			set
			{
				this.NonDefaultPropertyValues[UseAutoLayoutProperty] = value;
			}
		}

		/// <summary>
		/// Gets the refresh time interval of the dashboard data sources in milliseconds. 
		/// </summary>
		/// <value>
		/// The refresh time interval.
		/// </value>
		public int? AutoRefreshInterval
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(AutoRefreshIntervalProperty) as int?;
			}
			set
			{
				this.NonDefaultPropertyValues[AutoRefreshIntervalProperty] = value;
			}
		}

		/// <summary>
		/// Gets the Hash value of the password with plain text password. 
		/// </summary>
		/// <value>
		/// Hash Value of the password with plain text.
		/// </value>
		public string PasswordHash
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(PasswordHashProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[PasswordHashProperty] = value;
			}
		}

		/// <summary>
		/// Gets the string of list of Tags pertaining to the dashboard
		/// </summary>
		/// <value>
		/// String of list of tags seperated by a semicolon pertaining to the dashboard.
		/// </value>
		public string Tags
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(TagsProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[TagsProperty] = value;
			}
		}

		#endregion //Serializable properties
	}
}
