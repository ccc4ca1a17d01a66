namespace Infragistics.Reveal.Documents.Core
{
    /// <summary>
    /// Specifies if the next work item should be invoked on the same thread as the one that has just completed.
    /// </summary>
    internal enum WorkItemContinuationType : byte
    {
        /// <summary>
        /// Default is zero, the value of any uninitialized field of this type.
        /// </summary>
        Default = 0,
        Synchronous = 1,
        Asynchronous = 2
    }
}
