#if __UWP__
using Windows.UI.Xaml.Media;
#else
using System.Windows.Media;
#endif

namespace Infragistics
{
    public abstract class CPToolbarBaseItem
    {
        public System.Single PopupFontSize;
        public FontFamily PopupFont;
        private CPDictionary _registeredListeners;

        private PathIcon _icon;
		private int _iconColor;

        private string _title;
        private string _tooltip;

		private string _contextId;
		private string _key;

        private bool _isDisabled;
        private bool _isHidden;
        
        public CPToolbarBaseItem(string contextId, string key, PathIcon icon, string title, string tooltip)
        {
			_contextId = contextId;
			_key = key;
            _icon = icon;
            _title = title;
            _tooltip = tooltip;
        }

		public string ContextId
		{
			get
			{
				return _contextId;
			}
		}

		public CPTheme CurrentTheme
		{
			get
			{
				return ThemeManager.Theme(_contextId);
			}
		}

	    public string Key
        {
            get
            {
                return _key;
            }
        }

        public PathIcon Icon
        { 
            get
            {
                return _icon;
            }
        }

		public int IconColor
		{
			get
			{
				return _iconColor;
			}

			set
			{
				if (value != _iconColor)
				{
					_iconColor = value;
					NotifyItemStateChanged();
				}	
			}
		}

        public string Title
        { 
            get
            {
                return _title;
            }
        }

        public string Tooltip
        { 
            get
            {
                return _tooltip;
            }
        }

        public bool IsDisabled
        { 
            get
            {
                return _isDisabled;
            }

            set
            {
                if (value != _isDisabled)
                {
                    _isDisabled = value;
                    NotifyItemStateChanged();
                }                
            }
        }

        public bool IsHidden
        { 
            get
            {
                return _isHidden;
            }

            set
            {
                if (value != _isHidden)
                {
                    _isHidden = value;
                    NotifyItemStateChanged();
                }
            }
        }
        
        public void RegisterItemStateChangedListener(string key, StringObjectBlock itemStateChanged)
        {
            if (_registeredListeners == null)
            {
				_registeredListeners = new CPDictionary();
            }

            _registeredListeners[key] = itemStateChanged;
        }

        protected void NotifyItemStateChanged()
        {
            if (_registeredListeners != null)
            {
                var keys = NativeDictionaryUtility.GetKeys(_registeredListeners);
                for (var i = 0; i < keys.Count; i++)
                {
                    var key = (string)keys[i];
                    ((StringObjectBlock)_registeredListeners[key]).Invoke(Key, this);
                }
            }
        }

        public void UnregisterListener(string key)
        {
            if (NativeDictionaryUtility.ContainsKey(_registeredListeners, key))
            {
                NativeDictionaryUtility.RemoveValue(_registeredListeners, key);
            }
        }

        public virtual CPList SubItems
        {
            get
            {
                return null;
            }
        }

#region Helpers

        protected CPPopupListItem InitializePopupListItem(CPPopupListItem item)
        {
		    if (item != null)
		    {
				if (PopupFont != null)
				{
					item.Font = PopupFont;
				}
			    if (PopupFontSize > 0)
                {
				    item.FontSize = PopupFontSize;
			    }

			    item.IsDisabled = IsDisabled;

				if (IconColor != 0)
				{
					item.TextColorMatchesIcon = false;
					item.IconColor = IconColor;
				}
			}

			return item;
        }

		protected void InitializeView(CPInteractionView view)
		{
			if (view is CPIconButton)
			{
				var button = (CPIconButton)view;
				if (IconColor == 0)
				{
					button.SetIconColor(button.GetColor());
				}
				else
				{
					button.SetIconColor(ColorUtility.ConvertToNative(IconColor));
				}
			}

            if (IsDisabled)
			{
				view.Disable();
			}
			else
			{
				view.Enable();
			}
		}

		public abstract CPViewBase CreateView(string sizingGuide);
		public abstract void AddPopupListItems(CPList items, CPViewBase relView);
		public abstract void UpdateStateOfView(CPViewBase view);

        public virtual void Unload()
        {
            if (_registeredListeners != null)
            {
                _registeredListeners.Clear();
            }
        }
#endregion Helpers
	}
}
