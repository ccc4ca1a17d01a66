/*
 * Hosts a view controller's view in a borderless window, with a header row above it. The window
 * registers with CPWindowManager when it is built and unregisters, along with its theme listener,
 * after it closes. The constructor builds a two-row grid: an auto-height header filled by
 * SetupHeader and a content row holding the controller's view. WindowChrome then replaces the
 * standard frame with a resize edge and a caption area. Unload is passed on to the controller.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Shell;

namespace Infragistics
{
    public class CPWindow : CPCoreWindow
    {
        private string _windowId;
        private Grid _root;
        private Grid _content;
        private CPViewController _nav;
        private string _contextId;

        public CPWindow(CPViewController content)
        {
            Width = 1024;
            Height = 768;

            _nav = content;
            _contextId = content.ContextId;

            // Registration happens before any content is built.
            CPWindowManager.RegisterWindow(this, false);

            _root = new Grid();
            RowDefinition headerRow = new RowDefinition();
            // An auto height makes the header row take only as much height as SetupHeader's
            // content needs; the second row takes the rest.
            headerRow.Height = GridLength.Auto;
            _root.RowDefinitions.Add(headerRow);
            _root.RowDefinitions.Add(new RowDefinition());
            AddChild(_root);

            Grid header = new Grid();
            Grid.SetRow(header, 0);
            _root.Children.Add(header);

            _content = new Grid();
            Grid.SetRow(_content, 1);
            _root.Children.Add(_content);

            SetupHeader(header);
            _content.Children.Add(content.View);

            WindowChrome chrome = new WindowChrome();
            chrome.ResizeBorderThickness = new Thickness(6);
            // The caption area, where dragging moves the window, takes the header grid's height.
            chrome.CaptionHeight = header.Height;
            WindowChrome.SetWindowChrome(this, chrome);
            WindowStyle = WindowStyle.None;
        }

        protected override string WindowId
        {
            get
            {
                // The id is generated on first use and cached for the window's lifetime.
                if (_windowId == null)
                {
                    _windowId = CPStringUtility.GenerateUniquieID();
                }
                return _windowId;
            }
        }

        public override string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        protected override CPViewBase RootView
        {
            get
            {
                return _nav.View;
            }
        }

        public override void Unload()
        {
            base.Unload();
            if (_nav != null)
            {
                _nav.Unload();
            }
        }

        public override void CloseWindow()
        {
            base.CloseWindow();
            Close();
        }

        protected override void CleanupAfterClose()
        {
            base.CleanupAfterClose();
            // The listener is removed by context id and the cached window id.
            ThemeManager.UnregisterListener(ContextId, _windowId);
            CPWindowManager.UnregisterWindow(this);
        }
    }
}
