namespace Reveal.Sdk
{
    /// <summary>
    /// Indicates which action triggered the need to fetch data sources.
    /// </summary>
    public enum DataSourcesRequestedTriggerType
    {
        /// <summary>
        /// Indicates that an action, such as a request to create a new visualization or dashboard filter, triggered the need to fetch data.
        /// </summary>
        Visualization,

        /// <summary>
        /// Indicates that a dashboard filter triggered the need to fetch data.
        /// </summary>
        DashboardFilter,

        /// <summary>
        /// Indicates that a data blending operation triggered the need to fetch data.
        /// </summary>
        DataBlending
    }
}
