/*
 * Computes the layout of a pie chart from a snapshot of its settings: the frame's centre and size,
 * each slice's start and end angle, a radius shrunk to leave room for outside labels and
 * explosion, each slice's explosion offset, and a label position for each slice that avoids
 * overlaps. Invalidate runs the steps in a fixed order, because the radius step reads the angles
 * and frame values that the earlier steps produce. CalculateSlice then works on one slice at a
 * time, sharing a caller-supplied list of label rectangles that ResolveLabelCollisions reads and
 * appends to, so each placed label blocks the later ones. Transition blends the numeric settings
 * into a target snapshot, and CopyTo copies settings and derived geometry into another snapshot.
 */
using System;
using System.Collections.Generic;

namespace Infragistics {
    #region PieChartSnapshot
    /// <summary>
    /// Pie-specific snapshot state: user settings (label location, angle offset, explosion, inner
    /// extent, radius factor) plus geometry derived from them by Invalidate.
    /// </summary>
    public class PieChartSnapshot : SliceChartSnapshot {
        /// <summary>
        /// Label location as requested; CalculateRadiusFactor copies it into resolvedLabelLocation
        /// and may override the copy.
        /// </summary>
        public PieChartLabelLocation labelLocation;
        /// <summary>
        /// Label location actually used for layout; set to NoLabels when labels do not fit beside
        /// or inside the pie.
        /// </summary>
        public PieChartLabelLocation resolvedLabelLocation;
        /// <summary>
        /// Starting angle in degrees, passed through ChartsUtility.NormalizeAngle before the first
        /// slice is placed.
        /// </summary>
        public float angleOffset;
        public ExplodedDisplayStyle explodedDisplayStyle;
        /// <summary>
        /// Centre of the canvas frame in canvas coordinates; the pie and its exploded origins are
        /// measured from here.
        /// </summary>
        public float centerX;
        public float centerY;
        /// <summary>
        /// Smaller of the frame's width and height, so half of it is the largest radius that fits.
        /// </summary>
        public float availableSize;
        /// <summary>
        /// Explosion distance as a fraction of the radius; any value above zero also shrinks the
        /// radius factor for all slices.
        /// </summary>
        public float explosionExtent;
        /// <summary>
        /// Inner radius as a fraction of half the available size; copied to every slice and passed
        /// to the slice helpers.
        /// </summary>
        public float innerExtent;
        /// <summary>
        /// Requested radius as a fraction of half the available size.
        /// </summary>
        public float radiusFactor;
        /// <summary>
        /// Radius factor after space for outside labels and explosion is taken off; every slice's
        /// outerExtent starts from it.
        /// </summary>
        public float actualRadiusFactor;
        /// <summary>
        /// Pie radius in pixels, half the available size times actualRadiusFactor.
        /// </summary>
        public float radius;
        #region constructor
        /// <summary>
        /// When setDefaults is false the fields below keep their C# defaults, zero for every float
        /// here.
        /// </summary>
        public PieChartSnapshot(string contextId, bool setDefaults) : base(contextId, setDefaults) {
            if (setDefaults) {
                this.labelLocation = PieChartLabelLocation.Inside;
                this.angleOffset = 0;
                this.explodedDisplayStyle = ExplodedDisplayStyle.AwayFromCenter;
                // With this default CalculateRadiusFactor subtracts 0.1, so with no outside labels
                // the pie uses 0.9 of half the available size.
                this.explosionExtent = 0.1f;
                this.innerExtent = 0;
                this.radiusFactor = 1;
            }
        }
        #endregion
        #region CreateSlice
        /// <summary>
        /// Factory for the base class's slice list; the casts to PieChartSlice throughout this
        /// class depend on it.
        /// </summary>
        public override SliceBase CreateSlice() {
            return new PieChartSlice();
        }
        #endregion
        #region methods

        /// <summary>
        /// Calculates the centerX, centerY, and availableSize.
        /// </summary>
        #region CalculateSizeInfo
        protected override void CalculateSizeInfo() {
            // The base call runs first because the lines below read the canvas frame fields.
            // Example: a 400 by 300 frame at (10, 20) gives availableSize 300 and centre (210,
            // 170).
            base.CalculateSizeInfo();
            this.availableSize = Math.Min(this.canvasFrameWidth, this.canvasFrameHeight);
            this.centerX = this.canvasFrameX + this.canvasFrameWidth / 2;
            this.centerY = this.canvasFrameY + this.canvasFrameHeight / 2;
        }
        #endregion

        /// <summary>
        /// Calculates start angle and end angle for each slice
        /// </summary>
        #region CalculateStartAndEndAngles
        protected override void CalculateSlices() {
            // The base step runs first; the loop below reads each visible slice's percentage and
            // isVisible flag.
            base.CalculateSlices();

            float startAngle = ChartsUtility.NormalizeAngle(this.angleOffset);

            // Angles accumulate from the offset. Example: offset 0 and percentages 50 and 30 give
            // 0 to 180 and 180 to 288. A hidden slice is skipped and does not advance the angle.
            for (int i = 0; i < this.visibleSlices.Length; i++) {
                PieChartSlice s = (PieChartSlice)this.ResolveVisibleSliceAtIndex(i);
                if (s.isVisible) {
                    s.startAngle = startAngle;
                    s.endAngle = startAngle + s.percentage * 360 / 100f;
                    startAngle = s.endAngle;
                }
            }

            // The others slice takes whatever angle is left and always ends one full turn after
            // the offset, so the pie closes at 360 even when the percentages add up to slightly
            // less. Example: after 288 it spans 288 to 360.
            if (this.othersSlices.Length > 0) {
                PieChartSlice s = (PieChartSlice)this.othersSlice;
                s.startAngle = startAngle;
                s.endAngle = 360 + ChartsUtility.NormalizeAngle(this.angleOffset);
            }
        }
        #endregion

