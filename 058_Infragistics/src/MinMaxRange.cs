/*
 * Pairs a Min and a Max double, stored exactly as passed with no ordering check.
 */
namespace Infragistics
{
    public class MinMaxRange
    {
        public double Min;
        public double Max;

        public MinMaxRange(double minVal, double maxVal)
        {
            Min = minVal;
            Max = maxVal;
        }

    }

}
