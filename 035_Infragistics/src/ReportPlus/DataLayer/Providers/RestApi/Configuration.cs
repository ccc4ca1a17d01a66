/*
 * Holds the settings for a REST API provider that can browse a hierarchy of secondary data
 * sources. It keeps the parsed hierarchy configuration, the property key that names the chosen
 * secondary source, and a flag that turns off tabular data for items built from it.
 */
using Infragistics;
using Infragistics.CPRuntime;
using Infragistics.ReportPlus.DataLayer.Engine;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi {
	public class Configuration {
		public RestApiConfiguration HierarchyConfiguration { get; set; }

		public string SecondaryDataSourceIdProperty { get; set; }

		public Configuration(string secondaryDataSourceIdProperty, Dictionary<string, object> hierarchyJson, CPDictionary customParams, OAuthProvider oAuthProvider) {
			HierarchyConfiguration = new RestApiConfiguration(hierarchyJson, customParams, oAuthProvider);
			SecondaryDataSourceIdProperty = secondaryDataSourceIdProperty;
		}

		/// <summary>
		/// Passes null custom parameters to the main constructor.
		/// </summary>
		public Configuration(string secondaryDataSourceIdProperty, Dictionary<string, object> hierarchyJson, OAuthProvider oAuthProvider)
			: this(secondaryDataSourceIdProperty, hierarchyJson, null, oAuthProvider) {
		}

		public bool HasHierarchy {
			get { return HierarchyConfiguration != null; }
		}

		public bool IsXmlaPretender { get; set; }
	}
}
