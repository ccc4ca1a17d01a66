/*
 * Keeps one static table of open windows keyed by context id, plus a per-context manager that
 * passes window activation on to registered callbacks. RegisterWindow stores a window and wires
 * its activation events; UnregisterWindow removes it, unloads its state and drops its context.
 * OpenWindow focuses an open window that matches the type and unique id, or else asks the optional
 * load-content delegate for permission and opens a native window. IsMainWindow treats a window of
 * the main type, the only open window, or any context before the first window registers as main.
 */
using Core.NetStandard;

namespace Infragistics
{
    /// <summary>
    /// This class manages the windows in a context. 
    /// </summary>
    public class CPWindowManager
    {
        #region WindowsStuff
        /// <summary>
        /// Shared across all contexts; null until the first window registers.
        /// </summary>
        static CPDictionary _windows;
        #endregion WindowsStuff

        public const string ContextManagerKey = "CPWindowManager";

        ExecutionBlock _windowActivatedCallback;
        ExecutionBlock _windowDeactivatedCallback;

        string _contextId;

        public static string MainWindowType = "main";

        /// <summary>
        /// Creates and registers the manager for a context on the first request, so later calls
        /// return the same instance.
        /// </summary>
        public static CPWindowManager Manager(string contextId)
        {
            CPWindowManager manager = (CPWindowManager)CPContextManager.CheckForManager(contextId, ContextManagerKey);

            if (manager == null)
            {
                manager = (CPWindowManager)CPContextManager.RegisterManagerForContext(contextId, ContextManagerKey, new CPWindowManager(contextId));
            }
            return manager;
        }

        private CPWindowManager(string contextId)
        {
            _contextId = contextId;
        }

        public void RegisterActivateEvents(ExecutionBlock activated, ExecutionBlock deactivated)
        {
            _windowActivatedCallback = activated;
            _windowDeactivatedCallback = deactivated;
        }

        // resignActive and becomeActive is is called when the window is deactivated or activated respectively
        void HookUpWindow(CPWindowBase window)
        {
            // Each window's activation callbacks route through this context's manager to whatever
            // callbacks are registered on it.
            window.RegisterActivateEvents(()=>{
                HandleWindowActivated();
            }, ()=>{
                HandleWindowDeactivated();
            });
        }

        void HandleWindowActivated()
        {
            if (_windowActivatedCallback != null)
            {
                _windowActivatedCallback();
            }
        }

        void HandleWindowDeactivated()
        {
            if (_windowDeactivatedCallback != null)
            {
                _windowDeactivatedCallback();
            }
        }

        public static void RegisterWindow(CPWindowBase window, bool isMainAppWindow)
        {
            // A main window gets a state whose type and unique id both equal the main type.
            if (isMainAppWindow)
            {
                window.WindowInfoState = new CPWindowState(MainWindowType, MainWindowType, null, window.ContextId);
            }

            if (CPWindowManager._windows == null)
            {
                CPWindowManager._windows = new CPDictionary();
            }

            CPWindowManager.Manager(window.ContextId).HookUpWindow(window);

            // A second window with the same context id replaces the first in the table.
            CPWindowManager._windows[window.ContextId] = window;
        }

        public static void UnregisterWindow(CPWindowBase window)
        {
            string contextKey = window.ContextId;
            if (CPWindowManager._windows != null && CPWindowManager._windows.ContainsKey(contextKey))
            {
                CPWindowManager._windows.RemoveValue(contextKey);
            }
            // Unload detaches the state before the context itself is unregistered.
            window.Unload();
            CPContextManager.UnregisterContext(contextKey);
        }

        public static void CloseWindow(string contextId)
        {
            CPWindowBase window = GetWindowForContext(contextId);

            if (window != null)
            {
                window.CloseWindow();
            }
        }

