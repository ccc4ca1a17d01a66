#if __UWP__
using Windows.Foundation;
#else
using System.Windows;
#endif

namespace Infragistics
{
    public class CPToolbarButtonItem : CPToolbarBaseItem
    {
        private ObjectBlock _action;
        private bool _isDropDown;
        private bool _supportsRapidClicks;
        
        public CPToolbarButtonItem(string contextId, string key, PathIcon icon, string title, string tooltip, bool isDropDown, ObjectBlock action) : 
            base(contextId, key, icon, title, tooltip)
        {
            _isDropDown = isDropDown;
            _action = action;
        }

        public override void AddPopupListItems(CPList items, CPViewBase relView)
        {
            if (_isDropDown)
            {
                items.Add(InitializePopupListItem(
                    new CPPopupListDrillItem(ContextId, Title, Icon, Title, null, o => { ButtonClicked((CPViewBase)o); return false; })));
            }
            else
            {
                items.Add(InitializePopupListItem(
                    new CPPopupListItem(ContextId, Icon, Title, null, o => { ButtonClicked((CPViewBase)o); return true; })));
            }
        }

		public bool SupportsRapidClicks
		{
			get
			{
				return _supportsRapidClicks;
			}

			set
			{
				if (value != _supportsRapidClicks)
				{
					_supportsRapidClicks = value;
					NotifyItemStateChanged();
				}
			}
		}

        public override CPViewBase CreateView(string sizingGuide)
        {
            var view = new CPIconButton(ContextId, sizingGuide, CPIconButtonStyle.Standard);
            view.SetIcon(Icon);
            view.SetTooltip(Tooltip);
			view.AddSelfReferenceClickHandler(o => ButtonClicked((CPViewBase)o));
			view.SupportsRapidClicks = this.SupportsRapidClicks;
			InitializeView(view);
			if (this.Title != null)
			{
				UIUtility.SetAccessibilityName(view, "button_", this.Title);
			}
            return view;
        }

        private void ButtonClicked(CPViewBase view)
        {
            if (_action != null)
            {
                _action.Invoke(view);
            }
        }

		public override void UpdateStateOfView(CPViewBase view)
        {
			var button = (CPIconButton)view;
			button.SupportsRapidClicks = this.SupportsRapidClicks;
            InitializeView(button);
        }
    }
}
