#region Usings
#endregion


namespace Infragistics
{
	/// <summary>
	/// Notified as tracked words in a text change.
	/// </summary>
	public interface CPTextTrackerWordProcessorDelegate
	{
		void WordUpdated (CPTextTrackerWord word, string value); // when the value word has changed
		void WordLocationChanged (CPTextTrackerWord word); // when the range/position of the word has changed, but the value is the same
		void WordAdded (CPTextTrackerWord word, string value); // when a new word is added
		void WordRemoved (CPTextTrackerWord word); // when a word is deleted
		/// <summary>
		/// Gives every tracked word together with the full new text.
		/// </summary>
		void WordsUpdated (CPList words, string newFullText);
	}

}
