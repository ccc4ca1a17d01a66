/*
 * Routes key presses in one context to a stack of focus-manager layers, where the most recently
 * registered layer is the active one. ProcessKeyDown turns a WPF key event into a CPKeyCombo and
 * passes it to NotifyKeyPressed. NotifyKeyPressed asks the top layer for its supported commands
 * and runs the first match. Layers are pushed with RegisterNewListenerLayer and removed with
 * either UnregisterListenerLayer overload. Lookups by id, section or paging container scan from
 * the top layer down and return the first hit.
 */
using System;
using System.Windows.Input;

namespace Infragistics
{
    public class CPKeyboardEventManager : IContextualManager
    {
        public const String ContextManagerKey = "CPKeyboardEventManager";
        /// <summary>
        /// Each element is a CPFocusManager, and the last element is the current layer. The list
        /// stays null until the first layer is registered and again after ContextReset.
        /// </summary>
        public CPList _listenerLayerStack;
        string _contextId;

        public CPKeyboardEventManager(string contextId)
        {
            this._contextId = contextId;
        }

        public string ContextId
        {
            get
            {
                return this._contextId;
            }
        }

        /// <summary>
        /// Looks up the instance registered under ContextManagerKey for the given context through
        /// CPContextManager and casts it.
        /// </summary>
        public static CPKeyboardEventManager Manager(string contextId)
        {
            return (CPKeyboardEventManager)CPContextManager.ResolveManager(contextId, ContextManagerKey);

        }
       
        public Boolean KeyboardNavigationEnabled;

        /// <summary>
        /// When true, NotifyKeyPressed still records activity but runs no command and reports the
        /// key as unhandled.
        /// </summary>
        public Boolean IgnoreKeyPresses;

        public bool UnregisterPagingContainer(String pagingId)
        {
            if (_listenerLayerStack != null)
            {
                // Scans from the top layer down and stops at the first focus manager that reports
                // the container removed, so at most one layer is affected.
                for (int i = _listenerLayerStack.Count - 1; i >= 0; i--)
                {
                    CPFocusManager focusManager = (CPFocusManager)_listenerLayerStack[i];
                    if (focusManager.UnregisterPagingContainer(pagingId))
                    {
                        return true;
                    }
                }
            }

            return false;
        }

        public Boolean NotifyKeyPressed(CPKeyCombo combo)
        {
            // Activity is recorded before any check, so ignored presses and presses with no layers
            // count too.
            UIUtility.Utility(ContextId).TrackActivity();
            if (!IgnoreKeyPresses && _listenerLayerStack != null)
            {
                CPFocusManager focusManager = GetCurrentFocusManager();
                if (focusManager != null)
                {

                    // The current focus manager builds the supported list, given the text-view
                    // commands found across layers. The first command with a matching combo runs,
                    // and the rest are not checked.
                    CPList supportedKeyCombos = focusManager.GetCurrentListOfSupportedKeyCombos(this.GetTextViewCommandsFromNonCurrentFocusManager());
                    for (int i = 0; i < supportedKeyCombos.Count; i++)
                    {
                        CPKeyCommand command = (CPKeyCommand)supportedKeyCombos[i];

                        for (int j = 0; j < command.Combos.Count; j++)
                        {
                            if (((CPKeyCombo)command.Combos[j]).EqualsKeyCombo(combo))
                            {
                                // The delegate receives the combo as built from the key event,
                                // with Description null.
                                command.Action(combo);
                                return true;
                            }
                        }
                    }

                    return false;
                }
            }

            return false;
        }

        public CPFocusManager RegisterNewListenerLayer()
        {
            // The stack is created lazily on first registration.
            if (_listenerLayerStack == null)
            {
                _listenerLayerStack = new CPList();
            }

            CPFocusManager focusManager = new CPFocusManager(_contextId);
            _listenerLayerStack.Add(focusManager);
            return focusManager;
        }

        public CPFocusManager GetCurrentFocusManager()
        {
            if (_listenerLayerStack != null && _listenerLayerStack.Count > 0)
            {
                return (CPFocusManager)_listenerLayerStack[_listenerLayerStack.Count - 1];
            }

            return null;
        }

        public CPList GetTextViewCommandsFromNonCurrentFocusManager()
        {
            if (_listenerLayerStack != null)
            {

                int focusManagerIndex = _listenerLayerStack.Count - 1;

                for (int i = focusManagerIndex; i >= 0; i--)
                {
                    // Only the top layer is passed true. The first layer, from the top down, that
                    // returns a non-null list supplies the commands, and null means no layer had
                    // any.
                    CPList commands = ((CPFocusManager)_listenerLayerStack[i]).GetFocusedTextViewCommands(i == focusManagerIndex);

                    if (commands != null)
                        return commands;
                }

            }
            return null;
        }

        public void UnregisterListenerLayer()
        {
            if (_listenerLayerStack != null && _listenerLayerStack.Count > 0)
            {
                // Removes the top layer without calling Unload on it, unlike the overload below.
                _listenerLayerStack.RemoveAt(_listenerLayerStack.Count - 1);
            }
        }

        public void UnregisterListenerLayer(CPFocusManager focusManager)
        {
            if (_listenerLayerStack != null && _listenerLayerStack.Count > 0 && focusManager != null)
            {
                // Removes the given layer wherever it sits in the stack, not only at the top, and
                // then unloads it.
                _listenerLayerStack.Remove(focusManager);
                focusManager.Unload();
                focusManager = null;
            }
        }

        public void ContextReset()
        {
            // Drops every layer by discarding the list; the layers are not unloaded.
            _listenerLayerStack = null;
        }

        public void ContextRemoved()
        {
          
        }

        public CPFocusManager GetFocusManagerWithId(string identifier)
        {
            if (_listenerLayerStack != null)
            {
                for (int i = _listenerLayerStack.Count - 1; i >= 0; i--)
                {
                    CPFocusManager focusManager = (CPFocusManager)_listenerLayerStack[i];
                    if (CPStringUtility.AreStringsEqual(focusManager.Identifier, identifier))
                    {
                        return focusManager;
                    }
                }
            }

            return null;
        }

        public CPFocusManager GetFocusManagerWithSectionId(string sectionId)
        {
            if (_listenerLayerStack != null)
            {
                for (int i = _listenerLayerStack.Count - 1; i >= 0; i--)
                {
                    CPFocusManager focusManager = (CPFocusManager)_listenerLayerStack[i];
                    if (focusManager.GetSectionById(sectionId) != null)
                    {
                        return focusManager;
                    }
                }
            }
            return null;
        }

        public void ProcessKeyDown(KeyEventArgs e)
        {
            // WPF reports Key.System for keys pressed with Alt and puts the real key in SystemKey.
            // For Alt+S the combo therefore gets Key.S rather than Key.System.
            CPKeyCombo combo = new CPKeyCombo(e.Key == Key.System ? e.SystemKey : e.Key);
            // Modifiers are read from the live keyboard state rather than from the event, and
            // either the left or the right key counts.
            combo.IsCtrlDown = Keyboard.IsKeyDown(Key.LeftCtrl) || Keyboard.IsKeyDown(Key.RightCtrl);
            combo.IsShiftDown = Keyboard.IsKeyDown(Key.LeftShift) || Keyboard.IsKeyDown(Key.RightShift);
            combo.IsAltDown = Keyboard.IsKeyDown(Key.LeftAlt) || Keyboard.IsKeyDown(Key.RightAlt);

            if (NotifyKeyPressed(combo))
            {
                // The event is marked handled only when a command ran, so unmatched keys keep
                // routing through WPF.
                e.Handled = true;
            }
        }
    }
}
