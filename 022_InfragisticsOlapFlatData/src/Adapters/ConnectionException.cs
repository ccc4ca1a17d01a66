using System;

namespace Infragistics.Olap.FlatData.Adapters
{
    /// <summary>
    /// An exception thrown when connecting to Sql Adapters.
    /// </summary>
    public class ConnectionException : Exception
    {
        /// <summary>
        /// Carries the connection string that failed to open, and wraps the original error as the
        /// inner exception.
        /// </summary>
        internal ConnectionException(string message, string connectionString, Exception innerException)
            : base(message, innerException)
        {
            this.ConnectionString = connectionString;
        }

        /// <summary>
        /// Gets the connection string that was used and resulted in the exception.
        /// </summary>
        public string ConnectionString { get; private set; }
    }
}
