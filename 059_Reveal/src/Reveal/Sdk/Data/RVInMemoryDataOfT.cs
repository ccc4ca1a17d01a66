using System;
using System.Collections.Generic;

namespace Reveal.Sdk.Data
{
    /// <summary>
    /// This data class represents a generic in-memory database. Use this class to provide an sdk <see cref="IRVInMemoryData"/> object that allows fetching data by iterating through in-memory datasource items.
    /// </summary>
    public class RVInMemoryData<T> : RVInMemoryData
    {
        /// <summary>
        /// The sequence is kept, not copied, and is enumerated lazily whenever GetData is consumed.
        /// </summary>
        IEnumerable<T> _data;

        /// <summary>
        ///  Initializes an instance of the <see cref="RVInMemoryData"/> class. 
        /// </summary>
        /// <param name="data">The data.</param>
        public RVInMemoryData(IEnumerable<T> data)
        {
            _data = data;
        }

        /// <summary>Retrieves the schema of the data.</summary>
        /// <returns>The datasource schemas.</returns>
        public override IEnumerable<RVSchemaColumn> GetSchema()
        {
            // The schema is derived from T alone, so it is the same whatever the data holds,
            // including when the data is empty.
            return InMemoryDataUtility.GetSchema<T>();
        }

        /// <summary>
        /// Returns an IEnumerable list of the data.
        /// </summary>
        public override IEnumerable<IEnumerable<Object>> GetData()
        {
            return InMemoryDataUtility.GetData(_data);
        }
    }
}
