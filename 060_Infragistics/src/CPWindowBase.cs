/*
 * Base window that carries a window state, activation callbacks and a theme for its context.
 * Setting WindowInfoState runs WindowStateSet, which copies a stored title onto the window, and
 * SetTitle writes titles back into the state. IsMatch compares window type and unique id so that a
 * manager can find an already open window. Most lifecycle methods are empty hooks for subclasses.
 */
using Core.NetStandard;
using System.Windows;

namespace Infragistics
{
    /// <summary>
    /// This is a Calling Plan Base UIWindow.  This should have code shared amongst all Calling Plan windows.
    /// </summary>
    public class CPWindowBase : UIWindow
    {
        CPWindowState _state;
        ExecutionBlock _activatedCallback;
        ExecutionBlock _deactivatedCallback;

        public CPWindowState WindowInfoState
        {
            get
            {
                return _state;
            }
            set
            {
                _state = value;

                // Assigning null only detaches the state; the title hook runs only for a non-null
                // state.
                if (_state != null)
                {
                    WindowStateSet();
                }
            }
        }

        public void RegisterActivateEvents(ExecutionBlock activated, ExecutionBlock deactivated)
        {
            _activatedCallback = activated;
            _deactivatedCallback = deactivated;
        }

        /// <summary>
        /// Subclasses call these on activation and deactivation; a callback that was never
        /// registered is skipped.
        /// </summary>
        protected void WindowActivated()
        {
            if (_activatedCallback != null)
            {
                _activatedCallback();
            }
        }

        protected void WindowDeactivated()
        {
            if (_deactivatedCallback != null)
            {
                _deactivatedCallback();
            }
        }

        public string WindowType
        {
            get
            {
                if (WindowInfoState != null)
                {
                    return WindowInfoState.WindowType;
                }

                return null;
            }
        }

        protected virtual void WindowStateSet()
        {
            if (_state.Title != null)
            {
                SetTitle(_state.Title);
            }
        }


        /// <summary>
        /// The base returns null, so CurrentTheme resolves the theme for a null context unless a
        /// subclass overrides this.
        /// </summary>
        public virtual string ContextId
        {
            get
            {
                /* return unique id for multistance windows */
                return null;
            }
        }

        public CPTheme CurrentTheme
        {
            get
            {
                return ThemeManager.Theme(ContextId);
            }
        }

        /// <summary>
        /// A window with no state never matches; otherwise both type and unique id must be equal.
        /// </summary>
        public bool IsMatch(CPWindowState infoState)
        {
            if (WindowInfoState == null)
            {
                return false;
            }

            return IsMatch(infoState.WindowType, infoState.UniqueId);
        }

        public bool IsMatch(string windowType, string uniqueId)
        {
            return CPStringUtility.AreStringsEqual(windowType, WindowInfoState.WindowType)
                && CPStringUtility.AreStringsEqual(uniqueId, WindowInfoState.UniqueId);
        }

        public virtual void CloseWindow()
        {
        }

        public virtual void GiveFocus()
        {
        }

        public virtual void Unload()
        {
            // this disconnect the state
            _state = null;
        }

        public virtual void MaximizeWindow()
        {
        }

        public virtual void MinimizeWindow()
        {
        }

        public virtual void SetupTitleBarView(CPViewBase titleBar)
        {
        }

        /// <summary>
        /// Only the stored state is updated here, so with no state the title is dropped.
        /// </summary>
        public virtual void SetTitle(string title)
        {
            if (_state != null)
            {
                _state.Title = title;
            }
        }

        public virtual void CleanupAndUnload()
        {
        }
    }
}
