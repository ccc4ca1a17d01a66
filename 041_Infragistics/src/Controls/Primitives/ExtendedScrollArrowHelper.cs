/*
 * Connects a Windows Forms ScrollBarInfo's Scroll event to the base helper's thumb-drag and
 * scroll-callback logic. When the base reports a new scrollbar adapter, the handler moves from the
 * old bar to the new one. Adapters that are not WfScrollBarInfoAdapter yield null and are left
 * alone. Thumb tracking and end-of-scroll events map to the base's drag start and end, and the
 * four arrow and page events go to the base's ScrollCallback.
 */
using System;
using System.Windows.Forms;
using Infragistics.Win.UltraWinScrollBar;

namespace Infragistics.Controls.Primitives
{
    /// <summary>
    /// Supplies the necessary code to drive the special scrollbar behavior when autoscrolling
    /// a grid during cell selection - like during a cell drag operation or during the keyboard fast scrolling
    /// </summary>
    internal class ExtendedScrollArrowHelper : ExtendedScrollArrowHelperBase
    {
        #region Private properties

        private ScrollBarInfo ScrollBarInfo
        {
            get { return WfScrollBarInfoAdapter.ToScrollBar(this.ScrollBar); }
        }
        #endregion //Private properties
        #region Private methods

        private void OnScrollBarInfoScroll(object sender, ScrollEventArgs e)
        {
            // Event types not listed here, such as First, Last and ThumbPosition, are ignored.
            switch (e.Type)
            {
                case ScrollEventType.ThumbTrack:

                    this.OnThumbDragStarted();
                    break;
                    
                case ScrollEventType.EndScroll:
                    this.OnThumbDragEnded();
                    break;

                case ScrollEventType.SmallDecrement:

                    // Arrow and page events reset NewValue to the bar's present value rather than
                    // the stepped one, and pass the step kind with that raw integer value to
                    // ScrollCallback; the other three cases do the same with their own amount.
                    e.NewValue = this.ScrollBarInfo.Value;
                    this.ScrollCallback(ScrollInfoAmount.SmallDecrement, (double)this.ScrollBarInfo.Value);
                    break;

                case ScrollEventType.SmallIncrement:

                    e.NewValue = this.ScrollBarInfo.Value;
                    this.ScrollCallback(ScrollInfoAmount.SmallIncrement, (double)this.ScrollBarInfo.Value);
                    break;

                case ScrollEventType.LargeDecrement:

                    e.NewValue = this.ScrollBarInfo.Value;
                    this.ScrollCallback(ScrollInfoAmount.LargeDecrement, (double)this.ScrollBarInfo.Value);
                    break;

                case ScrollEventType.LargeIncrement:

                    e.NewValue = this.ScrollBarInfo.Value;
                    this.ScrollCallback(ScrollInfoAmount.LargeIncrement, (double)this.ScrollBarInfo.Value);
                    break;
            }
        }

        #endregion //Private methods
        #region Overrides

        protected override void OnScrollBarChanged(IPlatformScrollBarAdapter oldValue, IPlatformScrollBarAdapter newValue)
        {
            ScrollBarInfo oldSbi = WfScrollBarInfoAdapter.ToScrollBar(oldValue);
            ScrollBarInfo newSbi= WfScrollBarInfoAdapter.ToScrollBar(newValue);

            // Unsubscribing from the old bar first keeps a replaced bar from still driving this
            // helper.
            if (oldSbi != null)
                oldSbi.Scroll -= this.OnScrollBarInfoScroll;

            if (newSbi != null)
                newSbi.Scroll += this.OnScrollBarInfoScroll;
        }

        #endregion //Overrides
        #region Constructor

        internal ExtendedScrollArrowHelper(Action<ScrollInfoAmount, double> callback)
            : base(callback)
        {
        }
        #endregion //Constructor
    }
}
