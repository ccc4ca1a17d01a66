using Infragistics.Reveal.Controls.Charts;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Charts
{
    ///<summary> 
    /// This class contains data relating to the `CalloutRenderStyleUpdating` event of XamDataChart.
    ///</summary> 
    ///<description> 
    /// This object is created by the XamDataChart to represent a specific callout appearance for the event `CalloutRenderStyleUpdating`.
    ///</description> 
    [WFWidget()]
    [XamWidget()]
    [UwpWidget()]
    [JAVADontHide()]
    [DontObfuscate()]
    [SwiftWidget()]
    public class CalloutRenderStyleUpdatingEventArgs
    {
        /// <summary> 
        /// The data value for x for the CalloutInfo.
        /// </summary>
        /// <description> 
        /// Data value for x for CalloutInfo that connects to the target.
        /// </description> 
        public object XValue { get; internal set; }

        /// <summary> 
        /// The data value for y for the CalloutInfo.
        /// </summary>
        /// <description> 
        /// Data value for y for CalloutInfo that connects to the target.
        /// </description> 
        public object YValue { get; internal set; }

        /// <summary> 
        /// The x position for the CalloutInfo.
        /// </summary>
        /// <description> 
        /// The x position for the CalloutInfo. The x position of where it’s connected to the leader.
        /// </description> 
        public double LabelPositionX { get; internal set; }

        /// <summary> 
        /// The y position for the CalloutInfo.
        /// </summary>
        /// <description> 
        /// The y position for the CalloutInfo. The y position of where it’s connected to the leader.
        /// </description> 
        public double LabelPositionY { get; internal set; }

        /// <summary> 
        /// The target x position for the CalloutInfo, which is where the leader line ends up.
        /// </summary>
        /// <description> 
        /// The target x position for the CalloutInfo, which is where the leader line ends up.
        /// </description> 
        public double TargetPositionX { get; internal set; }

        /// <summary> 
        /// The target y position for the CalloutInfo, which is where the leader line ends up.
        /// </summary>
        /// <description> 
        /// The target y position for the CalloutInfo, which is where the leader line ends up.
        /// </description> 
        public double TargetPositionY { get; internal set; }

        /// <summary> 
        /// The actual position for the CalloutInfo.
        /// </summary>
        /// <description> 
        /// The actual position for the CalloutInfo.
        /// </description> 
        public CalloutPlacementPositions ActualPosition { get; internal set; }

        ///<summary> 
        ///Original item's data from callout's ItemsSource used to construct callout's callout style
        ///</summary> 
        public object Item{ get; internal set; }

        /// <summary> 
        /// The series representing the data on the chart.
        /// </summary>
        public Series Series { get; internal set; }

        #region Public Properties
        /// <summary>
        /// The Brush for the background of the callout display.
        /// </summary>
        public Brush Background { get; set; }

        /// <summary>
        /// The Brush for the text color of the callout.
        /// </summary>
        public Brush TextColor { get; set; }

        /// <summary>
        /// The Brush for the outline of the callout.
        /// </summary>
        public Brush Outline { get; set; }

        /// <summary>
        /// The Brush for the colors of the leaders that connect to the callouts.
        /// </summary>
        public Brush LeaderBrush { get; set; }

        /// <summary>
        /// The ratio of thickness for a stroke.
        /// </summary>
        public double StrokeThickness { get; set; }

        #endregion
    }
}
