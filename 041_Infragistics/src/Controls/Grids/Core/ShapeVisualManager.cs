using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Infragistics.Documents.Excel;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
    // This class takes care of verifying the visibility of the shapes including bounds adjustments
    internal abstract class ShapeVisualManager
    {
        #region Members

        internal readonly SpreadsheetPane Pane;
        private readonly RotationHelper _rotationHelper;
        private readonly bool _useZoom;
        private readonly List<SpreadsheetShape> _visibleShapes;
        private readonly ReadOnlyCollection<SpreadsheetShape> _readOnlyVisibleShapes;

        #endregion Members

        #region Abstract Methods

        /// <summary>
        /// Determines whether the specified shape can be rendered.
        /// This must include a check on Visible.
        /// </summary>
        /// <param name="shape">The shape to check.</param>
        /// <returns><c>true</c> if the shape can be rendered, <c>false</c> otherwise.</returns>
        protected abstract bool CanRender(SpreadsheetShape shape);

        /// <summary>
        /// Creates the visual element for the specified shape.
        /// </summary>
        /// <param name="shape">The shape for which to create the visual element.</param>
        /// <param name="availableShapes">The other shapes that could be recycled to help create
        /// the visual for this shape.</param>
        /// <returns>The newly created visual element.</returns>
        protected abstract object CreateVisual(SpreadsheetShape shape, HashSet<SpreadsheetShape> availableShapes);

        protected abstract void RemoveVisual(SpreadsheetShape shape);

        #endregion Abstract Methods

        /// <summary>
        /// Reuses the chart of an available chart shape for the specified <see cref="SpreadsheetShape"/>.
        /// </summary>
        protected static object RecycleChart(SpreadsheetShape shape, HashSet<SpreadsheetShape> availableShapes)
        {
            for (int i = 0; i < availableShapes.Count; i++)
            {
                // ElementAt on a HashSet walks from the start each time. The loop returns right
                // after Remove, so it never goes on iterating a changed set.
                SpreadsheetShape existingShape = availableShapes.ElementAt(i);
                if (existingShape.IsChart && existingShape.ChartInfo != null)
                {
                    availableShapes.Remove(existingShape);
                    shape.ChartInfo = existingShape.ChartInfo;
                    shape.HasChartDataChanged = true;
                    shape.HasChartStructureChanged = true;
                    return shape.ChartInfo.RootContainerElement;
                }
            }

            return null;
        }

        #region Constructor

        internal ShapeVisualManager(SpreadsheetPane pane, bool useZoom)
        {
            this.Pane = pane;
            // NOTE: Charts in SpreadsheetContentPane do not use zoom.  This tells us whether to use zoom calculations.
            _useZoom = useZoom;
            _visibleShapes = new List<SpreadsheetShape>();
            _readOnlyVisibleShapes = new ReadOnlyCollection<SpreadsheetShape>(_visibleShapes);
            _rotationHelper = new RotationHelper();
        }

        #endregion //Constructor

        #region PublicMembers

        /// <summary>
        /// Gets or sets a value indicating whether the set of visible
        /// shapes has changed since the last time we checked.
        /// </summary>
        public bool HasVisibleShapesChanged { get; set; }

        /// <summary>
        /// Gets the collection of visible <see cref="SpreadsheetShape"/> objects.
        /// </summary>
        public IList<SpreadsheetShape> VisibleShapes
        {
            get { return _readOnlyVisibleShapes; }
        }


        /// <summary>
        /// Rebuilds the visible shapes when they are out of date, creating visuals for new ones
        /// and removing visuals of the ones no longer visible, then updates the bounds of the shapes.
        /// </summary>
        internal void Verify()
        {
            var shapes = Pane.ShapesInternal;
            // Returns -1 on any mismatch, or the count of visible shapes matched so far. A count
            // that differs from the list length also means shapes were removed from the end.
            if (this.AreVisibleShapesDirty(shapes, 0) != _visibleShapes.Count)
            {
                // create a hashset of elements before the verify so that we can see which ones need to be removed
                HashSet<SpreadsheetShape> elementsBefore = new HashSet<SpreadsheetShape>();
                for (int i = 0; i < _visibleShapes.Count; i++)
                {
                    elementsBefore.Add(_visibleShapes[i]);
                }
                
                _visibleShapes.Clear();

                this.AddToVisibleShapes(shapes);

                // remove anything that still persists
                for (int i = 0; i < _visibleShapes.Count; i++)
                {
                    elementsBefore.Remove(_visibleShapes[i]);
                }

                // check each SpreadsheetShape for its View.
                for (int i = 0; i < _visibleShapes.Count; i++)
                {
                    SpreadsheetShape shape = _visibleShapes[i];
                    if (shape.View == null)
                    {
                        // Shapes that dropped out are offered as a pool for recycling visuals. Any
                        // shape reused from the pool is removed from it, so it is not then torn
                        // down below.
                        shape.View = CreateVisual(shape, elementsBefore);
                    }
                }

                // remove any shapes that are no longer there
                foreach (var element in elementsBefore)
                {
                    RemoveVisual(element);
                    element.PendingAction = null;
                }

                this.HasVisibleShapesChanged = true;
            }

            this.VerifyBounds(shapes);
        }

        #endregion // PublicMembers
        #region PrivateMethods


        /// <summary>
        /// Swaps width and height about the same center. For example, (0,0,100,40) becomes
        /// (30,-30,40,100).
        /// </summary>
        private static Rect AdjustForRotation(Rect rect)
        {
            double centerX = rect.X + rect.Width / 2;
            double centerY = rect.Y + rect.Height / 2;
            return new Rect(centerX - rect.Height / 2, centerY - rect.Width / 2, rect.Height, rect.Width);
        }

        /// <summary>
        /// Mirrors inner within outer on the chosen axes. For example, inner X=10, Right=30 in
        /// outer 0..100 gives X=70.
        /// </summary>
        internal static Rect Flip(Rect inner, Rect outer, bool horizontal, bool vertical)
        {
            return new Rect(
                horizontal ? outer.Left + (outer.Right - inner.Right) : inner.X,
                vertical ? outer.Top + (outer.Bottom - inner.Bottom) : inner.Y,
                inner.Width, inner.Height);
        }

        private static Rect GetBoundsInTwips(WorksheetShape shape)
        {
            System.Drawing.Rectangle twipBounds = shape.GetBoundsInTwips();
            return new Rect(twipBounds.X, twipBounds.Y, twipBounds.Width, twipBounds.Height);
        }

        private void VerifyBounds(IList<SpreadsheetShape> shapes)
        {
            if (shapes == null)
            {
                return;
            }

            var owner = this.Pane.Owner;
            var columnScrollRegion = this.Pane.ColumnScrollRegion;
            var rowScrollRegion = this.Pane.RowScrollRegion;

            for (int i = 0; i < shapes.Count; i++)
            {
                SpreadsheetShape shape = shapes[i];
                WorksheetShape actualShape = shape.Shape;

                // Start with the bounds of the shape, in twips, as they are in the workbook.
                Rect twipBounds = GetBoundsInTwips(actualShape);

                // cache some of these values for use by the interaction manager
                shape.TwipBounds = twipBounds;
                shape.FlipHorizontalResolved = actualShape.FlippedHorizontally;
                shape.FlipVerticalResolved = actualShape.FlippedVertically;
                shape.TotalRotation = actualShape.Rotation;


                // Adjust for shape rotation, which does not use the original bounds.
                // We will set ActualTwipBounds to be the final bounds, in twips, so
                // we start by applying the rotation-based adjustments here.
                Rect actualTwipBounds = twipBounds.Copy();
                if (SpreadsheetUtilities.ShouldAdjustShapeRectForRotation(actualShape))
                {
                    actualTwipBounds = AdjustForRotation(actualTwipBounds);
                }

                // Child bounds are stored in the parent's coordinate space and mapped into the
                // parent's actual bounds. This needs the parent's ActualTwipBounds to be set
                // first, which the parent-before-children recursion ensures.
                if (shape.Parent != null)
                {
                    SpreadsheetShape root = shape.Root;
                    SpreadsheetShape parentShape = shape.Parent;
                    Rect parentBounds = parentShape.ActualTwipBounds;
                    Rect parentTwipBounds = parentShape.TwipBounds;

                    // Scaling up a rotated group shape from within a rotated group.
                    bool isMemberInGroup = actualShape as WorksheetShapeGroupBase != null
                        && root.Shape.Rotation.IsRotatedShapeAngle()
                        && actualShape.Rotation.IsRotatedShapeAngle();

                    // Group of shapes with rotated parent.
                    if (isMemberInGroup
                        && (root == parentShape
                            || parentShape.Shape.Rotation.IsRotatedShapeAngle()))
                    {

                        // Tall rectangles are scaled by parent width over height, and wide ones by
                        // the inverse. Width is multiplied and height divided, so the area stays
                        // the same.
                        bool isRectTall = actualTwipBounds.Width < actualTwipBounds.Height;
                        double scale = isRectTall ?
                            parentBounds.Width / (double)parentBounds.Height :
                            parentBounds.Height / (double)parentBounds.Width;

                        // uniformly scale the shape in both dimensions
                        double newWidth = actualTwipBounds.Width * scale;
                        double newHeight = actualTwipBounds.Height / scale;

                        double deltaX = isRectTall ?
                            (actualTwipBounds.Width - newWidth) / 2 :
                            (actualTwipBounds.Height - newHeight) / 2;

                        // update the twip bounds of the shape
                        actualTwipBounds.X = actualTwipBounds.X - deltaX;
                        actualTwipBounds.Width = newWidth;
                        actualTwipBounds.Y = actualTwipBounds.Y + deltaX;
                        actualTwipBounds.Height = newHeight;
                    }
                    else
                    {
                        // Linear mapping from the parent's original twip rect to its adjusted
                        // rect. For example, X 50 in parent 0..100 mapped onto 200..400 gives 300.
                        actualTwipBounds.X = parentBounds.Left + (actualTwipBounds.X - parentTwipBounds.X)
                            / parentTwipBounds.Width * parentBounds.Width;
                        actualTwipBounds.Width = actualTwipBounds.Width
                            / parentTwipBounds.Width * parentBounds.Width;
                        actualTwipBounds.Y = parentBounds.Top + (actualTwipBounds.Y - parentTwipBounds.Y)
                            / parentTwipBounds.Height * parentBounds.Height;
                        actualTwipBounds.Height = actualTwipBounds.Height
                            / parentTwipBounds.Height * parentBounds.Height;
                    }

                    // Flip the child shape appropriately.
                    actualTwipBounds = Flip(actualTwipBounds, parentBounds,
                        parentShape.FlipHorizontalResolved, parentShape.FlipVerticalResolved);

                    // The rotation of the child shape also needs to be adjusted per how
                    // it is flipped and how the parent shape is rotated.
                    if (parentShape.FlipHorizontalResolved != parentShape.FlipVerticalResolved)
                    {
                        // A single-axis flip reverses the direction of rotation, while flipping on
                        // both axes keeps it.
                        shape.TotalRotation = 360d - shape.TotalRotation;
                    }
                    // The child's effective flip is its own flip XOR the parent's.
                    shape.FlipVerticalResolved = !(shape.FlipVerticalResolved == parentShape.FlipVerticalResolved);
                    shape.FlipHorizontalResolved = !(shape.FlipHorizontalResolved == parentShape.FlipHorizontalResolved);

                    // Only the child's center is moved around the parent's center. Its size is
                    // kept, and the rotation is carried in TotalRotation.
                    if (parentShape.TotalRotation % 360 != 0)
                    {
                        _rotationHelper.Initialize(
                            actualTwipBounds.X,
                            actualTwipBounds.Y,
                            actualTwipBounds.Right,
                            actualTwipBounds.Bottom,
                            parentShape.TotalRotation,
                            parentShape.ActualTwipBounds.X + parentShape.ActualTwipBounds.Width / 2,
                            parentShape.ActualTwipBounds.Y + parentShape.ActualTwipBounds.Height / 2,
                            false);
                        // NOTE: We need to adjust the bounding rect here because RotationHelper doesn't
                        // actually calculate the exact bounding rect of the child shape.
                        Rect boundingRect = this._rotationHelper.BoundingRect;
                        double centerX = boundingRect.X + boundingRect.Width / 2;
                        double centerY = boundingRect.Y + boundingRect.Height / 2;
                        actualTwipBounds.X = centerX - actualTwipBounds.Width / 2;
                        actualTwipBounds.Y = centerY - actualTwipBounds.Height / 2;
                    }

                    shape.TotalRotation += parentShape.TotalRotation;
                }

                // We want the actual bounds to be in pixels, not twips.
                // We still want to preserve the rotation adjustments, but the
                // x and y coords in ActualTwipBounds are no longer corresponding
                // to the top left corner of the shape (or group), particularly
                // when the shape rotation is other than 0, 90, 180, or 270.
                shape.ActualTwipBounds = actualTwipBounds;

                // We need to take the scrolling into account, both in the
                // x and y directions.
                double pixelScrollX = columnScrollRegion.GetPixelScrollOffset();
                double pixelScrollY = rowScrollRegion.GetPixelScrollOffset();

                Workbook workbook = actualShape.Sheet.Workbook;

                // NOTE: Charts in SpreadsheetContentPane do not use zoom.  This tells us whether to use zoom calculations.
                double zoom = this._useZoom ? columnScrollRegion.ZoomLevel : 1;
                // Pixel position is twips converted to pixels, minus the scroll offset, then
                // scaled by zoom. For example, 300 pixels with a scroll of 100 at zoom 1.5 gives
                // 300.
                double left = (owner.ConvertTwipsToPixels(actualTwipBounds.X, false) - pixelScrollX) * zoom;
                double right = (owner.ConvertTwipsToPixels(actualTwipBounds.Right, false) - pixelScrollX) * zoom;
                double top = (owner.ConvertTwipsToPixels(actualTwipBounds.Y, true) - pixelScrollY) * zoom;
                double bottom = (owner.ConvertTwipsToPixels(actualTwipBounds.Bottom, true) - pixelScrollY) * zoom;

                shape.Bounds = new Rect( left, top, right - left, bottom - top );
                
                // In order for rotation to appear the same regardless of window size,
                // even though we're scrolling the entire workbook by pixel instead of
                // twips, the leftover twips when calculating Bounds will be lost.
                shape.TotalRotation = shape.TotalRotation % 360;
                // BoundingRect holds the axis-aligned box around the rotated shape. Bounds keeps
                // the unrotated rect.
                if (shape.TotalRotation % 360 != 0)
                {
                    this._rotationHelper.Initialize(
                        left,
                        top,
                        right,
                        bottom,
                        shape.TotalRotation,
                        false);
                    Rect boundingRect = this._rotationHelper.BoundingRect;
                    left = boundingRect.Left;
                    top = boundingRect.Top;
                    right = boundingRect.Right;
                    bottom = boundingRect.Bottom;
                }

                shape.BoundingRect = new Rect(left, top, right - left, bottom - top);

                // Then adjust the child shapes, if any.
                if (shape.Shapes != null)
                {
                    this.VerifyBounds(shape.Shapes);
                }
            }
        }

        private void AddToVisibleShapes(IList<SpreadsheetShape> shapes)
        {
            if (shapes != null)
            {
                for (int i = 0; i < shapes.Count; i++)
                {
                    var shape = shapes[i];
                    var worksheetShape = shape.Shape;

                    // Don't render hidden shapes.
                    if (!worksheetShape.Visible)
                    {
                        continue;
                    }

                    // Subclasses can check whether the shape can be rendered.
                    if (this.CanRender(shape))
                    {
                        this._visibleShapes.Add(shape);
                    }

                    // However, we need to still recurse through the children
                    // because we need to know what shapes have View instances.
                    if (shape.Shapes != null)
                    {
                        this.AddToVisibleShapes(shape.Shapes);
                    }

                }
            }
        }

        /// <summary>
        /// Walks in the same order as AddToVisibleShapes and compares against _visibleShapes by
        /// position. Returns -1 when a shape appears, disappears or is reordered, or when a hidden
        /// shape still has a view. Otherwise returns the next index.
        /// </summary>
        private int AreVisibleShapesDirty(IList<SpreadsheetShape> shapes, int targetIndex)
        {
            if (shapes == null)
            {
                return -1;
            }

            for (int i = 0; i < shapes.Count; i++)
            {
                SpreadsheetShape currentShape = shapes[i];

                if (!currentShape.Shape.Visible || !this.CanRender(currentShape))
                {
                    // If the View isn't there, then we don't care
                    if (currentShape.View != null)
                    {
                        return -1;
                    }
                }
                else
                {
                    // then now scan the visible shapes to see if we have enough, if not,
                    // or whats there is different, then its dirty.
                    if (targetIndex >= this._visibleShapes.Count)
                        return -1;

                    // See if what's there is the same.
                    SpreadsheetShape visibleShape = this._visibleShapes[targetIndex];
                    if (currentShape != visibleShape)
                        return -1;

                    // Increment so we can look at the next 
                    targetIndex++;
                }

                if (currentShape.Shape.Visible && currentShape.Shapes != null)
                {
                    targetIndex = this.AreVisibleShapesDirty(currentShape.Shapes, targetIndex);
                    // IF the return value is < 0 indicating it failed, then we need to bail
                    // out completely and just return the newly failed target index.
                    if (targetIndex < 0)
                        return targetIndex;
                }
            }

            return targetIndex;
        }

        #endregion // PrivateMethods

    }
    
        
}
