/*
 * Tracks per-context listeners for app closing and shows a confirm dialog before closing.
 * Listeners register under one shared item key. ShouldAskToClose polls them from last to first
 * and, if any asks, opens a popup whose texts come from the main-window or the other-window string
 * set. Confirming minimizes the main window, while any other window notifies every listener,
 * resets this manager and closes. The string sets must be registered before the dialog is shown,
 * or the popup is given null texts.
 */
using Core.NetStandard;

namespace Infragistics
{
    public class CPWindowClosingManager : IContextualManager
    {
        /// <summary>
        /// All close listeners share this one item key in the keyed registration manager.
        /// </summary>
        static string ClosedAppItemId = "closed";

        public const string ContextManagerKey = "CPWindowClosingManager";
        string _contextId;

        CPKeyedRegistrationManager _appRegistrations;

        public static CPWindowClosingManager Manager(string contextId)
        {
            return (CPWindowClosingManager)CPContextManager.ResolveManager(contextId, ContextManagerKey);
        }

        public string ContextId { get { return _contextId; } }

        public CPWindowClosingManager(string contextId)
        {
            _contextId = contextId;
            _appRegistrations = new CPKeyedRegistrationManager();
        }

        public void ContextReset()
        {
            _appRegistrations.Reset();
        }

        public void ContextRemoved()
        {
        }

        public static string RegisterCloseAppListener(string contextId, CPWindowClosingDelegate callback)
        {
            // Each listener gets a new key, which the caller needs in order to unregister.
            string key = NativeStringUtility.GenerateUID();
            Manager(contextId)._appRegistrations.Register(key, ClosedAppItemId, callback);

            return key;
        }

        public static void UnregisterClosingAppListener(string contextId, string key)
        {
            Manager(contextId)._appRegistrations.Unregister(key, ClosedAppItemId);
        }

        private static void NotifyApplicationClosing(string contextId)
        {
            CPList registered = Manager(contextId)._appRegistrations.GetCallbackObjectsToNotify(ClosedAppItemId);

            // Walks the list backwards, so the last entry is notified first.
            for (int i=registered.Count-1;i>=0;i--)
            {
                ((CPWindowClosingDelegate)registered[i]).ApplicationIsClosing();
            }
        }

        [DontObfuscate]
        public static bool ShouldAskToClose(CPViewBase relView)
        {
            // The first listener, counting from the end, that asks stops the loop and shows the
            // dialog, and the method returns true; false means no listener asked.
            CPList registered = Manager(relView.ContextId)._appRegistrations.GetCallbackObjectsToNotify(ClosedAppItemId);

            for (int i = registered.Count - 1; i >= 0; i--)
            {
                if (((CPWindowClosingDelegate)registered[i]).ShouldApplicationAskToClose() == true)
                {
                    Manager(relView.ContextId).ShowAskToCloseDialog(relView);
                    return true;
                }
            }

            return false;
        }

        string _title;
        string _question;
        string _cancelText;

        string _otherWindowTitle;
        string _otherWindowQuestion;
        string _otherWindowCancelText;

        public void RegisterMainWindowStrings(string title, string question, string cancelText)
        {
            _title = title;
            _question = question;
            _cancelText = cancelText;
        }

        public void RegisterOtherWindowStrings(string title, string question, string cancelText)
        {
            _otherWindowTitle = title;
            _otherWindowQuestion = question;
            _otherWindowCancelText = cancelText;
        }

        private void ShowAskToCloseDialog(CPViewBase relView)
        {
            string title = _title;
            string question = _question;
            string cancelText = _cancelText;

            // A context that is not the main window uses the other-window strings.
            if (CPWindowManager.IsMainWindow(relView.ContextId) == false)
            {
                title = _otherWindowTitle;
                question = _otherWindowQuestion;
                cancelText = _otherWindowCancelText;
            }

            CPPopupMessageBoxManager popup = new CPPopupMessageBoxManager(
                    this.ContextId,
                    title,
                    null,
                    question,
                    null,
                    cancelText,
                    ThemeManager.Theme(ContextId).AccentColor.Native,
                    true,
                    false,
                    null,
                    null,
                    (o)=>{
                        // Confirming closes the application; the cancel callback does nothing.
                        CloseApplication();
                    },
                    (o)=>{
                        // do nothing... this is the cancel case
                    });

            popup.ShouldAnimateOnClosing = false;

            CPPopupManager.ShowPopup(relView, popup);
        }

        private void CloseApplication()
        {
            CPWindowBase window = CPWindowManager.GetWindowForContext(this.ContextId);

            if (window != null)
            {
                // The main window is only minimized, not closed; any other window notifies the
                // listeners and resets the registrations before it closes, so no listener is left
                // registered for a closed window.
                if (CPWindowManager.IsMainWindow(this.ContextId)==true)
                {
                    window.MinimizeWindow();
                }
                else
                {
                    CPWindowClosingManager.NotifyApplicationClosing(this.ContextId);
                    this.ContextReset();
                    window.CloseWindow();
                }
            }
        }
    }
}
