/*
 * Paints a list of layers from a stored snapshot and passes pointer, touch-up and mouse-leave
 * events to callbacks set by the caller. RenderSnapshot stores the snapshot and starts a render.
 * The base class then gets the snapshot from ResolveDrawingInfo and passes it to Draw, which hands
 * it to each visible layer. A delayed touch down starts a mode in which moves are reported as
 * touch pointer actions and the release fires the touch-up callback. Mouse moves with no button
 * down are reported as non-touch pointer actions.
 */
namespace Infragistics
{
    public class ChartCanvasView : DrawingViewBase
    {
        public NativeRect Scale;
        /// <summary>
        /// Draw casts every element to Layer, so any other element type fails there with an
        /// InvalidCastException.
        /// </summary>
        public CPList Layers;

        private SnapshotBase _snapshot;
        /// <summary>
        /// HandleTouchDownDelayed sets this and every touch up clears it, so only moves between
        /// those two events reach the pointer handler.
        /// </summary>
        private bool _isInTouchDownDelayedMode;
        private PointBoolExecutionBlock _pointerActionHandler;
        private PointExecutionBlock _touchUpActionHandler;
        private PointBoolExecutionBlock _mouseLeaveActionHandler;

        public ChartCanvasView(string contextId) : base(contextId)
        {
            Scale = new NativeRect(0.0f, 0.0f, 1.0f, 1.0f);
            Layers = new CPList();
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            return true;
        }

        protected override bool UsesMouseDownDelayed => true;

        public override bool Scalable => false;

        public override bool SupportsGlyphs => true;

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
        }

        public void RenderSnapshot(bool async, SnapshotBase snapshot)
        {
            _snapshot = snapshot;
            Render(async);
        }

        /// <summary>
        /// Unlike RenderSnapshot, this only replaces the snapshot without rendering; the new
        /// snapshot is drawn at the next render.
        /// </summary>
        public void UpdateSnapshot(SnapshotBase snapshot)
        {
            _snapshot = snapshot;
        }

        public override object ResolveDrawingInfo()
        {
            return _snapshot;
        }

        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
            // Count is read once, so layers added while drawing are not drawn in this pass.
            int count = Layers.Count;

            for (int index = 0; index < count; ++index)
            {
                Layer layer = (Layer)Layers[index];

                if (layer.hidden)
                    continue;

                // Each layer is wrapped in a save and restore, so canvas state one layer changes
                // does not carry over to the next.
                SaveCanvas(canvas);
                // Every layer gets the full view area from the origin and the same snapshot
                // object.
                layer.Render(this, canvas, 0.0f, 0.0f, (float)w, (float)h, info);
                RestoreCanvas(canvas);
            }
        }

        protected override bool HandleTouchDownDelayed(double x, double y)
        {
            _isInTouchDownDelayedMode = true;
            FirePointerAction(x, y, true);
            return true;
        }

        protected override bool HandleTouchDown(double x, double y, bool quietly)
        {
            return true;
        }

        protected override bool HandleTouchMove(double x, double y)
        {
            if (_isInTouchDownDelayedMode)
            {
                FirePointerAction(x, y, true);
                return true;
            }

            // Outside delayed mode, moves go to base handling and no pointer action fires.
            return base.HandleTouchMove(x, y);
        }

        protected override bool HandleTouchUp(double x, double y)
        {
            if (_isInTouchDownDelayedMode)
            {
                FireTouchUpAction(x, y);
            }

            // The flag is cleared even when it was not set, so the next touch always starts
            // outside delayed mode.
            _isInTouchDownDelayedMode = false;

            return base.HandleTouchUp(x, y);
        }

        protected override void HandleMouseMoveWhileNotDown(double x, double y)
        {
            FirePointerAction(x, y, false);
            base.HandleMouseMoveWhileNotDown(x, y);
        }

        public void AddPointerActionHandler(PointBoolExecutionBlock action)
        {
            // Each Add call replaces the stored handler rather than adding to it, so only the
            // latest one is kept and null turns the callback off.
            _pointerActionHandler = action;
        }

        public void AddTouchUpActionHandler(PointExecutionBlock action)
        {
            _touchUpActionHandler = action;
        }

        public void FirePointerAction(double x, double y, bool isTouch)
        {
            // Firing with no handler set does nothing.
            if (_pointerActionHandler != null)
            {
                _pointerActionHandler(x, y, isTouch);
            }
        }

        public void FireTouchUpAction(double x, double y)
        {
            if (_touchUpActionHandler != null)
            {
                _touchUpActionHandler(x, y);
            }
        }

        public void AddMouseLeaveActionHandler(PointBoolExecutionBlock action)
        {
            _mouseLeaveActionHandler = action;
        }

        public void FireMouseLeaveAction(double x, double y, bool isTouch)
        {
            if (_mouseLeaveActionHandler != null)
            {
                _mouseLeaveActionHandler(x, y, isTouch);
            }
        }

        protected override void HandleMouseLeave(double x, double y)
        {
            base.HandleMouseLeave(x, y);
            // The leave callback runs after base handling, always with isTouch false.
            FireMouseLeaveAction(x, y, false);
        }
    }
}
