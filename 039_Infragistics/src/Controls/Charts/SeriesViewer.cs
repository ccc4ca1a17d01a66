/*
 * Small data types used by the chart's axes and category tooltips. ChartAxisRangeChangedEventArgs
 * carries an axis together with its old and new minimum and maximum. CategoryToolTipCollisionInfo
 * and CategoryTooltipSeriesInfo are plain records of position, size, index and tooltip content.
 * CategoryToolTipLayerFrame is an animation frame holding six tooltip and pointer values. All six
 * start as NaN, and Interpolate blends them linearly between two frames. The two component holder
 * classes carry no members.
 */
using System;
using Infragistics.Controls.Charts.Util;
using System.Collections.Generic;
using Infragistics.Controls.Charts;
using System.ComponentModel;
using Infragistics.Portable.Components;
using Infragistics.Portable.Controls;
using Infragistics.Portable.Core.Internal;
using Infragistics.Portable.Graphics;
using Infragistics.Portable.Graphics.Text;
using IGColor = Infragistics.Portable.Graphics.Media.Color;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Core;
using Infragistics.Portable;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Charts
{
    using Infragistics.Portable.Drawing;
    using Infragistics.Portable.Graphics.Effects;
    using Double = System.Double;

    [EditorBrowsable(EditorBrowsableState.Never)]
    internal class ChartAxisRangeChangedEventArgs : EventArgs
    {
        /// <summary>
        /// The old and new range values can only be set here; Chart and Axis stay writable
        /// afterwards.
        /// </summary>
        public ChartAxisRangeChangedEventArgs(SeriesViewer chart, Axis axis, double oldMinimumValue, double minimumValue, double oldMaximumValue, double maximumValue)
        {
            this.Chart = chart;
            this.Axis = axis;
            this.OldMinimumValue = oldMinimumValue;
            this.MinimumValue = minimumValue;
            this.OldMaximumValue = oldMaximumValue;
            this.MaximumValue = maximumValue;
        }

        public SeriesViewer Chart { get; set; }
        public Axis Axis { get; set; }
        public double OldMinimumValue { get; private set; }
        public double MinimumValue { get; private set; }
        public double OldMaximumValue { get; private set; }
        public double MaximumValue { get; private set; }
    }

    /// <summary>
    /// Contains the components needed to render a SeriesViewer.
    /// </summary>
    internal class SeriesViewerComponentsForView
    {
        #region API


        #endregion
    }

    /// <summary>
    /// Contains the components needed to render a chart.
    /// </summary>
    internal class SeriesViewerComponentsFromView
    {
        #region Constructor

        public SeriesViewerComponentsFromView()
        {
        }

        #endregion
    }

    /// <summary>
    /// Where a tooltip sits and how large it is, with the index it belongs to.
    /// </summary>
    internal class CategoryToolTipCollisionInfo
    {
        public Portable.Point Position { get; set; }
        public int Index { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }
    }

    [EditorBrowsable(EditorBrowsableState.Never)]
    internal class CategoryToolTipLayerFrame : Frame
    {

        private double _y;

        public double TooltipYCoord
        {
            get { return _y; }
            set { _y = value; }
        }

        public double TooltipXCoord { get; set; }

        public double PointerPositionYCoord { get; set; }

        public double PointerPositionXCoord { get; set; }

        public double TooltipWidth { get; set; }

        public double TooltipHeight { get; set; }

        public CategoryToolTipLayerFrame()
        {
            // NaN marks a value as not yet known, which Interpolate treats as "jump to the
            // target".
            this.TooltipXCoord = Double.NaN;
            this.TooltipYCoord = Double.NaN;
            this.PointerPositionXCoord = Double.NaN;
            this.PointerPositionYCoord = Double.NaN;
            this.TooltipWidth = Double.NaN;
            this.TooltipHeight = Double.NaN;
        }

        #region Overrides

        /// <summary>
        /// Each value is min + (max − min) * p. For example, p = 0.25 from 100 to 200 gives 125.
        /// When the starting value is NaN the target is taken as is, while a NaN target with a
        /// numeric start produces NaN. Both frames must be CategoryToolTipLayerFrame, or the casts
        /// throw.
        /// </summary>
        public override void Interpolate(float p, Frame min, Frame max)
        {
            CategoryToolTipLayerFrame minF = (CategoryToolTipLayerFrame)min;
            CategoryToolTipLayerFrame maxF = (CategoryToolTipLayerFrame)max;

            if (Double.IsNaN(minF.TooltipXCoord))
            {
                TooltipXCoord = maxF.TooltipXCoord;
            }
            else
            {
                TooltipXCoord = minF.TooltipXCoord + (maxF.TooltipXCoord - minF.TooltipXCoord) * p;
            }
            if (Double.IsNaN(minF.TooltipYCoord))
            {
                TooltipYCoord = maxF.TooltipYCoord;
            }
            else
            {
                TooltipYCoord = minF.TooltipYCoord + (maxF.TooltipYCoord - minF.TooltipYCoord) * p;
            }
            if (Double.IsNaN(minF.PointerPositionXCoord))
            {
                PointerPositionXCoord = maxF.PointerPositionXCoord;
            }
            else
            {
                PointerPositionXCoord = minF.PointerPositionXCoord + (maxF.PointerPositionXCoord - minF.PointerPositionXCoord) * p;
            }
            if (Double.IsNaN(minF.PointerPositionYCoord))
            {
                PointerPositionYCoord = maxF.PointerPositionYCoord;
            }
            else
            {
                PointerPositionYCoord = minF.PointerPositionYCoord + (maxF.PointerPositionYCoord - minF.PointerPositionYCoord) * p;
            }
            if (Double.IsNaN(minF.TooltipWidth))
            {
                TooltipWidth = maxF.TooltipWidth;
            }
            else
            {
                TooltipWidth = minF.TooltipWidth + (maxF.TooltipWidth - minF.TooltipWidth) * p;
            }
            if (Double.IsNaN(minF.TooltipHeight))
            {
                TooltipHeight = maxF.TooltipHeight;
            }
            else
            {
                TooltipHeight = minF.TooltipHeight + (maxF.TooltipHeight - minF.TooltipHeight) * p;
            }
        }
        #endregion
    }

    [EditorBrowsable(EditorBrowsableState.Never)]
    internal class CategoryTooltipSeriesInfo
    {
        public Portable.Point Position { get; set; }

        public List<DataContext> DataContexts { get; set; }

        public List<Object> TooltipObjects { get; set; }
    }


}
