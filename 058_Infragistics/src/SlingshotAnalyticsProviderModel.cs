/*
 * Provider model registered under the Slingshot analytics key that gives fixed XMLA-pretender
 * answers: date filters are not mandatory, no field is a date field, and the default measures
 * group is disabled.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	public  class SlingshotAnalyticsProviderModel : BaseProviderModel, IXmlaPretenderProviderModel
	{
		public SlingshotAnalyticsProviderModel() : base(ProviderKeys.SlingshotAnalyticsProviderKey)
		{

		}

		// Implements IXmlaPretenderProviderModel interface
		public bool IsDateFilterMandatory
		{
			get
			{
				return false;
			}
		}

		public bool DisableXmlaMeasuresDefaultGroup
		{
			get
			{
				return true;
			}
		}

		public bool IsDateField(string fieldName)
		{
			return false;
		}
	}
}
