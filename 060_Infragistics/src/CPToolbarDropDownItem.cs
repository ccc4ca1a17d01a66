#if __UWP__
using Windows.Foundation;
#else
using System.Windows;
#endif

namespace Infragistics
{
    public class CPToolbarDropDownItem : CPToolbarBaseItem
    {
        private string _regId;
        private CPList _dropDownItems;
        private bool _showSelectedText;
        private bool _ignore;

        private string _popupId;

        public CPToolbarDropDownItem(string contextId,  string key, CPList dropDownItems, bool showSelectedText, string selectedItem, PathIcon icon, string title, string tooltip) : 
            base(contextId, key, icon, title, tooltip)
        {
            _showSelectedText = showSelectedText;
            _dropDownItems = dropDownItems;
            this.PopupPosition = CPPopupPosition.Below;

            var listener = new StringObjectBlock((s,o) => ItemSelctionStateChanged(s, (CPToolbarStateItem)o));

            _regId = NativeStringUtility.GenerateUID();
            for (var i = 0; i < _dropDownItems.Count; i++)
            {
                var item = (CPToolbarStateItem)_dropDownItems[i];
                item.RegisterItemStateChangedListener(_regId, listener);
            }

            SelectItem(selectedItem);
        }

        public CPPopupPosition PopupPosition { get; set; }
        public bool ShowDropDownArrow { get; set; }

        private void ItemSelctionStateChanged(string key, CPToolbarStateItem item)
        {
            if (!_ignore && item.IsSelected)
            {
                SelectItem(key);
            }
        }

        public override void AddPopupListItems(CPList items, CPViewBase relView)
        {
            items.Add(InitializePopupListItem(
                new CPPopupListDrillItem(
                    ContextId, 
                    Title, Icon, Title, 
                    null, 
                    o => {
                        ShowChildList((CPViewBase)o);
                        return false;
                    }
                )));
        }

        public void SelectItem(string key)
        {
            _ignore = true;
            for (var i = 0; i < _dropDownItems.Count; i++)
            {
                var item = (CPToolbarStateItem)_dropDownItems[i];
                item.IsSelected = CPStringUtility.AreStringsEqual(item.Key, key);
            }
            base.NotifyItemStateChanged();
            _ignore = false;
        }

        protected CPToolbarBaseItem ResolveSelectedItem()
        {
            for (var i = 0; i < _dropDownItems.Count; i++)
            {
                var item = (CPToolbarStateItem)_dropDownItems[i];
                if (item.IsSelected)
                {
                    return item;
                }
            }

            return null;
        }

        private void ShowChildList(CPViewBase view)
        {
            var items = new CPList();

            for (var i = 0; i < _dropDownItems.Count; i++)
            {
                var item = (CPToolbarBaseItem)_dropDownItems[i];
                if (!item.IsHidden)
                {
                    item.AddPopupListItems(items, view);
                }
            }

            _popupId = CPPopupManager.ShowList(view, view, items, PopupPosition, null, delegate { _popupId = null; });
        }

        public override CPViewBase CreateView(string sizingGuide)
        {
            var view = new CPIconLabelButton(ContextId, sizingGuide, CPIconButtonStyle.Standard, ShowDropDownArrow);
            view.SetIcon(Icon);
            UpdateStateOfView(view);
            view.SetTooltip(Tooltip);
            view.AddSelfReferenceClickHandler(o=> ShowChildList((CPViewBase)o));
	        InitializeView(view);
			if (this.Title != null)
			{
				UIUtility.SetAccessibilityName(view, "button_", this.Title);
			}
			return view;
        }

        public override void UpdateStateOfView(CPViewBase view)
        {
			var button = (CPIconLabelButton)view;
            if (_showSelectedText)
            {
                var item = ResolveSelectedItem();
                if (item != null)
                {
                    button.SetText(item.Title);
                    button.SetIcon(null);
                }
                else
                {
                    button.SetText("");
                    button.SetIcon(Icon);
                }
            }

            InitializeView(button);
        }

        public override void Unload()
        {
            base.Unload();

            for (var i = 0; i < _dropDownItems.Count; i++)
            {
                ((CPToolbarBaseItem)_dropDownItems[i]).Unload();
            }

            if (!CPStringUtility.IsNullOrEmpty(_popupId))
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
            }
        }
    }
}
