/*
 * Base for metadata browser screens. It holds the metadata item being browsed, a flag for offering
 * a data source change, and cancel and filter callbacks set by the caller.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public abstract class RPMetadataBrowserViewControllerBase : RPViewControllerBase
    {
        protected Boolean _showChangeDataSource;
        protected MetadataItem _metadataItem;
        
        public RPMetadataBrowserViewControllerBase(String contextId) : base(contextId)
        { }

        /// <summary>
        /// Subclasses replace the item through the protected setter and also read _metadataItem
        /// directly.
        /// </summary>
        public MetadataItem MetadataItem
        {
            get { return _metadataItem; }
            protected set { _metadataItem = value; }
        }
                
        public ExecutionBlock CancelDialog { get; set; }
        public DataSourceItemsFilterBlock Filter { get; set; }
                    
        public void SetShowChangeDataSource(Boolean showChangeDataSource)
        {
            _showChangeDataSource = showChangeDataSource;
        }
    }
}
