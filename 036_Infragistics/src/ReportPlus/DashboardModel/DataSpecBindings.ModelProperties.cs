using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.Common.Media;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using Infragistics.ReportPlus.Controls.Model;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.DataSource;
namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Bindings to be used with the data spec.
	/// </summary>
	public class DataSpecBindings :
		ModelBase
	{
		/// <summary>
		/// Gets the "Url" bindings  to be used with the data spec.
		/// </summary>
		/// <value>
		/// Url Bindings.
		/// </value>
		public UrlBindingType UrlBinding
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(UrlBindingProperty) as UrlBindingType;
			}
			set
			{
				this.NonDefaultPropertyValues[UrlBindingProperty] = value;
			}
		}

		/// <summary>
		/// Gets the bindings  to be used with the data spec.
		/// </summary>
		/// <value>
		/// Bindings.
		/// </value>
		public ModelObservableCollection<BindingType> Bindings
		{
			get
			{
				return this.GetRequiredItemsCollection<BindingType>();
			}
		}
	}
}
