/*
 * Drives edge auto-scrolling of a CPScrollView while a pointer is dragged near its borders.
 * Callers pass the pointer position to CheckForVerticalAutoScroll or CheckForHorizontalAutoScroll.
 * When the position is within the theme's hit threshold of an edge, a timer for that direction is
 * created, and it repeatedly calls ScrollVertical or ScrollHorizontal. The step grows the deeper
 * the pointer is inside the band. All four timers share the single _scrollStepSize field, so the
 * most recent check sets the speed of whichever timer is running. Timers stop when the pointer
 * leaves the band, when scrolling reaches the content limit, or through StopAutoScroll and Unload.
 */
using System;
using System.Linq;

namespace Infragistics
{
    public class CPAutoScrollHelper
    {
        [Weak]
        CPScrollView _scrollView;
        string _contextId;
        /// <summary>
        /// Each timer field is non-null only while scrolling in that direction is active; the Check
        /// methods test for null so they never start a second timer for the same direction.
        /// </summary>
        CPTimer _scrollRightTimer;
        CPTimer _scrollLeftTimer;
        CPTimer _scrollUpTimer;
        CPTimer _scrollDownTimer;
        /// <summary>
        /// Pixels moved per timer tick, written by every Check call and read by ScrollVertical and
        /// ScrollHorizontal.
        /// </summary>
        int _scrollStepSize;

        public CPAutoScrollHelper(CPScrollView scrolView)
        {
            _scrollView = scrolView;
            // Cached here, so ContextId and CurrentTheme do not depend on _scrollView, which
            // Unload clears.
            _contextId = _scrollView.ContextId;
        }

        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        public CPTheme CurrentTheme
        {
            get
            {
                return ThemeManager.Theme(_contextId);
            }
        }

        /// <summary>
        /// y is in view coordinates, and adding the content offset turns it into a content position
        /// for the optional callback. Returns true while y lies in the bottom or top band, after
        /// making sure the matching timer runs; otherwise it stops the vertical timers and returns
        /// false.
        /// </summary>
        public bool CheckForVerticalAutoScroll(double y, LayoutNumberBlock movePositionChanged)
        {
            if (movePositionChanged != null)
            {
                double scrollPos = y + _scrollView.GetContentOffsetY();
                movePositionChanged(scrollPos);
            }


            double scrollThreshold = CurrentTheme.AutoScrollHitThreshold;
            double autoScrollDownStart = _scrollView.CurrentHeight - scrollThreshold;
            double autoScrollUpStart = scrollThreshold;
            if (y > autoScrollDownStart)
            {
                var min = CurrentTheme.AutScrollStepSize;
                // The band fraction runs from 0 at the band's inner edge to 1 at the view edge.
                // For example, threshold 40, height 500 and y 490 give (40 - 10) / 40 = 0.75, and
                // a theme step of 8 gives Ceiling(6) = 6 pixels per tick.
                var value = (scrollThreshold - (_scrollView.CurrentHeight - y)) / scrollThreshold;

                _scrollStepSize = (int)Math.Ceiling(min * value);

                if (_scrollDownTimer == null)
                {
                    _scrollDownTimer = new CPTimer(ContextId);
                    // The vertical timers use a continuous animation timer, while the horizontal
                    // ones use a repeating timer with the theme's AutoScrollTimerDuration.
                    _scrollDownTimer.StartContinuousAnimationTimer(() => { ScrollVertical(true); });
                }

                return true;
            }
            else
            {
                // Leaving the bottom band ends downward scrolling even if the pointer has not
                // reached the top band.
                StopScrollingDown();
            }

            if (y < autoScrollUpStart)
            {
                var min = CurrentTheme.AutScrollStepSize;
                // With y 10 and threshold 40, the fraction is 0.75. A y above the view (negative)
                // gives a fraction above 1, so the step exceeds the theme step.
                var value = (scrollThreshold - y) / scrollThreshold;
                
                _scrollStepSize = (int)Math.Ceiling(min * value);


                if (_scrollUpTimer == null)
                {
                    _scrollUpTimer = new CPTimer(ContextId);
                    _scrollUpTimer.StartContinuousAnimationTimer(() => { ScrollVertical(false); });
                }

                return true;
            }
            else
            {
                StopScrollingUp();
            }
            return false;
        }

