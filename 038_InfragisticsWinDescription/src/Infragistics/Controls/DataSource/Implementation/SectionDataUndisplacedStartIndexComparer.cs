namespace Infragistics.Controls.DataSource.Implementation
{
    /// <summary>
    /// A class that helps to compare two <see cref="SectionData"/> objects starting with the undisplaced start index of the first one.
    /// </summary>
    internal class SectionDataUndisplacedStartIndexComparer : System.Collections.Generic.IComparer<SectionData>
	{
		#region Methods

			#region Public

				/// <summary>
				/// Compares two <see cref="SectionData"/> objects using the RealSectionStartIndex property of the first one.
				/// </summary>
				/// <param name="x">The first <see cref="SectionData"/>.</param>
				/// <param name="y">The second <see cref="SectionData"/>.</param>
				/// <returns>One of the following:
				/// - less than zero: when the 'x' object is less than the 'y' object.
				/// - zero: when the difference between both objects SectionStartIndex property is zero.
				/// - greater than zero: when the 'x' object is greater than the 'y' object.
				/// </returns>
				public int Compare(Implementation.SectionData x, Implementation.SectionData y)
				{
					// The comparison is deliberately asymmetric: x's RealSectionStartIndex is
					// measured against y's SectionStartIndex. That lets a binary search match an
					// undisplaced position against displaced starts. Swapping x and y changes the
					// result, so callers must keep the argument order.
					return x.RealSectionStartIndex.CompareTo(y.SectionStartIndex);
				}

			#endregion //Public

		#endregion //Methods
	}
}
