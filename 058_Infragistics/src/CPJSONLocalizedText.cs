namespace Infragistics
{
	/// <summary>
	/// This class provides support for multi-locale values in the user interface, such as captions and messages.
	/// </summary>
	public class CPJSONLocalizedText : BackingStoreObjectBase
	{
		public CPJSONLocalizedText() : base()
		{
		}
		
		public CPJSONLocalizedText(CPJSONObject json) : base(json)
		{
		}
		
		/// <summary>
		/// This method returns localized text based on the device's current locale.
		/// </summary>
		/// @returns A String containing localized text.
		public string GetLocalizedText()
		{
			// Falls back to the "en" entry when the current locale has no text.
			return this.GetLocalizedText(EMLocalizationHelper.GetCurrentSupportedLocale());
		}
		
		/// <summary>
		/// This method returns localized text based on the preferred locale.
		/// </summary>
		/// <param name="currentLocale">The locale for which to retrieve localized text.</param>
		/// @returns A String containing localized text.
		public string GetLocalizedText(string currentLocale)
		{
			if(this.ContainsKey(currentLocale))
			{
				return this.ResolveStringForKey(currentLocale);
			}
			// May return null if there is no "en" entry either.
			return this.GetResolveDefault();
		}
		
		/// <summary>
		/// This method sets localized text based on the device's current locale.
		/// </summary>
		/// <param name="text">The text to set.</param>
		public void SetLocalizedText(string text)
		{
			this.SetLocalizedText(text, EMLocalizationHelper.GetCurrentSupportedLocale());
		}
		
		/// <summary>
		/// This method sets localized text based on the preferred locale.
		/// </summary>
		/// <param name="text">The text to set.</param>
		/// <param name="currentLocale">The locale for which to set the localized text.</param>
		public void SetLocalizedText(string text, string currentLocale)
		{
			this.SetValueForKey(currentLocale, text);
		}
		
		/// <summary>
		/// This method returns the default (English) localized text.
		/// </summary>
		/// @returns A String containing the default ("en") localized text.
		public string GetResolveDefault()
		{
			return this.ResolveStringForKey("en");
		}
	}
	
}
