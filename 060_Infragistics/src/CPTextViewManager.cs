				using System;
using System.Collections.Generic;

namespace Infragistics
{
    /// <summary>
    /// The CPTextViewManager is used internally to allow <see cref="CPTextView"/>s to communicate with each other. 
    /// Context can be used to keep the CPTextViews independent.
    /// </summary>
    /// <remarks>
    /// Note: this class should not be normally be used directly.
    /// </remarks>
    public class CPTextViewManager
    {
        /// <summary>
        /// Maps a group id to a CPList of registration ids, in registration order; that order is
        /// the order focus advances in.
        /// </summary>
        private CPDictionary _groups;
        /// <summary>
        /// Maps a registration id to its text view; every id held in a group list must have an
        /// entry here.
        /// </summary>
        private CPDictionary _textViews;
        /// <summary>
        /// Registration id of the focused text view, or null; views that were never registered
        /// leave this null.
        /// </summary>
        private string _activeTextView;
        private string _contextId;

        /// <summary>
        /// The key used to save/resolve the registered manager for a given context
        /// </summary>
        public const string ContextManagerKey = "CPTextViewManager";

        /// <summary>
        /// Create a new manager for a given context
        /// </summary>
        /// <param name="contextId"></param>
        public CPTextViewManager(string contextId)
        {
            _contextId = contextId;
            _groups = new CPDictionary();
            _textViews = new CPDictionary();
        }

        /// <summary>
        /// The context of the CPTextViewManager
        /// </summary>
        public string ContextId { get { return _contextId; } }

        /* Static Functionality */
        private static CPTextViewManager Manager(string contextId)
        {
            // One manager per context, created on first use, so views in different contexts never
            // link to each other.
            CPTextViewManager manager = (CPTextViewManager)CPContextManager.CheckForManager(contextId, CPTextViewManager.ContextManagerKey);

            if (manager == null)
            {
                manager = (CPTextViewManager)CPContextManager.RegisterManagerForContext(contextId, ContextManagerKey, new CPTextViewManager(contextId));
            }

            return manager;
        }

        /// <summary>
        /// Get the next text view after the current text view. This can be used to automatically advance the focus to the next text view. 
        /// Registering <see cref="CPTextViewBase"/> will automatically call this as necessary.
        /// </summary>
        /// <param name="currentTextView"></param>
        /// <returns></returns>
        public static CPTextViewBase GetNextTextView(CPTextViewBase currentTextView)
        {
            // Only the next view in the same group is returned, and the last view in a group gets
            // null, so focus never wraps to the first.
            CPTextViewManager manager = CPTextViewManager.Manager(currentTextView.ContextId);

            if (currentTextView.TextViewGroup != null && NativeDictionaryUtility.ContainsKey(manager._groups, currentTextView.TextViewGroup))
            {
                CPList group = (CPList)manager._groups[currentTextView.TextViewGroup];
                int index = group.IndexOf(currentTextView.TextViewRegistrationId);

                // Example: a group [a, b, c] gives b for a, c for b and null for c.
                if (index != -1 && group.Count > index + 1)
                {
                    string toFocusViewId = (string)group[index + 1];
                    return (CPTextViewBase)manager._textViews[toFocusViewId];
                }
            }

            return null;
        }

        /// <summary>
        /// Register a text view that should be tied to another text view in the environment. 
        /// When the user moves the cursor/carat out of this text view (such as by hitting a next or tab button), 
        /// the subsequently registered text view will be made active.
        /// </summary>
        /// <param name="textView"></param>
        /// <param name="group"></param>
        public static void Register(CPTextViewBase textView, string group)
        {
            // Unregistering first means calling Register again moves a view to the new group
            // instead of listing it twice.
            CPTextViewManager.UnregisterTextView(textView);

            if (group == null)
            {
                // A null group gets a fresh unique id, so the view sits in a group of its own and
                // has no next view.
                group = NativeStringUtility.GenerateUID();
            }

            // A new id on every registration, so an id never stays tied to a view that has since
            // been re-registered.
            string identifier = NativeStringUtility.GenerateUID();
            textView.TextViewRegistrationId = identifier;
            textView.TextViewGroup = group;

            CPTextViewManager manager = CPTextViewManager.Manager(textView.ContextId);

            if (!NativeDictionaryUtility.ContainsKey(manager._groups, group))
            {
                manager._groups[group] = new CPList();
            }

            ((CPList)manager._groups[group]).Add(identifier);
            manager._textViews[identifier] = textView;
        }

