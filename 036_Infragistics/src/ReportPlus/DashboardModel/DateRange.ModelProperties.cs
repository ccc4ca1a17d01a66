using System;
using Infragistics.ReportPlus.DashboardEngine;

namespace Infragistics.ReportPlus.DashboardModel
{
	using Infragistics.ReportPlus.DashboardModel.NativeWPFControls;

	/// <summary>
	/// Represents a range between days.
	/// </summary>
	public class DateRange : Infragistics.ReportPlus.Common.Dates.DateRange
	{
		/// <summary>
		/// Initializes a new instance of the DateRange class.
		/// </summary>
		public DateRange()
		{
		}

		/// <summary>
		/// Initializes a new instance of the DateRange class.
		/// </summary>
		/// <param name="from">Gets the from date.</param>
		/// <param name="to">Gets the to date.</param>
		public DateRange(DateTime? from, DateTime? to)
		{
			this.From = from;
			this.To = to;
		}
		#region Properties
		/// <summary>
		/// Gets a DateTime representing the lower bound of the DateRange. 
		/// </summary>
		public DateTime? From
		{
			get
			{
				// Stored as round-trip text with milliseconds and offset; text in another format
				// throws on read.
				return this.NonDefaultPropertyValues.SafeGet(DateRange.FromProperty) != null ? DateTime.ParseExact(this.NonDefaultPropertyValues.SafeGet(DateRange.FromProperty) as string, "yyyy-MM-ddTHH:mm:ss.fffK", System.Globalization.CultureInfo.InvariantCulture) : (DateTime?)null;
			}
			set
			{
				this.NonDefaultPropertyValues[DateRange.FromProperty] = value != null ? value?.ToString("yyyy-MM-ddTHH:mm:ss.fffK", System.Globalization.CultureInfo.InvariantCulture) : null;
			}
		}

		/// <summary>
		/// Gets a DateTime representing the upper bound of the DateRange. 
		/// </summary>
		public DateTime? To
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(DateRange.ToProperty) != null ? DateTime.ParseExact(this.NonDefaultPropertyValues.SafeGet(DateRange.ToProperty) as string, "yyyy-MM-ddTHH:mm:ss.fffK", System.Globalization.CultureInfo.InvariantCulture) : (DateTime?)null;
			}
			set
			{
				this.NonDefaultPropertyValues[DateRange.ToProperty] = value != null ? value?.ToString("yyyy-MM-ddTHH:mm:ss.fffK", System.Globalization.CultureInfo.InvariantCulture) : null;
			}
		}

		#endregion //Properties
	}
}
