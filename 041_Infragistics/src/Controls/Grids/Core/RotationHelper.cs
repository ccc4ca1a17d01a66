/*
 * Tracks a rectangle turned by an angle about a pivot, together with the axis-aligned box that
 * encloses it, and tells whether that box lies outside a view. Initialize stores the unrotated
 * rectangle and its center and loads the four corners into a flat array. It then rotates the
 * corners about either the rectangle's own center or a given pivot and records the enclosing box.
 * Rotate turns the stored corners and center again, cumulatively, about another pivot and
 * refreshes the box, and IsOutOfView tests that box. Initialize must be called first, because
 * Rotate works on whatever corners are already stored.
 */
using System;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
    internal class RotationHelper
    {
        /// <summary>
        /// Holds the four corners as x,y pairs: [0,1] left-top, [2,3] left-bottom, [4,5] right-top,
        /// [6,7] right-bottom. Each Initialize and Rotate overwrites them in place.
        /// </summary>
        private double[] _corners;
        /// <summary>
        /// The smallest axis-aligned rectangle that contains the rotated corners; with no rotation
        /// it equals the current rect.
        /// </summary>
        private Rect _boundingRect;
        /// <summary>
        /// The unrotated rectangle from the last Initialize; Rotate leaves it untouched even though
        /// it moves the center fields.
        /// </summary>
        private Rect _currentRect;
        private double _currentRectCenterX;
        private double _currentRectCenterY;

        internal RotationHelper()
        {
            this._corners = new double[8];
            this._boundingRect = new Rect();
            this._currentRect = new Rect();
        }
        internal Rect CurrentRect { get { return this._currentRect; } }
        internal double CurrentRectCenterX { get { return this._currentRectCenterX; } }
        internal double CurrentRectCenterY { get { return this._currentRectCenterY; } }
        internal Rect BoundingRect { get { return _boundingRect; } }

        internal void Initialize(double left, double top, double right, double bottom,
            double rotationInDegrees, bool adjustForAngle = false)
        {
            InitializeImpl(left, top, right, bottom, rotationInDegrees, 0, 0, true, adjustForAngle);
        }

        internal void Initialize(double left, double top, double right, double bottom,
            double rotationInDegrees, double centerX, double centerY, bool adjustForAngle = false)
        {
            InitializeImpl( left, top, right, bottom,
            rotationInDegrees, centerX, centerY, false, adjustForAngle);
        }

        /// <summary>
        /// Shared body of both Initialize overloads; when calculateCenter is true, centerX and
        /// centerY are ignored and the pivot is the rectangle's own center.
        /// </summary>
        private void InitializeImpl(double left, double top, double right, double bottom,
            double rotationInDegrees, double centerX, double centerY, bool calculateCenter, bool adjustForAngle)
        {
            // Inverted edges are clamped, so a right edge left of the left edge gives a width of
            // zero instead of a negative one.
            var initialWidth = Math.Max(right - left, 0);
            var initialHeight = Math.Max(bottom - top, 0);
            // Swaps width and height while keeping the center fixed. For example, 0,0 to 100,20
            // becomes x 40, y -40, width 20, height 100, still centered on 50,10. That is also the
            // enclosing box of the original rectangle turned 90 degrees about that center.
            if (adjustForAngle)
            {
                left += (initialWidth) / 2 - (initialHeight) / 2;
                top += (initialHeight) / 2 - (initialWidth) / 2;

                var temp = initialHeight;
                initialHeight = initialWidth;
                initialWidth = temp;
            }
            // Right and bottom are recomputed so the corners below use the clamped and possibly
            // swapped extents.
            right = left + initialWidth;
            bottom = top + initialHeight;
            
            this._currentRect.X = left;
            this._currentRect.Y = top;
            this._currentRect.Width = initialWidth;
            this._currentRect.Height = initialHeight;
            this._currentRectCenterX = left + initialWidth / 2;
            this._currentRectCenterY = top + initialHeight / 2;

            // The first Initialize overload passes 0,0 as the pivot, but it is never used because
            // calculateCenter is true there.
            double ctrX = calculateCenter ? _currentRectCenterX : centerX;
            double ctrY = calculateCenter ? _currentRectCenterY : centerY;

             var corners = this._corners;
            corners[0] = corners[2] = left;
            corners[1] = corners[5] = top;
            corners[4] = corners[6] = right;
            corners[3] = corners[7] = bottom;

            if (rotationInDegrees != 0)
            {
                // SpreadsheetUtilities.ToRadians converts the angle before Math.Sin and Math.Cos,
                // which expect radians.
                var angle = SpreadsheetUtilities.ToRadians(rotationInDegrees);

                double sinus = Math.Sin(angle);
                double cosinus = Math.Cos(angle);

                double maxX = 0, maxY = 0, minX = 0, minY = 0;

                // Steps through 0, 2, 4 and 6, visiting each of the four x,y pairs once.
                for (int index = 0; index < 7; index += 2)
                {
                    var x0 = corners[index];
                    var y0 = corners[index + 1];

                    // Rotates about ctrX,ctrY by moving the point to the pivot, rotating it, and
                    // moving it back. With 90 degrees and pivot 50,10, corner 0,0 moves to 60,-40
                    // and corner 100,20 moves to 40,60.
                    var xRotated = cosinus * (x0 - ctrX) - sinus * (y0 - ctrY) + ctrX;
                    corners[index + 1] = sinus * (x0 - ctrX) + cosinus * (y0 - ctrY) + ctrY;
                    corners[index] = xRotated;

                    // The first corner seeds both the minimum and the maximum, so the comparisons
                    // below need no sentinel values.
                    if (index == 0)
                    {
                        maxX = minX = corners[0];
                        maxY = minY = corners[1];
                    }
                    else
                    {
                        // else-if is enough here, because a value larger than the current maximum
                        // cannot also be smaller than the current minimum.
                        if (maxX < corners[index])
                            maxX = corners[index];
                        else if (minX > corners[index])
                            minX = corners[index];
                        if (maxY < corners[index + 1])
                            maxY = corners[index + 1];
                        else if (minY > corners[index + 1])
                            minY = corners[index + 1];
                    }
                }

                this._boundingRect.X = minX;
                this._boundingRect.Y = minY;
                this._boundingRect.Width = maxX - minX;
                this._boundingRect.Height = maxY - minY;
            }
            else
            {
                // With no rotation the box is just the clamped current rect, and the corners keep
                // their unrotated values.
                this._boundingRect.X = left;
                this._boundingRect.Y = top;
                this._boundingRect.Width = initialWidth;
                this._boundingRect.Height = initialHeight;
            }
        }

        /// <summary>
        /// The view edges are given as left, top, right and bottom, not as a width and height. The
        /// comparisons are strict, so a box that exactly touches a view edge still counts as
        /// visible.
        /// </summary>
        internal bool IsOutOfView(double viewLeft, double viewTop, double viewRight, double viewBottom)
        {
            return _boundingRect.Left > viewRight   
                || _boundingRect.Top > viewBottom
                || _boundingRect.Right < viewLeft 
                || _boundingRect.Bottom < viewTop ;
        }

        /// <summary>
        /// Adds a further rotation to the corners already stored, so two 45-degree calls about the
        /// same pivot give the same corners as one 90-degree call. A zero angle leaves everything
        /// unchanged, including the bounding box.
        /// </summary>
        internal void Rotate(double ctrX, double ctrY, double rotationInDegrees)
        {
            if (rotationInDegrees != 0)
            {
                var corners = this._corners;
                var angle = SpreadsheetUtilities.ToRadians(rotationInDegrees);

                double sinus = Math.Sin(angle);
                double cosinus = Math.Cos(angle);

                double maxX = 0, maxY = 0, minX = 0, minY = 0;

                for (int index = 0; index < 7; index += 2)
                {
                    var x0 = corners[index]; 
                    var y0 = corners[index + 1];

                    var xRotated =  cosinus * (x0 - ctrX) - sinus * (y0 - ctrY) + ctrX;
                    corners[index + 1] = sinus * (x0 - ctrX) + cosinus * (y0 - ctrY) + ctrY;
                    corners[index] = xRotated;

                    if (index == 0)
                    {
                        maxX = minX = corners[0];
                        maxY = minY = corners[1];
                    }
                    else
                    {
                        if (maxX < corners[index])
                            maxX = corners[index];
                        else if (minX > corners[index])
                            minX = corners[index];
                        if (maxY < corners[index + 1])
                            maxY = corners[index + 1];
                        else if (minY > corners[index + 1])
                            minY = corners[index + 1];
                    }
                }

                // The tracked center is rotated with the same formula so it follows the corners;
                // CurrentRect itself is not updated.
                var centerX = cosinus * (this._currentRectCenterX - ctrX) - sinus * (this._currentRectCenterY - ctrY) + ctrX;
                this._currentRectCenterY = sinus * (this._currentRectCenterX - ctrX) + cosinus * (this._currentRectCenterY - ctrY) + ctrY;
                this._currentRectCenterX = centerX;

                _boundingRect.X = minX;
                _boundingRect.Y = minY;
                _boundingRect.Width = maxX - minX;
                _boundingRect.Height = maxY - minY;
            }
        }
    }
}
