using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal.Sdk;
using System.ComponentModel;
using System.Windows.Controls;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

#if __IOS__
using UIKit;
using CoreGraphics;
#else
using System.Windows;
#endif

namespace Infragistics
{
	public class RPFileNavigatorForCloudProviderModel : IRPFileNavigatorModel
	{
		private readonly string _rootPath;
		private readonly string _subsiteId;
        private string _contextId;
        [Weak]
		private ProviderBase _provider;
		private CloudFileManager _manager;

        public RPFileNavigatorForCloudProviderModel(string contextId, CloudFileManager manager, string rootPath, ProviderBase provider, string subsiteId)
        {
            _contextId = contextId;
            _manager = manager;
            _rootPath = rootPath;
            _provider = provider;
            _subsiteId = subsiteId;
        }
        #region IRPFileNavigatorModel Members

        public string ContextId
        {
            get { return _contextId; }
        }
        public ProviderBase Provider
        {
            get
            {
                return _provider;
            }
            set
            {
                _provider = value;
            }
        }

        public CloudFileManager Manager
        {
            get
            {
                return _manager;

            }
            set
            {
                _manager = value;

            }
        }

        public IRequest GetFilesInFolder(CloudFilesBlock handler, CloudErrorBlock errorHandler)
        {
            return _manager.GetFilesInFolder(_rootPath, handler, errorHandler);
        }

        public void FileClicked(CloudFile file, ObjectBlock browseItemAction)
        {
            BaseDataSource dataSource = RPDatasourceHelper.CreateDataSourceForProvider(ContextId, _provider, _subsiteId);
            MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, dataSource).ProcessCloudFileItem(dataSource, file, (m) =>
            {
                RPCloudFileNavigatorViewController.ItemProcessed((MetadataItem)m, dataSource, browseItemAction);
            });
        }

