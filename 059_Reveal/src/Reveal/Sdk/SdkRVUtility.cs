/*
 * Context-bound RVUtility for the SDK. It keeps a registry of app instances under generated keys
 * and creates or loads dashboards as SdkDashboardDocument objects.
 */
using System.Windows;
using System.Windows.Controls;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace  Reveal.Sdk
{
    class SdkRVUtility : RVUtility
    {
        /// <summary>
        /// Maps generated keys to registered IRPApp instances; each utility instance has its own
        /// registry.
        /// </summary>
        CPDictionary _registeredInstances;

        public SdkRVUtility(string contextId)
            : base(contextId)
        {
            _registeredInstances = new CPDictionary();
        }

        public static new SdkRVUtility SdkUtility(string contextId)
        {
            // Casts whatever RVUtility.Utility holds for the context, so it throws
            // InvalidCastException unless that object is an SdkRVUtility.
            return (SdkRVUtility)RVUtility.Utility(contextId);
        }

        public string RegisterSDKAppInstance(IRPApp instance)
        {
            // Each call makes a new key, so registering the same instance twice yields two
            // entries.
            string key = NativeStringUtility.GenerateUID();
            _registeredInstances[key] = instance;
            return key;
        }

        public void UnregisterSDKAppInstance(string key)
        {
            if (NativeDictionaryUtility.ContainsKey(_registeredInstances, key))
            {
                _registeredInstances.Remove(key);
            }
        }

        /// <summary>
        /// An unknown or already unregistered key gives null rather than throwing.
        /// </summary>
        public override IRPApp GetAppManager(string key)
        {
            if (NativeDictionaryUtility.ContainsKey(_registeredInstances, key))
            {
                return (IRPApp)_registeredInstances[key];
            }
            return null;
        }

        public override IDashboardDocument CreateNewDashboard()
        {
            return new SdkDashboardDocument();
        }

        public override IDashboardDocument LoadDashboard(CPJSONObject json)
        {
            return new SdkDashboardDocument(json);
        }
    }
}
