/*
 * Walks the rows of a SQLite query one at a time and reads typed column values, owning the command
 * and reader that SqliteDatasetStorage.Iterator sets up.
 */
using System;
using System.Data;
using System.Data.Common;

namespace Infragistics.ReportPlus.DataLayer.Engine {
    public class SqliteDatasetIterator : IDatasetIterator
    {
        internal DbCommand command;
        internal DbDataReader reader;
        
        /// <summary>
        /// Returns 1 while a row is available and 0 at the end. Reaching the end calls CleanUp,
        /// which nulls command and so lets the storage hand out a new iterator.
        /// </summary>
        public int MoveNext(DataLayerErrorBlock errorHandler) {
            bool read = reader.Read();
            if (!read) { 
                CleanUp();
                return 0;
            } else {
                return 1;
            }
        }
        
        public double GetNumberValue(int field) {
            if (reader.IsDBNull(field)) {
                // this is the same as xamarin
                return Double.NaN;
            }

            return reader.GetDouble(field);
        }

        public object GetObjectValue(int field) {
            if (reader.IsDBNull(field)) {
                return null;    
            }

            return reader[field];
        }
        
        /// <summary>
        /// Dates are stored as Int64 seconds and are converted back through
        /// SqliteDatasetStorage.DateTime.
        /// </summary>
        public DateTime? GetDateTimeValue(int field) {
            return reader.IsDBNull(field) ? (DateTime?)null : SqliteDatasetStorage.DateTime(reader, field);
        }

        /// <summary>
        /// Repeated calls do no harm, because of the null-conditional calls and because the fields
        /// are nulled.
        /// </summary>
        public void CleanUp() {
            reader?.Close();
            reader = null;
            command?.Dispose();
            command = null;
        }
    }
}
