/*
 * Draggable handle for resizing a grid column, drawn as a centered resize icon. Pointer down
 * records the start x. Each move while pressed passes the horizontal distance from that start to
 * the resize callback. Pointer up clears the start and fires the completion callback. The two
 * Will-scroll flags decide, per drag direction, whether the start resets after each move, which
 * makes the reported delta incremental instead of counted from the press.
 */
using System;
using System.Linq;
using System.Windows.Media;

namespace Infragistics
{
    public class GridColumnResizeHandle : CPView
    {
        PointExecutionBlock _resizeBlock;
        double _initX;
        public bool WillGridScrollWhenColResizedLeft;
        public bool WillGridScrollWhenColResizedRight;
        public ExecutionBlock _resizeCompleteBlock;
        PathIconView _resizeHandleIcon;
        bool _isLeftHandle;
        public int Offset;
        public GridColumnResizeHandle(string contextId, bool isLeftSide) : base(contextId)
        {
            _isLeftHandle = isLeftSide;
            _resizeHandleIcon = new PathIconView(ContextId);
            _resizeHandleIcon.SetIcon(UIPathIcons.Icons().GetResizeHandle());
            _resizeHandleIcon.OutlineOnly = false;
            AddSubview(_resizeHandleIcon);
        }
        public void SetColor(Color color)
        {
            _resizeHandleIcon.IconColor = color;
        }
        protected override bool HandlesUIInteraction()
        {
            return true;
        }
        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            _initX = x;
            return true;
        }
        protected override bool HandlePointerUp(double x, double y)
        {            
            _initX = -1;

            if (_resizeCompleteBlock != null)
                _resizeCompleteBlock();
            return true;
        }
        public void AddResizeCompleteHandler(ExecutionBlock block)
        {
            _resizeCompleteBlock = block;
        }
        public void AddResizeHandler(PointExecutionBlock block)
        {
            _resizeBlock = block;
        }
        protected override bool HandlePointerMove(double x, double y)
        {
            if (IsMouseDown())
            {
                CPViewBase parent = (CPViewBase)GetParent();
                // Clamps x so the drag never reports a point beyond the parent's right edge,
                // measured from this handle's position.
                x = Math.Min(x, parent.CurrentWidth - CurrentX);
                if (IsHidden)
                {
                    return true;
                }
                double dX = x - _initX;
                // Moves to the right on a left handle or to the left on a right handle reset the
                // start unless WillGridScrollWhenColResizedRight is set. Moves the other way reset
                // it unless WillGridScrollWhenColResizedLeft is set. Without a reset, later deltas
                // stay measured from the original press point.
                if (_isLeftHandle && dX > 0 || !_isLeftHandle && dX < 0)
                {
                    if (!WillGridScrollWhenColResizedRight)
                    {
                        _initX = x;
                    }
                }
                else if ((_isLeftHandle && dX < 0 || !_isLeftHandle && dX > 0) && !WillGridScrollWhenColResizedLeft)
                {
                    _initX = x;
                    
                }
                if (_resizeBlock != null)
                    _resizeBlock(dX, y);
                return true;
            }
            return false;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The icon is a square half the handle's width, truncated and centered, then shifted
            // right by Offset for a left handle and left for a right one. Example: w=21 gives d=10
            // and x=5.5 before Offset.
            double d = (int)(w * .5);
            double newX = (w - d) / 2;
            if (_isLeftHandle == true)
                newX += Offset;
            else newX -= Offset;
            MeasureView(_resizeHandleIcon, newX, (h - d) / 2, d, d);
        }
    }
}
