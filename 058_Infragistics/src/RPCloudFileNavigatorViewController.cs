using System;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.Reveal.Sdk;
using System.Windows.Controls;
using Infragistics.ReportPlus.DataLayer.TableauUtilities;
using Infragistics.Reveal.Sdk.Auth;
using Infragistics.Reveal.UXEngine;


#if __IOS__
using UIKit;
using CoreGraphics;
#else
using System.Windows;
using Infragistics.Controls;
#endif

namespace Infragistics
{
	public class RPCloudFileNavigatorViewController : RPViewControllerBase, CPGridViewCellSetupDelegate
	{
        private static readonly ILogger _logger = LoggerFactory.Instance.GetLogger("CloudFileNavigatorVC");

		#region Private Properties
        private CPDynamicColumnGridView _gridView;
		private CPDictionary _allowedFileTypes;
        private CPModalHeaderLabel _navigationHeader;
        private DataSourceSelectorMode _mode;
		private IRequest _getFilesRequest;
        private IRequest _getMetaDataRequest;
		private readonly string _rootPath;
		private string _rootName;
        private ObjectBlock _fileSelected;
        private SharePointSubsite _subsite;
		private readonly string _subsiteId;
        private CPLabel _emptyLabel;
		private object _authorizeHelper;
        private bool _sharepointLibrarySelected;
        private CloudFile _file;
        private readonly IRPFileNavigatorModel _model;
        private bool _isVCLoaded;

        #endregion

        #region Constructors

        public RPCloudFileNavigatorViewController(string contextId, ProviderBase provider, string rootName, string path, string subsiteId, CPDictionary allowedTypes, ObjectBlock fileSelected, DataSourceSelectorMode mode):base(contextId)
        {
            _fileSelected = fileSelected;
            CloudFileManager manager = CloudProviderTypeUtility.CreateFileManagerForProvider(ContextId, provider);
			_subsiteId = subsiteId;
			if (_subsiteId != null)
            {
				_subsite = provider.GetSubsiteById(subsiteId);

			}
			_rootName = rootName;
			_rootPath = path;
            if (CPStringUtility.IsNullOrEmpty(_rootName) && CPStringUtility.IsNullOrEmpty(_rootPath))
            {
                if (_subsite != null)
                {
                    _rootName = _subsite.Title;
                    _rootPath = _subsite.Resource;
                }
                else
                {
                    _rootName = provider.Name;
                    _rootPath = manager.RootPath;
                }
            }
            _model = new RPFileNavigatorForCloudProviderModel(ContextId, manager, _rootPath, provider, _subsiteId);
            _mode = mode;
            _allowedFileTypes = allowedTypes;
            AdjustAllowedFileTypes();
            if (!global::Reveal.Sdk.SdkUtility.IsEmbedded())
            {
                ProviderBase currProvider = RVUtility.Utility(ContextId).ResolveProviderForId(Provider.Identifier);
                if (currProvider != null)
                {
                    Provider = currProvider;
                }
            }
                
        }

        public RPCloudFileNavigatorViewController(string contextId, RPFileNavigatorForMetadataProviderModel model, string rootName, CPDictionary allowedTypes, ObjectBlock fileSelected, DataSourceSelectorMode mode) : base(contextId)
        {
            _fileSelected = fileSelected;
            _mode = mode;
            _allowedFileTypes = allowedTypes;
            AdjustAllowedFileTypes();
            _model = model;
            _rootName = rootName;
        }