        /// <summary>
        /// Calculates the resolvedLabelLocation, longestLabelSize, radius, and actualRadiusFactor.
        /// It also sets all the slice's outerextent and innerextent.
        /// </summary>
        #region CalculateRadiusFactor
        protected void CalculateRadiusFactor() {
            float maxTextHeight = 0;
            float maxTextWidth = 0;

            // Reset on every run so a NoLabels fallback from an earlier layout does not persist.
            this.resolvedLabelLocation = this.labelLocation;
            this.fontSizeToUse = this.maxFontSize;

            if (this.labels != null && this.labels.Count > 0) {
                // calcualte fontsize to use
                {
                    // The font shrinks by 2 points per 10 labels, never below minFontSize.
                    // Example: 15 labels give a decrease of 3, so a maximum of 14 becomes 11.
                    int maxLabelsForPieChartWith4XRadius = 10;
                    float decreaseFactor = this.labels.Count / (float)maxLabelsForPieChartWith4XRadius;
                    decreaseFactor *= 2;
                    if (this.fontSizeToUse - decreaseFactor > this.minFontSize) {
                        this.fontSizeToUse = this.fontSizeToUse - decreaseFactor;
                    }
                    else {
                        this.fontSizeToUse = this.minFontSize;
                    }
                    this.longestLabelSize = NativeUtility.Utility().MeasureText(this.formattedLongestLabel, this.fontName, this.fontSizeToUse);
                    // Steps the font down one point at a time until the longest label is at most a
                    // quarter of availableSize wide. Example: availableSize 300 allows width 75.
                    // When the font already equals minFontSize the loop is skipped and the
                    // measurement above stands.
                    while (this.minFontSize < this.fontSizeToUse) {
                        this.longestLabelSize = NativeUtility.Utility().MeasureText(this.formattedLongestLabel, this.fontName, this.fontSizeToUse);
                        if (this.longestLabelSize.Width * 2 <= this.availableSize / 2) {
                            break;
                        }
                        else {
                            this.fontSizeToUse--;
                        }
                    }
                    // Density scaling comes after the fitting loop; fontSize is the scaled size
                    // truncated to an integer.
                    this.fontSizeToUse *= this.density;
                    this.fontSize = (int)this.fontSizeToUse;
                    // The largest label height and width start from the others label when an
                    // others slice exists, then grow to cover every visible slice's label.
                    if (this.othersSlices.Length > 0) {
                        NativeSize othersTextSize = NativeUtility.Utility().MeasureText(this.othersSliceText, this.fontName, this.fontSizeToUse);
                        maxTextHeight = othersTextSize.Height;
                        maxTextWidth = othersTextSize.Width;
                    }
                    for (int i = 0; i < this.visibleSlices.Length; i++) {
                        PieChartSlice slice = (PieChartSlice)this.ResolveVisibleSliceAtIndex(i);
                        NativeSize labelTextSize = NativeUtility.Utility().MeasureText(slice.label, this.fontName, this.fontSizeToUse);
                        if (labelTextSize.Height > maxTextHeight) {
                            maxTextHeight = labelTextSize.Height;
                        }
                        if (labelTextSize.Width > maxTextWidth) {
                            maxTextWidth = labelTextSize.Width;
                        }
                    }
                }
            }

            //add space to the maxtextwidth so there is some spacing between label and chart
            maxTextWidth += 10 * this.density;

            // Only the outside label modes reduce the radius; the requested factor is the starting
            // point.
            this.actualRadiusFactor = this.radiusFactor;
            switch (this.resolvedLabelLocation) {
                case PieChartLabelLocation.OutsideEdge:
                    // Takes a label height from each side. Example: height 20 and availableSize
                    // 300 give 1 - 40/300, about 0.867.
                    this.actualRadiusFactor = this.radiusFactor - maxTextHeight * 2 / this.availableSize;
                    break;
                case PieChartLabelLocation.OutsideCenter:
                case PieChartLabelLocation.OutsideCorner:
                case PieChartLabelLocation.OutsideColumn:
                    // Reserves text on both sides in each direction and shrinks by the tighter
                    // one. Example: a 400 by 300 frame with text 60 by 20 compares 280 with 260
                    // and takes the height branch, giving 1 - 46/300, about 0.847.
                    if (canvasFrameWidth - 2 * maxTextWidth < canvasFrameHeight - 2 * maxTextHeight) {
                        this.actualRadiusFactor = this.radiusFactor - maxTextWidth * 2 / this.canvasFrameWidth;
                    }
                    else {
                        this.actualRadiusFactor = this.radiusFactor - 2 * (maxTextHeight * 1.15f) / this.canvasFrameHeight;
                    }
                    break;
                case PieChartLabelLocation.NoLabels:
                case PieChartLabelLocation.Inside:
                case PieChartLabelLocation.InsideEdge:
                    break;
            }

            // Falls back to no labels, at the full requested factor, when the shrink leaves no
            // radius or the tallest label is taller than the resulting radius.
            if (this.actualRadiusFactor <= 0 || maxTextHeight > this.actualRadiusFactor * this.availableSize / 2) {
                this.resolvedLabelLocation = PieChartLabelLocation.NoLabels;
                this.actualRadiusFactor = this.radiusFactor;
            }

            // Reserves room for exploded slices whether or not any slice is exploded; Math.Min
            // keeps the factor from going below zero. Example: 0.05 minus min(0.05, 0.1) is 0.
            if (this.explosionExtent > 0) {
                this.actualRadiusFactor -= Math.Min(this.actualRadiusFactor, this.explosionExtent);
            }

            // Example: availableSize 300 and factor 0.9 give a radius of 135.
            this.radius = this.availableSize / 2 * this.actualRadiusFactor;

            // Covers every slice in the list, visible or not, plus one more for the others slice
            // when there is one.
            int sliceCount = this.slices.Count + (this.othersSlices.Length > 0 ? 1 : 0);
            for (int i = 0; i < sliceCount; i++) {
                PieChartSlice slice = i < this.slices.Count ? (PieChartSlice)this.slices[i] : (PieChartSlice)this.othersSlice;
                // Each slice is reset to unexploded values on every run so stale offsets do not
                // carry over; only exploded, valid slices get new ones below.
                slice.innerExtent = this.innerExtent;
                slice.outerExtent = this.actualRadiusFactor;
                slice.explodedOriginX = this.centerX;
                slice.explodedOriginY = this.centerY;
                slice.explosionExtent = 0;
                if (slice.isExploded && slice.isValid) {
                    float origAngle;
                    switch (this.explodedDisplayStyle) {
                        // HighlightedEdge changes no geometry here.
                        case ExplodedDisplayStyle.HighlightedEdge:
                            break;
                        case ExplodedDisplayStyle.AwayFromCenter:
                            // Midpoint angle in radians, (start + end) / 2 times pi / 180.
                            // Example: a slice from 0 to 90 gives pi / 4.
                            origAngle = (slice.startAngle + slice.endAngle) / 360 * (float)Math.PI;
                            // Moves the slice's origin along its midpoint direction by
                            // explosionExtent times radius. Example: 0.1 times 135 is 13.5 pixels.
                            slice.explodedOriginX = this.centerX + (this.explosionExtent * this.radius) * (float)Math.Cos(origAngle);
                            slice.explodedOriginY = this.centerY + (this.explosionExtent * this.radius) * (float)Math.Sin(origAngle);
                            slice.explosionExtent = this.explosionExtent;
                            break;
                        case ExplodedDisplayStyle.ExtendedRadius:
                            // Lengthens the slice instead of moving it, so its outerExtent exceeds
                            // actualRadiusFactor.
                            slice.outerExtent += this.explosionExtent;
                            slice.explosionExtent = this.explosionExtent;
                            break;
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Calculates the label properties of a slice for the resolved label placement
        /// </summary>
        #region calculateCommonProperties
        public void CalculateSlice(PieChartSlice slice, float x, float y, float maxPieRadius, CPList labelRects) {
            // x and y are the frame origin that is passed to the slice-shape helpers.
            float startAngle = slice.startAngle;
            float endAngle = slice.endAngle;

            string label = slice.label;
            NativeSize sliceStringSize = NativeUtility.Utility().MeasureText(label, this.fontName, this.fontSizeToUse);
            float sliceWidth = ChartsUtility.SliceWidth(startAngle, endAngle, x, y, this.canvasFrameWidth, this.canvasFrameHeight, this.innerExtent, this.actualRadiusFactor);
            float availableWidth = 0;
            float labelPos = 0;

            // Hidden by default; a label is shown only if one of the branches below places it.
            slice.isLabelVisible = false;

            // set default values
            double outerMidAngle = (slice.startAngle + slice.endAngle)/2 * (Math.PI / 180);
            // Recomputes the exploded origin from the slice's own explosionExtent, so a slice with
            // zero extent keeps the centre.
            slice.explodedOriginX = this.centerX + slice.explosionExtent * this.radius * (float)Math.Cos(outerMidAngle);
            slice.explodedOriginY = this.centerY + slice.explosionExtent * this.radius * (float)Math.Sin(outerMidAngle);

            switch (this.resolvedLabelLocation) {
                case PieChartLabelLocation.Inside:
                    // Inside uses half the slice width when innerExtent is 0, and the radius
                    // midway between inner and outer extent. Example: outer 0.9 and inner 0 put
                    // the label at 0.45 times 150, which is 67.5 pixels.
                    availableWidth = (sliceWidth / (2 - this.innerExtent));
                    labelPos = (this.availableSize / 2 * ((slice.outerExtent + slice.innerExtent) / 2));
                    break;
                case PieChartLabelLocation.InsideEdge:
                    availableWidth = sliceWidth / 1.25f; //1.25 acts as a buffer so the text doesnt appear to touch the edges
                    // Insets by one text height, scaled by outerExtent / actualRadiusFactor so
                    // extended slices move out with their edge. Example: (135 - 15) times 1.0/0.9
                    // is about 133.3.
                    labelPos = (this.radius- sliceStringSize.Height) * (float)(slice.outerExtent / this.actualRadiusFactor);
                    break;
                case PieChartLabelLocation.OutsideEdge:
                    availableWidth = sliceWidth;
                    labelPos = (this.radius + sliceStringSize.Height) * (float)(slice.outerExtent / this.actualRadiusFactor );
                    break;
                case PieChartLabelLocation.OutsideCenter:
                    // Length of the label box projected on the midpoint direction: the full width
                    // at 0 degrees and the full height at 90, so the label's near side clears the
                    // edge.
                    double labelDiagonal = Math.Abs(Math.Cos(outerMidAngle) * sliceStringSize.Width) + Math.Abs(Math.Sin(outerMidAngle) * sliceStringSize.Height);
                    // Outer edge of the possibly exploded slice plus that projection, in pixels.
                    labelPos = (this.actualRadiusFactor + slice.explosionExtent) * this.availableSize / 2 + (float)labelDiagonal;
                    break;
                case PieChartLabelLocation.OutsideCorner:
                    labelPos = ((this.actualRadiusFactor + slice.explosionExtent) * (this.availableSize / 2)) + sliceStringSize.Height/2;
                    break;
                // OutsideColumn sets no labelPos; its branch places labels from actualRadiusFactor
                // instead of the passed extent.
                case PieChartLabelLocation.NoLabels:
                    break;
            }

            switch (this.resolvedLabelLocation) {
                case PieChartLabelLocation.Inside:
                case PieChartLabelLocation.InsideEdge:
                case PieChartLabelLocation.OutsideEdge:
                    // A label that is wider than the allowed width stays hidden.
                    if (sliceStringSize.Width < availableWidth) {
                        // AwayFromCenter moves the label out by the same fraction as the slice's
                        // origin.
                        if (this.explodedDisplayStyle == ExplodedDisplayStyle.AwayFromCenter) {
                            labelPos += this.availableSize / 2 * slice.explosionExtent;
                        }
                        NativePoint outerMidPoint = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, x, y, canvasFrameWidth, canvasFrameHeight, this.innerExtent, this.actualRadiusFactor);
                        slice.isLabelVisible = true;
                        slice.labelExtent = labelPos;
                        // isClockwise is true when the slice's outer midpoint lies above the
                        // centre, that is, has a smaller Y.
                        slice.isClockwise = outerMidPoint.Y < this.centerY;
                        slice.outerMidAngle = ChartsUtility.GetAngleFromCenter(this.centerX, this.centerY, outerMidPoint.X, outerMidPoint.Y);
                        slice.outerMidPointX = outerMidPoint.X;
                        slice.outerMidPointY = outerMidPoint.Y;
                    }
                    break;
                case PieChartLabelLocation.OutsideCenter:
                    {
                        // The label ray ends at the slice's outer edge grown by its explosion
                        // fraction.
                        NativePoint outerMidPoint = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, x, y, canvasFrameWidth, canvasFrameHeight, this.innerExtent, slice.outerExtent + slice.explosionExtent*slice.outerExtent);
                        slice.outerMidAngle = ChartsUtility.GetAngleFromCenter(this.centerX, this.centerY, outerMidPoint.X, outerMidPoint.Y);
                        // Dividing by half the available size turns the pixel position into a
                        // radius factor. Example: 150 / 150 is 1.0.
                        this.ResolveLabelCollisions(slice, outerMidPoint, sliceStringSize, labelPos / (this.availableSize / 2), labelRects);
                    }
                    break;

                case PieChartLabelLocation.OutsideCorner:
                    {
                        NativePoint outerMidPoint = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, x, y, canvasFrameWidth, canvasFrameHeight, this.innerExtent, slice.outerExtent + slice.explosionExtent * slice.outerExtent);
                        slice.outerMidAngle = ChartsUtility.GetAngleFromCenter(this.centerX, this.centerY, outerMidPoint.X, outerMidPoint.Y);
                        this.ResolveLabelCollisions(slice, outerMidPoint, sliceStringSize, labelPos / (this.availableSize / 2), labelRects);
                    }
                    break;
                case PieChartLabelLocation.OutsideColumn:
                    {
                        NativePoint outerMidPoint = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, x, y, canvasFrameWidth, canvasFrameHeight, this.innerExtent, slice.outerExtent + slice.explosionExtent * slice.outerExtent);
                        slice.outerMidAngle = ChartsUtility.GetAngleFromCenter(this.centerX, this.centerY, outerMidPoint.X, outerMidPoint.Y);
                        this.ResolveLabelCollisions(slice, outerMidPoint, sliceStringSize, labelPos / (this.availableSize / 2), labelRects);
                    }
                    break;
            }
        }

