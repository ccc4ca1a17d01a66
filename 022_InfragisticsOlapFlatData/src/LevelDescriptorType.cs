namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represent the type and sub-type of level descriptor.
	/// </summary>
	internal enum LevelDescriptorType
	{
		/// <summary>
		/// Gets the level descriptor type that represents the "All" level.
		/// </summary>
		All,

		/// <summary>
		/// Gets the level descriptor type that represents a normal level.
		/// </summary>
		Normal,

		/// <summary>
		/// Gets the level descriptor type that represents a Year level based on a DateTime column.
		/// </summary>
		DateTimeYear,

		/// <summary>
		/// Gets the level descriptor type that represents a Semester level based on a DateTime column.
		/// </summary>
		DateTimeSemester,

		/// <summary>
		/// Gets the level descriptor type that represents a Quarter level based on a DateTime column.
		/// </summary>
		DateTimeQuarter,

		/// <summary>
		/// Gets the level descriptor type that represents a Month level based on a DateTime column.
		/// </summary>
		DateTimeMonth,

		/// <summary>
		/// Gets the level descriptor type that represents a Date level based on a DateTime column.
		/// </summary>
		DateTimeDate
	}
}
