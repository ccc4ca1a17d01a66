/*
 * Displays one arc of a doughnut ring by passing its Arc model to the pie chart base view and
 * keeping a typed reference.
 */
using System.Windows.Controls;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
    internal class ArcView : PieChartBaseView
    {
        protected Arc ArcModel { get; set; }
        
        public ArcView(Arc model) : base(model)
        {
            ArcModel = model;
        }

        public void OnRingChanged(Ring oldRing, Ring _ring)
        { 
           
        }
    }
}
