namespace Infragistics
{
	/// <summary>
	/// A helper class for holding chart information
	/// </summary>
	public class DataValueInfo
	{

		/// <summary>
		/// The total
		/// </summary>
		public double total;

		/// <summary>
		/// The max
		/// </summary>
		public double max;

		/// <summary>
		/// The min
		/// </summary>
		public double min;

		/// <summary>
		/// The parsed values
		/// </summary>
		public double[] values;
    }
}
