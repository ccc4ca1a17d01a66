namespace Infragistics
{
	/// <summary>
	/// A helper class for holding chart information
	/// </summary>
	public class DateValueInfo
	{

		/// <summary>
		/// The min
		/// </summary>
		public long min;

		/// <summary>
		/// The max
		/// </summary>
		public long max;

		/// <summary>
		/// The parsed values
		/// </summary>
		public long[] values;
    }
}
