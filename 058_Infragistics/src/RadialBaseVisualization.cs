/*
 * Shared base for radial chart visualizations; after the base theme it sets major axis lines to
 * thickness 2.
 */
namespace Infragistics
{
    public abstract class RadialBaseVisualization : ChartBaseVisualization
    {
        public RadialBaseVisualization(string contextId) : base(contextId)
		{
		}

		public override void ApplyTheme()
		{
			base.ApplyTheme();
			this.Chart.MajorAxisLineThickness = 2f;
		}
        
    }
}