        /// <summary>
        /// leftOffset and rightOffset can only widen each band, because each threshold is the
        /// larger of the theme value and the offset. For example, theme 40, rightOffset 100 and
        /// width 800 put the right band at x &gt; 700, and x 750 gives (100 - 50) / 100 = 0.5 of
        /// the step.
        /// </summary>
        public bool CheckForHorizontalAutoScroll(double x, double leftOffset, double rightOffset, LayoutNumberBlock movePositionChanged)
        {
            if (movePositionChanged != null)
            {
                double scrollPos = x + _scrollView.GetContentOffsetX();
                movePositionChanged(scrollPos);
            }

            double defaultScrollThreshold = CurrentTheme.AutoScrollHitThreshold;

            double scrollThreshold = Math.Max(defaultScrollThreshold, rightOffset);
            double autoScrollRightStart = _scrollView.CurrentWidth - scrollThreshold;

            double scrollThresholdLeft = Math.Max(defaultScrollThreshold, leftOffset); 
            double autoScrollLeftStart = scrollThresholdLeft;
            if (x > autoScrollRightStart)
            {
                var min = CurrentTheme.AutScrollStepSize;
                // The right band uses the widened threshold as its divisor, so the fraction still
                // spans 0 to 1 across the whole band.
                var value = (scrollThreshold - (_scrollView.CurrentWidth - x)) / scrollThreshold;

                _scrollStepSize = (int)Math.Ceiling(min * value);

                if (_scrollRightTimer == null)
                {
                    _scrollRightTimer = new CPTimer(ContextId);
                    _scrollRightTimer.StartRepeatingTimer(CurrentTheme.AutoScrollTimerDuration,() => { ScrollHorizontal(true); });
                }

                return true;
            }
            else
            {
                StopScrollingRight();
            }

            if (x < autoScrollLeftStart)
            {
                var min = CurrentTheme.AutScrollStepSize;
                var value = (scrollThresholdLeft - x) / scrollThresholdLeft;

                _scrollStepSize = (int)Math.Ceiling(min * value);

                if (_scrollLeftTimer == null)
                {
                    _scrollLeftTimer = new CPTimer(ContextId);
                    _scrollLeftTimer.StartRepeatingTimer(CurrentTheme.AutoScrollTimerDuration, () => { ScrollHorizontal(false); });
                }

                return true;
            }
            else
            {
                StopScrollingLeft();
            }

            return false;
        }

        public void StopAutoScroll()
        {
            StopScrollingLeft();
            StopScrollingRight();
            StopScrollingUp();
            StopScrollingDown();
        }

        /// <summary>
        /// Moves the content by the shared step. If the new offset would pass the limit (content
        /// width minus view width on the right, 0 on the left), it clamps to that limit and stops
        /// horizontal scrolling. For example, content 1000, view 800, offset 195 and step 6 give
        /// 201 &gt; 200, so the view scrolls to 200 and the timers stop.
        /// </summary>
        private void ScrollHorizontal(bool right)
        {
            int padding = _scrollStepSize;
            int offset = right ? padding : -padding;
            bool notLastItem = false;
            double newOffsetX = _scrollView.GetContentOffsetX() + offset;
            double compareTo;
            if (right)
            {
                compareTo = _scrollView.GetContentWidth() - _scrollView.CurrentWidth;
                notLastItem = newOffsetX <= compareTo;
            }
            else
            {
                compareTo = 0;
                notLastItem = newOffsetX >= compareTo;
            }

            if (notLastItem)
            {
                _scrollView.ScrollTo(newOffsetX, _scrollView.GetContentOffsetY());
            }
            else
            {
                var currOffset = _scrollView.GetContentOffsetX();
                // Skips a redundant ScrollTo when the view already sits exactly at the limit.
                if (currOffset != compareTo)
                {
                    _scrollView.ScrollTo(compareTo, _scrollView.GetContentOffsetY());
                }

                // Both horizontal timers are stopped, whichever one fired this tick.
                StopScrollingRight();
                StopScrollingLeft();
            }
        }

        /// <summary>
        /// Vertical counterpart of ScrollHorizontal: the down limit is content height minus view
        /// height, and the up limit is 0. Reaching a limit clamps to it and stops both vertical
        /// timers.
        /// </summary>
        private void ScrollVertical(bool down)
        {
            int padding = _scrollStepSize;
            int offset = down ? padding : -padding;
            bool notLastItem;
            double newOffsetY = _scrollView.GetContentOffsetY() + offset;
            double compareTo;
            if (down)
            {
                compareTo = _scrollView.GetContentHeight() - _scrollView.CurrentHeight;
                notLastItem = newOffsetY <= compareTo;
            }
            else
            {
                compareTo = 0;
                notLastItem = newOffsetY >= compareTo;
            }

            if (notLastItem)
            {
                _scrollView.ScrollTo(_scrollView.GetContentOffsetX(), newOffsetY);
            }
            else
            {
                var currOffset = _scrollView.GetContentOffsetY();
                if (currOffset != compareTo)
                {
                    _scrollView.ScrollTo(_scrollView.GetContentOffsetX(), compareTo);
                }

                StopScrollingDown();
                StopScrollingUp();
            }
        }
        
        /// <summary>
        /// The stop methods do nothing if the timer is already null. They clear the field after
        /// stopping, so a later check creates a fresh timer.
        /// </summary>
        private void StopScrollingLeft()
        {
            if (_scrollLeftTimer != null)
            {
                _scrollLeftTimer.Stop();
                _scrollLeftTimer = null;
            }
        }
        
        private void StopScrollingRight()
        {
            if (_scrollRightTimer != null)
            {
                _scrollRightTimer.Stop();
                _scrollRightTimer = null;
            }
        }
        
        private void StopScrollingUp()
        {
            if (_scrollUpTimer != null)
            {
                _scrollUpTimer.Stop();
                _scrollUpTimer = null;
            }
        }
        
        private void StopScrollingDown()
        {
            if (_scrollDownTimer != null)
            {
                _scrollDownTimer.Stop();
                _scrollDownTimer = null;
            }
        }

        /// <summary>
        /// Releases the scroll view reference and stops all four timers, so no scheduled tick runs
        /// against the view.
        /// </summary>
        public void Unload()
        {
            _scrollView = null;
            StopAutoScroll();
        }
    }
}
