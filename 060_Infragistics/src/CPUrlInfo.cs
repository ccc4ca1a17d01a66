/*
 * Holds a link's URL and title: the constructor keeps the starting values as read-only originals
 * and seeds the editable Url and Title from them.
 */
using System.Windows;

namespace Infragistics
{
	#region CPUrlInfo

	public class CPUrlInfo
	{
		#region Constructor

		public CPUrlInfo(string url, string title, bool canEditTitle)
		{
			this.OriginalUrl = url;
			this.OriginalTitle = title;
			this.CanEditTitle = canEditTitle;
			this.Url = url;
			this.Title = title;
		} 
		#endregion

		public string OriginalUrl { get; private set; }

		public string OriginalTitle { get; private set; }

		public string Title { get; set; }

		public bool CanEditTitle { get; private set; }

		public string Url { get; set; }
	}

	#endregion
}
