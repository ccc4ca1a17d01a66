using Infragistics.Core;
using Infragistics.Reveal;
using Infragistics.ReportPlus.Core;
using Infragistics.ReportPlus.Support;
using Infragistics.ReportPlus.DataLayer.Embedded;
using Infragistics.ReportPlus.DataLayer.OData;
using Infragistics.ReportPlus.DataLayer.OData4;
using Infragistics.ReportPlus.DataLayer.OAuth2Abstractions;
using Infragistics.ReportPlus.DataLayer.Geo.Embedded;
using Infragistics.ReportPlus.DataLayer.Financial;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	/// <summary>
	/// Holds a single shared service locator. The private constructor blocks other instances, and
	/// the static field is created once for the type, so every caller of Instance gets the same
	/// locator.
	/// </summary>
	public class UIServiceLocator : Infragistics.Reveal.ServiceLocator.ServiceLocator
	{
		private static readonly UIServiceLocator _instance = new UIServiceLocator();

		public static UIServiceLocator Instance
		{
			get
			{
				return _instance;
			}
		}

		private UIServiceLocator()
			: base()
		{
		}
	}
}
