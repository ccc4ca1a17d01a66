/*
 * Grid cell that owns an optional search bar created on demand. EnableSearch builds the bar the
 * first time it is switched on and afterwards only shows or hides it. Each change of search text
 * goes to the block passed to the constructor. Unload unregisters the search text box that
 * EnableSearch registered with the text view manager.
 */
using Infragistics.ReportPlus.Locales;

namespace Infragistics
{
	public class RPMetadataSearchCell : CPGridViewCellBase
	{
		protected CPSearchBar _searchBar;
		private ObjectBlock _searchChangedBlock;

		private bool _enableSearch;

		public RPMetadataSearchCell(string contextId, ObjectBlock searchChangedBlock)
			: base(contextId, "MetadataSearchCell")
		{
			this._searchChangedBlock = searchChangedBlock;
		}

		public bool IsSearching()
		{
			// True only when the bar exists and its text is not null or empty; a hidden bar that
			// still holds text also counts.
			return this._searchBar != null && !CPStringUtility.IsNullOrEmpty(this._searchBar.SearchTextbox.GetText());
		}

		/// <summary>
		/// Lets subclasses reach the same search callback that was handed to the search bar.
		/// </summary>
		protected ObjectBlock SearchBlock { get { return this._searchChangedBlock; } }

		public bool EnableSearch
		{
			get
			{
				return this._enableSearch;
			}
			// Setting false before any bar exists does nothing. Once created, the bar is reused
			// rather than rebuilt.
			set
			{
				this._enableSearch = value;
				if (this._enableSearch && this._searchBar != null)
				{
					this._searchBar.IsHidden = false;
				}
				else if (this._enableSearch && this._searchBar == null) 
				{
					this._searchBar = new CPSearchBar (this.ContextId, EMIcons.Icons ().GetSearchIcon (), EMIcons.Icons ().GetCloseIcon (), this._searchChangedBlock);
					this._searchBar.HasBottomSeparator = false;
					this._searchBar.SearchTextbox.SetHintText (EMLocalizationKeys.SearchEllipsis.Localize ());
					CPTextViewManager.Register (this._searchBar.SearchTextbox, "metadataSearch");
					this.AddSubview (this._searchBar);
				}
				else if (!this._enableSearch && this._searchBar != null)
				{
					this._searchBar.IsHidden = true;
				}
			}
		}

		public override void Unload()
		{
			base.Unload();

			if (this._searchBar != null)
			{
				CPTextViewManager.UnregisterTextView(this._searchBar.SearchTextbox);
			}
		}
	}
}
