namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;
    using Reveal.Sdk;

    // Represents a Provider designed to work on Report+ model objects.
    public class RPExistingProvider : ProviderBase
    {
        #region Members

        private BaseDataSource _ds;
        private BaseDataSource _rs;
        private BaseDataSourceItem _dsi;

        #endregion // Members

        #region Constructor

        // Initializes a new instance of the <see cref="RPExistingProvider"/> class.
        public RPExistingProvider(BaseDataSource datasource, BaseDataSource resourceSource, BaseDataSourceItem dataSourceItem)
        {
            _ds  = datasource;
            _rs  = resourceSource;
            _dsi = dataSourceItem;
        }


        // Initializes a new instance of the <see cref="RPExistingProvider"/> class with another base provider.
        public RPExistingProvider(BaseDataSource datasource, BaseDataSource resourceSource, BaseDataSourceItem dataSourceItem, ProviderBase baseProvider)
            : base((CPJSONObject)baseProvider)
        {
            _ds  = datasource;
            _rs  = resourceSource;
            _dsi = dataSourceItem;
        }

        #endregion // Constructor

        #region Properties

        // Gets the Report+ model datasource associated with this provider.
        public BaseDataSource DataSource
        {
            get { return _ds; }
        }

        // Gets the Report+ model resource source associated with this provider.
        public BaseDataSource ResourceSource
        {
            get { return _rs; }
        }


        // Gets the Report+ model datasource item associated with this provider.
        public BaseDataSourceItem DataSourceItem
        {
            get { return _dsi; }
        }


        // Gets a string that uniquely identifies this provider/connection from another; note that it should never be a valid connection string
        // for any valid provider.
        public string UniqueIdentifier
        {
            get
            {
                string result = "";

                if (_ds != null)
                {
                    // Parts are joined in a fixed order (ds, rs, dsi) with "|" separators and
                    // prefixes, so a source and a resource source with the same identifier still
                    // produce different strings.
                    result = "ds:" + DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(_ds);
                }

                if (_rs != null)
                {
                    result = result + "|rs:" + DashboardModelUtils.GetNonCanonicalUniqueDataSourceIdentifier(_rs);
                }

                if (_dsi != null)
                {
                    result = result + "|dsi:" + DashboardModelUtils.GetNonCanonicalUniqueDataSourceItemIdentifier(_dsi);
                }

                // With no source, resource source or item set, the result would be an empty
                // string; a fixed marker is returned instead so the identifier is never empty.
                return result == "" ? "<null>" : result;
            }
        }


        // Gets the name of this provider/connection.
        public override string Name
        {
            get
            {
                if (_dsi == null)
                {
                    // With no item selected, the source must be set; a null source here throws.
                    return _ds.Description;
                }
                else if (_dsi.ResourceItem != null
                      && !CPStringUtility.IsNullOrEmpty(_dsi.ResourceItem.Title)
                      && !(_rs != null && _rs.Provider == ProviderKeys.LocalFileProviderKey))
                {
                    return _dsi.ResourceItem.Title;
                }
                else
                {
                    return _dsi.Title;
                }
            }
            set
            {
                // Only the base value is written; the getter never reads it back, so a set name is
                // not returned by this property.
                base.Name = value;
            }
        }


        // Gets the display subtitle for this provider.
        public string DisplaySubtitle
        {
            get
            {
                // An item's subtitle wins even when it is null, without falling back to the source
                // subtitles.
                if (_dsi != null)
                {
                    return _dsi.Subtitle;
                }
                else if (_rs == null)
                {
                    if (_ds != null && _ds.Subtitle != null)
                    {
                        return _ds.Subtitle;
                    }
                }
                else
                {
                    if (_rs.Subtitle != null)
                    {
                        return _rs.Subtitle;
                    }
                }

                // Falls back to the computed subtitle only when the chosen source has no subtitle
                // of its own.
                return SubTitle;
            }
        }


        // Gets the subtitle for this provider.
        public override string SubTitle
        {
            get
            {
                // Embedded use always takes the SDK path, ahead of the provider-specific rules
                // below.
                if (SdkUtility.IsEmbedded())
                {
                    return GetSubtitleForSDK();
                }

                if (_rs == null)
                {
                    return RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, _ds);
                }

                if (_rs.Provider == ProviderKeys.LocalFileProviderKey)
                {
                    // The local file and web/REST branches read from the item's resource item, so
                    // they expect an item with a resource item whenever a resource source is set.
                    return RPDatasourceHelper.GetPropertyFromDatasourceItem(_dsi.ResourceItem, "URI");
                }

                if (_rs.Provider == ProviderKeys.WebServiceProviderKey || _rs.Provider == ProviderKeys.RESTProviderKey)
                {
                    return RPDatasourceHelper.GetPropertyFromDatasourceItem(_dsi.ResourceItem, EngineConstants.UrlPropertyName);
                }

                return _rs.Description;
            }
        }

        private string GetSubtitleForSDK()
        {
            // maybe not get the right text, but for SDK, at least say something about the connection

            if (_rs != null)
            {
                if (_rs.Subtitle != null)
                    return _rs.Subtitle;
            }

            if (_ds != null)
            {
                if (_ds.Subtitle != null)
                    return _ds.Subtitle;
            }

            return "";
        }

        #endregion // Properties
    }
}
