/*
 * Plugs SDK services into the shared context system. Creating the registrar installs the
 * data-layer context initializer. Each time a context id is registered, it attaches SDK managers
 * for metadata, utilities, branding, analytics, onboarding and themes under their lookup keys for
 * that id. Universal context registrations add nothing.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;
using Reveal.Sdk;

namespace Infragistics
{
    public class SdkContextRegistrar : IContextRegistrar
    {
        public SdkContextRegistrar()
        {
            // Done in the constructor, so the initializer is in place as soon as the registrar
            // exists.
            DataLayerContextManager.SetContextInitializer(new SdkDataLayerContextInitializer());
        }

        public string RegistrarKey
        {
            get
            {
                return "sdk";
            }
        }
        
        public void ContextIdRegistered(string contextId)
        {
            // Register DatasourceUIMetadataRegistry
            CPContextManager.RegisterManagerForContext(contextId, "DatasourceUIMetadataRegistry", new DatasourceUIMetadataRegistry(contextId));

            // The SDK utility is registered under the RPAppUtility key, so lookups by that key get
            // SDK behaviour for this context.
            CPContextManager.RegisterManagerForContext(contextId, "RPAppUtility", new SdkRVUtility(contextId));

            CPContextManager.RegisterManagerForContext(contextId, RVBrandingInfo.ContextManagerKey, new RVBrandingInfo(contextId));
            CPContextManager.RegisterManagerForContext(contextId, RVAnalyticsUtility.ContextManagerKey, new RVAnalyticsUtility(contextId));

            // Register Onboarding Utility
            CPContextManager.RegisterManagerForContext(contextId, RVOnboardingUtility.ContextManagerKey, new RVOnboardingUtility(contextId));

            CPContextManager.RegisterManagerForContext(contextId, "DashboardThemeManager", new DashboardThemeManager(contextId));
        }

        public void UniversalContextIdRegistered(string contextId)
        {
        }
    }
}
