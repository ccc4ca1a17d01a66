namespace Infragistics
{
    /// <summary>
    /// Defines members that must be implemented by a callback object that is passed to a DataProcessor.
    /// </summary>
    public interface IDataProcessorCallback
    {
        /// <summary>
        /// Called once for each processed item. The meaning of value1 to value5 depends on the
        /// processor that calls it.
        /// </summary>
        void ItemProcessed(int index, double value1, double value2, double value3, double value4, double value5, string label, long date, CPReadOnlyList children);
    }
}
