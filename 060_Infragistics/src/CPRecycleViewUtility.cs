/**
 @class CPRecycleViewUtility
 Helper class to manage recycling views in a collection or stack.
 */
namespace Infragistics
{
	public class CPRecycleViewUtility
	{
		/// <summary>
		/// The three maps must stay in step: each key in _currentlyUsedViews has a recycling id in
		/// _useRecyclingIdLookup, and a view is either in use or in _available, never both.
		/// </summary>
		private CPDictionary _currentlyUsedViews; // [viewId:view]
		private CPDictionary _useRecyclingIdLookup; // [viewId:recyleId]
		/// <summary>
		/// Each list is a stack; reuse takes from the end, and a list is removed once it would
		/// become empty, so no empty lists are stored.
		/// </summary>
		private CPDictionary _available;	// [recyclingId:[CPView]]
		private ViewForIdBlock _createNewViewBlock;
		private StringViewBlock _cleanUpViewBlock;
		private string _contextId;

		// MARK: - public API -

		/**
		@init
		@param {CPView.CreateBlock<string>} createNewView - Block that takes a recyclingId string and creates a new CPView that is either appropriate for the id or generic for svelt items
		@param {CPView.CreateBlock<string, CPView>} cleanUpView - Block that takes a recyclingId string and a view to clean up before reuse.
		*/
		public CPRecycleViewUtility(string contextId, ViewForIdBlock createNewViewBlock, StringViewBlock cleanUpViewBlock)
		{
			_cleanUpViewBlock = cleanUpViewBlock;
			_createNewViewBlock = createNewViewBlock;
			_contextId = contextId;

			_currentlyUsedViews = new CPDictionary();
			_useRecyclingIdLookup = new CPDictionary();
			_available = new CPDictionary();
		}

		public string ContextId
		{
			get
			{
				return _contextId;
			}
		}

		public CPList ResolveListOfVisibleItemIds()
		{
			return NativeDictionaryUtility.GetKeys(_currentlyUsedViews);
		}

		public CPViewBase ResolveViewById(string itemId)
		{
			if (NativeDictionaryUtility.ContainsKey(_currentlyUsedViews, itemId))
			{
				return (CPViewBase)_currentlyUsedViews[itemId];
			}
			return null;
		}

		/**
		@method getViewForItemId
		@param {string} itemId - The ID to return a view for
		@param {string} recyclingId - The ID used to identify how items can be recycled into each other. Default is null
		@returns {CPView}
		*/
        public CPViewBase GetViewForItemId(string itemId, string recyclingId, CPViewBase panel, CPViewBaseBlock setupViewBlock)
		{
			return GetViewForItemId(itemId, recyclingId, panel, _createNewViewBlock, setupViewBlock);
		}

		/**
		@method getViewForItemId
		@param {string} itemId - The ID to return a view for
		@param {string} recyclingId - The ID used to identify how items can be recycled into each other. Default is null
		@param {CPView.CreateBlock<string,CPView>} newViewBlock - Optional block to handle creating a new view if one is needed for the id and will override the initial declared createNewViewBlock for cases where you don't want to recreate a different class of view. Default is null
		@returns {CPView}
		*/
        public CPViewBase GetViewForItemId(string itemId, string recyclingId, CPViewBase panel, ViewForIdBlock newViewBlock, CPViewBaseBlock setupViewBlock)
		{
			// itemId could be dates or any string.
			// recyclingId is the dateType or whatever 

            // check if it's already getting used
            if (NativeDictionaryUtility.ContainsKey(_currentlyUsedViews, itemId))
            {
	            return (CPViewBase)_currentlyUsedViews[itemId];
            }

            // get or create a new view
            CPViewBase view = null;

            // check if there is something available
            if (NativeDictionaryUtility.ContainsKey(_available, recyclingId))
            {
                // get ref to the last item
                CPList recycledViews = (CPList)_available[recyclingId];
                int index = recycledViews.Count - 1;
                view = (CPViewBase)recycledViews[index];
                if (recycledViews.Count == 1)
                {
                    // last one
                    NativeDictionaryUtility.RemoveValue(_available, recyclingId);
                }
                else
                {
                    // remove last one
                    recycledViews.RemoveAt(index);
                }
            }
            else
            {
                // not available, then create a new one
                if (newViewBlock != null)
                {
	                view = newViewBlock(recyclingId);
                }
                if (view != null)
                {
	                panel.AddSubview(view);
                }
            }

            // now setup that view
            if (view != null)
            {
                // Recycled views are hidden, so every handed-out view is shown again before setup.
                view.IsHidden = false;
                
                if (setupViewBlock != null)
                {
	                setupViewBlock(view);
                }
				_currentlyUsedViews[itemId] = view;
				_useRecyclingIdLookup[itemId] = recyclingId;
            }

            return view;
		}

		/**
		@method recycleView
		@param {string} itemId
		*/
		public void RecycleView(string itemId)
		{
			CPViewBase view = (CPViewBase)_currentlyUsedViews[itemId];
			string recyclingId = (string)_useRecyclingIdLookup[itemId];

			// hide it then clean it up
			view.IsHidden = true;
			// The view is cleaned up before it becomes available for reuse.
			if (_cleanUpViewBlock != null)
			{
				_cleanUpViewBlock(recyclingId, view);
			}

			// remove itemId
			NativeDictionaryUtility.RemoveValue(_currentlyUsedViews, itemId);
			NativeDictionaryUtility.RemoveValue(_useRecyclingIdLookup, itemId);

			// and add to recycle
			if (!NativeDictionaryUtility.ContainsKey(_available, recyclingId))
			{
				_available[recyclingId] = new CPList();
			}
			((CPList)_available[recyclingId]).Add(view);
		}

		/**
		@method recycleAll
		*/
		public void RecycleAll()
		{
			// Keys are copied because RecycleView removes entries from the dictionary being
			// walked.
			CPList keys = ArrayUtility.CopyCPList(NativeDictionaryUtility.GetKeys(_currentlyUsedViews));

			for (int i = 0; i < keys.Count; i++)
			{
				RecycleView((string)keys[i]);
			}
		}

		/// <summary>
		/// Views are unloaded but stay in both maps, so reusing this utility after Unload hands
		/// back unloaded views.
		/// </summary>
		public void Unload()
		{
			// unload the views that are in view
			CPList keys = NativeDictionaryUtility.GetKeys(_currentlyUsedViews);
			for (int i = 0; i < keys.Count; i++)
			{
				((CPViewBase)_currentlyUsedViews[(string)keys[i]]).Unload();
			}
			keys = NativeDictionaryUtility.GetKeys(_available);
			for (int i = 0; i < keys.Count; i++)
			{
				CPList list = (CPList)_available[(string)keys[i]];
				for (int j = 0; j < list.Count; j++)
				{
					((CPViewBase)list[j]).Unload();
				}
			}
		}
	}
}
