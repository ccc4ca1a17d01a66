using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
	public class AzureAnalysisServicesProviderModel
	{
		private static readonly string CONNECTION_MODE_HTTP = "HTTP";

		public static bool IsAzureURL(string url)
		{
			return (url != null && NativeStringUtility.StartsWith(url, "asazure://"));
		}

		public static void SetupDataSource(BaseDataSource dataSource)
		{
			dataSource.Properties.SetObjectValue(EngineConstants.ModePropertyName, CONNECTION_MODE_HTTP);
		}

		public static void SetURL(BaseDataSource dataSource, string url)
		{
			dataSource.Properties.SetObjectValue(EngineConstants.UrlPropertyName, url);
		}

		public static string GetURL(BaseDataSource dataSource)
		{
			return (string)dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
		}

		public static void SetAccountId(BaseDataSource dataSource, ProviderBase provider)
		{
			// The account id is not read from the provider directly; it comes from
			// AzureAnalysisServicesOAuthProvider.AccountId applied to the provider's string form.
			dataSource.Properties.SetObjectValue(EngineConstants.AccountIdPropertyName, AzureAnalysisServicesOAuthProvider.AccountId(provider.ConvertToString()));
		}

		public static string GetAccountId(BaseDataSource dataSource)
		{
			return (string)dataSource.Properties.GetObjectValue(EngineConstants.AccountIdPropertyName);
		}

		public static bool HasValidURL(BaseDataSource dataSource)
		{
			return IsAzureURL((string)dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName));
		}

		public static void SetupDataSource(BaseDataSource dataSource, ProviderBase provider, string url)
		{
			SetupDataSource(dataSource);
			// With a null provider, any account id already stored is kept, while the mode and URL
			// are still written.
			if (provider != null)
				SetAccountId(dataSource, provider);
			SetURL(dataSource, url);
		}

		public static string ServerName(string asazureUrl)
		{
			string path = CPStringUtility.GetPathFromURI(asazureUrl);
			// Drops the first character of the URI's path, so a path "/abc" becomes "abc"; a null
			// or empty path is returned unchanged.
			return !CPStringUtility.IsNullOrEmpty(path) ? NativeStringUtility.Substring(path, 1, path.Length - 1) : path;
		}
	}
}
