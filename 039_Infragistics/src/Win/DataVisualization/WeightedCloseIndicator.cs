/*
 * Wraps a chart-library weighted close indicator for Windows Forms and adds no settings of its
 * own. The public constructor builds a fresh library indicator and passes it through the internal
 * constructor to the base class. Implementation reads the base's _implementation field back as
 * that concrete type for other code in the assembly.
 */
using System.ComponentModel;
using System.Drawing;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Charts.Util;
using Infragistics.Portable;
using Infragistics.Portable.Components.Data;
using Infragistics.Portable.Graphics;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Runtime;
using WinFlowDirection = System.Windows.Forms.FlowDirection;
using DrawingColor = System.Drawing.Color;
using Infragistics.Portable.DataVisualization;
using System.ComponentModel.Design;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Represents a weighted close indicator.
    /// </summary>
    [ToolboxItem(false)]
    public class WeightedCloseIndicator : ItemwiseStrategyBasedIndicator
    {
        /// <summary>
        /// Creates an instance of this class.
        /// </summary>
        public WeightedCloseIndicator() : 
            this(new Controls.Charts.WeightedCloseIndicator())
        {
        }

        /// <summary>
        /// Lets internal code wrap an existing library indicator instead of creating a new one; the
        /// public constructor also routes through here.
        /// </summary>
        internal WeightedCloseIndicator(Controls.Charts.WeightedCloseIndicator impl) : 
            base(impl)
        {
        }

        internal Controls.Charts.WeightedCloseIndicator Implementation
        {
            get 
            { 
                // This is an explicit cast, so a null field yields null, while an object of any
                // other type throws InvalidCastException.
                return (Controls.Charts.WeightedCloseIndicator)_implementation; 
            }
        }

        /// <summary>
        /// Resets the indicator to default settings.
        /// </summary>
        public override void Reset()
        {
            // Only the base defaults are restored, since this class declares no properties of its
            // own.
            base.Reset();
        }
    }
}
