using Infragistics.Win.DataVisualization.DataSource.Transactions;
namespace Infragistics.Controls.DataSource
{
    /// <summary>
    /// Provides data for the StartChangingTransaction event.
    /// </summary>
    public class DataSourceBatchStartedEventArgs
    {
     
        /// <summary>
        /// Initializes a new instance of the <see cref="DataSourceBatchStartedEventArgs"/> class.
        /// </summary>
		public DataSourceBatchStartedEventArgs(TransactionState[] changes)
        {
            // The array is stored as passed, so later changes to it by the caller are visible
            // through Changes; null is accepted as is.
            this.Changes = changes;
        }

        /// <summary>
        /// The list of changes as <see cref="TransactionState"/> instances.
        /// </summary>
        public TransactionState[] Changes { get; private set; }
    }


    /// <summary>
    /// Provides data for the CommittedTransaction 
    /// and RolledBackTransaction events.
    /// </summary>
    public class DataSourceBatchCompletedEventArgs
    {

		/// <summary>
		/// Success reports whether the batch was committed or rolled back, and Messages is kept as
		/// passed, which may be null.
		/// </summary>
		public DataSourceBatchCompletedEventArgs(bool success, string[] messages)
		{
			this.Success = success;
			this.Messages = messages;
		}

		public bool Success { get; private set; }

		public string[] Messages { get; private set; }
    }
}
