using System.Collections.Generic;
using System.Net;
using BMScommon.Models.AppsControl;
using Newtonsoft.Json;

namespace BMScommon.Services
{
    /// <summary>
    /// Reads an application's release notes from the apps web service. Failures (no network, a
    /// server error, a body that is not JSON) reach the caller as exceptions.
    /// </summary>
    public static class ReleaseNotesService
    {
        private const string ApiUrlGetAppReleaseNotes = "https://apps-api.example/api/AppReleaseNotes";

        public static List<AppReleaseNote> GetReleaseNotes(string appName)
        {
            var client = new WebClient();
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            // The name is appended as a path segment without escaping; an empty body gives null.
            string json = client.DownloadString(ApiUrlGetAppReleaseNotes + "/" + appName);
            return JsonConvert.DeserializeObject<List<AppReleaseNote>>(json);
        }
    }
}
