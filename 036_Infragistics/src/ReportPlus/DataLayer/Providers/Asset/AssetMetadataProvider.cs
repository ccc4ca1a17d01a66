/*
 * Describes single-file asset resources to the metadata layer. It reports provider-level account
 * flags and marks the browsing root as a single-item provider. It also turns a browsed resource
 * into a MetadataItem whose DataSourceItem points back at that resource. GetFromResource does the
 * main work: it attaches the fixed asset data source built by GetAssetDataSource and records
 * asset, image and file-type properties taken from the resource's display name and content type.
 * The resulting item carries a resource but no tabular data.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.ServiceModels;
using System;
using static Infragistics.ReportPlus.DataLayer.Api.ProviderKeys;
using static Infragistics.ReportPlus.Loc.DataLayerResources;

namespace Infragistics.ReportPlus.DataLayer.Providers.Asset
{
    /// <summary>
    /// A metadata provider to find asset files
    /// </summary>
    public class AssetMetadataProvider : BaseFileMetadataProvider
    {
        public AssetMetadataProvider() : base() {
            // nothing required
        }

        protected override String GetProviderId()
        {
            // The id ties this metadata provider to the same key that AssetProvider exposes as its
            // ProviderKey.
            return ProviderKeys.AssetProviderKey;
        }

        public static DataSource GetAssetDataSource()
        {
            // A new instance is built on every call, with the asset data source key as Id and the
            // asset provider key as Provider.
            DataSource ds = new DataSource();
            ds.Id = AssetDataSourceKey;
            ds.Provider = ProviderKeys.AssetProviderKey;
            return ds;
        }

        /// <summary>
        /// Load the provider metadata.
        /// </summary>
        /// <param name="context"></param>
        /// <returns></returns>
        public override ProviderMetadata GetProviderMetadata(IDataLayerContext context)
        {
            ProviderMetadata meta = base.GetProviderMetadata(context);
            // Starts from the base metadata and turns on anonymous, generic and OAuth account
            // support on top of it.
            meta.IsAnonymousAuthenticationSupported = true;
            meta.AllowsGenericAccountType = true;
            meta.AllowsOAuthAccountType = true;
            return meta;
        }
        public override MetadataItem GetRoot(IDataLayerContext context, MetadataProviderRootRequest request)
        {
            // Wraps the base root so its contents are kept, then flags it as a single-item
            // provider.
            DataSourceItemMetadataRoot answer = new DataSourceItemMetadataRoot(base.GetRoot(context, request));
            answer.IsSingleItemProvider = true;
            return answer;
        }

        /// <summary>
        /// Return the metadata from a resource.  This is used by the providers that 
        /// require extra browsing of a resource to find item data.
        /// </summary>
        /// <param name="context"></param>
        /// <param name="request"></param>
        /// <param name="errorHandler"></param>
        public override MetadataItem GetFromResource(IDataLayerContext context, MetadataProviderResourceRequest request, DataLayerErrorBlock errorHandler)
        {
            ResourceItemMetadata resourceMeta = request.ResourceItemMetadata;
            // With no DataSourceItem the resource is treated as a container such as the root, so
            // the incoming metadata is returned unchanged for further browsing.
            if (resourceMeta.DataSourceItem == null)
            {
                // Root
                return resourceMeta;
            }

            // Create a DataSourceItem instance
            BaseDataSourceItem dsItemSrc = resourceMeta.DataSourceItem;
            DataSourceItem dsItem = new DataSourceItem();
            dsItem.Id = dsItemSrc.Id;
            dsItem.Title = dsItemSrc.Title;
            // The browsed item is kept as ResourceItem; AssetProvider.LoadResource reads it back
            // from there to find the file to load.
            dsItem.ResourceItem = dsItemSrc;
            dsItem.DataSourceId = AssetDataSourceKey;
            dsItem.HasAsset = true;
            dsItem.HasTabularData = false;
            dsItem.Properties.SetBoolValue(EngineConstants.IsAssetPropertyName, true);
            ResourceItemMetadata cloudRes = request.ResourceItemMetadata;
            // A plain substring test on the content type: "image/png" gives true,
            // "application/pdf" gives false. cloudRes is the same object as resourceMeta.
            Boolean isImage = cloudRes.ContentType.Contains("image/");
            dsItem.Properties.SetBoolValue(EngineConstants.IsImagePropertyName, isImage);
            AssetFileType fileType = CloudFile.GetFileType(cloudRes.DisplayName, cloudRes.ContentType);
            dsItem.Properties.SetObjectValue(EngineConstants.FileTypePropertyName, fileType);

            // Create and return a new metadata item record
            MetadataItem answer = new MetadataItem();
            // Every item produced here shares the fixed asset data source rather than one derived
            // from the resource.
            answer.DataSource = GetAssetDataSource();
            answer.DataSourceItem = dsItem;
            answer.DisplayName = resourceMeta.DisplayName;
            // The item is flagged as carrying a resource rather than data, which matches
            // HasTabularData being false above.
            answer.HasData = false;
            answer.HasResource = true;
            answer.ItemType = resourceMeta.ItemType;
            answer.IconId = resourceMeta.IconId;

            return answer;
        }

        protected override String GetMainProviderIcon()
        {
            return null;
        }

    }
}