        private static  bool RectsIntersect(NativeRect a, NativeRect b) {
            return CPMathUtility.RectsIntersect(a, b);
        }

        /// <summary>
        /// Acts only for the three outside label modes, each in its own block. A shown label's
        /// rectangle is appended to labelRects, so later slices avoid it, and each block sets the
        /// slice's visibility.
        /// </summary>
        private void ResolveLabelCollisions(PieChartSlice slice, NativePoint outerMidPoint, NativeSize stringSize, float outerMidLabelExtent, CPList labelRects) {
            // Ratio of this slice's outer extent to the common factor. Example: an extended slice
            // with 1.0 against 0.9 gives about 1.11, pushing its label out with it.
            float outerDiskPercentage = slice.outerExtent / actualRadiusFactor;

            // resolve label collisions
            if (this.resolvedLabelLocation == PieChartLabelLocation.OutsideCenter) {
                bool collisionResolved = false;
                // The label is centred on the point at the label extent along the slice's midpoint
                // ray, so the corner is shifted by half its size.
                NativePoint location = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, this.canvasFrameX, this.canvasFrameY, this.canvasFrameWidth, this.canvasFrameHeight, this.innerExtent, (outerMidLabelExtent * outerDiskPercentage));
                location.X -= stringSize.Width / 2;
                location.Y -= stringSize.Height / 2;

                // The first label has nothing to hit and goes straight to the else branch.
                if (labelRects.Count > 0) {
                    // Each step moves the label by 10% of its height; after more than 1000 steps
                    // against the same rectangle the label is given up.
                    float increment = 0.1f;
                    int collisionCountTolerance = 1000;
                    NativeRect labelRect = new NativeRect(location.X, location.Y, stringSize.Width, stringSize.Height);
                    CPDictionary resolveCountForRects = new CPDictionary();
                    // After every move i is set to -1, so the loop starts over and checks the
                    // moved label against every placed rectangle again.
                    for (int i = 0; i < labelRects.Count; i++) {
                        // Each pass rebuilds the rectangle from the current extent, so the extent
                        // change below is what carries the move to the next check.
                        location = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, this.canvasFrameX, this.canvasFrameY, this.canvasFrameWidth, this.canvasFrameHeight, this.innerExtent, (outerMidLabelExtent * outerDiskPercentage));
                        location.X -= stringSize.Width / 2;
                        location.Y -= stringSize.Height / 2;
                        labelRect.X = location.X;
                        labelRect.Y = location.Y;
                        if (RectsIntersect(NativeUtility.Utility().ConvertObjectToNativeRect(labelRects[i]), labelRect)) {
                            string idxKey = NativeUtility.Utility().ConvertNumberToString(i, 0, false);
                            int idxCount = 0;
                            if (NativeDictionaryUtility.ContainsKey(resolveCountForRects, idxKey)) {
                                idxCount = (int)resolveCountForRects[idxKey];
                                if (idxCount > collisionCountTolerance) {
                                    collisionResolved = true;
                                    break;
                                }
                            }
                            else {
                                // The first hit against rectangle i starts its count at 0; counts
                                // are keyed by the index as a string.
                                resolveCountForRects[idxKey] = 0;
                            }

                            location.Y += labelRect.Height * increment;
                            // Pulls the label inward. Example: height 20 gives a step of 2 pixels,
                            // and with frame height 300 the extent drops by 2 / 150, about 0.013,
                            // per step.
                            outerMidLabelExtent -= ((float)(labelRect.Height * increment) / (this.canvasFrameHeight / 2));
                            labelRect.Y = location.Y;
                            idxCount = (int)resolveCountForRects[idxKey];
                            resolveCountForRects[idxKey] = idxCount + 1;
                            i = -1;
                        }
                    }

                    // Radius of the slice's outer midpoint, used below to detect a label that was
                    // pulled back onto the pie.
                    double slicePointDistance = ChartsUtility.DistanceBetweenPoints(outerMidPoint.X, outerMidPoint.Y, this.centerX, this.centerY);

                    // label is located to the left of donut
                    double labelTopRightLocation = ChartsUtility.DistanceBetweenPoints(labelRect.X + labelRect.Width, labelRect.Y, this.centerX, this.centerY);
                    double labelBottomRightLocation = ChartsUtility.DistanceBetweenPoints(labelRect.X + labelRect.Width, labelRect.Y + labelRect.Height, this.centerX, this.centerY);
                    if (labelRect.X < this.centerX) {
                        if (labelTopRightLocation < slicePointDistance || labelBottomRightLocation < slicePointDistance) {
                            collisionResolved = true;
                        }
                    }

                    // label is located to the right of the donut
                    labelTopRightLocation = ChartsUtility.DistanceBetweenPoints(labelRect.X, labelRect.Y, this.centerX, this.centerY);
                    labelBottomRightLocation = ChartsUtility.DistanceBetweenPoints(labelRect.X, labelRect.Y + labelRect.Height, this.centerX, this.centerY);
                    if (labelRect.X > this.centerX) {
                        if (labelTopRightLocation < slicePointDistance || labelBottomRightLocation < slicePointDistance) {
                            collisionResolved = true;
                        }
                    }

                    // Only labels that are shown are recorded as obstacles.
                    if (!collisionResolved) {
                        labelRects.Add(NativeUtility.Utility().ConvertNativeRectToObject(labelRect));
                    }
                } else {
                    labelRects.Add(NativeUtility.Utility().ConvertNativeRectToObject(new NativeRect(location.X, location.Y, stringSize.Width, stringSize.Height)));
                }

