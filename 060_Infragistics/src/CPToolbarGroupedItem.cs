#if __UWP__
using Windows.Foundation;
#else
using System.Windows;
#endif

namespace Infragistics
{
    public class CPToolbarGroupedItem : CPToolbarBaseItem
    {
        private bool _useOnePopupItem;
		private CPList _subItems;

		private string _popupId;

		public CPToolbarGroupedItem(string contextId, string key, bool useOnePopupItem, CPList subItems, PathIcon icon, string title, string tooltip) : 
            base(contextId, key, icon, title, tooltip)
        {
			_useOnePopupItem = useOnePopupItem;
			_subItems = subItems;
		}

		public override CPList SubItems
		{
			get
			{
				return _subItems;
			}
		}

		public override void AddPopupListItems(CPList items, CPViewBase relView)
		{
			if (_useOnePopupItem)
			{
				items.Add(InitializePopupListItem(new CPPopupListDrillItem(ContextId, Title, Icon, Title, null,
					o =>
					{
					    ShowChildList((CPViewBase)o);
						return false;
					}
				)));
			}
			else
			{
				for(var i = 0; i < _subItems.Count; i++)
				{
					var item = (CPToolbarBaseItem)_subItems[i];
					if (!item.IsHidden)
                    {
						item.AddPopupListItems(items, relView);
					}
				}
			}
		}

		private void ShowChildList(CPViewBase view)
		{
			var items = new CPList();

			for (var i = 0; i < _subItems.Count; i++)
			{
			    var item = (CPToolbarBaseItem)_subItems[i];
				if (!item.IsHidden)
                {
					item.AddPopupListItems(items, view);
				}
			}

			_popupId = CPPopupManager.ShowList(view, view, items, CPPopupPosition.Below, null, delegate { _popupId = null; });
		}

        public override CPViewBase CreateView(string sizingGuide)
        {
			return null;
        }

        public override void UpdateStateOfView(CPViewBase view)
        { }

		public override void Unload()
		{
			base.Unload();

			for (var i = 0; i < _subItems.Count; i++)
			{
				((CPToolbarBaseItem)_subItems[i]).Unload();
			}

			if (!CPStringUtility.IsNullOrEmpty(_popupId))
			{
				CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
			}
		}
    }
}
