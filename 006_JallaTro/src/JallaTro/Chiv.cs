using Microsoft.ApplicationInsights;
using System;
using System.Deployment.Application;

namespace BMScommon
{
    public class Chiv
    {
        private TelemetryClient _tclient;

        public Chiv(MainAppInfo appInfo)
        {
            try
            {
                TClient = new TelemetryClient();
                TClient.Context.InstrumentationKey = "<telemetry-instrumentation-key>"; //This is the TORSATRA Telemetry InstrumentationKey
                TClient.Context.Properties.Add("Description", appInfo.AppName);
                TClient.Context.Properties.Add("Version", appInfo.AppVersion);
                TClient.Context.Properties.Add("SharedAssets", appInfo.VisualInfoAllApps.CompanyName + "-" +
                              appInfo.VisualInfoAllApps.DbVersion.ToString());
            }
            catch (Exception)
            {
            }
        }

        public Chiv(string AppName, string AppVersion, string CompanyName, string DbVersion)
        {
            try
            {
                TClient = new TelemetryClient();
                TClient.Context.InstrumentationKey = "<data-instrumentation-key>"; //This is TORSATRA Data InstrumentationKey
                TClient.Context.Properties.Add("appName", AppName);
                TClient.Context.Properties.Add("appVersion", AppVersion);
                TClient.Context.Properties.Add("SharedAssets", CompanyName + "-" + DbVersion);
            }
            catch
            {
            }
        }

        public TelemetryClient TClient
        {
            get { return _tclient; }
            set { _tclient = value; }
        }

        public void TE(string eventDescription)
        {
            try
            {
                if (!ApplicationDeployment.IsNetworkDeployed)
                    return;

                TClient.TrackEvent(eventDescription + " " + Environment.UserName);
            }
            catch (Exception)
            {
            }
        }

        [Obsolete]
        public string InitialInfo()
        {
            try
            {
                return Environment.UserName + " " + TorsatraSharedData.GetNetFramework() + " " + TorsatraSharedData.GetNetCoreRunTime() + " " + TorsatraSharedData.GetNetCoreSdk();
            }
            catch (Exception)
            {
                return "";
            }

        }
    }
}
