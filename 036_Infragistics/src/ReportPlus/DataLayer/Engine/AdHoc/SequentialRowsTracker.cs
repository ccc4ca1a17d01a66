/*
 * Tracks runs of equal consecutive string values. TrackValue reports where a run starts, and
 * CheckIsLast, given the next row's value, reports where it ends.
 */
namespace Infragistics.ReportPlus.DataLayer.Engine.AdHoc
{
    class SequentialRowsTracker
    {
        public SequentialRowsTracker()
        {
            CurrentlyTrackedValue = null;
        }

        public bool IsTracking { get { return CurrentlyTrackedValue != null; } }

        public string CurrentlyTrackedValue { get; private set; }

        //Return if the value is new. Null value stops the tracking.
        public bool TrackValue(string value)
        {
            if (value == null)
            {
                CurrentlyTrackedValue = null;
                return false;
            }

            // A value that differs from the tracked one starts a run; the values X, X, Y give
            // true, false, true.
            bool isNew = CurrentlyTrackedValue == null && value != null || CurrentlyTrackedValue != value;
            CurrentlyTrackedValue = value;
            return isNew;
        }

        public bool CheckIsLast(string nextRowValue)
        {
            if (CurrentlyTrackedValue != nextRowValue)
            {
                CurrentlyTrackedValue = null;
                return true;
            }
            return false;
        }
    }
}