        public static void CloseAllNonMainWindows()
        {
            // Covers every context known to the context manager; a context with no window is
            // passed over, because CloseWindow does nothing when it finds no window.
            CPList contexts = CPContextManager.GetAllContextIds();

            for (int i = 0; i < contexts.Count; i++)
            {
                string contextId = (string)contexts[i];
                if (IsMainWindow(contextId) == false)
                {
                    CloseWindow(contextId);
                }
            }
        }

        // this returns whether the window exists
        public static bool GiveFocusToWindow(string contextId)
        {
            CPWindowBase window = GetWindowForContext(contextId);

            if (window != null)
            {
                window.GiveFocus();
                return true;
            }

            return false;
        }

        public static CPWindowBase GetWindowForContext(string contextId)
        {
            if (CPWindowManager._windows != null && CPWindowManager._windows.ContainsKey(contextId))
            {
                return (CPWindowBase)CPWindowManager._windows[contextId];
            }

            return null;
        }

        public static bool IsMainWindow(string contextId)
        {
            CPWindowBase window = GetWindowForContext(contextId);

            // make sure we have an app window open
            if (window != null)
            {
                // make sure we are a main window type or the only window open.
                if (CPStringUtility.AreStringsEqual(window.WindowType, MainWindowType) || CPWindowManager._windows.Count==1)
                {
                    return true;
                }
            }
            else if (CPWindowManager._windows == null) // no windows opened yet
            {
                return true;
            }

            // Once the table exists, a context with no registered window is not main.
            return false;
        }

        public static void OpenWindow(CPWindowState state)
        {
            // An open window with a matching type and unique id is focused rather than opened a
            // second time.
            CPWindowBase win = CheckForWindow(state.WindowType, state.UniqueId);

            if (win != null)
            {
                win.GiveFocus();
            }
            else
            {
                // Without a registered delegate every open request goes ahead; with one, a false
                // answer cancels it.
                if (CPWindowManager._callback != null)
                {
                    if (CPWindowManager._callback.CanOpenWindow(state) == false)
                    {
                        return;
                    }
                }

                NativeWindowUtility.OpenWindow(state);
            }
        }

        public static CPWindowBase CheckForWindow(string windowType, string uniqueId)
        {
            // Linear scan that returns the first matching window found, or null.
            if (_windows != null)
            {
                CPList keys = CPWindowManager._windows.GetKeys();

                for (int i = 0; i < keys.Count; i++)
                {
                    CPWindowBase window = (CPWindowBase)CPWindowManager._windows[(string)keys[i]];

                    if (window.IsMatch(windowType, uniqueId))
                    {
                        return window;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// One delegate serves all contexts, and a later registration replaces the earlier one.
        /// </summary>
        static CPLoadWindowContentDelegate _callback;

        public static void RegisterLoadWindowContent(CPLoadWindowContentDelegate callback)
        {
            _callback = callback;
        }

        public static CPNavigationViewController LoadWindowContent(CPWindowState state)
        {
            if (_callback != null)
            {
                return _callback.LoadWindowContent(state);
            }

            return null;
        }

        /// <summary>
        /// With a reference context only that user's contexts are searched, otherwise all contexts,
        /// and the first that counts as main is returned, or null. Example: before any window
        /// registers, the first listed context is returned, since IsMainWindow is true while the
        /// table is null.
        /// </summary>
        public static string GetMainWindowContextId(string refContextIdForUser)
        {
            string userId = null;

            if (refContextIdForUser != null)
            {
                userId = CPContextManager.ResolveUserId(refContextIdForUser);
            }

            CPList idsForUser = null;

            if (userId != null)
            {
                idsForUser = CPContextManager.GetAllContextIdsForUser(userId);
            }
            else 
            { 
                idsForUser = CPContextManager.GetAllContextIds();
            }

            for (int i=0;i<idsForUser.Count;i++)
            {
                string contextId = (string)idsForUser[i];
                if (IsMainWindow(contextId))
                {
                    return contextId;
                }
            }

            return null;
        }

        public static void UpdateTitle(string contextId, string title)
        {
            CPWindowBase window = GetWindowForContext(contextId);

            if (window != null)
            {
                window.SetTitle(title);
            }
        }
    }
}
