/*
 * Holds one mutable three-coordinate point, the element type the surface sampler enumerates.
 */
namespace Infragistics.Reveal
{
    public class XYZ
    {
        public XYZ(double x, double y, double z)
        {
            this.X = x;
            this.Y = y;
            this.Z = z;
        }

        public double X { get; set; }

        public double Y { get; set; }

        public double Z { get; set; }
    }
}
