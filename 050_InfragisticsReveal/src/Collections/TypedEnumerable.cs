/*
 * Adapts a non-generic sequence into a generic one, casting each element to T as it is read. The
 * class holds the source and substitutes an empty array for null. Each enumeration wraps the
 * source's own enumerator in the nested Enumerator, which forwards MoveNext and Reset and casts
 * Current. Swapping the source affects only later enumerations; enumerators already handed out
 * keep the old one.
 */
namespace Infragistics.Reveal.Collections
{
    using System.Collections;
    using System.Collections.Generic;

    public class TypedEnumerable<T> : IEnumerable<T>
    {
        IEnumerable _e;
        public TypedEnumerable(IEnumerable e)
        {
            // Null becomes an empty array, so GetEnumerator never dereferences null and
            // enumeration yields nothing.
            _e = e ?? new T[0];
        }
        #region Internal Methods

        /// <summary>
        /// Replaces the source enumerable wrapped by this instance.
        /// </summary>
        /// <param name="e"></param>
        internal void ResetSourceEnumerable(IEnumerable e)
        {
            _e = e ?? new T[0];
        }

        #endregion //Internal Methods

        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        #endregion

        #region GetEnumerator
        IEnumerator<T> GetEnumerator()
        {
            return new Enumerator(_e.GetEnumerator());
        }
        #endregion //GetEnumerator

        #region IEnumerable<T> Members

        IEnumerator<T> IEnumerable<T>.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        #endregion

        internal class Enumerator : IEnumerator<T>
        {
            #region Private members

            IEnumerator _e;

            #endregion

            #region Constructor
            public Enumerator(IEnumerator e)
            {
                this._e = e;
            }

            #endregion

            #region IEnumerator Members

            public void Reset()
            {
                this._e.Reset();
            }

            public bool MoveNext()
            {
                return this._e.MoveNext();
            }

            public T Current
            {
                // The cast runs on each read, so an element that is not a T throws only when it is
                // reached, not at construction.
                get { return (T)this._e.Current; }
            }
            #endregion

            object IEnumerator.Current
            {
                get { return this.Current; }
            }

            public void Dispose()
            {
                // Do nothing.
            }
        }
    }
}
