/*
 * Holds relative paths to pages of the user documentation, grouped by topic. Each path starts with
 * a slash, and some end in a #fragment that targets a section of a page another field also points
 * to. The fields are static readonly rather than const, so callers read them at run time instead
 * of compiling the strings into their own code.
 */
namespace Infragistics
{
    /**
    Users Docs Page
    */
    public static class RVHelpConstants
    {
        //Get Data
        public static readonly string NewDataSource = "/datasources/overview.html";
        /// <summary>
        /// Most data source pages live under /datasources/supported-data-sources/ and are named in
        /// lower case with hyphens.
        /// </summary>
        public static readonly string AnalysisServices = "/datasources/supported-data-sources/microsoft-analysis-services.html";
        public static readonly string AzureAnalysisServices = "/datasources/supported-data-sources/microsoft-azure-analysis-services.html";
        public static readonly string QuickBooks = "/datasources/supported-data-sources/quickbooks.html";
        public static readonly string QuickBooksDesktop = "/datasources/supported-data-sources/quickbooks-desktop.html";
        public static readonly string MicrosoftSQL = "/datasources/supported-data-sources/microsoft-sql-server.html";
        public static readonly string Box = "/datasources/supported-data-sources/box.html";
        public static readonly string Dropbox = "/datasources/supported-data-sources/dropbox.html";
        public static readonly string GoogleDrive = "/datasources/supported-data-sources/google-drive.html";
        public static readonly string GoogleAnalytics = "/datasources/supported-data-sources/google-analytics.html";
        public static readonly string GoogleBigQuery = "/datasources/supported-data-sources/google-bigquery.html";
        public static readonly string GoogleAds = "/datasources/supported-data-sources/google-ads.html";
        public static readonly string GoogleSearch = "/datasources/supported-data-sources/google-search.html";
        public static readonly string MicrosoftCRM = "/datasources/supported-data-sources/microsoft-dynamics-crm.html";
        public static readonly string Athena = "/datasources/supported-data-sources/athena.html";
        public static readonly string MySQL = "/datasources/supported-data-sources/mysql.html";
        public static readonly string Hubspot = "/datasources/supported-data-sources/hubspot.html";
        public static readonly string Marketo = "/datasources/supported-data-sources/marketo.html";
        public static readonly string ODataFeed = "/datasources/supported-data-sources/odata-feed.html";
        public static readonly string OneDrive = "/datasources/supported-data-sources/onedrive.html";
        public static readonly string Oracle = "/datasources/supported-data-sources/oracle.html";
        public static readonly string PostgreSQL = "/datasources/supported-data-sources/postgresql.html";
        public static readonly string Redshift = "/datasources/supported-data-sources/redshift.html";
        /// <summary>
        /// The field name and the page name differ here, so searching the paths for the field name
        /// will not find this entry.
        /// </summary>
        public static readonly string S3 = "/datasources/supported-data-sources/amazon-s3.html";
        /// <summary>
        /// Not a source page: it sits directly under /datasources/, outside the
        /// supported-data-sources folder.
        /// </summary>
        public static readonly string ServerSideAggregations = "/datasources/process-data-server-side.html";
        public static readonly string RestApi = "/datasources/supported-data-sources/rest-api.html";
        public static readonly string Salesforce = "/datasources/supported-data-sources/salesforce.html";
        public static readonly string SalesforceMarketingCloud = "/datasources/supported-data-sources/salesforce-marketing-cloud.html";
        public static readonly string SharePoint = "/datasources/supported-data-sources/sharepoint.html";
        public static readonly string Sybase = "/datasources/supported-data-sources/sybase.html";
        public static readonly string WebResource = "/datasources/supported-data-sources/web-resource.html";
        /// <summary>
        /// File-format guides sit in the working-files folder; this entry and EXCELFiles are the
        /// only ones there.
        /// </summary>
        public static readonly string JSONFiles = "/datasources/working-files/working-with-json-files.html";
        public static readonly string EXCELFiles = "/datasources/working-files/working-with-spreadsheets.html";
        public static readonly string ReportingServices = "/datasources/supported-data-sources/microsoft-reporting-services.html";
        public static readonly string AzureSql = "/datasources/supported-data-sources/azure-sql.html";
        /// <summary>
        /// Machine learning pages use the ml-integration folder instead.
        /// </summary>
        public static readonly string AzureMachineLearningModel = "/datasources/ml-integration/azure-machine-learning-models.html";
        /// <summary>
        /// Same page as AzureMachineLearningModel; the #ml-model-connect fragment jumps to its
        /// connect section.
        /// </summary>
        public static readonly string AzureMachineLearningModelConnect = "/datasources/ml-integration/azure-machine-learning-models.html#ml-model-connect";
        public static readonly string AzureSynapseAnalytics = "/datasources/supported-data-sources/microsoft-azure-synapse-analytics.html";
        public static readonly string BigQueryMachineLearningModel = "/datasources/ml-integration/bigquery-machine-learning-models.html";
        public static readonly string Snowflake = "/datasources/supported-data-sources/snowflake.html";
        public static readonly string Instagram = "/datasources/supported-data-sources/instagram.html";
        public static readonly string Facebook = "/datasources/supported-data-sources/facebook.html";
        /// <summary>
        /// Last entry of the data source group; the fields group follows.
        /// </summary>
        public static readonly string LinkedInOrganic = "/datasources/supported-data-sources/linkedin.html";