                if (collisionResolved) {
                    slice.isLabelVisible = false;
                }
                else {
                    slice.outerMidPointX = outerMidPoint.X;
                    slice.outerMidPointY = outerMidPoint.Y;
                    slice.isLabelVisible = true;
                    // labelExtent is in pixels; outerMidLabelRadius keeps the same position as a
                    // fraction of half the available size.
                    slice.labelExtent = outerMidLabelExtent * outerDiskPercentage * (this.availableSize / 2);
                    slice.outerMidLabelRadius = outerMidLabelExtent * outerDiskPercentage;
                    slice.isClockwise = outerMidPoint.Y < this.centerY;
                }
            }

            // resolve label collisions
            if (this.resolvedLabelLocation == PieChartLabelLocation.OutsideCorner) {
                // Corner labels sit beside the point on the ray: half a width away from the centre
                // horizontally and a quarter height away vertically. Example: point (50, 80),
                // centre (200, 150) and text 60 by 20 give a label centre of (20, 75).
                bool collisionResolved = false;
                float labelPosX = 0;
                float labelPosY = 0;
                NativePoint location = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, this.canvasFrameX, this.canvasFrameY, this.canvasFrameWidth, this.canvasFrameHeight, this.innerExtent, (float)(outerMidLabelExtent * outerDiskPercentage));
                float branchWidth= 4;

