/*
 * Describes the result of shifting a cell address: whether the address moved, and, if it was
 * removed, the reason. Two shared instances cover the plain no-shift and shifted cases with no
 * deletion. IsDeleted is true exactly when the reason is anything other than None.
 */
namespace Infragistics.Reveal.Documents.Excel
{
    internal class ShiftAddressResult
    {
        #region Member Variables

        CellShiftDeleteReason _deleteReason;
        bool _didShift;

        #endregion // Member Variables

        #region Constructor

        /// <summary>
        /// Private, so a result with no delete reason is normally one of the two shared instances.
        /// </summary>
        private ShiftAddressResult( bool didShift )
            : this( didShift, CellShiftDeleteReason.None )
        {
        }

        #endregion // Constructor

        #region Constructor

        /// <summary>
        /// A delete reason other than None marks the address as deleted, whatever the value of
        /// didShift.
        /// </summary>
        public ShiftAddressResult( bool didShift, CellShiftDeleteReason deleteReason )
        {
            _didShift = didShift;
            _deleteReason = deleteReason;
        }

        #endregion // Constructor

        #region Public Members

        public static readonly ShiftAddressResult NoShiftResult = new ShiftAddressResult( false );
        public static readonly ShiftAddressResult DidShiftResult = new ShiftAddressResult( true );

        public CellShiftDeleteReason DeleteReason
        {
            get { return _deleteReason; }
        }

        public bool DidShift
        {
            get { return _didShift; }
        }

        public bool IsDeleted
        {
            get { return _deleteReason != CellShiftDeleteReason.None; }
        }

        #endregion // Public Members
    }


}
