/*
 * Keeps settings for the whole process in static fields and gives each one a getter and a setter,
 * among them feature switches, interpreter and cache paths, the shapes metadata address and the
 * embedded context id. Several getters fall back to defaults when nothing has been set. The
 * context id can be set only once and throws if read first, so embedding code must set it before
 * anything reads SingleSdkContextId. The trial and grace-period flags can only be switched on.
 * IsInVisibleHierarchy walks up the visual parents, stepping past popups, to check that an element
 * can actually be seen.
 */
using System;
using System.Windows;
using Infragistics.Reveal;
using Infragistics;

namespace Reveal.Sdk
{
    public class SdkUtility
    {
        /// <summary>
        /// An auto-property with no default, so it starts as false.
        /// </summary>
        public static bool ServerSideDataSourcesEnabled { get; set; }

        private static bool _betaFeaturesEnabled = false;
        private static String _shapesCachePath = null;
        private static String _shapesMetadataFileUrl = null;
        private static String _pythonInterpreterPath = null;
        private static String _rInterpreterPath = null;
        private static bool _actionsOnHoverTooltipEnabled = false;
        private static bool _newChartsEnabled = true;
        private static bool _newToolbarEnabled = false;
        private static bool _clientSideExportDashboardEnabled = false;
        private static bool _useLocalTimeZoneForNamedRanges = true;
        private static String _contextId = null;
        private static bool _isEmbedded = false;

        public static bool IsEmbedded()
        {
            return _isEmbedded;
        }

        /// <summary>
        /// Throws until SetEmbeddedContextId has been called.
        /// </summary>
        public static String SingleSdkContextId
        {
            get
            {
                if (_contextId == null)
                    throw new Exception("Embedded contextId not set");
                return _contextId;
            }
        }

        /// <summary>
        /// Allowed only once. A second call throws, even with the same id, so the context id cannot
        /// change while the process runs.
        /// </summary>
        public static void SetEmbeddedContextId(String contextId)
        {
            if (_contextId != null)
                throw new Exception("Embedded contextId already set");
            _contextId = contextId;
        }

        public static void SetIsEmbedded()
        {
            _isEmbedded = true;
        }

        public static bool BetaFeaturesEnabled()
        {
            return _betaFeaturesEnabled;
        }

        public static void SetBetaFeaturesEnabled(bool value)
        {
            _betaFeaturesEnabled = value;
        }

        public static bool ClientSideExportDashboardEnabled()
        {
            return _clientSideExportDashboardEnabled;
        }

        public static void SetClientSideExportDashboardEnabled(bool value)
        {
            _clientSideExportDashboardEnabled = value;
        }

        public static bool NewToolbarEnabled()
        {
            return _newToolbarEnabled;
        }

        public static void SetNewToolbarEnabled(bool value)
        {
            _newToolbarEnabled = value;
        }

        public static bool NewChartsEnabled()
        {
            return _newChartsEnabled;
        }

        public static void SetNewChartsEnabled(bool value)
        {
            _newChartsEnabled = value;
        }

        public static void SetShapesCachePath(String path)
        {
            _shapesCachePath = path;
        }

        /// <summary>
        /// Until a path is set, this gives the cache path of the native request utility. Setting
        /// null brings that fallback back.
        /// </summary>
        public static String GetShapesCachePath()
        {
            if (_shapesCachePath == null) {
                return NativeRequestUtility.Utility().CachePath;
            }
            return _shapesCachePath;
        }

        /// <summary>
        /// Gives the built-in address unless one was set. Setting null brings the default back.
        /// </summary>
        public static String GetShapesMetadataFileUrl()
        {
            if (_shapesMetadataFileUrl != null) {
                return _shapesMetadataFileUrl;
            }
            return "https://dl.vendor.example/xplatform/reveal/v1.0.0.2/";
        }

        public static void SetShapesMetadataFileUrl(String url)
        {
            _shapesMetadataFileUrl = url;
        }

        public static string GetPythonInterpreterPath()
        {
            return _pythonInterpreterPath;
        }

        public static void SetPythonInterpreterPath(String path)
        {
            _pythonInterpreterPath = path;
        }

        public static String GetRInterpreterPath()
        {
            return _rInterpreterPath;
        }

        public static void SetRInterpreterPath(String path)
        {
            _rInterpreterPath = path;
        }

        /// <summary>
        /// One-way: nothing here sets TrialFound back to false.
        /// </summary>
        public static void SetTrial()
        {
            TrialFound = true;
        }

        public static bool TrialFound { get; private set; } = false;

        /// <summary>
        /// One-way: nothing here sets GracePeriod back to false.
        /// </summary>
        public static void SetGracePeriod()
        {
            GracePeriod = true;
        }

        public static bool GracePeriod { get; private set; } = false;

        public static String GetEmbedVersion()
        {
            return RPAppVersion.Version;
        }

        /// <summary>
        /// An element that is not visible or has zero width fails at once. Otherwise the check
        /// moves up one parent at a time and succeeds when it reaches a parent that is not a
        /// FrameworkElement, including null. For example, a visible button inside a visible grid
        /// whose parent is null is reported as visible.
        /// </summary>
        public static bool IsInVisibleHierarchy(FrameworkElement e)
        {
            if (!e.IsVisible || e.ActualWidth == 0)
                return false;

            object parent = null;

            // A popup container is not a child of the view it appears over, so its manager's
            // RelativeView stands in as the parent. When that is null, the normal logical parent
            // is used.
            if (e is CPPopupContainerView)
                parent = ((CPPopupContainerView)e).Manager.RelativeView;

            if (parent == null)
            {
                parent = e.Parent;
            }

            return !(parent is FrameworkElement) || IsInVisibleHierarchy((FrameworkElement)parent);
           
        }

        public static bool ActionsOnHoverTooltipEnabled()
        {
            return _actionsOnHoverTooltipEnabled;
        }

        public static void SetActionsOnHoverTooltipEnabled(bool v)
        {
            _actionsOnHoverTooltipEnabled = v;
        }

        public static bool UseLocalTimeZoneForNamedRanges()
        {
            return _useLocalTimeZoneForNamedRanges;
        }

        public static void SetUseLocalTimeZoneForNamedRanges(bool v)
        {
            _useLocalTimeZoneForNamedRanges = v;
        }
    }
}
