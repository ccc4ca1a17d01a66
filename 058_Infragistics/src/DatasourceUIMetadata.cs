/*
 * Holds one provider's catalog entry: group, localization keys, light and dark icons, blending
 * flags, the provider model and the provider UI. Every constructor chains into the last, full one.
 * Icon getters pick a dark variant from the current theme's item background on each read. View and
 * catalog requests are forwarded to providerUI, and catalog-only features answer with defaults
 * when providerUI does not implement IProviderCatalogUI. Providers built with disabled set are
 * recorded in a static list shared by all instances and queried through
 * IsProviderDisabledByDefault.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Common;
using Infragistics.ReportPlus.DashboardModel;
namespace Infragistics
{
	public class DatasourceUIMetadata {

		public string Group { get; set; }
        /// <summary>
        /// Nothing is cached: every read calls ResolveIcon again, so the result follows theme
        /// changes.
        /// </summary>
        public PathIcon Icon { get { return ResolveIcon(); } }
		public string ProviderKey { get; set; }
		public string ShortTitleKey { get; set; }
		public string DescriptionKey { get; set; }
		public bool HasCustomAddScreen { get; set; }
		public bool IsBlendingSupported { get; set; }
		public bool OnlySameDatasourceBlendingSupport { get; set; }
		public IProviderModel ProviderModel { get; set; }
        /// <summary>
        /// Gives null when the model does not implement ISubsiteProviderModel, and also when
        /// ProviderModel is null.
        /// </summary>
        public ISubsiteProviderModel SubsiteProviderModel { get { return ProviderModel is ISubsiteProviderModel ? (ISubsiteProviderModel)ProviderModel : null; } }

        /// <summary>
        /// May be null; DataSourceViewController and MetadataBrowserViewController then return
        /// null.
        /// </summary>
        private IProviderUI providerUI;

		private PathIcon _icon;
        private PathIcon _darkIcon;
        private PathIcon _adornerIcon;
        private PathIcon _darkAdornerIcon;
		private string _contextId;

        public string ContextId { get { return _contextId; } }

		/// <summary>
		/// Static and shared by every instance; the constructor adds keys to it, and nothing shown
		/// removes them.
		/// </summary>
		private static CPList providersDisabledByDefault = new CPList() { };

		public PathIcon GetAdjustedIcon() {
			return ResolveIcon();
		}

		/// <summary>
		/// The dark icon is used only when the theme background is dark and a dark icon was
		/// supplied; otherwise the light icon is returned, which may itself be null.
		/// </summary>
		public PathIcon ResolveIcon() {
			if (ColorUtility.IsDarkColor(ThemeManager.Theme(ContextId).ItemBackgroundColor.Color)
                    && _darkIcon != null) {
				return _darkIcon;
			}
			return _icon;
		}

        /// <summary>
        /// Follows the same dark-or-light rule as ResolveIcon, but for the adorner pair.
        /// </summary>
        public PathIcon ResolveAdornerIcon()
        {
            if (ColorUtility.IsDarkColor(ThemeManager.Theme(ContextId).ItemBackgroundColor.Color) && _darkAdornerIcon != null)
            {
                return _darkAdornerIcon;
            }
            return _adornerIcon;
        }

		internal ViewControllerBase DataSourceViewController(DataSource datasource, bool isEditing, ObjectBlock onCompleted) {
			if (providerUI == null) {
				return null;
			}
			return providerUI.DataSourceViewController(datasource, isEditing, onCompleted);
		}

		public object CatalogDataSourceViewController(ICatalogDatasourceCellData catalogData, string teamId, string repoId, bool isEditing, ObjectBlock onCompleted) {
			// An 'is' test is false for null as well, so a missing providerUI also yields null
			// here.
			if (!(providerUI is IProviderCatalogUI)) {
				return null;
			}
			return ((IProviderCatalogUI)providerUI).CatalogDataSourceView(catalogData, teamId, repoId, isEditing, onCompleted);
		}

		public string CatalogGroup {
			get {
				// Falls back to the documents group both when there is no catalog UI and when the
				// catalog UI reports a null group.
				if (!(providerUI is IProviderCatalogUI)) {
					return RVProviderGroupHelper.PROVIDER_GROUP_ID_DOCUMENTS;
				}
				if (((IProviderCatalogUI)providerUI).CatalogGroup == null) {
					return RVProviderGroupHelper.PROVIDER_GROUP_ID_DOCUMENTS;
				}
				return ((IProviderCatalogUI)providerUI).CatalogGroup;
			}
		}

		public bool SupportsDataAgent
        {
		    get
		    {
                // Without a catalog UI, data agents are reported as unsupported.
                if (!(providerUI is IProviderCatalogUI))
                {
                    return false;
                }
                return (((IProviderCatalogUI)providerUI).SupportsDataAgent);
		    }
		}

		public string LocalizedTitle
        {
		    get
		    {
		       return GetProviderName(ProviderKey);
		    }
		}

        public string LocalizedGroupName
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(Group);
            }
        }

        public string LocalizedDescription
        {
		    get
		    {
                if (DescriptionKey != null)
                {
                    return NativeEMLocalizeUtil.Localize(DescriptionKey);
                }
                // Gives an empty string rather than null, so callers can display the result
                // directly.
                return "";
                
            }
		}

        public string LocalizedShortTitle
        {
            get
            {
                if (ShortTitleKey != null)
                {
                    return NativeEMLocalizeUtil.Localize(ShortTitleKey);
                }
                // With no short title key, the full localized title is shown instead.
                return LocalizedTitle;
            }
        }

        public bool IsXmlaPretenderProvider
        {
            get { return ProviderModel is IXmlaPretenderProviderModel; }
        }

        public bool IsProviderBaseDataSource
        {
            get { return ProviderModel is IProviderBaseDataSource; }
        }

        public CloudProviderType CloudProviderType
        {
            get
            {
                if (!(ProviderModel is IProviderBaseDataSource))
                {
                    return CloudProviderType.None;
                }
                else
                {
                    return ((IProviderBaseDataSource)ProviderModel).CloudProviderType;
                }
            }
            
        }

        public bool DisableXmlaEditorMoreFieldsFolder
        {
            get {
                // Tests the same condition as IsXmlaPretenderProvider.
                return this.ProviderModel is IXmlaPretenderProviderModel;
            }
        }

        public bool DisableXmlaMeasuresDefaultGroup
        {
            get
            {
                // Non-XMLA providers never disable the measures default group.
                if (!(this.ProviderModel is IXmlaPretenderProviderModel))
                {
                    return false;
                }
                return ((IXmlaPretenderProviderModel)this.ProviderModel).DisableXmlaMeasuresDefaultGroup;
            }
        }

        /// <summary>
        /// The cast requires an XMLA pretender model; callers should check IsXmlaPretenderProvider
        /// first, or this throws.
        /// </summary>
        public bool IsXmlaPretenderDateField(string fieldName)
        {
            return ((IXmlaPretenderProviderModel) this.ProviderModel).IsDateField(fieldName);
        }
        
        /// <summary>
        /// Has the same precondition as IsXmlaPretenderDateField.
        /// </summary>
        public bool IsXmlaPretenderDateFilterMandatory()
        {
            return ((IXmlaPretenderProviderModel)this.ProviderModel).IsDateFilterMandatory;
        }

        /// <summary>
        /// Shortest form: no short title or description keys, no dark or adorner icons, blending
        /// supported, not limited to the same data source, no model, not disabled.
        /// </summary>
        public DatasourceUIMetadata(string contextId, string group, string providerKey, PathIcon providerIcon, bool datasourceHasCustomAddScreen, IProviderUI providerUI) :
            this(contextId, group, providerKey, null, null, providerIcon, null, null, null, datasourceHasCustomAddScreen, true, false, null, providerUI, false) { }

        public DatasourceUIMetadata(string contextId, string group, string providerKey, string shortTitleKey, string descriptionKey, PathIcon providerIcon, bool datasourceHasCustomAddScreen, IProviderUI providerUI) :
			this(contextId, group, providerKey, shortTitleKey, descriptionKey, providerIcon, null, null, null, datasourceHasCustomAddScreen, true, false, null, providerUI, false) { }

        /// <summary>
        /// Adds an adorner icon but no dark variants, keeping the same defaults.
        /// </summary>
        public DatasourceUIMetadata(string contextId, string group, string providerKey, string shortTitleKey, string descriptionKey, PathIcon providerIcon, PathIcon providerAdornerIcon, bool datasourceHasCustomAddScreen, IProviderUI providerUI) :
			this(contextId, group, providerKey, shortTitleKey, descriptionKey, providerIcon, null, providerAdornerIcon, null, datasourceHasCustomAddScreen, true, false, null, providerUI, false) { }

        public DatasourceUIMetadata(string contextId, string group, string providerKey, string shortTitleKey, string descriptionKey, PathIcon providerIcon, PathIcon providerIconDark, PathIcon providerAdornerIcon, PathIcon providerAdornerIconDark, bool datasourceHasCustomAddScreen, IProviderUI providerUI) :
            this(contextId, group, providerKey, shortTitleKey, descriptionKey, providerIcon, providerIconDark, providerAdornerIcon, providerAdornerIconDark, datasourceHasCustomAddScreen, true, false, null, providerUI, false) { }

        /// <summary>
        /// Lets callers set blending, model and the disabled flag, with no dark icons.
        /// </summary>
        public DatasourceUIMetadata(string contextId, string group, string providerKey, string shortTitleKey, string descriptionKey, PathIcon providerIcon, PathIcon providerAdornerIcon, bool datasourceHasCustomAddScreen, bool isBlendingSupported, bool onlySameDatasourceBlendingSupport, IProviderModel model, IProviderUI providerUI, bool disabled)
            : this(contextId, group, providerKey, shortTitleKey, descriptionKey, providerIcon, null, providerAdornerIcon, null, datasourceHasCustomAddScreen, isBlendingSupported, onlySameDatasourceBlendingSupport, model, providerUI, disabled)
            { }

		/// <summary>
		/// Every other constructor ends here, so field assignment happens only in this one.
		/// </summary>
		public DatasourceUIMetadata(string contextId, string group, string providerKey, string shortTitleKey, string descriptionKey, PathIcon providerIcon, PathIcon providerIconDark, PathIcon providerAdornerIcon, PathIcon providerAdornerIconDark, bool datasourceHasCustomAddScreen, bool isBlendingSupported, bool onlySameDatasourceBlendingSupport, IProviderModel model, IProviderUI providerUI, bool disabled) 
        {
			_contextId = contextId;
			_icon = providerIcon;
            _darkIcon = providerIconDark;
            _adornerIcon = providerAdornerIcon;
            _darkAdornerIcon = providerAdornerIconDark;
			Group = group;
			ProviderKey = providerKey;
			ShortTitleKey = shortTitleKey;
			DescriptionKey = descriptionKey;
			HasCustomAddScreen = datasourceHasCustomAddScreen;
			IsBlendingSupported = isBlendingSupported;
			OnlySameDatasourceBlendingSupport = onlySameDatasourceBlendingSupport;
			ProviderModel = model;
			this.providerUI = providerUI;

			// Registers the key as disabled by default; IsProviderDisabledByDefault later finds it
			// by the same key.
			if (disabled) {
				providersDisabledByDefault.Add(providerKey);
			}
		}

		/// <summary>
		/// Underscores are removed before localizing, so the key "MY_PROVIDER" is looked up as
		/// "MYPROVIDER".
		/// </summary>
		public static string GetProviderName(string providerKey) {
			return NativeEMLocalizeUtil.Localize(NativeStringUtility.Replace(providerKey, "_", ""));
		}

		public object MetadataBrowserViewController(IDataClientFactory dataClientFactory, ICatalogDatasourceCellData catalogData, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            {
                // The result is an object because it can be either a catalog popup view or a
                // regular view controller.
                if (providerUI == null)
                {
                    return null;
                }
                // When catalogData is present, providerUI must implement IProviderCatalogUI or the
                // cast throws; a null catalog view falls through to the regular browser.
                if (catalogData != null)
                {
                    IProviderCatalogUI pcui = (IProviderCatalogUI)providerUI;
                    RVPopupContentView view = pcui.CatalogMetadataBrowserView(catalogData, datasource, metadataItem, isEditing, dataSourceItemSelected, closeAndRefreshBlock, changeDatasourceClicked, metadataBrowserBlock);
                    if (view != null)
                    {
                        return view;
                    }
                }
                return providerUI.MetadataBrowserView(dataClientFactory, datasource, metadataItem, isEditing, dataSourceItemSelected, closeAndRefreshBlock, changeDatasourceClicked, metadataBrowserBlock);
            }
		}

		internal static bool IsProviderDisabledByDefault(string key) {
			return providersDisabledByDefault.Contains(key);
		}
	}
}
