namespace Infragistics.Controls.DataSource.Implementation
{
	/// <summary>
	/// A class that helps to compare two <see cref="SectionData"/> objects.
	/// </summary>
    internal class SectionDataStartIndexComparer : System.Collections.Generic.IComparer<SectionData>
	{
		#region Methods

			#region Public

				/// <summary>
				/// Compares two <see cref="SectionData"/> objects.
				/// </summary>
				/// <param name="x">The first <see cref="SectionData"/>.</param>
				/// <param name="y">The second <see cref="SectionData"/>.</param>
				/// <returns>One of the following:
				/// - less than zero: whwn the 'x' object is less than the 'y' object.
				/// - zero: when the difference between both objects SectionStartIndex property is zero.
				/// - greater than zero: when the 'x' object is greater than the 'y' object.
				/// </returns>
				public int Compare(Implementation.SectionData x, Implementation.SectionData y)
				{
					// Orders sections by their current start index only, so two sections with the
					// same start index compare as equal; neither argument may be null, since x is
					// dereferenced directly.
					return x.SectionStartIndex.CompareTo(y.SectionStartIndex);
				}

			#endregion //Public

		#endregion //Methods

	}
}
