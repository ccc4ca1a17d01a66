#if __UWP__
using Windows.Foundation;
#else
using System.Windows;
#endif

namespace Infragistics
{
    public class CPToolbarStateItem : CPToolbarBaseItem
    {
        private ObjectBlock _action;

        private bool _selected;
        private bool _autoCheck = true;
        
        public CPToolbarStateItem(string contextId, string key, PathIcon icon, string title, string tooltip, ObjectBlock action) : 
            base(contextId, key, icon, title, tooltip)
        {
            SelectionMode = CPPopupListItemSelectionMode.Border;
            _action = action;
        }

        public bool IsSelected
        { 
            get
            {
                return _selected;
            }

            set
            {
                _selected = value;
                NotifyItemStateChanged();
            }
        }

        public bool AutoCheck
        { 
            get
            {
                return _autoCheck;
            }

            set
            {
                _autoCheck = value;
            }
        }

        public CPPopupListItemSelectionMode SelectionMode { get; set; }

        public override void AddPopupListItems(CPList items, CPViewBase relView)
        {
            var item = new CPPopupListItem(ContextId, Icon, 0, Title, IsSelected, SelectionMode, null, 
                                  o => { ButtonClicked((CPViewBase)o); return true; });
	        item.AlwaysShowRadialSelectionIndicator = SelectionMode == CPPopupListItemSelectionMode.Radial;
        	items.Add(InitializePopupListItem(item));
        }

        public override CPViewBase CreateView(string sizingGuide)
        {
            var view = new CPIconButton(ContextId, sizingGuide, CPIconButtonStyle.Standard);
	        view.SelectedState = IsSelected;
            view.SetIcon(Icon);
            view.SetTooltip(Tooltip);
            view.AddSelfReferenceClickHandler(o => ButtonClicked((CPViewBase)o));
	        InitializeView(view);
			if (this.Title != null)
			{
				UIUtility.SetAccessibilityName(view, "button_", this.Title);
			}
            return view;
        }

        private void ButtonClicked(CPViewBase view)
        {
            if (AutoCheck)
            {
                IsSelected = !IsSelected;
            }

            if (_action != null)
            {
                _action.Invoke(view);
            }
        }

		public override void UpdateStateOfView(CPViewBase view)
		{
			((CPIconButton)view).SelectedState = IsSelected;
			InitializeView((CPIconButton)view);
		}
    }
}
