/*
 * Describes one range on a linear graph: an int brush color, start and end values, and inner and
 * outer extents. The constructor sets every double to NaN, so an unset field reads as NaN rather
 * than zero, while Brush stays 0.
 */
namespace Infragistics
{
    public class RVLinearGraphRange
    {
        public int Brush { get; set; }
        public double EndValue { get; set; }
        public double InnerStartExtent { get; set; }
        public double InnerEndExtent { get; set; }
        public double OuterStartExtent { get; set; }
        public double OuterEndExtent { get; set; }
        public double StartValue { get; set; }

        public RVLinearGraphRange() : base()
        {
            this.EndValue = double.NaN;
            this.InnerStartExtent = double.NaN;
            this.InnerEndExtent = double.NaN;
            this.OuterStartExtent = double.NaN;
            this.OuterEndExtent = double.NaN;
            this.StartValue = double.NaN;

        }
    }
}