                if (outerMidPoint.X < this.centerX) {
                    labelPosX = location.X - (stringSize.Width / 2);
                    if (outerMidPoint.Y < this.centerY) {
                        labelPosY = location.Y - (stringSize.Height / branchWidth);
                    }
                    else {
                        labelPosY = location.Y + (stringSize.Height / branchWidth);
                    }
                }
                else {
                    labelPosX = location.X + (stringSize.Width / 2);
                    if (outerMidPoint.Y < this.centerY) {
                        labelPosY = location.Y - (stringSize.Height / branchWidth);
                    }
                    else {
                        labelPosY = location.Y + (stringSize.Height / branchWidth);
                    }
                }


                if (labelRects.Count > 0) {
                    float increment = 0.1f;
                    int collisionCountTolerance = 1000;
                    // labelPosX and labelPosY are the label's centre; the rectangle checked below
                    // is built around them.
                    NativeRect labelRect = new NativeRect(location.X, location.Y, stringSize.Width, stringSize.Height);
                    CPDictionary resolveCountForRects = new CPDictionary();
                    for (int i = 0; i < labelRects.Count; i++) {
                        location = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, this.canvasFrameX, this.canvasFrameY, this.canvasFrameWidth, this.canvasFrameHeight, this.innerExtent, (float)(outerMidLabelExtent * outerDiskPercentage));
                        if (outerMidPoint.X < this.centerX) {
                            labelPosX = location.X - (stringSize.Width / 2);
                            if (outerMidPoint.Y < this.centerY) {
                                labelPosY = location.Y - (stringSize.Height / branchWidth);
                            }
                            else {
                                labelPosY = location.Y + (stringSize.Height / branchWidth);
                            }
                        }
                        else {
                            labelPosX = location.X + (stringSize.Width / 2);
                            if (outerMidPoint.Y < this.centerY) {
                                labelPosY = location.Y - (stringSize.Height / branchWidth);
                            }
                            else {
                                labelPosY = location.Y + (stringSize.Height / branchWidth);
                            }
                        }
                        // Rebuilt on each pass from the current extent, so an increased extent
                        // moves the label along the slice's ray.
                        labelRect.X = labelPosX - stringSize.Width / 2;
                        labelRect.Y = labelPosY - stringSize.Height / 2;
                        if (RectsIntersect(NativeUtility.Utility().ConvertObjectToNativeRect(labelRects[i]), labelRect)) {
                            string idxKey = NativeUtility.Utility().ConvertNumberToString(i, 0, false);
                            int idxCount = 0;
                            if (NativeDictionaryUtility.ContainsKey(resolveCountForRects, idxKey)) {
                                idxCount = (int)resolveCountForRects[idxKey];
                                if (idxCount > collisionCountTolerance) {
                                    collisionResolved = true;
                                    break;
                                }
                            }
                            else {
                                resolveCountForRects[idxKey] = 0;
                            }

                            // Unlike the OutsideCenter case, a colliding corner label is pushed
                            // outward by raising the extent.
                            location.Y -= labelRect.Height * increment;
                            outerMidLabelExtent += ((float)(labelRect.Height * increment) / (this.canvasFrameHeight / 2));
                            labelRect.Y = location.Y;
                            idxCount = (int)resolveCountForRects[idxKey];
                            resolveCountForRects[idxKey] = idxCount + 1;
                            i = -1;
                        }
                    }


