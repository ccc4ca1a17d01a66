/*
 * Holds the display data for one data source provider: its key, name, icon and an optional factory
 * for metadata browser views.
 */
using System;

namespace Infragistics
{
    public class DataSourceUIDescriptor
    {
        public string ProviderKey { get; private set; }
        public string DisplayName { get; private set; }
        public Object IconResource { get; private set; }

        /// <summary>
        /// Null when no factory is given; private setters fix every value after construction.
        /// </summary>
        public IMetadataBrowserViewFactory MetadataBrowserViewFactory { get; private set; }

        public DataSourceUIDescriptor(string providerKey, string displayName, Object iconResource, 
            IMetadataBrowserViewFactory metadataBrowserViewFactory = null)
        {
            ProviderKey = providerKey;
            DisplayName = displayName;
            IconResource = iconResource;
            MetadataBrowserViewFactory = metadataBrowserViewFactory;
        }
    }
}
