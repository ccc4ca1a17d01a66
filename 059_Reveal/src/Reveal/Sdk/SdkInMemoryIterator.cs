/*
 * Adapts a sequence of row-value sequences, paired with a schema, to IInMemoryDataIterator.
 */
using Infragistics;
using Infragistics.ReportPlus.DataLayer;
using System.Collections;
using System.Collections.Generic;

namespace Reveal.Sdk
{
    public class SdkInMemoryIterator : IInMemoryDataIterator
    {
        private List<TableSchemaColumn> _schema;
        private IEnumerable<IEnumerable<object>> _source;
        /// <summary>
        /// The enumerator is obtained once in the constructor, so the source is read in a single
        /// pass. MoveNext must return true before Current is read, and each read of Current wraps
        /// the row in a new CPList.
        /// </summary>
        private IEnumerator<IEnumerable<object>> _enumerator;

        public SdkInMemoryIterator(List<TableSchemaColumn> schema, IEnumerable<IEnumerable<object>> source)
        {
            _schema = schema;
            _source = source;
            _enumerator = _source.GetEnumerator();
        }

        public List<TableSchemaColumn> Schema
        {
            get
            {
                return _schema;
            }
        }

        public CPList Current => new CPList(_enumerator.Current);

        public bool MoveNext()
        {
            return _enumerator.MoveNext();
        }
    }
}