        /// <summary>
        /// Unregister an entire group of text views from being linked together.
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="group"></param>
        public static void UnregisterGroup(string contextId, string group)
        {
            if (group != null)
            {
                CPTextViewManager manager = CPTextViewManager.Manager(contextId);

                if (NativeDictionaryUtility.ContainsKey(manager._groups, group))
                {
                    // Each member is detached from its view before the group entry goes, so no
                    // view keeps an id the manager no longer knows.
                    CPList members = (CPList)manager._groups[group];

                    for (int i = 0; i < members.Count; i++)
                    {
                        string textViewId = (string)members[i];
                        CPTextViewBase textView = (CPTextViewBase)manager._textViews[textViewId];
                        textView.TextViewGroup = null;
                        textView.TextViewRegistrationId = null;

                        NativeDictionaryUtility.RemoveValue(manager._textViews, textViewId);
                    }

                    NativeDictionaryUtility.RemoveValue(manager._groups, group);
                }
            }
        }

        /// <summary>
        /// Unregister a single text view from a group.
        /// </summary>
        /// <param name="textView"></param>
        public static void UnregisterTextView(CPTextViewBase textView)
        {
            // A null id means the view is not registered, and the call does nothing.
            string identifier = textView.TextViewRegistrationId;

            if (identifier != null)
            {
                CPTextViewManager manager = CPTextViewManager.Manager(textView.ContextId);
                string group = textView.TextViewGroup;

                if (NativeDictionaryUtility.ContainsKey(manager._groups, group))
                {
                    CPList members = (CPList)manager._groups[group];
                    members.Remove(identifier);

                    // An empty group is dropped so the group map only holds groups that have
                    // members.
                    if (members.Count == 0)
                    {
                        NativeDictionaryUtility.RemoveValue(manager._groups, group);
                    }
                }

                NativeDictionaryUtility.RemoveValue(manager._textViews, identifier);

                textView.TextViewRegistrationId = null;
                textView.TextViewGroup = null;
            }
        }

        /// <summary>
        /// Unregistered views record a null id here, so CurrentlyFocusedTextView returns null for
        /// them.
        /// </summary>
        public static void GotFocus(CPTextViewBase textView)
        {
            CPTextViewManager.Manager(textView.ContextId)._activeTextView = textView.TextViewRegistrationId;
            NativeCPTextViewManager.TextViewGotFocus(textView);
        }

        public static void LostFocus(CPTextViewBase textView)
        {
            CPTextViewManager manager = CPTextViewManager.Manager(textView.ContextId);

            // Clears only when the view losing focus is the recorded one, so a late lost-focus
            // event cannot wipe the focus of a newer view.
            if (textView.TextViewRegistrationId != null && manager._activeTextView != null && textView.TextViewRegistrationId == manager._activeTextView)
            {
                manager._activeTextView = null;
            }

            NativeCPTextViewManager.TextViewLostFocus(textView);
        }

        /// <summary>
        /// Returns the currently focused text view. If no text view currently has focus, null is returned.
        /// </summary>
        /// <param name="contextId"></param>
        /// <returns></returns>
        public static CPTextViewBase CurrentlyFocusedTextView(string contextId)
        {
            CPTextViewManager manager = CPTextViewManager.Manager(contextId);

            // The id may belong to a view unregistered since it got focus, so the lookup is
            // checked before use.
            if (manager._activeTextView != null && NativeDictionaryUtility.ContainsKey(manager._textViews, manager._activeTextView))
            {
                return (CPTextViewBase)manager._textViews[manager._activeTextView];
            }
            else
            {
                return null;
            }
        }
    }
}
