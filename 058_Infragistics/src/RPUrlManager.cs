/*
 * Builds absolute URLs by putting a base address, chosen from the configured service URL, in front
 * of a path.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Requests;
using System;

namespace Infragistics
{
    public class RPUrlManager
    {
        public static readonly string APP = "/app";
        public static readonly string URL_GOOGLE_DRIVE_FILE = "https://drive.google.com/open?id=";

        public static string UrlFor(string path)
        {
            return BuildUrl(path);
        }

        private static string BuildUrl(string path)
        {
            string baseUrl = "";
            if (NativeStringUtility.StartsWith(InfragisticsAPIRequestBase.BaseServiceFabricURL, "https://dev"))
            {
                baseUrl = "https://dev.dashboards.example";
            }
            else if (NativeStringUtility.StartsWith(InfragisticsAPIRequestBase.BaseServiceFabricURL, "https://staging"))
            {
                baseUrl = "https://staging.dashboards.example";
            }
            else
            {
                baseUrl = "https://dashboards.example";
            }
            // The path is appended as is, so it should begin with a slash, as APP does.
            return baseUrl + path;
        }
    }

}
