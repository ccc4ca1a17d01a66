/*
 * Routes pointer and touch input to tooltips and adorners through single-slot delegate fields. The
 * constructor first runs AttachInteractions, which installs the pointer and touch-up handlers, and
 * then HookupInterationEvents, which installs the handlers those forward to. A hover travels
 * FireHoverAction → FirePointerAction → pointer handler → UpdateAdornments → ShowHoverAdorners,
 * and the coordinate pair (-1, -1) means the pointer left and starts the clear timer instead. A
 * touch-up shows the tooltips found at the point and raises a widget click for the first one. The
 * pinned-point helpers compute tooltip anchors from tooltip bounds.
 */
namespace Infragistics
{
    using Extensions;
    using System;
    using ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Enumerations;
    using System.Windows;
    
    /// <summary>
    /// Base class that routes pointer and touch interactions to tooltips and adorners
    /// </summary>
    public class InteractiveVisualization : InteractiveVisualizationNativeBase
    {
        /// <summary>
        /// Each slot holds one delegate. The Add methods overwrite it, so a later registration
        /// replaces an earlier one instead of chaining.
        /// </summary>
        private PointBoolExecutionBlock _mouseLeave;
        private PointBoolExecutionBlock _pointerActionHandler;
        private PointExecutionBlock _touchUpActionHandler;
        private PointBoolExecutionBlock _updateAdornments;
        private PointExecutionBlock _updateAdornmentsOnTouchUp;
        private bool _isInTouchDownDelayedMode = false;

        public InteractiveVisualization(String contextId) : base(contextId)
        {
            AttachInteractions();
            HookupInterationEvents();
        }

        protected override Boolean HandlesUIInteraction()
        {
            return true;
        }

        /// <summary>
        /// Reports every press as handled, whatever its position or the quiet flag.
        /// </summary>
        protected override bool HandleMouseDown(double x, double y, bool quietly)
        {
            // X and Y are not taken into consideration during mouse down
            return true;
        }

        protected override bool UsesMouseDownDelayed
        {
            get { return false; }
        }

        private void AddMouseLeaveHandler(PointBoolExecutionBlock action)
        {
            _mouseLeave = action;
        }

        /// <summary>
        /// Public, so outside code can replace the default pointer handler installed by
        /// AttachInteractions.
        /// </summary>
        public void AddPointerActionHandler(PointBoolExecutionBlock action)
        {
            _pointerActionHandler = action;
        }

        public void AddTouchUpActionHandler(PointExecutionBlock action)
        {
            _touchUpActionHandler = action;
        }

        private void AddUpdateAdornmentsHandler(PointBoolExecutionBlock action)
        {
            _updateAdornments = action;
        }

        private void AddUpdateAdornmentsOnTouchUpHandler(PointExecutionBlock action)
        {
            _updateAdornmentsOnTouchUp = action;
        }

        /// <summary>
        /// An override that does not call the base and installs no handler leaves the pointer slot
        /// null, and FirePointerAction then does nothing.
        /// </summary>
        protected virtual void AttachInteractions()
        {
            AddPointerActionHandler(delegate(double x, double y, bool isTouch)
            {
                // (-1, -1) marks the pointer leaving the view. It clears the delayed touch flag
                // and starts the timer that clears instant interactions.
                if (x == -1 && y == -1)
                {
                    // Handle mouse leave action
                    _isInTouchDownDelayedMode = false;
                    StartClearInstantInteractionsTimer();
                }
                else
                {
                    UpdateAdornments(x, y, isTouch);
                }
            });

            AddTouchUpActionHandler(delegate(double x, double y)
            {
                UpdateAdornmentsOnTouchUp(x, y);
            });
        }

        /// <summary>
        /// Does nothing when no pointer handler is installed.
        /// </summary>
        private void FirePointerAction(double x, double y, bool isTouch)
        {
            if (_pointerActionHandler != null)
            {
                _pointerActionHandler(x, y, isTouch);
            }
        }

        /// <summary>
        /// A hover is always reported as non-touch input.
        /// </summary>
        public void FireHoverAction(double x, double y)
        {
            FirePointerAction(x, y, false);
        }

        /// <summary>
        /// Primary and secondary tooltip origins both come through here, told apart by isSecondary,
        /// and default to (0, 0).
        /// </summary>
        protected virtual NativePoint GetOriginPoint(object tooltipsObject, double x, double y, bool isSecondary)
        {
            return new NativePoint(0, 0);
        }

        protected override NativePoint GetSecondaryTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            return GetOriginPoint(tooltipsObject, x, y, true);
        }

        protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y)
        {
            return GetOriginPoint(tooltipsObject, x, y, false);
        }

        /// <summary>
        /// Spacer items are skipped. With considerBoundsHeight, the anchor uses the full vertical
        /// extent of the items. Without it, min and max both become the smallest vertical centre.
        /// For items at Y 10 with height 20 and at Y 50 with height 10, the extent is 10 to 60,
        /// while the centres 20 and 55 give 20. The result keeps centerPoint.X and sits
        /// TOOLTIP_OFFSET above the minimum when onTop, otherwise below the maximum.
        /// </summary>
        protected NativePoint GetHorizontallyPinnedTooltipPoint(CPList tooltips, NativePoint centerPoint, bool considerBoundsHeight, bool onTop)
        {
            float minY = -1;
            float maxY = -1;
            for (int i = 0; i < tooltips.Count; ++i)
            {
                TooltipItem item = (TooltipItem)tooltips[i];
                if (!item.isSpacer)
                {
                    if (considerBoundsHeight)
                    {
                        // -1 marks "not yet set". With no non-spacer items, both bounds stay -1
                        // before the offset is applied.
                        if (minY == -1)
                        {
                            minY = item.bounds.Y;
                            maxY = item.bounds.Y + item.bounds.Height;
                        }
                        else
                        {
                            minY = Math.Min(minY, item.bounds.Y);
                            maxY = Math.Max(maxY, item.bounds.Y + item.bounds.Height);
                        }
                    }
                    else
                    {
                        float verticalCenter = item.bounds.Y + item.bounds.Height / 2;
                        if (minY == -1)
                        {
                            minY = maxY = verticalCenter;
                        }
                        else
                        {
                            minY = maxY = Math.Min(minY, verticalCenter);
                        }
                    }
                }
            }

            float yOffset = (float)NativeUIUtility.Utility().Densify(BaseVisualization.TOOLTIP_OFFSET);
            maxY += yOffset;
            minY -= yOffset;

            return new NativePoint(centerPoint.X, (float)(onTop ? minY : maxY));
        }

        /// <summary>
        /// The horizontal counterpart of the method above. Without considerBoundsWidth, both bounds
        /// become the leftmost horizontal centre. The result sits TOOLTIP_OFFSET right of the
        /// maximum when onRight, otherwise left of the minimum, and its Y comes from
        /// GetVisualizationCenter.
        /// </summary>
        protected NativePoint GetVerticallyPinnedTooltipPoint(CPList tooltips, bool considerBoundsWidth, bool onRight)
        {
            float minX = -1;
            float maxX = -1;
            for (int i = 0; i < tooltips.Count; ++i)
            {
                TooltipItem item = (TooltipItem)tooltips[i];
                if (!item.isSpacer)
                {
                    if (considerBoundsWidth)
                    {
                        if (minX == -1)
                        {
                            minX = item.bounds.X;
                            maxX = item.bounds.X + item.bounds.Width;
                        }
                        else
                        {
                            minX = Math.Min(minX, item.bounds.X);
                            maxX = Math.Max(maxX, item.bounds.X + item.bounds.Width);
                        }
                    }
                    else
                    {
                        float horizontalCenter = item.bounds.X + item.bounds.Width / 2;
                        if (minX == -1)
                        {
                            minX = maxX = horizontalCenter;
                        }
                        else
                        {
                            minX = maxX = Math.Min(minX, horizontalCenter);
                        }
                    }
                }
            }

            float xOffset = (float)NativeUIUtility.Utility().Densify(BaseVisualization.TOOLTIP_OFFSET);
            maxX += xOffset;
            minX -= xOffset;

            return new NativePoint((float)(onRight ? maxX : minX), GetVisualizationCenter().Y);
        }

        /// <summary>
        /// Defaults to (0, 0). Subclasses that use the vertically pinned point supply the real
        /// centre.
        /// </summary>
        protected virtual NativePoint GetVisualizationCenter()
        {
            return new NativePoint(0, 0);
        }

        /// <summary>
        /// Hookup interaction like single tap etc.
        /// </summary>
        public void HookupInterationEvents()
        {
            AddUpdateAdornmentsHandler(delegate(double x, double y, bool isTouch)
            {
                ShowHoverAdorners(x, y, isTouch);
            });
            AddMouseLeaveHandler(delegate(double x, double y, bool isTouch)
            {
                if (!_isClickTooltip)
                {
                    StartClearInstantInteractionsTimer();
                }
            });
            // Null tooltip objects are removed before the click is raised, so items[0] refers to a
            // real entry. A click is raised only when something lies under the point and a
            // widget-click handler is set.
            AddUpdateAdornmentsOnTouchUpHandler(delegate(double x, double y)
            {
                CPList items = GetTooltipItemsAtPoint(x, y);
                RemoveNullTooltipObjects(items);
                CreateAndDisplayAdorners(items, x, y, true, true);
                if (WidgetClickedBlock != null && items.Count > 0)
                {
                    int rowIndex = ((TooltipItem)items[0]).index;
                    int labelColumnIndex = GetLabelColumnIndex();
                    WidgetClicked(rowIndex, labelColumnIndex);
                }
            });
        }

        /// <summary>
        /// Forwards to the handler installed in HookupInterationEvents, which shows hover adorners,
        /// and does nothing if none is installed.
        /// </summary>
        protected void UpdateAdornments(double x, double y, bool isTouch)
        {
            if (_updateAdornments != null)
            {
                _updateAdornments(x, y, isTouch);
            }
        }

        protected void UpdateAdornmentsOnTouchUp(double x, double y)
        {
            if (_updateAdornmentsOnTouchUp != null)
            {
                _updateAdornmentsOnTouchUp(x, y);
            }
        }

        /// <summary>
        /// The clone is taken before the original is changed, so it keeps the original colour and
        /// title but carries the highlighted value, with NaN turned into 0. The original item is
        /// changed in place: it takes the highlighted colour and a TOTAL_FIELD_PREFIX title, which
        /// IsTotalTooltip later detects. Without highlighted values nothing is changed and null is
        /// returned.
        /// </summary>
        protected TooltipItem CreateHighlightedTooltip(DataVisualizationItemData itemData, TooltipItem item)
        {
            if (itemData.HasHighlightedValues)
            {
                TooltipItem highlightedItem = item.Clone();

                highlightedItem.value = double.IsNaN(itemData.HighlightedValue) ? 0 : itemData.HighlightedValue;
                item.color = itemData.HighlightedColor;
                item.title = TOTAL_FIELD_PREFIX + item.title;
                
                return highlightedItem;
            }
            return null;
        }
        
        /// <summary>
        /// A null title never counts as a total.
        /// </summary>
        protected bool IsTotalTooltip(TooltipItem tooltipItem)
        {
            return tooltipItem.title != null && NativeStringUtility.StartsWith(tooltipItem.title, TOTAL_FIELD_PREFIX);
        }
    }
}