		public RPCloudFileNavigatorViewController(string contextId, ProviderBase provider, string rootName, string path, string subsiteId, CPDictionary allowedTypes, ObjectBlock fileSelected, DataSourceSelectorMode mode, bool sharepointLibrarySelected, CloudFile file):this(contextId, provider, rootName, path, subsiteId, allowedTypes, fileSelected, mode)
        {
            _sharepointLibrarySelected = sharepointLibrarySelected;
            _file = file;
        }
        private void AdjustAllowedFileTypes()
        {
			if (_allowedFileTypes == null)
			{
				_allowedFileTypes = new CPDictionary();
                _allowedFileTypes["Excel"] = true;
                _allowedFileTypes["CSV"] = true;
                _allowedFileTypes["GoogleSpreadSheet"] = true;
                _allowedFileTypes["Image"] = true;
                _allowedFileTypes["PDF"] = true;
                _allowedFileTypes["Word"] = true;
                _allowedFileTypes["Json"] = true;
			}
        }

		#endregion

		protected override bool CustomNavBarExeperience
		{
			get
			{
				return true;
			}
		}

		protected override bool BackspaceCausesPop
		{
			get
			{
				return true;
			}
		}

		protected override bool HideCustomBackButton
		{
			get
			{
				return true;
			}
		}

	    protected override bool HasTitleIcon
	    {
	        get
	        {
	            return true;
            }
        }

        public ProviderBase Provider
		{
			get
            {
                if (!(_model is RPFileNavigatorForCloudProviderModel))
                {
                    return null;
                }
                return ((RPFileNavigatorForCloudProviderModel)_model).Provider;
			}
			set
			{
                if (_model is RPFileNavigatorForCloudProviderModel)
                {
                    ((RPFileNavigatorForCloudProviderModel)_model).Provider = value;
                }
			}
		}

		public CloudFileManager Manager
		{
			get
            {
                if (!(_model is RPFileNavigatorForCloudProviderModel))
                {
                    return null;
                }
                return ((RPFileNavigatorForCloudProviderModel)_model).Manager;
			}
			set
			{
                if (_model is RPFileNavigatorForCloudProviderModel)
                {
                    ((RPFileNavigatorForCloudProviderModel)_model).Manager = value;
                }
			}
		}

