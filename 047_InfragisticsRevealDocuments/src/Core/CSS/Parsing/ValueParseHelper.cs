using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
    /// <summary>
    /// Base class for helpers that parse a series of values such as tokens or components
    /// </summary>
    /// <typeparam name="T">Type of value</typeparam>
    internal abstract class ValueParseHelper<T>
    {
        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="ValueParseHelper&lt;T&gt;"/> class with the specified series of values.
        /// </summary>
        /// <param name="valueStream">List of values to parse</param>
        /// <param name="eofValue">Value returned when iterated beyond the end of the known list.</param>
        protected ValueParseHelper(List<T> valueStream, T eofValue)
        {
            // -1 means nothing has been consumed yet. The first ConsumeNextValue makes index 0
            // current.
            this._currentIndex = -1;
            this._eofValue = eofValue;
            this._valueStream = valueStream;
        }
        #endregion

        /// <summary>
        /// Encapsulates a snapshot of a <see cref="ValueParseHelper{T}"/> allowing it to be reverted back when a parse attempt fails.
        /// </summary>
        public struct ParserSnapshot
        {
            public ParserSnapshot(int index)
            {
                this.Index = index;
            }

            /// <summary>
            /// Index of the token at the snapshot time
            /// </summary>
            public readonly int Index;
        }

        /// <summary>
        /// Makes the next <see cref="CurrentValue"/> the new <c>CurrentValue</c>.
        /// </summary>
        /// <remarks>
        /// If the <c>ValueParseHelper</c> is at the end of file, nothing happens and the next <see cref="CurrentValue"/>
        /// will return <c>EOF</c>.
        /// </remarks>
        public void ConsumeNextValue()
        {
            // The index is not clamped, so calling this again past the end keeps going up. IsEOF
            // and PeekNextValue still give eofValue.
            this._currentIndex++;
        }

        /// <summary>
        /// Allows access to a value at a position relative to the current value during a parse
        /// </summary>
        /// <param name="offset">Offset from the current token</param>
        /// <returns>Requested component</returns>
        public T PeekNextValue(int offset)
        {
            // The offset is relative to the current index, so PeekNextValue(1) is the value the
            // next ConsumeNextValue will make current.
            var offsetIndex = this._currentIndex + offset;
            // Only the upper end is checked. At the start (index -1), an offset of 0 or less gives
            // a negative index, and the list indexer throws.
            if (_valueStream.Count <= offsetIndex)
            {
                return this._eofValue;
            }
            return this._valueStream[offsetIndex];
        }

        /// <summary>
        /// Reverts the parse back to a previous spot in the CSS
        /// </summary>
        /// <param name="snapshot">The parse location to revert to</param>
        public void Revert(ParserSnapshot snapshot)
        {
            // A snapshot holds only an index, so it is only valid on the same helper and the same
            // list.
            this._currentIndex = snapshot.Index;
        }

        /// <summary>
        /// Create a snapshot of the current token which can be reverted back to when a partial parse has failed
        /// </summary>
        /// <returns></returns>
        public ParserSnapshot Snapshot()
        {
            return new ParserSnapshot(this._currentIndex);
        }

        /// <summary>
        /// Value that is the current.
        /// </summary>
        /// <remarks>
        /// "Current" is defined as the passed in value that has been logically processed but has not been completely consumed.
        /// Until <c>ConsumeNextValue()</c> is called, this is the value to return.
        /// </remarks>
        public T CurrentValue
        {
            get
            {
                // ensure consistent behavior so CurrentValue means the same thing as PeekNextValue(0). This value will represent different things depending
                // on whether the parser is being used in a selector or a declaration.
                if (this.IsEOF)
                {
                    // Before the first ConsumeNextValue the index is -1, and IsEOF is false, so
                    // the indexer below throws.
                    return this._eofValue;
                }
                return this._valueStream[this._currentIndex];
            }
        }

        /// <summary>
        /// True if the <see cref="CurrentValue"/> is the last value; otherwise false.
        /// </summary>
        public bool IsEOF { get { return this._valueStream.Count <= this._currentIndex; } }

        #region Private fields
        private int _currentIndex;
        private readonly T _eofValue;
        private readonly List<T> _valueStream;
        #endregion
    }
}