                    // A label pushed beyond a factor of 1, which is past half the available
                    // size, is hidden.
                    if (outerMidLabelExtent > 1) {
                        collisionResolved = true;
                    }

                    if (!collisionResolved) {
                        labelRects.Add(NativeUtility.Utility().ConvertNativeRectToObject(labelRect));
                    }
                } else {
                    // The first label is recorded without checks.
                    labelRects.Add(NativeUtility.Utility().ConvertNativeRectToObject(new NativeRect(labelPosX - stringSize.Width / 2, labelPosY - stringSize.Height / 2, stringSize.Width, stringSize.Height)));
                }

                if (collisionResolved) {
                    slice.isLabelVisible = false;
                }
                else {
                    slice.isLabelVisible = true;
                    slice.labelPositionX = labelPosX;
                    slice.labelPositionY = labelPosY;
                    slice.outerMidPointX = outerMidPoint.X;
                    slice.outerMidPointY = outerMidPoint.Y;
                    slice.labelExtent = outerMidLabelExtent * outerDiskPercentage * (this.availableSize / 2);
                    slice.outerMidLabelRadius = outerMidLabelExtent * outerDiskPercentage;
                }
            }
            //this is a column so align label to left or right (long label should be at the top then the labels should be spaced to avoid label collisions)
            if (this.resolvedLabelLocation == PieChartLabelLocation.OutsideColumn) {
                bool collisionResolved = false;
                float labelPosX = 0;
                float labelPosY = 0;
                // Column labels start on the ray just past the pie edge: 0.05 beyond
                // actualRadiusFactor, plus the slice's explosion share.
                NativePoint location = ChartsUtility.SliceOuterMidPoint(slice.startAngle, slice.endAngle, this.canvasFrameX, this.canvasFrameY, this.canvasFrameWidth, this.canvasFrameHeight, this.innerExtent, (float)(actualRadiusFactor + 0.05f + (slice.explosionExtent * actualRadiusFactor)));
                // The column is 10% wider than the longest label.
                float columnSize = longestLabelSize.Width * 1.1f;
                NativePoint newOuterMidPoint = new NativePoint(this.centerX, this.centerY);

                // Left labels end at X = columnSize, with the terminus moved 10% further right;
                // right labels end at frame width minus columnSize, with the terminus 10% of
                // columnSize to the left. Example: column 88 gives terminus 96.8; with width 400,
                // right gives 312 then 303.2.
                if (outerMidPoint.X < this.centerX) {
                    newOuterMidPoint.X = columnSize;
                    labelPosX = newOuterMidPoint.X - (stringSize.Width / 2);
                    newOuterMidPoint.X +=  (newOuterMidPoint.X * 0.1f);
                }
                else {
                    newOuterMidPoint.X = this.canvasFrameWidth - columnSize;
                    labelPosX = newOuterMidPoint.X + (stringSize.Width / 2);
                    newOuterMidPoint.X -= (columnSize * 0.1f);
                }
                // The label keeps the height of its branch point on the ray.
                newOuterMidPoint.Y = location.Y;
                labelPosY = newOuterMidPoint.Y;

                NativePoint labelPos = new NativePoint(labelPosX, labelPosY);

                if (labelRects.Count > 0) {
                    // Unlike the corner case, labelPos is used here as the rectangle's top-left
                    // corner.
                    NativeRect labelRect = new NativeRect(labelPos.X, labelPos.Y, stringSize.Width, stringSize.Height);
                    for (int i = 0; i < labelRects.Count; i++) {
                        labelRect.X = labelPos.X;
                        labelRect.Y = labelPos.Y;
                        NativeRect boundingRect = NativeUtility.Utility().ConvertObjectToNativeRect(labelRects[i]);
                        if (RectsIntersect(boundingRect, labelRect)) {
                            // if the intersection is on the left side of the center
                            if (labelRect.X < this.centerX) {
                                labelPos.Y = boundingRect.Y - (stringSize.Height * 1.1f);
                            } else {
                                labelPos.Y = boundingRect.Y + boundingRect.Height * 1.1f;
                            }
                            // A move that carries the label across the blocking rectangle's Y,
                            // relative to where it started, counts as unresolved. Example: start
                            // 100, block at 90, left side moves it to 68, which crosses.
                            if ((labelPosY < boundingRect.Y && labelPos.Y > boundingRect.Y) ||
                                (labelPosY > boundingRect.Y && labelPos.Y < boundingRect.Y)) {
                                collisionResolved = true;
                                break;
                            }

                            //else it did intersect so reposition the label and restart
                            labelRect.Y = labelPos.Y;
                            i = -1;
                        }
                    }

                    // The fallback stacks the label above or below all the labels already on its
                    // side of the centre.
                    if (collisionResolved) {
                        //load closest points that are valid- use as current min and current max, expand until no intersections are found or end of chart is reached
                        float currentMin = -1;
                        float currentMax = -1;
                        for (int i = 0; i < labelRects.Count; i++) {
                            NativeRect boundingRect = NativeUtility.Utility().ConvertObjectToNativeRect(labelRects[i]);
                            //the current label exists on the left - the boundingRect is on the left
                            if (labelRect.X < this.centerX && boundingRect.X < this.centerX) {
                                if (currentMin == -1 || boundingRect.Y < currentMin) {
                                    currentMin = boundingRect.Y;
                                }
                                if (currentMax == -1 || boundingRect.Y > currentMax) {
                                    currentMax = boundingRect.Y;
                                }
                            }else if (labelRect.X > this.centerX && boundingRect.X > this.centerX) {
                                if (currentMin == -1 || boundingRect.Y < currentMin) {
                                    currentMin = boundingRect.Y;
                                }
                                if (currentMax == -1 || boundingRect.Y > currentMax) {
                                    currentMax = boundingRect.Y;
                                }
                            }
                        }

                        // Only a label outside the existing stack's range can be stacked; one that
                        // falls within it stays hidden.
                        if (labelRect.Y < currentMin) {
                            // stack it above the other labels
                            labelRect.Y = currentMin - (labelRect.Height * 1.1f);
                            collisionResolved = false;
                        }else if (labelRect.Y > currentMax) {
                            // stack it below the other labels
                            labelRect.Y = currentMax + (labelRect.Height * 1.1f);
                            collisionResolved = false;
                        }
                        else {
                            slice.isLabelVisible = false;
                        }
                        // The final Y is copied into the branch point, terminus and label position
                        // so they stay level.
                        if (!collisionResolved) {
                            location.Y = labelRect.Y;
                            newOuterMidPoint.Y = location.Y;
                            labelPosY = newOuterMidPoint.Y;
                            labelRects.Add(NativeUtility.Utility().ConvertNativeRectToObject(labelRect));
                        }
                    }
                    else {
                        location.Y = labelRect.Y;
                        newOuterMidPoint.Y = location.Y;
                        labelPosY = newOuterMidPoint.Y;
                        labelRects.Add(NativeUtility.Utility().ConvertNativeRectToObject(labelRect));
                    }
                } else {
                    labelRects.Add(NativeUtility.Utility().ConvertNativeRectToObject(new NativeRect(labelPos.X, labelPos.Y, stringSize.Width, stringSize.Height)));
                }

                // Stores the label centre, the slice's outer midpoint, the column terminus and the
                // branch point on the ray.
                if (!collisionResolved) {
                    slice.isLabelVisible = true;
                    slice.labelPositionX = labelPosX;
                    slice.labelPositionY = labelPosY;
                    slice.outerMidPointX = outerMidPoint.X;
                    slice.outerMidPointY = outerMidPoint.Y;
                    slice.labelTerminusPointX = newOuterMidPoint.X;
                    slice.labelTerminusPointY = newOuterMidPoint.Y;
                    slice.outerMidPointBranchX = location.X;
                    slice.outerMidPointBranchY = location.Y;
                }
            }
        }
        #endregion

        /// <summary>
        /// With a zero width or height the method returns and the earlier values stay.
        /// CalculateRadiusFactor runs last because it reads the slice angles, the font limits and
        /// the frame size set by the earlier calls.
        /// </summary>
        public override void Invalidate() {
            if (this.Width == 0 || this.Height == 0) {
                return;
            }
            this.CalculateTotal();
            this.CalculateSlices();
            this.CalculateFontInfo();
            this.CalculateLegendSizeInfo();
            this.CalculateSizeInfo();
            this.CalculateRadiusFactor();
        }
        #endregion

        #region Transition
        /// <summary>
        /// The base transition runs first; then the four numeric settings are blended into
        /// newSnapshot, overwriting its values. The enum settings are not blended. newSnapshot must
        /// be a PieChartSnapshot or the cast throws.
        /// </summary>
        public override void Transition(SnapshotBase newSnapshot, double percent) {
            base.Transition(newSnapshot, percent);
            PieChartSnapshot s = (PieChartSnapshot)newSnapshot;
            s.angleOffset = CPMathUtility.TransitionNativeNumber(this.angleOffset, s.angleOffset, percent);
            s.explosionExtent = CPMathUtility.TransitionNativeNumber(this.explosionExtent, s.explosionExtent, percent);
            s.innerExtent = CPMathUtility.TransitionNativeNumber(this.innerExtent, s.innerExtent, percent);
            s.radiusFactor = CPMathUtility.TransitionNativeNumber(this.radiusFactor, s.radiusFactor, percent);
        }
        #endregion

        #region CopyTo
        /// <summary>
        /// Copies the settings and the derived pie geometry after the base copy; the target must be
        /// a PieChartSnapshot or the cast throws.
        /// </summary>
        public override void CopyTo(SnapshotBase snapshot) {
            base.CopyTo(snapshot);
            PieChartSnapshot ss = (PieChartSnapshot)snapshot;
            ss.availableSize = this.availableSize;
            ss.centerX = this.centerX;
            ss.centerY = this.centerY;
            ss.angleOffset = this.angleOffset;
            ss.explodedDisplayStyle = this.explodedDisplayStyle;
            ss.explosionExtent = this.explosionExtent;
            ss.innerExtent = this.innerExtent;
            ss.labelLocation = this.labelLocation;
            ss.resolvedLabelLocation = this.resolvedLabelLocation;
            ss.radiusFactor = this.radiusFactor;
            ss.actualRadiusFactor = this.actualRadiusFactor;
            ss.radius = this.radius;
        }
        #endregion
    }
    #endregion
}