		#region "View Controller Lifecycle Methods"

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();
            CPIconLabelButton button = CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), new PointExecutionBlock((x,y) =>{ Close(); }));
		    UIUtility.SetAccessibilityName(button, "button_DataSourceSelector_close");
            AddRightBarButtonItem(button);

            CPIconLabelButton button2 = CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(), new PointExecutionBlock((x,y) =>{ OpenHelp(); }));
			AddRightBarButtonItem(button2);

        }

		public override void ViewWillAppear(bool animated)
		{
			base.ViewWillAppear(animated);
            if (_gridView != null && !_gridView.HasData)
            {
                RefreshFiles(true, true);
                TriggerLayout();
            }
		}

		public override void LoadSubviews()
		{
			base.LoadSubviews();

            CPList rightItems = null;
            if (_sharepointLibrarySelected)
            {
                rightItems = new CPList();
                CPIconLabelButton button = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.IconTextRightTop);
                button.AddClickHandler(new PointExecutionBlock((x,y) =>{ UseSharepointLibraryMetadata(); }));
                button.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UseMetadata));
                rightItems.Add(button);
            }
            _navigationHeader = new CPModalHeaderLabel(ContextId, "header", _rootName, null, new PointExecutionBlock((x,y) =>{ BackClicked(); }), rightItems);
            _navigationHeader.ShowSeparator = true;
            View.AddSubview(_navigationHeader);

            var helper =
                new CPGridViewSingleFieldDynamicColumnDataSourceHelper(
                    new RPCloudFileNavigatorColumn(ContextId, this, false, false, CPTheme.ItemGuideStyleLarge));			
			
            helper.SectionKey = "SectionKey";
			helper.SectionHeaderCellGenerator = (grid, path) =>
				{
					return CreateSectionHeaderCell(grid, path.SectionIndex);
            };
			_gridView = new CPDynamicColumnGridView(helper)
			{
				IsModal = true
			};
			_gridView.Grid.SectionHeaderHeight = 0;
            _gridView.Grid.SectionSpacing = CurrentTheme.Padding20;
			View.AddSubview(_gridView);
			if (_mode == DataSourceSelectorMode.Create)
			{
                Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewVisualization);
                TitleIcon = EMIcons.Icons().GetWidgetIcon();
            }
            else if (_mode == DataSourceSelectorMode.Edit)
            {
                Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditDataSource);
                TitleIcon = EMIcons.Icons().GetWidgetIcon();
			}
			else if (_mode == DataSourceSelectorMode.Blend)
			{
                Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataBlending);
                TitleIcon = EMIcons.Icons().GetDataBlendIcon();
			}
            else if (_mode == DataSourceSelectorMode.Filter)
            {
                Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardFilter);
                TitleIcon = EMIcons.Icons().GetFilterOutlineIcon();
			}
		}

        private CPGridViewCellBase CreateSectionHeaderCell(CPGridView grid, int section)
        {
            CPGridViewItemExpandableCell cell = (CPGridViewItemExpandableCell)grid.DequeueReusableCellWithIdentifier("s");
            if (cell == null)
            {
                cell = new CPGridViewItemExpandableCell(ContextId, CPTheme.ItemGuideStyleLarge, "s");
                cell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                cell.Font = CurrentTheme.BoldFont;
                cell.AutoExpandCollapseSection = true;
                cell.SetCornerRadius(0);
            }
            cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(_gridView.DataSourceHelper.ResolveSectionKey(section)));
            cell.IsExpanded = !_gridView.DataSourceHelper.IsSectionCollapsed(section);
            return cell;
        }

		public override void Loaded()
		{
			base.Loaded();
            _isVCLoaded = true;
            RefreshFiles(true, true);
		}

		public override void Unload()
		{
			if (_getFilesRequest != null)
			{
				_getFilesRequest.Cancel();
			}
			base.Unload();
		}

        private void CancelLoad()
        {
            if (_getFilesRequest != null)
            {
                _getFilesRequest.Cancel();
            }
            NavigationController.PopViewController(true);
        }

		protected void RefreshFiles(bool showLoadingIndicator, bool authenticationRetry)
		{
            if (_rootName == null && _getMetaDataRequest == null)
            {
                _getMetaDataRequest = Manager.GetMetadata(this._rootPath,
                    (CloudFile file) =>
                    {
                        _rootName = file.Name;
                        Title = _rootName;
                        _getMetaDataRequest = null;
                    },
                  (CloudError e) =>
                    {
                        _getMetaDataRequest = null;

                    });
                if (_getMetaDataRequest != null)
                {
                    _getMetaDataRequest.Execute();
                }
            }

			if (_getFilesRequest == null)
			{
                if (_isVCLoaded)
                {
                    if (showLoadingIndicator)
                    {
                        ProgressHelper.ShowProgress(_gridView, null, () => CancelLoad(), false, true);
                    }

                    _getFilesRequest = _model.GetFilesInFolder(new CloudFilesBlock(gotten =>
                    {                        
                        GotFiles(FilterFiles(gotten));
                    }),
                    (CloudError e) =>
                    {
                        if (_getFilesRequest.IsCanceled)
                        {
                            return;
                        }

                        if (e.ErrorType == CloudErrorType.UnauthorizedRequest && authenticationRetry)
                        {
                            if (Manager.TokenState.IsLogin || Provider.Provider == CloudProviderType.GoogleDrive || Provider.Provider == CloudProviderType.Sharepoint2013)
                            {
                                _authorizeHelper = RVUtility.Utility(ContextId).CreateOAuthorizeHelper(View, Manager.TokenState.AdditionalIdentifier, Manager.GetReadFilesScope(), null, () =>
                                {
                                    ProviderTokenRefreshed(false);
                                    _authorizeHelper = null;
                                }, () =>
                                {
                                    NavigationController.PopViewController(true);
                                    _authorizeHelper = null;
                                }, true);
                            }
                            else
                            {
                                CPViewController cloudLoginVC = RPDatasourceHelper.GetCloudLoginViewController(ContextId, "", Provider.Provider, null, (i) =>
                                    {
                                        if (i != null)
                                        {
                                            NavigationController.PopViewController(true);
                                            ProviderTokenRefreshed(i, false);
                                        }
                                    });
                                NavigationController.PushViewController(cloudLoginVC, true);
                            }
                        }
                        else if (!RVUtility.Utility(ContextId).HandleCloudError(View, _getFilesRequest, e))
                        {
                            _logger.Error("Error getting files in folder: {}", e);
                            CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), _model.ErrorMessage(e), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, item =>
                            {
                                NavigationController.PopViewController(true);
                            });
                        }
                        _getFilesRequest = null;
                    });
                    _getFilesRequest.Execute();
                }
			}
		}

		private void ProviderTokenRefreshed(bool authenticationRetry)
		{
			ProviderTokenRefreshed(Provider.Identifier, authenticationRetry);
		}

		private void ProviderTokenRefreshed(object infoOrId, bool authenticationRetry)
		{
            Provider = RVUtility.Utility(ContextId).ResolveProvider(infoOrId, false);
			if (Provider != null)
			{
				Manager = CloudProviderTypeUtility.CreateFileManagerForProvider(ContextId, Provider);
				RefreshFiles(true, authenticationRetry);
			}
		}

		private CPList FilterFiles(CPList files)
		{
			if (_allowedFileTypes == null)
			{
				return files;
			}
            CPList final = new CPList();
            for (int i = 0; i < files.Count; ++i)
            {
                CloudFile file = (CloudFile)files[i];
                if (NativeDictionaryUtility.ContainsKey(_allowedFileTypes, file.OriginalType) || file.IsFolder)
                {
					final.Add(file);
				}
			}
            return final;
			
		}

		private void GotFiles(CPList files)
		{
			_getFilesRequest = null;
			if (files != null && files.Count > 0)
			{
                _gridView.IsHidden = false;
                files = NativeSortUtility.SortListAlpha(new CPPropertySortConverter("Name"), files, true);
                if (_emptyLabel != null)
                {
                    View.RemoveSubview(_emptyLabel);
                    _emptyLabel = null;
                }
            }
            else
            {
                _gridView.IsHidden = true;
                if (_emptyLabel == null)
                {
                    _emptyLabel = new CPLabel(ContextId);
                    _emptyLabel.SetTextAlignment(TextAlignment.Center);
                    _emptyLabel.SetTextWrapping(true);
                    _emptyLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
                    _emptyLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoFilesFoundText));
                    View.AddSubview(_emptyLabel);
                    if (View.CurrentWidth > 0 && View.CurrentHeight > 0)
                    {
                        LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
                    }
                }
			}

			if (Provider != null && Provider.ActualProvider == CloudProviderType.SharepointOnline && !_sharepointLibrarySelected)
			{
				_gridView.Grid.SectionHeaderHeight = CurrentTheme.MediumHitSize;
			}
			_gridView.SetData(files);
			ProgressHelper.HideProgress(_gridView, false);
		}

		public override void LayoutSubviews(Double w, Double h)
		{
			base.LayoutSubviews(w, h);
			double y = 0;
			_navigationHeader.CalculateSizeToFit(w);
			Double nHeaderH = _navigationHeader.GetCalculatedHeight();
			View.MeasureView(_navigationHeader, 0, y, w, nHeaderH, 1);
			y += nHeaderH;
            View.MeasureView(_gridView, 0, y, w, h - y, 1);
			if (_emptyLabel != null)
			{
                _emptyLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
                _emptyLabel.CalculateSizeToFit();
                double emptyW = _emptyLabel.GetCalculatedWidth();
                double emptyH = _emptyLabel.GetCalculatedHeight();
                View.MeasureView(_emptyLabel, w / 2 - emptyW / 2, h / 2 - emptyH / 2, emptyW, emptyH, CurrentTheme.RestOpacity);				
			}
		}

        public void CellClicked(CPGridViewCellBase cell)
		{
			CloudFile file = (CloudFile)cell.Data;

            if (((CPGridViewItemCheckBoxCell)cell).EditMode == CPGridViewCheckBoxEditMode.None || file.IsFolder)
            {
                if (file is SharePointList || !file.IsFolder)
                {
                    _model.FileClicked(file, (bi =>
                    {
                        _fileSelected(bi);
                    }));
                }
                else if (file.IsFolder)
                {
                    RPCloudFileNavigatorViewController vc = null;
                    if (Provider != null && Provider.ActualProvider == CloudProviderType.SharepointOnline && file is SharePointLibrary)
                    {
                        //If the user can proceed to use the SharePoint library as a table add an extra button that when clicked will set up all the Metadata properties.    
                        vc = new RPCloudFileNavigatorViewController(ContextId, Provider,
                                  file.Name, file.PathIdentifier, _subsiteId, _allowedFileTypes,
                                  _fileSelected, _mode, true, file);
                    }
                    else if (_model is RPFileNavigatorForCloudProviderModel)
                    {
                        vc = new RPCloudFileNavigatorViewController(ContextId, Provider,
                                  file.Name, file.PathIdentifier, _subsiteId, _allowedFileTypes,
                                  _fileSelected, _mode);
                    }
                    else if (_model is RPFileNavigatorForMetadataProviderModel)
                    {
                        vc = new RPCloudFileNavigatorViewController(ContextId, 
                                  ((RPFileNavigatorForMetadataProviderModel)_model).ModelForChild(file.PathIdentifier),
                                  file.Name, null, 
                                  _fileSelected, _mode);
                    }
                    if (vc != null)
                    {
                        NavigationController.PushViewController(vc, true);
                    }
                }
            }
		}

        private void ItemProcessed(MetadataItem item, BaseDataSource dataSource)
        {
            ItemProcessed(item, dataSource, _fileSelected);
        }

        public static void ItemProcessed(MetadataItem item, BaseDataSource dataSource, ObjectBlock browseItemAction)
        {
            MetadataBrowserItem mbi = new MetadataBrowserItem();
            mbi.DataSource = dataSource;
            mbi.DataSourceItemMetadata = new DataSourceItemMetadata(item);
            browseItemAction(mbi);
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}

        public void CellDataSet(CPGridViewCellBase cell)
		{
			CloudFile file = (CloudFile)cell.Data;
            CPGridViewItemCheckBoxCell checkCell = (CPGridViewItemCheckBoxCell)cell;
            CloudResourcesUtility.SetupCloudFileItemCell(file, checkCell);
            checkCell.SetOverflowVisiblity(false);
		}

		private void OpenHelp()
		{
			if (Provider == null)
			{
                RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.NewDataSource);
			}
			else if (Provider.Provider == CloudProviderType.Box)
			{
                RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Box);
			}
			else if (Provider.Provider == CloudProviderType.Dropbox)
			{
                RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Dropbox);
			}
			else if (Provider.Provider == CloudProviderType.GoogleDrive)
			{
                RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.GoogleDrive);
			}
			else if (Provider.Provider == CloudProviderType.OneDrive)
			{
                RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.OneDrive);
			}
			else
            {
                RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.NewDataSource);
            }
        }

        public void UseSharepointLibraryMetadata()
        {
            BaseDataSource dataSource = RPDatasourceHelper.CreateDataSourceForProvider(ContextId, Provider, _subsiteId);
            MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, dataSource).ProcessCloudFileItem(dataSource, _file, (m) =>
                {
                    ItemProcessed((MetadataItem)m, dataSource);
                });
        }

		#endregion
    }
}
