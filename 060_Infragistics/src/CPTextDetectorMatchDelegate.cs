/*
 * Told when a text detector matches a word, with its type and value, and when it removes that
 * match.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPTextDetectorMatchDelegate
	{
		void DetectorMatched (string wordIdentifier, string detectorType, string value);
		void DetectorRemoved (string wordIdentifier, string detectorType);
	}

}
