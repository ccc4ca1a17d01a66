using System.ComponentModel;
using System;

namespace Infragistics.Olap.Core
{
    /// <summary>
    /// The data passed to the <see cref="PositionIndex.GetPositionIndexCompleted"/> event.
    /// </summary>
    public class GetPositionIndexCompletedEventArgs : AsyncCompletedEventArgs
    {
        /// <summary>
        /// Initializes a new <see cref="GetPositionIndexCompletedEventArgs"/>
        /// </summary>
        /// <param name="positionIndex">The index of the position.</param>
        /// <param name="error">Error passed if exceptions are thrown.</param>
        /// <param name="cancelled">True if the async operation was cancelled.</param>
        /// <param name="userState">The user object related to the async operation.</param>
        public GetPositionIndexCompletedEventArgs( int positionIndex, Exception error, bool cancelled, object userState )
            : base( error, cancelled, userState )
        {
            this.PositionIndex = positionIndex;
        }

        /// <summary>
        /// The index of the <see cref="IPosition{TKey,TSortKey}"/>.
        /// </summary>
        public int PositionIndex { get; private set; }
    }
}
