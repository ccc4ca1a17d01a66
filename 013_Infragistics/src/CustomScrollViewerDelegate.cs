using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
    /// <summary>
    /// Defines methods that must be implemented by the <see cref="CustomScrollViewer"/> class.
    /// </summary>
    public interface CustomScrollViewerDelegate
    {
        /// <summary>
        /// Indicates that the current view should be copied to the content template.
        /// </summary>
        void SnapshotUpdateNeeded(bool @async);

        /// <summary>
        /// Returns the width of the current view.
        /// </summary>
        double CurrentViewWidth
        {
            // Width of the view that is shown, used when the snapshot is taken.
            get;
        }

        /// <summary>
        /// Returns the height of the current view.
        /// </summary>
        double CurrentViewHeight
        {
            // Height of the view that is shown, used when the snapshot is taken.
            get;
        }
    }
}
