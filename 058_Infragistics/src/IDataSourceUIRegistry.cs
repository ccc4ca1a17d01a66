using Infragistics.ReportPlus.DataLayer.Api;
using System.Collections.Generic;

namespace Infragistics
{
    public interface IDataSourceUIRegistry
    {
        /// <summary>
        /// This property is useful for displaying a UI containing choices for all the providers
        /// </summary>
        List<DataSourceUIDescriptor> AllProviders { get; }
        /// <summary>
        /// Returns the descriptor for one provider key.
        /// </summary>
        DataSourceUIDescriptor GetUIDescriptor(string providerKey);
    }
}