        //Fields
        public static readonly string Fields = "/data-visualizations/fields/overview.html";
        /// <summary>
        /// Sits beside Fields in the same fields folder.
        /// </summary>
        public static readonly string FieldSettings = "/data-visualizations/fields/field-settings.html";

        //Data Visualizaitons
        public static readonly string DataVisualizations = "/data-visualizations/overview.html";

        //Filters
        public static readonly string Filters = "/filters/overview.html";


        //Docs
        public static readonly string DashboardLinking = "/dashboards/dashboard-linking.html";
        /// <summary>
        /// Both cloud-file sharing entries point at one page; CloudFileSharingRequestAccess adds
        /// the #requesting-access fragment.
        /// </summary>
        public static readonly string CloudFilesDashboardSharing = "/dashboards/sharing-dashboards/sharing-dashboards-datasource-files-cloud-provider.html";
        public static readonly string CloudFileSharingRequestAccess = "/dashboards/sharing-dashboards/sharing-dashboards-datasource-files-cloud-provider.html#requesting-access";
        /// <summary>
        /// Like DataBlending, a data source topic kept directly under /datasources/.
        /// </summary>
        public static readonly string ChangingDataSource = "/datasources/changing-data-source-visualization.html";
        public static readonly string DataBlending = "/datasources/data-blending.html";


        /// <summary>
        /// Tutorial index page; AddingVisualization holds this same path.
        /// </summary>
        public static readonly string VisualizationTutorials = "/visualization-tutorials/overview.html";
        /// <summary>
        /// The editor page lives under data-visualizations, not in the tutorials folder.
        /// </summary>
        public static readonly string VisualizationEditor = "/data-visualizations/visualizations-editor.html";
        /// <summary>
        /// Same string as VisualizationTutorials, so either field opens the same page.
        /// </summary>
        public static readonly string AddingVisualization = "/visualization-tutorials/overview.html";

        public static readonly string DashboardStyling = "/dashboards/dashboard-styling.html";
        /// <summary>
        /// Shares the /filters/ folder with Filters.
        /// </summary>
        public static readonly string DashboardFilters = "/filters/dashboard-filters.html";
        /// <summary>
        /// Sharing pages live under dashboards/sharing-dashboards/.
        /// </summary>
        public static readonly string SharingDashboards = "/dashboards/sharing-dashboards/share-a-dashboard.html";
        /// <summary>
        /// General export how-to; the four format-specific export pages follow in the same folder.
        /// </summary>
        public static readonly string ExportingDashboards = "/dashboards/exporting-dashboards/how-to-export-a-dashboard.html";
        public static readonly string Dashboards = "/dashboards/overview.html";
        /// <summary>
        /// Same path as Dashboards.
        /// </summary>
        public static readonly string DashboardOverview = "/dashboards/overview.html";
        /// <summary>
        /// These four Export fields cover the PDF, spreadsheet, image and presentation pages, one
        /// each.
        /// </summary>
        public static readonly string ExportPDF = "/dashboards/exporting-dashboards/export-as-pdf-document.html";
        public static readonly string ExportExcel = "/dashboards/exporting-dashboards/export-as-excel-data-format.html";
        public static readonly string ExportImage = "/dashboards/exporting-dashboards/export-as-images.html";
        public static readonly string ExportPowerPoint = "/dashboards/exporting-dashboards/export-as-powerpoint-presentation.html";

        /// <summary>
        /// The only visualization-type page here that is not about maps.
        /// </summary>
        public static readonly string TextBoxVisualization = "/data-visualizations/visualization-types/text-box.html";

        /// <summary>
        /// Choropleth page on location data; the next field adds a #troubleshooting-choropleth-map
        /// fragment to the same page.
        /// </summary>
        public static readonly string MapLocationDataRequirements = "/data-visualizations/visualization-types/choropleth-map/location-data-requirements.html";
        public static readonly string MapLocationDataRequirementsTroubleshooting = "/data-visualizations/visualization-types/choropleth-map/location-data-requirements.html#troubleshooting-choropleth-map";

        /// <summary>
        /// Scatter map tiles page, in a sibling folder of the choropleth pages.
        /// </summary>
        public static readonly string MapImageTiles = "/data-visualizations/visualization-types/scatter-map/map-image-tiles.html";
    }
}
