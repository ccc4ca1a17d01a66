/*
 * Lists what an OData data source exposes as browsable metadata items: its entity sets and the
 * function imports that return collections. GetRoot makes a container item of the data source
 * type. GetChildren expands that item by calling the subclass's GetAllEntities and turning the
 * parsed service metadata into leaf items. Function items carry their qualified name, which
 * GetParameters later reads to fetch the metadata again and describe the function's input
 * parameters. Subclasses supply the provider id, the main icon and the entity fetch. Results go to
 * callbacks, and several immediate answers are still sent through
 * context.TaskExecutor.ExecuteAsync so the handler runs on the executor and not inline.
 */
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DashboardModel;
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Subclasses must implement GetAllEntities, GetProviderId and GetMainProviderIcon. All other
    /// behaviour is shared, and only GetProviderLocalizedName and GetAdditionalMetadataItems can be
    /// overridden.
    /// </summary>
    public abstract class ODataBaseMetadataProvider : IMetadataProvider
    {
        /// <summary>
        /// The entity item type and group id reuse the engine-wide constants, so entity items match
        /// the shared ids that GetIcon and GetGroupInfo compare against. The function type and
        /// group ids are defined only here.
        /// </summary>
        public static readonly string ODataEntityItemType = EngineConstants.EntityItemType;
        public static readonly string ODataEntitiesGroupId = EngineConstants.EntitiesGroupId;
        public static readonly string ODataFunctionItemType = "TYPE-FUNCTION";
        public static readonly string ODataFunctionsGroupId = "GROUP-FUNCTIONS";

        /// <summary>
        /// Its success handler must receive an ODataServiceMetadata object, because the callback in
        /// GetChildren casts the result to that type without checking it. Failures should go to
        /// errorHandler.
        /// </summary>
        protected abstract TaskHandle GetAllEntities(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, RequestCacheSettings cacheSettings, MetadataItem metadataItem, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler);

        /// <summary>
        /// The default display name is the localization of the provider id, looked up in this
        /// instance's context.
        /// </summary>
        protected virtual string GetProviderLocalizedName()
        {
            return NativeDataLayerLocalizeUtil.LocalizeWithContext(this, this.GetProviderId());
        }

        protected abstract string GetProviderId();

        protected abstract string GetMainProviderIcon();

        /// <summary>
        /// Only a parent item of type "METADATA-ITEM-TYPE-DATASOURCE", as built by GetRoot, can be
        /// expanded. A null or any other item type reports an error synchronously and returns a
        /// fresh TaskHandle that is not tied to any work.
        /// </summary>
        public TaskHandle GetChildren(IDataLayerContext context, MetadataProviderChildrenRequest request, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            BaseDataSource dataSource = request.DataSource;
            MetadataItem requestData = request.ParentItem;
            string itemType = requestData.ItemType;
            // The null check comes first because the Equals call below would otherwise throw on a
            // null item type.
            if (itemType == null)
            {
                errorHandler(new ReportPlusError("Invalid item type: null"));
                return new TaskHandle();
            }
            if (itemType.Equals("METADATA-ITEM-TYPE-DATASOURCE"))
            {
                // The handle returned by GetAllEntities is passed back to the caller, so the
                // caller tracks the real fetch. The callback builds the whole list and then calls
                // handler once.
                return this.GetAllEntities(context, request.Context, dataSource, request.CacheSettings, requestData, delegate (object metadata)
                {
                    List<MetadataItem> metadataItems = new List<MetadataItem>();
                    // Each entity set becomes a non-container leaf with tabular data. Both ids are
                    // the set's qualified name, and the title is the plain set name.
                    List<object> entitySets = ((ODataServiceMetadata)metadata).DefaultEntityContainer.GetAllEntitySets();
                    List<object> functions;
                    for (int i = 0; i < entitySets.Count; i++)
                    {
                        ODataEntitySet entitySet = (ODataEntitySet)entitySets[i];
                        DataSourceItem meta = new DataSourceItem();
                        meta.Id = entitySet.QualifiedName;
                        meta.HasAsset = false;
                        meta.HasTabularData = true;
                        meta.Title = entitySet.Name;
                        meta.DataSourceId = dataSource.Id;
                        // The data source's "Url" property, declared in GetProviderMetadata, is
                        // joined with the set name. For example, "svc" and "Orders" give
                        // "svc/Orders".
                        string url = this.AppendUrlPath((string)dataSource.Properties.GetObjectValue("Url"), entitySet.Name);
                        meta.Properties.SetObjectValue(SettingsConstants.OData_Url, url);
                        meta.Properties.SetObjectValue(SettingsConstants.OData_EntityType, entitySet.EntityType);
                        MetadataItem item = new MetadataItem();
                        item.DataSource = dataSource;
                        item.DataSourceItem = meta;
                        item.DisplayName = entitySet.Name;
                        item.GroupId = ODataBaseMetadataProvider.ODataEntitiesGroupId;
                        item.HasData = true;
                        item.HasResource = false;
                        item.IconId = ODataBaseMetadataProvider.ODataEntityItemType;
                        item.Id = entitySet.QualifiedName;
                        item.IsContainer = false;
                        item.ItemType = ODataBaseMetadataProvider.ODataEntityItemType;
                        metadataItems.Add(item);
                    }
                    // Function items are added after all entity sets, so the list is entities
                    // first, then functions.
                    functions = ((ODataServiceMetadata)metadata).DefaultEntityContainer.GetAllFunctionImports();
                    for (int i = 0; i < functions.Count; i++)
                    {
                        ODataFunctionImport functionImport = (ODataFunctionImport)functions[i];
                        // Function imports that do not return a collection are skipped and never
                        // appear as items.
                        if (functionImport.ReturnsCollection)
                        {
                            DataSourceItem meta2 = new DataSourceItem();
                            meta2.Id = functionImport.QualifiedName;
                            meta2.HasAsset = false;
                            meta2.HasTabularData = true;
                            meta2.Title = functionImport.Name;
                            meta2.DataSourceId = dataSource.Id;
                            string url2 = this.AppendUrlPath((string)dataSource.Properties.GetObjectValue("Url"), functionImport.Name);
                            meta2.Properties.SetObjectValue(SettingsConstants.OData_Url, url2);
                            // The entity type stored here is resolved from the function's return
                            // type. The qualified name is stored under OData_FunctionQName, and
                            // GetParameters uses that key to recognize a function item.
                            meta2.Properties.SetObjectValue(SettingsConstants.OData_EntityType, functionImport.ResolveSingleValuedReturnType());
                            meta2.Properties.SetObjectValue(SettingsConstants.OData_FunctionQName, functionImport.QualifiedName);
                            MetadataItem item2 = new MetadataItem();
                            item2.DataSource = dataSource;
                            item2.DataSourceItem = meta2;
                            item2.DisplayName = functionImport.Name;
                            item2.GroupId = ODataBaseMetadataProvider.ODataFunctionsGroupId;
                            item2.HasData = true;
                            item2.HasResource = false;
                            item2.IconId = ODataBaseMetadataProvider.ODataFunctionItemType;
                            item2.Id = functionImport.QualifiedName;
                            item2.IsContainer = false;
                            item2.ItemType = ODataBaseMetadataProvider.ODataFunctionItemType;
                            metadataItems.Add(item2);
                        }
                    }
                    // If the container has no entity sets and no collection-returning functions,
                    // handler still gets an empty list.
                    handler(metadataItems);
                }, errorHandler);
            }
            // Reached for every item type other than the data source type.
            errorHandler(new ReportPlusError("Invalid item type: " + itemType));
            return new TaskHandle();
        }

        /// <summary>
        /// The default returns an empty list asynchronously through the executor. Subclasses may
        /// override it to add items.
        /// </summary>
        public virtual TaskHandle GetAdditionalMetadataItems(IDataLayerContext context, MetadataProviderAdditionalMetadataRequest request, DataLayerMetadataItemListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            context.TaskExecutor.ExecuteAsync(delegate
            {
                handler(new List<MetadataItem>());
            }, errorHandler);
            return new TaskHandle();
        }

        /// <summary>
        /// A slash is added only when the URL lacks one. For example, "svc/" and "svc" both give
        /// "svc/Orders" with path "Orders". A path that starts with a slash is not trimmed.
        /// </summary>
        private string AppendUrlPath(string url, string path)
        {
            if (NativeStringUtility.EndsWith(url, "/"))
            {
                return url + path;
            }
            return url + "/" + path;
        }

        /// <summary>
        /// Building items from a resource is not supported. The error goes to errorHandler
        /// synchronously and null is returned.
        /// </summary>
        public MetadataItem GetFromResource(IDataLayerContext context, MetadataProviderResourceRequest request, DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Not supported"));
            return null;
        }

        /// <summary>
        /// The group id is passed to GetIcon as an icon id. A DisplayName is set only for the
        /// entities group. Any other group, including the functions group, comes back with no
        /// display name set here.
        /// </summary>
        public GroupMetadata GetGroupInfo(IDataLayerContext context, string groupId)
        {
            GroupMetadata meta = new GroupMetadata();
            meta.Id = groupId;
            meta.Icon = this.GetIcon(context, groupId);
            // groupId must not be null, because Equals is called on it.
            if (groupId.Equals(ODataEntitiesGroupId))
            {
                meta.DisplayName = NativeDataLayerLocalizeUtil.Localize("EntitiesGroupLabel");
            }
            return meta;
        }

        /// <summary>
        /// Every icon has the same content type and colors. Only the entity item type gets the
        /// inline XAML below. Every other id, such as function, provider, data source or group ids,
        /// falls through to the subclass's main icon. iconId must not be null.
        /// </summary>
        public MetadataIcon GetIcon(IDataLayerContext context, string iconId)
        {
            MetadataIcon meta = new MetadataIcon();
            meta.ContentType = "text/xaml";
            meta.BackgroundColor = "#E02327";
            meta.ForegroundColor = "#FFFFFF";
            if (iconId.Equals(ODataEntityItemType))
            {
                meta.Data = "<Grid xmlns=\"http://schemas.microsoft.com/winfx/2006/xaml/presentation\" xmlns:x=\"http://schemas.microsoft.com/winfx/2006/xaml\" Width=\"14\" Height=\"18\"><Path  Data=\"M 13.7313 4.4208 C 13.5983 4.639 13.4113 4.848 13.1776 5.0444 C 11.9966 6.0376 9.6135 6.7164 6.8657 6.7164 C 3.5741 6.7164 0.8055 5.7423 0 4.4208 L 0 6.9851 C 0 8.6172 3.0739 9.9403 6.8657 9.9403 C 10.6576 9.9403 13.7313 8.6172 13.7313 6.9851 L 13.7313 4.4208 ZM 13.1582 5.0399 L 13.1776 5.0444 L 13.4329 4.8 L 13.1582 5.0399 ZM 11.9895 9.7965 C 12.4612 9.5352 12.8617 9.241 13.1761 8.9535 L 13.1283 8.9445 C 12.6007 9.3553 12.0273 9.731 11.4329 10.0229 C 10.198 10.4745 8.605 10.7462 6.8657 10.7462 C 3.5741 10.7462 0.8055 9.7721 0 8.4506 L 0 11.0149 C 0 12.6471 3.0739 13.9701 6.8657 13.9701 C 10.6576 13.9701 13.7313 12.6471 13.7313 11.0149 L 13.7313 8.4506 C 13.4186 8.9637 12.8101 9.4248 11.9895 9.7965 ZM 13.0492 13.2075 C 11.8292 14.1442 9.5172 14.7761 6.8657 14.7761 C 3.5741 14.7761 0.8055 13.802 0 12.4805 L 0 15.0448 C 0 16.6769 3.0739 18 6.8657 18 C 10.6576 18 13.7313 16.6769 13.7313 15.0448 L 13.7313 12.4805 C 13.616 12.6698 13.4603 12.8512 13.2687 13.0244 L 13.4329 12.9 C 13.3226 13.007 13.1936 13.1095 13.0492 13.2075 ZM 13.0492 13.2075 C 13.1936 13.1095 13.3226 13.007 13.4329 12.9 L 13.2687 13.0244 L 13.0492 13.2075 ZM 11.8552 13.812 C 12.309 13.632 12.7195 13.4313 13.0492 13.2075 L 13.2687 13.0244 C 12.834 13.3408 12.3352 13.594 11.8329 13.803 L 11.8552 13.812 ZM 12.2478 4.7985 L 12.2747 4.8075 C 12.9723 4.4226 13.5472 3.8788 13.7313 3.3 C 13.681 3.4308 13.6061 3.5664 13.5105 3.702 C 13.6544 3.4636 13.7313 3.2129 13.7313 2.9552 C 13.7313 1.3231 10.6576 0 6.8657 0 C 3.0739 0 0 1.3231 0 2.9552 C 0 4.5874 3.0739 5.9104 6.8657 5.9104 C 9.1621 5.9104 11.1953 5.4253 12.4418 4.6799 L 12.2478 4.7985 Z\" Fill=\"#F4511E\"/></Grid>";
            }
            else
            {
                meta.Data = this.GetMainProviderIcon();
            }
            return meta;
        }

        /// <summary>
        /// Only function items carry OData_FunctionQName. A missing data source item or an
        /// entity-set item without that key gets an empty parameter list through the executor.
        /// </summary>
        public TaskHandle GetParameters(IDataLayerContext context, MetadataProviderParametersRequest request, DataLayerPropertyDescriptorListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            if (request.DataSourceItem == null)
            {
                context.TaskExecutor.ExecuteAsync(delegate
                {
                    handler(new List<PropertyDescriptor>());
                }, errorHandler);
                return new TaskHandle();
            }
            string functionQName = (string)request.DataSourceItem.Properties.GetObjectValue(SettingsConstants.OData_FunctionQName);
            if (functionQName == null)
            {
                context.TaskExecutor.ExecuteAsync(delegate
                {
                    handler(new List<PropertyDescriptor>());
                }, errorHandler);
                return new TaskHandle();
            }
            // The service metadata is parsed again from the data source "Url" with a new parser.
            // It does not reuse the data that GetChildren built.
            string url = (string)request.DataSource.Properties.GetObjectValue("Url");
            ODataMetadataParser parser = new ODataMetadataParser();
            // This handle is given to the parser and also returned, so the caller tracks the
            // metadata fetch.
            TaskHandle taskHandle = new TaskHandle();
            parser.GetMetadata(context, request.Context, request.DataSource, request.CacheSettings, url, taskHandle, delegate (object value)
            {
                List<PropertyDescriptor> properties = new List<PropertyDescriptor>();
                ODataFunctionImport functionImport = ((ODataServiceMetadata)value).DefaultEntityContainer.GetFunctionImport(functionQName);
                // If the function cannot be found in the fetched metadata, an empty list is sent
                // instead of an error.
                if (functionImport != null)
                {
                    List<object> parameters = functionImport.ResolveParameters();
                    for (int i = 0; i < parameters.Count; i++)
                    {
                        ODataParameter parameter = (ODataParameter)parameters[i];
                        // Only input parameters become descriptors. Each is single-valued,
                        // required exactly when it is not nullable, and typed by mapping its EDM
                        // type.
                        if (parameter.IsInputParameter())
                        {
                            PropertyDescriptor parameterDescriptor = new PropertyDescriptor();
                            parameterDescriptor.Name = parameter.Name;
                            parameterDescriptor.IsRequired = !parameter.IsNullable;
                            parameterDescriptor.MultiValued = false;
                            parameterDescriptor.Type = ODataMetadataParser.MapEdmTypeToPropertyDescriptorType(parameter.Type);
                            parameterDescriptor.HasDynamicValidValues = false;
                            properties.Add(parameterDescriptor);
                        }
                    }
                }
                // Even after the parser callback, the handler is called through the executor, as
                // in the other methods.
                context.TaskExecutor.ExecuteAsync(delegate
                {
                    handler(properties);
                }, errorHandler);
            }, errorHandler);
            return taskHandle;
        }

        /// <summary>
        /// No parameter has preset values, so every request gets an empty list asynchronously.
        /// </summary>
        public TaskHandle GetParameterValues(IDataLayerContext context, MetadataProviderParameterValuesRequest request, DataLayerValueDescriptorListSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            context.TaskExecutor.ExecuteAsync(delegate
            {
                handler(new List<ValueDescriptor>());
            }, errorHandler);
            return new TaskHandle();
        }

        /// <summary>
        /// The provider is shown as a container in the others group and accepts anonymous, generic
        /// and OAuth accounts.
        /// </summary>
        public ProviderMetadata GetProviderMetadata(IDataLayerContext context)
        {
            ProviderMetadata providerMetadata = new ProviderMetadata
            {
                IsOAuthBased = true,
                IsAnonymousAuthenticationSupported = true,
                AllowsGenericAccountType = true,
                AllowsOAuthAccountType = true,
                DisplayName = this.GetProviderLocalizedName(),
                GroupId = "GROUP-OTHERS",
                Id = this.GetProviderId(),
                IsContainer = true,
                IsResourceBased = false,
                ItemType = "METADATA-ITEM-TYPE-PROVIDER",
                IconId = "METADATA-ITEM-TYPE-PROVIDER",
            };
            // The only data source property is the "Url" text input. GetChildren and GetParameters
            // read it back from the data source properties under the same key.
            List<PropertyDescriptor> dataSourceProperties = new List<PropertyDescriptor>();
            dataSourceProperties.Add(ProvidersHelper.CreatePropertyDescriptor("Url", PropertyDescriptorType.TextInput, true));
            providerMetadata.DataSourceProperties = dataSourceProperties;
            return providerMetadata;
        }

        /// <summary>
        /// The root is built synchronously from the data source alone, with no network access. Its
        /// item type is the only one GetChildren accepts, so expanding the root leads to the entity
        /// and function listing. Its id is the data source id and its display name is the data
        /// source description.
        /// </summary>
        public MetadataItem GetRoot(IDataLayerContext context, MetadataProviderRootRequest request)
        {
            BaseDataSource dataSource = request.DataSource;
            MetadataItem meta = new MetadataItem();
            meta.DataSource = dataSource;
            meta.DataSourceItem = null;
            meta.DisplayName = dataSource.Description;
            meta.GroupId = "GROUP-ENTITIES";
            meta.HasData = false;
            meta.HasResource = false;
            meta.IconId = "METADATA-ITEM-TYPE-DATASOURCE";
            meta.Id = dataSource.Id;
            meta.IsContainer = true;
            meta.ItemType = "METADATA-ITEM-TYPE-DATASOURCE";
            return meta;
        }
    }
}
