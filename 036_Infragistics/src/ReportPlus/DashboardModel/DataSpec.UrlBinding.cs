using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Xml.Serialization;
using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.Common.Text;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DashboardEngine;
using Infragistics.ReportPlus.DashboardModel.Design.Converters;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DashboardModel.DesignTime;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.Builds;
using Infragistics.ReportPlus.Controls.Model;
using Infragistics.ReportPlus.Controls;
using Infragistics.ReportPlus.Dashboards;
using Infragistics.ReportPlus.DashboardModel.UndoRedo;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControlsDataSourceProvider;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Dashboard;
using Infragistics.ReportPlus.Controls.Application;
using Infragistics.ReportPlus.Dashboard.Model;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControls;
using Infragistics.ReportPlus.DataSource;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Represents the "specs" (specifications) of some portion of the data to be used as a data spec for some visualizations.
	/// In ReportPlus, a specification (spec) is a description of the desired output that is to be used as the basis for the automatic
	/// building of such output. That is, the provider (see <see cref="VisualizationEditorBase"></see>) of the data (producing this spec) implements 
	/// an implicit contract with the data consumer (the visualization) that allows the consumer to 
	/// write code that builds itself based on the data in the spec. So, for example, a tabular data spec could describe the rows and columns of a grid.
	/// As a separation-of-concerns tenant, the provider (who is interested solely in producing an abstract dataset) is not concerned with the 
	/// needs and capabilities of the consumers. So, while each consumer (such as a grid) can specify additional concerns
	/// (such as sort order), or indicate formatting, or column width, the provider should not be limited in doing so. For example, the provider
	/// would naturally compute the native format of the given column (based on the output of the data source itself, for example, store external values (strings) which
	/// are common to all visualizations), while each individual visualization can indicate how it wants to format the given string/external value internally (integers, decimal 
	/// numbers, etc.). This varies from visualization: for example the grid shows data in a "flat" manner by then converting the external values into text using the given 
	/// formatting rules; the boxed text visualization perfoms certain formatting (prefix/postfix) and join with the next value in the box by space. 
	/// Thus the data spec has a division of concerns and the consumers (visualizations) are free to implement diverse needs.
	/// </summary>
	[SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling")]
	public class DataSpec :
		ModelBase,
		ISupportsVisualizationRange
	{
		#region Properties

		/// <summary>
		/// Gets the model properties class.
		/// </summary>
		/// <returns>
		/// The model properties class.
		/// </returns>
		public override ModelPropertyTable ModelProperties
		{
			get
			{
				return MyModelProperties;
			}
		}

		#endregion //Properties


		#region Methods

		#region GetBindingValue

		/// <summary>
		/// Gets whether the value at 'key' was explicitly bound.
		/// </summary>
		public bool IsBound(string key)
		{
			BindingSet bindings;

			// Only the URL binding key is checked; every other key returns false.
			switch (key)
			{
				case VisualizationModel.UrlBindingKey:
					bindings = this.BindingsHolder;

					if (bindings != null)
					{
						BindingTarget bindingTarget = bindings.FindBindingTarget(VisualizationModel.UrlBindingKey);
						if (bindingTarget != null)
							return true;
					}
					break;
				default:
					break;
			}

			return false;
		}

		#endregion //GetBindingValue
		#endregion //Methods class/interface declarations


	}
}
