namespace Infragistics
{
    public class CalculatedLayer : Layer
    {
        public CalculatedLayer()
        {

        }

        public override void Render(ChartCanvasView canvas, CanvasContext context, float viewportX, float viewportY, float viewportWidth, float viewportHeight, object info)
        {
            if (null != info)
            {
                // A non-null info that is not a SnapshotBase makes this cast throw.
                SnapshotBase snapshot = (SnapshotBase)info;
                if (snapshot.IsValid())
                {
                    float x = frameX(snapshot);
                    float y = frameY(snapshot);
                    float w = frameWidth(snapshot);
                    float h = frameHeight(snapshot);

                    if ((h > 0.0f) && (w > 0.0f))
                    {
                        if (shouldClip())
                        {
                            canvas.ClipCanvas(context, x, y, w, h);
                        }
                        RenderLayer(canvas, context, snapshot, x, y, w, h);
                    }
                }
            }
        }

        public virtual void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x, float y, float w, float h)
        {
        }

        /// <summary>
        /// The frame accessors read the snapshot's canvas frame, and overriding them changes both
        /// the clip area and the bounds passed to RenderLayer.
        /// </summary>
        public virtual float frameX(SnapshotBase snapshot)
        {
            return snapshot.canvasFrameX;
        }

        public virtual float frameY(SnapshotBase snapshot)
        {
            return snapshot.canvasFrameY;
        }

        public virtual float frameWidth(SnapshotBase snapshot)
        {
            return snapshot.canvasFrameWidth;
        }

        public virtual float frameHeight(SnapshotBase snapshot)
        {
            return snapshot.canvasFrameHeight;
        }
    }
}
