using System;

namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Indicates which members of a levels based on a DateTime column should be autocreated when the automatic creation of levels is enabled.
	/// </summary>
	[Flags]
	public enum DateTimeLevelCreationFlags
	{
		/// <summary>
		/// Indicates that no levels should be created. This is the same as disabling automatic levels creation for DateTime columns.
		/// </summary>
		None = 0,
		
		/// <summary>
		/// Indicates that a Year levle should be created.
		/// </summary>
		Year = 0x1,
		
		/// <summary>
		/// Indicates that a Semester level should be created.
		/// </summary>
		Semester = 0x2,
		
		/// <summary>
		/// Indicates that a Quarter level should be created.
		/// </summary>
		Quarter = 0x4,
		
		/// <summary>
		/// Indicates that a Month level should be created.
		/// </summary>
		Month = 0x8,
		
		/// <summary>
		/// Indicates that a Date level should be created.
		/// </summary>
		Date = 0x10
	}
}