        public String ErrorMessage(CloudError e)
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GenericRequestError);
        }

        #endregion
    }

    public class RPFileNavigatorForMetadataProviderModel : IRPFileNavigatorModel
    {
        private readonly BaseDataSource _dataSource;
        private readonly MetadataItem _metadataItem;
        private CPList _metadataItems;
        private string _contextId;

        public RPFileNavigatorForMetadataProviderModel(string contextId, BaseDataSource dataSource, MetadataItem metadataItem)
        {
            _contextId = contextId;
            _dataSource = dataSource;
            _metadataItem = metadataItem;
        }

        #region - IRPFileNavigatorModel Implementation
        public string ContextId
        {
            get { return _contextId; }
        }

        public IRequest GetFilesInFolder(CloudFilesBlock handler, CloudErrorBlock errorHandler)
        {
            return new TaskHandleToIRequestAdapter(() => { return MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, _dataSource).GetChildren(
                    _dataSource, _metadataItem,
                    listO =>
                    {
                        CPList retList = new CPList();
                        CPList metadataItems = (CPList)listO;
                        _metadataItems = metadataItems;
                        for (int i = 0; i < metadataItems.Count; ++i)
                        {
                            MetadataItem item = (MetadataItem)metadataItems[i];
                            DTOCloudFile file = new DTOCloudFile(MetadataItemPathIdentifier(item), item.DisplayName, item.ItemType == "METADATA-ITEM-TYPE-FOLDER");
                            if (item.Properties.ContainsKey(EngineConstants.ContentTypePropertyName))
                        {
                                file.OriginalMimeType = (string)item.Properties.GetObjectValue(EngineConstants.ContentTypePropertyName);
                        }
                            retList.Add(file);
                        }
                        handler(retList);
                    },
                    error =>
                    {
                        CloudError cloudError = new CloudError(((ReportPlusError)error).ErrorMessage, null);
                        errorHandler(cloudError);
                    }); });
        }

        private string MetadataItemPathIdentifier(MetadataItem mi)
        {
            if (mi.DataSourceItem == null)
            {
                return mi.Id;
            }
            return mi.DataSourceItem.Id;
        }

        public RPFileNavigatorForMetadataProviderModel ModelForChild(string pathIdentifier)
        {
            MetadataItem item = MetadataItem(pathIdentifier);
            if (item == null)
            {
                return null;
            }
            return new RPFileNavigatorForMetadataProviderModel(ContextId, _dataSource, item);
        }

        public void FileClicked(CloudFile file, ObjectBlock browseItemAction)
        {
            RPCloudFileNavigatorViewController.ItemProcessed(MetadataItem(file.PathIdentifier), _dataSource, browseItemAction);
        }

        private MetadataItem MetadataItem(string pathIdentifier)
        {
            for (int i = 0; i < _metadataItems.Count; ++i)
            {
                MetadataItem item = (MetadataItem)_metadataItems[i];
                if (MetadataItemPathIdentifier(item) == pathIdentifier)
                {
                    return item;
                }
            }
            return null;
        }

        public String ErrorMessage(CloudError e)
        {
            return e.ErrorMessage;
        }
        #endregion
	}

    public class TaskHandleToIRequestAdapter : IRequest
    {
        public TaskHandleToIRequestAdapter(DataLayerTaskBlock taskBlock)
        {
            this.taskBlock = taskBlock;
        }

        #region IRequest Members

        DataLayerTaskBlock taskBlock;
        Infragistics.ReportPlus.DataLayer.Api.TaskHandle taskHandle;

        public bool IsCanceled
        {
            get 
            {
                return taskHandle == null || taskHandle.IsCancelled;
            }
        }

        public void Cancel()
        {
            taskBlock = null;
            if (taskHandle != null)
                taskHandle.Cancel();
        }

        public void Execute()
        {
            if (taskBlock == null)
                return;
            taskHandle = taskBlock();
        }
        #endregion
    }

    public class DTOCloudFile : CloudFile
    {
        private readonly string _pathIdentifier;
        private readonly string _name;
        private readonly bool _isFolder; 

        public DTOCloudFile(string pathIdentifier, string name, bool isFolder) : base(null)
        {
            _pathIdentifier = pathIdentifier;
            _name = name;
            _isFolder = isFolder;
        }

        public override string Name
        {
            get
            {
                return _name;
            }
            set
            {

            }
        }

        public override string PathIdentifier
        {
            get
            {
                return _pathIdentifier;
            }
        }

        public override bool IsFolder
        {
            get
            {
                return _isFolder;
            }
        }

        public override bool CopyEnabled
        {
            get
            {
                return false;
            }
        }

        public override bool DeleteEnabled
        {
            get
            {
                return false;
            }
        }

        public override bool MoveEnabled
        {
            get
            {
                return false;
            }
        }

        public override String MimeType
        {
            get
            {
                return OriginalMimeType;
            }
        }

        public string OriginalMimeType { get; set; }

        public override Int64 Size
        {
            get
            {
                return 0;
            }
        }

        public override CPDateTime ModifiedDate
        {
            get
            {
                return null;
            }
        }

        public override bool IsInTrash
        {
            get
            {
                return false;
            }
        }

        public override string Author
        {
            get
            {
                return null;
            }
        }

        public override string ProviderOwnerName
        {
            get
            {
                return null;
            }
        }

        public override string ProviderOwnerGivenName
        {
            get
            {
                return null;
            }
        }

        public override string ProviderOwnerEmail
        {
            get
            {
                return null;
            }
        }

        public override string EmbedUrl
        {
            get
            {
                return null;
            }
        }

        public override string DownloadUrl
        {
            get
            {
                return null;
            }
        }

        public override string OpenUrl
        {
            get
            {
                return null;
            }
        }
    }

    public class DatasourceGroup
    {
        public static string Analytics = EMLocalizationKeys.Analytics;
        public static string ContentManagers = EMLocalizationKeys.ContentManagers;
        public static string CRM = EMLocalizationKeys.CRM;
        public static string Datastores = EMLocalizationKeys.Datastores;
        public static string Multiple = EMLocalizationKeys.Multiple;
        public static string Other = EMLocalizationKeys.Other;
        public static string Social = EMLocalizationKeys.Social;
        public static string Spreadsheets = EMLocalizationKeys.SpreadSheets;

    }
}
