/*
 * Manages the stack of open popups for one context and offers static helpers that build popup
 * managers and show them. Each helper resolves the per-context instance through CPContextManager
 * and ends in ShowPopupWithRootView. That method wraps the manager in a CPPopupContainerView,
 * pushes it onto _popupStack and indexes it in _popupLookup by popup id. When a container closes,
 * its ClosingBlock calls PopupClosed, which removes it from both collections, restores views
 * hidden by full-screen popups and runs the close subscribers. A KeepTopMost popup is re-shown
 * after each later popup so it stays above them.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Input;
using System.Windows.Media.Effects;
using System.Windows.Media.Animation;

namespace Infragistics
{
    /// <summary>
    /// One instance exists per context id and is obtained through Manager(contextId). The instance
    /// methods work on the shared _popupStack and _popupLookup, while most static helpers only
    /// build a manager and forward to ShowPopup.
    /// </summary>
    public class CPPopupManager : IContextualManager
    {
		#region Members
		/// <summary>
		/// Open containers in the order they were shown, so the last entry is the topmost popup; it
		/// is created together with _popupLookup on the first show.
		/// </summary>
		private CPList _popupStack;
	    /// <summary>
	    /// Maps popup id to its CPPopupContainerView and mirrors _popupStack; an id counts as open
	    /// exactly while it is a key here.
	    /// </summary>
	    private CPDictionary _popupLookup;
	    /// <summary>
	    /// Maps popup id to a list of ExecutionBlock callbacks that PopupClosed runs once and then
	    /// drops when that popup closes.
	    /// </summary>
	    private CPDictionary _subscribedPopups;
	    /// <summary>
	    /// Id of the popup whose manager asked for KeepTopMost; while set, that popup is closed and
	    /// re-shown after any other popup appears, and the bulk close and hide methods skip it.
	    /// </summary>
	    private string _lockedTopMostPopup;
	    [Weak]
	    private CPViewBase _rootLayer;

	    public const string ContextManagerKey = "CPPopupManager";
	    private string _contextId;

	    /// <summary>
	    /// When true, full-screen popups do not hide the popups beneath them or the root layer, and
	    /// CloseTopMostPopup ignores hidden containers.
	    /// </summary>
	    private bool _isEmbedded;

		#endregion Members

		
		#region Static API Shortcut Methods

		/// <summary>
		/// Caption of the label row that PrepareListWithGroups inserts above the productivity boost
		/// group; ProductivityBoostIcon below is put on that same label.
		/// </summary>
		public string ProductivityBoostGroupCaption = "Productivity Boost";
		/// <summary>
		/// Copied from the closing manager's RelativeViewOutOfBoundsDismissedPopup in PopupClosed,
		/// so it describes only the most recently closed popup.
		/// </summary>
		private bool _relViewClosedPopup;
		public PathIcon ProductivityBoostIcon;
		
		/// <summary>
		/// Looks up the per-context instance registered under ContextManagerKey; the cast assumes
		/// the resolver returns a CPPopupManager for that key.
		/// </summary>
		public static CPPopupManager Manager(string contextId)
        {
            return (CPPopupManager)CPContextManager.ResolveManager(contextId, ContextManagerKey);
        }

        public CPPopupManager(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId
        {
            get { return _contextId; }
        }

        public void ContextReset()
        {
            
        }

        /// <summary>
        /// Closing with notification lets each container's ClosingBlock run PopupClosed, which
        /// releases keyboard layers and navigation controllers. The locked top-most popup is
        /// skipped by CloseAllPopups.
        /// </summary>
        public void ContextRemoved()
        {
            CloseAllPopups();
        }

	    /// <summary>
	    /// Callback run just before a popup whose manager has ConsiderAsTopMostPopup is shown; it
	    /// is set and cleared through RegisterNotifyPopupShowing and UnregisterNotifyPopupShowing,
	    /// and only one can be registered per context.
	    /// </summary>
	    private ExecutionBlock ShowingPopup { get; set; }

        /// <summary>
        /// The registered layer is hidden while a full-screen popup is open, outside embedded mode,
        /// and revealed again once no full-screen popup remains on the stack.
        /// </summary>
        public void RegisterRootLayer(CPViewBase rootLayer)
        {
            _rootLayer = rootLayer;
        }

        /// <summary>
        /// Used for popups that host a navigation controller. The root lookup also registers the
        /// controller, and this path never tries the drill-down push that PerformShow does.
        /// NavController and RelativeView are set first so that BringToFront and the top-most
        /// reshow can later pick the same overload by checking NavController.
        /// </summary>
        public static string ShowPopup(CPViewBase relativeView, CPNavigationViewController nav, CPPopupManagerBase manager)
        {
            manager.NavController = nav;
            manager.RelativeView = relativeView;
            
            var root = NativeUIUtility.Utility().GetRootParentAndRegisterViewController(relativeView, nav, manager.AcceptsInput);
            return CPPopupManager.Manager(relativeView.ContextId).ShowPopupWithRootView(root, manager);
        }

        public static string ShowPopup(CPViewBase relativeView, CPPopupManagerBase manager)
        {
            return CPPopupManager.Manager(relativeView.ContextId).PerformShow(relativeView, manager);
        }

        /// <summary>
        /// Tries a drill-down first: when a popup is already open and the relative view is a list
        /// cell that supports drill-down, a local manager is pushed into the topmost popup instead
        /// of opening a new one. If that push finds no local popup on top, it returns null and the
        /// code falls through to a normal show.
        /// </summary>
        private string PerformShow(CPViewBase relativeView, CPPopupManagerBase manager)
        {
            if (_popupStack != null && _popupStack.Count > 0 && relativeView is CPPopupListViewCellBase &&
                ((CPPopupListViewCellBase) relativeView).SupportsDrillDown && manager is CPLocalPopupManager)
            {
                var item = ((CPPopupListViewCellBase) relativeView).PopupItem;

                // The back button is shown unless the list item asks to hide it; the returned id
                // is that of the existing container, not a new one.
                var drilledPopupId = CPPopupManager.PushLocalPopup(this.ContextId, (CPLocalPopupManager) manager, item.DrillDownTitle, !item.HideDrillDownBackButton);

                if (drilledPopupId != null)
                    return drilledPopupId;
            }

            manager.RelativeView = relativeView;

            var root = NativeUIUtility.Utility().GetRootParent(relativeView, manager.AcceptsInput);
            return ShowPopupWithRootView(root, manager);
        }

        public static string PushLocalPopup(string contextId, CPLocalPopupManager manager, string drillDownTitle)
        {
			return CPPopupManager.PushLocalPopup(contextId, manager, drillDownTitle, true);
		}

		public static string PushLocalPopup(string contextId, CPLocalPopupManager manager, string drillDownTitle, bool showBackButton)
        {
			return CPPopupManager.Manager(contextId).Push(manager, drillDownTitle, showBackButton);
        }

        /// <summary>
        /// Only the topmost container is considered. If its manager is local, the new level is
        /// pushed into it and that container's id is returned. Otherwise null is returned, which
        /// PerformShow reads as "show a separate popup".
        /// </summary>
        private string Push(CPLocalPopupManager manager, string drillDownTitle, bool showBackButton)
        {
            if (_popupStack != null && _popupStack.Count > 0)
            {
                int idx = _popupStack.Count - 1;
                var container = (CPPopupContainerView) _popupStack[idx];
                if (container.Manager is CPLocalPopupManager)
                {
                    var current = (CPLocalPopupManager) container.Manager;
                    current.Push(manager, drillDownTitle, showBackButton);

                    return container.PopupId;
                }
            }

            return null;
        }

        public static void PopLocalPopup(string contextId)
        {
            CPPopupManager.Manager(contextId).Pop();
        }

        /// <summary>
        /// Pops one drill-down level from the topmost stacked popup, and only if that popup is
        /// itself local.
        /// </summary>
        private void Pop()
        {
            // Also works with a single open popup; the local manager never pops its root level.
            if (_popupStack != null && _popupStack.Count > 0)
            {
                int idx = _popupStack.Count - 1;
                var container = (CPPopupContainerView) _popupStack[idx];

                if (container.Manager is CPLocalPopupManager)
                {
                    var current = (CPLocalPopupManager) container.Manager;
                    current.Pop();
                }
            }
        }

        /// <summary>
        /// Read by ShowPopupWithRootView, PopupClosed and CloseTopMostPopup; changing it while a
        /// full-screen popup is open means the close may skip restoring what the open hid, or the
        /// reverse.
        /// </summary>
        public void SetEmbedded(bool embedded)
        {
            _isEmbedded = embedded;
        }

        /// <summary>
        /// Moves an open popup to the top of the stack while keeping its id. The manager is read
        /// before closing because PopupClosed removes the id from _popupLookup. CloseQuietly lets
        /// InternalClosePopup skip the CloseDelegate check, so the close cannot be refused.
        /// </summary>
        public void BringToFront(string popupId)
        {
            var manager = GetPopupManagerById(popupId);
            var container = (CPPopupContainerView)_popupLookup[popupId];
            
            container.CloseQuietly = true;

            this.ClosePopup(popupId, false);

            //Make sure that there are no left over children.
            //This happens because we set the callback to null to avoid
            //notifying of the closing.
            int childCount = container.GetChildCount();
            // Always removes child 0 so that removals shift the next child into that slot;
            // indexing with i would skip every other child.
            for (int i = 0; i < childCount; i++)
                container.RemoveSubview(container.GetChildAt(0));

            // The preset PopupId makes ShowPopupWithRootView reuse the old id instead of
            // generating one, so callers and close subscriptions keyed by that id still match.
            manager.ContainerShouldOpenQuietly = true;
            manager.PopupId = popupId;

            if (manager.NavController != null)
                CPPopupManager.ShowPopup(manager.RelativeView, manager.NavController, manager);
            else
                CPPopupManager.ShowPopup(manager.RelativeView, manager);
        }

        /// <summary>
        /// Returns null and registers nothing when no root view was found. Otherwise the steps
        /// below run in order: notify, register keyboard, build and index the container, apply
        /// full-screen hiding, then keep the locked popup on top.
        /// </summary>
        private string ShowPopupWithRootView(CPViewBase root, CPPopupManagerBase manager)
        {
            if (root != null)
            {
                // The notification fires before the new container exists, so a handler that closes
                // popups here cannot close the one being shown.
                if (this.ShowingPopup != null && manager.ConsiderAsTopMostPopup)
                    this.ShowingPopup();

                // The listener layer stored in FocusManager is the one PopupClosed unregisters
                // later.
                if (manager.SupportsKeyboard)
                    manager.FocusManager = CPKeyboardEventManager.Manager(this.ContextId).RegisterNewListenerLayer();

                manager.RootView = root;

                if (_popupStack == null)
                {
                    _popupStack = new CPList();
                    _popupLookup = new CPDictionary();
                }

                //Double check Popup ID
                //Bring to Front method may have set the id
                string popupId = manager.PopupId;
                if (popupId == null)
                    popupId = CPStringUtility.GenerateUniquieID();

                var container = new CPPopupContainerView(root.ContextId, popupId, manager, root);
                // Closing is routed back to PopupClosed, which is the only place in this class
                // that removes a container from the stack and lookup.
                container.ClosingBlock = o =>
                    {
                        PopupClosed((CPPopupContainerView) o);
                    };

                _popupStack.Add(container);
                _popupLookup[container.PopupId] = container;

                // Writes the final id back so a later BringToFront or the top-most reshow can pass
                // it in again.
                manager.PopupId = container.PopupId;

                // Hides every container except the one just added (the loop stops at Count - 1),
                // plus the root layer, so only the new full-screen popup is visible.
                if (manager.IsFullScreen && !_isEmbedded)
                {
                    //Hide all other popups
                    for (int i = 0; i < _popupStack.Count - 1; i++)
                    {
                        ((CPViewBase)_popupStack[i]).IsHidden = true;
                    }

                    if (_rootLayer != null)
                        _rootLayer.IsHidden = true;
                }

                // The first KeepTopMost popup takes the lock. When a lock already exists, whatever
                // was just shown, the locked popup is closed without animation and shown again
                // with its old id so that it ends up last on the stack. PopupClosed releases the
                // lock when the locked container closes, and the re-shown manager still has
                // KeepTopMost, so it can take the lock again.
                if (manager.KeepTopMost && _lockedTopMostPopup == null)
                {
                    _lockedTopMostPopup = container.PopupId;
                }
                else if (_lockedTopMostPopup != null)
                {
                    // The id is saved before closing because the close path can clear
                    // _lockedTopMostPopup.
                    var ex = _lockedTopMostPopup;

                    var topMostManager = this.GetPopupManagerById(_lockedTopMostPopup);
                    this.ClosePopup(_lockedTopMostPopup, false);
                    topMostManager.PopupId = ex;

                    if (topMostManager.NavController != null)
                        CPPopupManager.ShowPopup(topMostManager.RelativeView, topMostManager.NavController, topMostManager);
                    else
                        CPPopupManager.ShowPopup(topMostManager.RelativeView, topMostManager);
                }

                return container.PopupId;
            }

            return null;
        }

        #region ModalNotification

        /// <summary>
        /// Replaces any earlier registration for the same context rather than adding to it.
        /// </summary>
        public static void RegisterNotifyPopupShowing(string contextId, ExecutionBlock action)
        {
            var manager = CPPopupManager.Manager(contextId);
            manager.ShowingPopup = action;
        }

        public static void UnregisterNotifyPopupShowing(string contextId)
        {
            var manager = CPPopupManager.Manager(contextId);
            manager.ShowingPopup = null;
        }

        /// <summary>
        /// A null id is ignored. Blocks for the same id are kept in the order they were added and
        /// run in that order by PopupClosed; they are not called if the popup is never closed
        /// through its ClosingBlock.
        /// </summary>
        public void SubscribeToBeNotifiedWhenPopupCloses(string popupId, ExecutionBlock block)
        {
            if (popupId != null)
            {
                if (_subscribedPopups == null)
                    _subscribedPopups = new CPDictionary();

                if (!NativeDictionaryUtility.ContainsKey(_subscribedPopups, popupId))
                    _subscribedPopups[popupId] = new CPList();

                var subscribers = ((CPList) _subscribedPopups[popupId]);
                subscribers.Add(block);
            }
        }

        /// <summary>
        /// Returns null for a null or unknown id, including before any popup has been shown, when
        /// _popupLookup is still null.
        /// </summary>
        public CPPopupManagerBase GetPopupManagerById(string id)
        {
            if (_popupLookup != null && id != null && NativeDictionaryUtility.ContainsKey(_popupLookup, id))
                return ((CPPopupContainerView)_popupLookup[id]).Manager;

            return null;
        }

        public bool IsPopupOpen(string id)
        {
            if (_popupLookup != null && id != null && NativeDictionaryUtility.ContainsKey(_popupLookup, id))
                return true;

	        return false;
        }

	    /// <summary>
	    /// Counts every container on the stack, including hidden ones and the locked top-most
	    /// popup.
	    /// </summary>
	    public bool IsPopupBeingShown()
	    {
		    return _popupStack != null && _popupStack.Count > 0;
	    }

	    public bool RelativeViewOutOfBoundsDismissedPopup()
	    {
		    return _relViewClosedPopup;
	    }

	    /// <summary>
	    /// Runs from a container's ClosingBlock. The keyboard layer is released first and the
	    /// container is unloaded last. Subscribers run after the container is removed from the
	    /// stack and lookup, so IsPopupOpen returns false for its id inside their callbacks.
	    /// </summary>
	    private void PopupClosed(CPPopupContainerView container)
        {
	        CPKeyboardEventManager.Manager(this.ContextId).UnregisterListenerLayer(container.Manager.FocusManager);

            // Releasing the lock here lets the next KeepTopMost popup take it, and stops
            // ShowPopupWithRootView from re-showing a popup that has closed.
            if (_lockedTopMostPopup != null && _lockedTopMostPopup.Equals(container.PopupId))
                _lockedTopMostPopup = null;

	        _relViewClosedPopup = container.Manager.RelativeViewOutOfBoundsDismissedPopup;

            if (container.Manager.NavController != null)
                container.Manager.NavController.Unload();

            _popupStack.Remove(container);
            NativeDictionaryUtility.RemoveValue(_popupLookup, container.PopupId);

            // Unhides containers from the top down and stops at the first full-screen one, which
            // is itself unhidden. Example: with [A, B(full screen), C] left after a full-screen D
            // closes, C and B become visible, A stays hidden and so does the root layer.
            if (container.Manager.IsFullScreen && !_isEmbedded)
            {
                //Restore any hidden popups
                bool revealBaseLayer = true;
                for (int i = _popupStack.Count - 1; i >= 0; i--)
                {
                    var containerView = (CPPopupContainerView)_popupStack[i];
                    containerView.IsHidden = false;

                    if (containerView.Manager.IsFullScreen)
                    {
                        revealBaseLayer = false;
                        break;
                    }
                }

                // The root layer is shown again only when the loop found no full-screen popup
                // still open.
                if(revealBaseLayer && _rootLayer != null)
                    _rootLayer.IsHidden = false;
            }

            if (_subscribedPopups != null && NativeDictionaryUtility.ContainsKey(_subscribedPopups, container.PopupId))
            {
                var subscribers = (CPList)_subscribedPopups[container.PopupId];
                for (int i = 0; i < subscribers.Count; i++)
                {
                    var block = (ExecutionBlock)subscribers[i];
                    block();
                }

                // Subscriptions are one-shot: the list is dropped after the blocks have run.
                NativeDictionaryUtility.RemoveValue(_subscribedPopups, container.PopupId);
            }

            container.Unload();
        }

        public void CloseAllPopups()
        {
            this.CloseAllPopups(true);
        }

        /// <summary>
        /// Walks from the top down so that containers removed by their closing callbacks during
        /// Hide do not shift the entries still to be visited. With notifyPopupsOfClosing false, the
        /// ClosingBlock is cleared first, so PopupClosed is not reached from that container.
        /// </summary>
        public void CloseAllPopups(bool notifyPopupsOfClosing)
        {
            if (_popupStack != null)
            {
	            for (int i = _popupStack.Count - 1; i >= 0; i--)
	            {
		            var containerView = (CPPopupContainerView) _popupStack[i];
		            if(_lockedTopMostPopup == null || !containerView.PopupId.Equals(_lockedTopMostPopup))
		            {
                        if (!notifyPopupsOfClosing)
			                containerView.ClosingBlock = null;

			            containerView.Hide(false);
		            }
	            }
            }
        }

        /// <summary>
        /// Only hides the matching containers; they stay on the stack and in the lookup, and the
        /// locked top-most popup is left alone.
        /// </summary>
        public void HideAllPopupsFromParentView(CPViewBase parentView)
        {
            if (_popupStack != null)
            {
                for (int i = _popupStack.Count - 1; i >= 0; i--)
                {
                    var containerView = (CPPopupContainerView) _popupStack[i];
                    if (_lockedTopMostPopup == null || !containerView.PopupId.Equals(_lockedTopMostPopup))
                    {
                        if (IsAncestor(parentView, containerView))
                            containerView.IsHidden = true;
                    }
                }
            }
        }

        /// <summary>
        /// Walks bottom-up so that stacking order is restored in the order the popups were shown.
        /// RestoreRoot is called with each shown container's own root view.
        /// </summary>
        public void ShowAllPopupsFromParentView(CPViewBase parentView)
        {
            if (_popupStack != null)
            {
                int stackCount = _popupStack.Count;
                for (int i = 0; i < stackCount; i++)
                {
                    var containerView = (CPPopupContainerView) _popupStack[i];
                    if (_lockedTopMostPopup == null || !containerView.PopupId.Equals(_lockedTopMostPopup))
                    {
                        if (IsAncestor(parentView, containerView))
                        {
                            containerView.IsHidden = false;

                            NativeUIUtility.Utility().RestoreRoot(containerView.Manager.RootView);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Climbs from a popup container to the view it was opened from, and from other views to
        /// their visual parent. This lets a popup opened from inside another popup match the first
        /// popup's ancestors. The climb stops with false at a null parent or one that is not a
        /// CPViewBase. The starting view itself is never compared with the ancestor.
        /// </summary>
        private static bool IsAncestor(CPViewBase ancestor, CPViewBase view)
        {
            UIElement parent;
            if (view is CPPopupContainerView)
                parent = ((CPPopupContainerView) view).Manager.RelativeView;
            else
                parent = view.GetParent();

            if (parent != null && parent is CPViewBase)
            {
                if (parent == ancestor)
                    return true;
                else
                    return IsAncestor(ancestor, (CPViewBase) parent);
            }

            return false;
        }

        /// <summary>
        /// Closes at most one popup: the highest one that is not locked, counts as top-most and, in
        /// embedded mode, is visible. The CloseDelegate may still refuse, and then nothing closes.
        /// </summary>
        public void CloseTopMostPopup(bool animate)
        {
            if (_popupStack != null && _popupStack.Count > 0)
            {
                for (int i = _popupStack.Count - 1; i >= 0; i--)
                {
                    CPPopupContainerView v = (CPPopupContainerView) _popupStack[i];

                    if (_lockedTopMostPopup == null || !v.PopupId.Equals(_lockedTopMostPopup))
                    {
                        if (v.Manager.ConsiderAsTopMostPopup && (!_isEmbedded || !v.IsHidden))
                        {
                            InternalClosePopup(v, animate, false);
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Passing force skips the CloseDelegate query, so the popup closes even if the delegate
        /// would refuse.
        /// </summary>
        public void ForceClosePopup(string id, bool animate)
        {
            this.ClosePopup(id, animate, true);
        }

        public void ClosePopup(string id, bool animate)
        {
            this.ClosePopup(id, animate, false);
        }

        /// <summary>
        /// An unknown or null id does nothing. A matching tooltip id is cleared before the close,
        /// so CloseTooltipPopup will not try the same id again.
        /// </summary>
        private void ClosePopup(string id, bool animate, bool force)
        {
            if (_popupLookup != null && id != null && NativeDictionaryUtility.ContainsKey(_popupLookup, id))
            {
                if (CPStringUtility.AreStringsEqual(_tooltipPopupId, id))
                    _tooltipPopupId = null;

                var container = (CPPopupContainerView) _popupLookup[id];
                InternalClosePopup(container, animate, force);
            }
        }

        /// <summary>
        /// Hides the container when any of these holds: forced, marked quiet by BringToFront, no
        /// close delegate, or the delegate agrees. Hiding is what leads to the ClosingBlock and
        /// PopupClosed.
        /// </summary>
        private static void InternalClosePopup(CPPopupContainerView container, bool animate, bool force)
        {
            if (force || container.CloseQuietly ||
                container.Manager.CloseDelegate == null ||
                container.Manager.CloseDelegate.CanPopupClose(container.PopupId))
            {
                container.Hide(animate);
            }
        }

        /// <summary>
        /// Searches from the top down and returns the first navigation controller found, so popups
        /// without one, such as lists, are passed over.
        /// </summary>
        public CPNavigationViewController GetTopMostViewController()
        {
            if (_popupStack != null && _popupStack.Count > 0)
            {
                for (int i = _popupStack.Count - 1; i >= 0; i--)
                {
                    CPPopupContainerView v = (CPPopupContainerView) _popupStack[i];
                    if (v.Manager.NavController != null)
                    {
                        return v.Manager.NavController;
                    }
                }
            }

            return null;
        }

        #endregion ModalNotification

        #region Modal Dialogs

        /// <summary>
        /// Same dialog as Ask but with formatting blocks applied to the question text and no title
        /// icon.
        /// </summary>
        public static string AskRich(CPViewBase relativeView, string title, string question,
            CPList questionFormattingBlocks, string confirmText, string cancelText, Color confirmColor, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock)
        {
            return CPPopupManager.ShowPopup(relativeView,
                new CPPopupMessageBoxManager(relativeView.ContextId, title, null, question, questionFormattingBlocks, confirmText, cancelText, confirmColor, true, false, info, confirmBlock,
                    cancelBlock, null));
        }

        /// <summary>
        /// Forwards with no title icon and no close block.
        /// </summary>
        public static string Ask(CPViewBase relativeView, string title, string question, string confirmText, string cancelText, Color confirmColor, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock)
        {
            return CPPopupManager.Ask(relativeView, title, null, question, confirmText, cancelText, confirmColor, info, confirmBlock, cancelBlock, null);
        }

        public static string Ask(CPViewBase relativeView, string title, string question, string confirmText, string cancelText, Color confirmColor, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock, ObjectBlock closeBlock)
        {
            return CPPopupManager.Ask(relativeView, title, null, question, confirmText, cancelText, confirmColor, info, confirmBlock, cancelBlock, closeBlock);
        }

        public static string Ask(CPViewBase relativeView, string title, PathIcon titleIcon, string question, string confirmText, string cancelText, Color confirmColor, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock, ObjectBlock closeBlock)
        {
            return CPPopupManager.ShowPopup(relativeView, new CPPopupMessageBoxManager(relativeView.ContextId, title, titleIcon, question, confirmText, cancelText, confirmColor, true, false, info, confirmBlock, cancelBlock, closeBlock));
        }

        /// <summary>
        /// Identical to the icon Ask overload except for the trailing true passed to the message
        /// box manager.
        /// </summary>
        public static string AskTopMost(CPViewBase relativeView, string title, PathIcon titleIcon, string question, string confirmText, string cancelText, Color confirmColor, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock, ObjectBlock closeBlock)
        {
            return CPPopupManager.ShowPopup(relativeView, new CPPopupMessageBoxManager(relativeView.ContextId, title, titleIcon, question, confirmText, cancelText, confirmColor, true, false, info, confirmBlock, cancelBlock, closeBlock, true));
        }

        /// <summary>
        /// Shows a caller-supplied view inside the message box, with no title icon.
        /// </summary>
        public static string AskWithView(CPViewBase relativeView, CPViewBase view, string title, string question, string confirmText, string cancelText, Color confirmColor, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock, ObjectBlock closeBlock)
        {
            return CPPopupManager.ShowPopup(relativeView, new CPPopupMessageBoxManager(relativeView.ContextId, view, title, null, question, false, null, confirmText, cancelText, confirmColor, true, false, info, confirmBlock,
                cancelBlock, closeBlock));
        }

        public static string Alert(CPViewBase relativeView, string title, string message, string okText, object info, ObjectBlock doneBlock)
        {
            return CPPopupManager.Alert(relativeView, title, null, message, okText, info, doneBlock);
        }

        /// <summary>
        /// The OK button uses the theme's accent color, and the cancel text and cancel block are
        /// null, so the callback passed in doneBlock is the confirm action.
        /// </summary>
        public static string Alert(CPViewBase relativeView, string title, PathIcon titleIcon, string message, string okText, object info, ObjectBlock doneBlock)
        {
            return CPPopupManager.ShowPopup(relativeView,
                new CPPopupMessageBoxManager(relativeView.ContextId, title, titleIcon, message, okText, null, ThemeManager.Theme(relativeView.ContextId).AccentColor.Native, true, false, info, doneBlock, null, null));
        }

        public static string AlertRich(CPViewBase relativeView, string title, string message,
            CPList messageFormattingBlocks, string okText, object info, ObjectBlock doneBlock)
        {
	        return CPPopupManager.ShowPopup(relativeView,
		        new CPPopupMessageBoxManager(relativeView.ContextId, title, null, message, messageFormattingBlocks, okText, null,
			        ThemeManager.Theme(relativeView.ContextId).AccentColor.Native, true, false, info, doneBlock, null, null));
        }

        #endregion Modal Dialogs

        #region ListPopups

        /// <summary>
        /// Shows a one-column list with automatic placement, no capture view and no title.
        /// </summary>
        public static string ShowList(CPViewBase relativeView, CPList items, ExecutionBlock dismissedBlock)
        {
            return ShowList(relativeView, items, CPPopupPosition.Auto, dismissedBlock);
        }

        public static string ShowList(CPViewBase relativeView, CPList items, CPPopupPosition preferedLocation, ExecutionBlock dismissedBlock)
        {
            return ShowList(relativeView, null, items, preferedLocation, null, dismissedBlock);
        }

        /// <summary>
        /// Every list and grid helper returns null without showing anything when the item list is
        /// null or empty, so callers must handle a null id.
        /// </summary>
        public static string ShowList(CPViewBase relativeView, CPViewBase captureView, CPList items,
                                      CPPopupPosition preferedLocation, CPPopupHeader header, double x, double y, double contentHeight, double contentWidth, CPPopupFooter footerView, ExecutionBlock dismissedBlock)
        {
            if (items == null || (items.Count) == 0)
                return null;

            // The 1 is the column count; the grid helpers pass numberOfColumns in that position
            // instead.
            return CPPopupManager.ShowPopup(relativeView, new CPPopupListManager(relativeView, captureView, false, dismissedBlock, 1, items, preferedLocation, true, contentHeight, contentWidth, header, x, y, footerView));
        }

        public static string ShowListWithoutCaptureView(CPViewBase relativeView, CPList items,
                                                        CPPopupPosition preferedLocation, string title, ExecutionBlock dismissedBlock)
        {
            if (items == null || (items.Count) == 0)
                return null;

            // Unlike the ShowList overloads, this passes true as the third argument and never
            // takes a capture view; -1, -1 leave the content size unset.
            return CPPopupManager.ShowPopup(relativeView,
                new CPPopupListManager(relativeView, null, true, dismissedBlock, 1, items, preferedLocation, true, title,
                                       -1, -1));
        }

        public static string ShowList(CPViewBase relativeView, CPViewBase captureView, CPList items,
                                      CPPopupPosition preferedLocation, string title, ExecutionBlock dismissedBlock)
        {
            if (items == null || (items.Count) == 0)
                return null;

            return CPPopupManager.ShowPopup(relativeView,
                                            new CPPopupListManager(relativeView, captureView, false, dismissedBlock, 1, items, preferedLocation, true, title, -1, -1));
        }

        public static string ShowList(CPViewBase relativeView, CPViewBase captureView, CPList items, CPPopupPosition preferedLocation, string title, double contentHeight, double contentWdith, ExecutionBlock dismissedBlock)
        {
            if (items == null || items.Count == 0)
                return null;

            return ShowPopup(relativeView,
                             new CPPopupListManager(relativeView, captureView, false, dismissedBlock, 1, items,
                                                    preferedLocation, true, title, contentHeight, contentWdith));
        }

        /// <summary>
        /// Builds the same list as the sized ShowList overload and then sets HideArrow before
        /// showing.
        /// </summary>
        public static string ShowListWithNoArrow(CPViewBase relativeView, CPViewBase captureView, CPList items, CPPopupPosition preferedLocation, string title, double contentHeight, double contentWdith, ExecutionBlock dismissedBlock)
        {
            if (items == null || items.Count == 0)
                return null;

            var manager = new CPPopupListManager(relativeView, captureView, false, dismissedBlock, 1, items,
                                                 preferedLocation, true, title, contentHeight, contentWdith);
            manager.HideArrow = true;

            return ShowPopup(relativeView, manager);
        }

        /// <summary>
        /// Differs from the titled ShowList overload only by passing false as the eighth argument
        /// of CPPopupListManager.
        /// </summary>
        public static string ShowListNonModal(CPViewBase relativeView, CPViewBase captureView, CPList items, CPPopupPosition preferedLocation, string title, ExecutionBlock dismissedBlock)
        {
            if (items == null || items.Count == 0)
                return null;

            return ShowPopup(relativeView,
                             new CPPopupListManager(relativeView, captureView, false, dismissedBlock, 1, items,
                                                    preferedLocation, false, title, -1, -1));
        }

            /// <summary>
            /// Groups items by GroupKey and rebuilds the list with a stretching spacer between
            /// groups. Spacers in the input are dropped. Items with no key go to group "z". If
            /// every item falls in "z", the original list is returned unchanged, spacers included,
            /// and so is an input with no non-spacer items. Example: a(b), c(none), d(b) gives
            /// groups b:[a, d] and z:[c]; if the sort puts b first, the result is a, d, spacer, c.
            /// </summary>
            public CPList PrepareListWithGroups(CPList items)
            {
                var grouped = new CPDictionary();
                for (int i = 0; i < items.Count; i++)
                {
                    var item = (CPPopupListItemBase) items[i];
                    if (item is CPPopupListItemSpacer)
                        continue;

                    var groupKey = item.GroupKey;
                    if (CPStringUtility.IsNullOrEmpty(groupKey)) groupKey = "z";

                    if (!NativeDictionaryUtility.ContainsKey(grouped, groupKey))
                    {
                        grouped[groupKey] = new CPList();
                    }

                    ((CPList) grouped[groupKey]).Add(item);
                }

                if (grouped.Count > 0)
                {
                    var keysToShow = NativeDictionaryUtility.GetKeys(grouped);
                    // More than one key, or a single key other than "z", means at least one item
                    // carries a real group key, so the list is rebuilt.
                    if (keysToShow.Count > 1 || !CPStringUtility.AreStringsEqual("z", (string) keysToShow[0]))
                    {
                        var sorted = NativeSortUtility.SortListAlpha(new CPPropertySortConverter(null), keysToShow, true);

                        var retList = new CPList();

                        for (int j = 0; j < sorted.Count; j++)
                        {
                            // A spacer goes before every group except the first, so there is none
                            // at either end of the list.
                            if (j > 0)
                            {
                                var spacer = new CPPopupListItemSpacer(ContextId);
                                spacer.ShouldStretch = true;
                                retList.Add(spacer);
                            }

                            var key = (string) sorted[j];
                            var keyGroup = (CPList) grouped[key];

                            // The productivity boost group gets a header label using the caption
                            // and icon fields of this instance. A single item is added directly,
                            // and two or more are wrapped in one CPPopupListItemGroup.
                            if (CPStringUtility.AreStringsEqual(key, CPPopupListItemBase.OverflowItemGroupProductivityBoost))
                            {
                                //Add ProductivityBoost Label
                                var productivityBoostLabel = new CPPopupListItemLabel(ContextId,
                                    ProductivityBoostGroupCaption, ThemeManager.Theme(ContextId).ItemBackgroundColor, false);
                                productivityBoostLabel.Icon = ProductivityBoostIcon;
                                productivityBoostLabel.AlwaysAnimateIcon = true;
                                productivityBoostLabel.ShouldStretch = true;

                                retList.Add(productivityBoostLabel);
                                
                                //Unpack the Productivity Boost items
                                //If there's one item in the group. Just show it w/o the group class
                                //Otherwise wrap it in a group class

                                if (keyGroup.Count == 1)
                                {
                                    retList.Add(keyGroup[0]);  
                                }
                                else
                                {
                                    var group = new CPPopupListItemGroup(ContextId, keyGroup);
                                    group.ShouldStretch = true;
                                    retList.Add(group);
                                }
                            }
                            else
                            {
                                //Just add them
                                ArrayUtility.AddToCPReadOnlyList(retList, keyGroup);
                            }
                        }

                        return retList;
                    }
                }

                return items;
            }


        /// <summary>
        /// Grid variant of ShowList: the same list manager but with numberOfColumns columns.
        /// </summary>
        public static string ShowGrid(CPViewBase relativeView, CPList items, int numberOfColumns, ExecutionBlock dismissedBlock)
        {
            return ShowGrid(relativeView, items, numberOfColumns, CPPopupPosition.Auto, dismissedBlock);
        }

        public static string ShowGrid(CPViewBase relativeView, CPList items, int numberOfColumns, CPPopupPosition preferedLocation, ExecutionBlock dismissedBlock)
        {
            return ShowGrid(relativeView, null, items, numberOfColumns, preferedLocation, null, dismissedBlock);
        }

        public static string ShowGrid(CPViewBase relativeView, CPViewBase captureView, CPList items, int numberOfColumns, CPPopupPosition preferedLocation, string title, ExecutionBlock dismissedBlock)
        {
            if (items == null || (items.Count) == 0)
                return null;

            return CPPopupManager.ShowPopup(relativeView, new CPPopupListManager(relativeView, captureView, false, dismissedBlock, numberOfColumns, items, preferedLocation, true, title, -1, -1));
        }

        public static string ShowGrid(CPViewBase relativeView, CPViewBase captureView, CPList items,
                                      int numberOfColumns, CPPopupPosition preferedLocation, CPPopupHeader header, double x, double y, CPPopupFooter footerView, ExecutionBlock dismissedBlock)
        {
            if (items == null || (items.Count) == 0)
                return null;

            return ShowPopup(relativeView, new CPPopupListManager(relativeView, captureView, false, dismissedBlock, numberOfColumns, items, preferedLocation, true, -1, -1, header, x, y, footerView));
        }

        #endregion ListPopups

        #region ModalDialogs

        /// <summary>
        /// Show a modal dialog
        /// </summary>
        /// <param name="relativeView">RelativeView</param>
        /// <param name="vc">ViewController to be shown</param>
        /// <param name="animateFromRelativeView">If set to true, dialog will animate up from relativeView.  If set to false, it will just appear with a scaleup animation</param>
        public static string ShowModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView, double maxWidth, double maxHeight)
        {
            // Wraps the view controller in a new navigation controller styled for modals. The
            // relative view is passed as the animation source only when animateFromRelativeView is
            // true; otherwise null is passed and the dialog scales up in place.
            CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, vc);
            ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(nav);

            return ShowPopup(relativeView, nav,
                           new CPModalDialogPopupManager(relativeView.ContextId, nav, animateFromRelativeView ? relativeView : null, null, null, false, maxWidth, maxHeight));
        }

        /// <summary>
        /// Show a modal dialog
        /// </summary>
        /// <param name="relativeView">RelativeView</param>
        /// <param name="vc">ViewController to be shown</param>
        /// <param name="animateFromRelativeView">If set to true, dialog will animate up from relativeView.  If set to false, it will just appear with a scaleup animation</param>
        public static string ShowModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
        {
            CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, vc);
            ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(nav);

            // -1 for both limits leaves the maximum size unset.
            return ShowPopup(relativeView, nav,
                           new CPModalDialogPopupManager(relativeView.ContextId, nav, animateFromRelativeView ? relativeView : null, null, null, false, -1, -1));
        }

        public static string ShowModalQuickActionDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
        {
            CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, vc);
            ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(nav);

            // The size limits are 400 by 700 passed through Densify, so they scale with the
            // display density rather than being raw pixels.
            return ShowPopup(relativeView, nav, new CPModalDialogPopupManager(relativeView.ContextId, nav,
                animateFromRelativeView ? relativeView : null, null, null, false,
                NativeUIUtility.Utility().Densify(400), NativeUIUtility.Utility().Densify(700)));
        }

        public static string ShowNarrowModalQuickActionDialog(CPViewBase relativeView, ViewControllerBase vc,
            bool animateFromRelativeView)
        {
            CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, vc);
            ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(nav);

            return ShowPopup(relativeView, nav, new CPModalDialogPopupManager(relativeView.ContextId, nav,
                animateFromRelativeView ? relativeView : null, null, null, false,
                NativeUIUtility.Utility().Densify(400), NativeUIUtility.Utility().Densify(700)));
        }

        /// <summary>
        /// Uses a navigation controller supplied by the caller as is; unlike the overloads above,
        /// it does not apply the modal navigation bar style.
        /// </summary>
        public static string ShowModalDialogWithNav(CPViewBase relativeView, CPNavigationViewController nav, bool animateFromRelativeView, double maxWidth, double maxHeight)
        {
            return ShowPopup(relativeView, nav,
                           new CPModalDialogPopupManager(relativeView.ContextId, nav, animateFromRelativeView ? relativeView : null, null, null, false, maxWidth, maxHeight));
        }

        public static string ShowFullScreenModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
        {
            CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, vc);
            ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(nav);

            // A view controller that implements CPPopupViewDelegate is handed to the manager as
            // its delegate; otherwise null is passed.
            CPPopupViewDelegate d = null;
            if (vc is CPPopupViewDelegate)
                d = (CPPopupViewDelegate) vc;

            return ShowPopup(relativeView, nav, new CPModalDialogPopupManager(relativeView.ContextId, nav, animateFromRelativeView ? relativeView : null, null, d, true, -1, -1));
        }

        public static string ShowModalDialogWithView(CPViewBase relativeView, CPViewBase view, string title, PathIcon icon, bool animateFromRelativeView)
        {
            return ShowModalDialogWithView(relativeView, view, title, icon, null, animateFromRelativeView);
        }

        public static string ShowModalDialogWithView(CPViewBase relativeView, CPViewBase view, string title, PathIcon icon, CPList additionalNavButtons, bool animateFromRelativeView)
        {
            return ShowModalDialogWithView(relativeView, view, title, icon, additionalNavButtons, true, animateFromRelativeView);
        }

        public static string ShowModalDialogWithView(CPViewBase relativeView, CPViewBase view, string title, PathIcon icon, CPList additionalNavButtons, bool hasCloseButton, bool animateFromRelativeView)
        {
            return ShowModalDialogWithView(relativeView, view, title, icon, additionalNavButtons, hasCloseButton, animateFromRelativeView, false);
        }

        /// <summary>
        /// Passes true for the navigation bar explicitly, so this overload always shows one, even
        /// with no close button or extra buttons.
        /// </summary>
        public static string ShowModalDialogWithView(CPViewBase relativeView, CPViewBase view, string title, PathIcon icon, CPList additionalNavButtons, bool hasCloseButton, bool animateFromRelativeView, bool fullScreen)
        {
            return ShowModalDialogWithView(relativeView, view, title, icon, additionalNavButtons, hasCloseButton, animateFromRelativeView, fullScreen, true, -1, -1);
        }

        public static string ShowModalDialogWithView(CPViewBase relativeView, CPViewBase view, string title, PathIcon icon, CPList additionalNavButtons, bool hasCloseButton, bool animateFromRelativeView, bool fullScreen, double maxWidth, double maxHeight)
        {
            // Shows a navigation bar only when there is something to put in it. Example:
            // hasCloseButton false with a null or empty button list gives no bar, while
            // hasCloseButton true gives a bar with just the close button.
            return ShowModalDialogWithView(relativeView, view, title, icon, additionalNavButtons, hasCloseButton, animateFromRelativeView, fullScreen, hasCloseButton || additionalNavButtons != null && additionalNavButtons.Count > 0, maxWidth, maxHeight);
        }

        public static string ShowModalDialogWithViewNoNavbar(CPViewBase relativeView, CPViewBase view, bool fullScreen)
        {
            return ShowModalDialogWithView(relativeView, view, null, null, null, false, false, fullScreen, false, -1, -1);
        }

        /// <summary>
        /// Buttons and the close button are applied only when a navigation bar exists. The
        /// accessibility name is built from the title even when the title is null.
        /// </summary>
        private static string ShowModalDialogWithView(CPViewBase relativeView, CPViewBase view, string title, PathIcon icon, CPList additionalNavButtons, bool hasCloseButton, bool animateFromRelativeView, bool fullScreen, bool hasNavBar, double maxWidth, double maxHeight)
        {
            CPPopupViewDelegate delegateView = null;
            if (view is CPPopupViewDelegate)
                delegateView = (CPPopupViewDelegate) view;

            var contentVC = new CPContentViewController(view, title, icon, hasNavBar);
            if (hasNavBar)
            {
                contentVC.AddNavBarButtons(additionalNavButtons);
                contentVC.SetHasCloseButton(hasCloseButton);
            }

            CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, contentVC);
            nav.AccessibilityName = "navBar_" + UIUtility.GetValidAccessibilityName(title);
            ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(nav);

            return ShowPopup(relativeView, nav, new CPModalDialogPopupManager(relativeView.ContextId, nav, animateFromRelativeView ? relativeView : null, view, delegateView, fullScreen, maxWidth, maxHeight));
        }

        /// <summary>
        /// Wraps the view without a title, icon or navigation bar, and skips the modal navigation
        /// bar styling.
        /// </summary>
        public static string ShowModalDialogWithView(CPViewBase relativeView, CPViewBase view, bool animateFromRelativeView, double maxWidth, double maxHeight)
        {
            CPPopupViewDelegate delegateView = null;
            if (view is CPPopupViewDelegate)
                delegateView = (CPPopupViewDelegate)view;

            CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, new CPContentViewController(view, null, null, false));
            return ShowPopup(relativeView, nav,  new CPModalDialogPopupManager(relativeView.ContextId, nav, animateFromRelativeView ? relativeView : null, view, delegateView, false, maxWidth, maxHeight));
        }

        public static string ShowTallScreenModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
        {
            return ShowCustomSizedModalDialog(relativeView, vc, animateFromRelativeView, ThemeManager.Theme(relativeView.ContextId).MediumDialogWidth, -1);
        }
	    
        public static string ShowNarrowTallScreenModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
            {
                return ShowCustomSizedModalDialog(relativeView, vc, animateFromRelativeView, ThemeManager.Theme(relativeView.ContextId).NarrowDialogWidth, ThemeManager.Theme(relativeView.ContextId).NarrowDialogHeight);
            }

	    public static string ShowMediumScreenModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
		{
			return ShowCustomSizedModalDialog(relativeView, vc, animateFromRelativeView, ThemeManager.Theme(relativeView.ContextId).MediumDialogWidth, ThemeManager.Theme(relativeView.ContextId).MediumDialogHeight);
		}

        public static string ShowSmallScreenModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
        {
            return ShowCustomSizedModalDialog(relativeView, vc, animateFromRelativeView, NativeUIUtility.Utility().Densify(550), ThemeManager.Theme(relativeView.ContextId).MediumDialogHeight);
        }

        public static string ShowVerySmallScreenModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
        {
            return ShowCustomSizedModalDialog(relativeView, vc, animateFromRelativeView, NativeUIUtility.Utility().Densify(450), NativeUIUtility.Utility().Densify(370));
        }

        public static string ShowLargeScreenModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
        {
            return ShowCustomSizedModalDialog(relativeView, vc, animateFromRelativeView, ThemeManager.Theme(relativeView.ContextId).MediumDialogWidth, NativeUIUtility.Utility().Densify(768));
        }
	    
        public static string ShowNarrowEditorModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView)
            {
                return ShowCustomSizedModalDialog(relativeView, vc, animateFromRelativeView, ThemeManager.Theme(relativeView.ContextId).MediumDialogWidth, NativeUIUtility.Utility().Densify(438));
            }

        /// <summary>
        /// Copies the view controller's accessibility name to the navigation controller when it has
        /// one. After showing, it gives the delegate the returned id, which is null if no root view
        /// was found.
        /// </summary>
        private static string ShowCustomSizedModalDialog(CPViewBase relativeView, ViewControllerBase vc, bool animateFromRelativeView, double w, double h)
        {
            CPPopupViewDelegate delegateView = null;
            if (vc is CPPopupViewDelegate)
                delegateView = (CPPopupViewDelegate)vc;

            CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, vc);
            if (vc.AccessibilityName != null)
            {
                nav.AccessibilityName = vc.AccessibilityName;
            }
            ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(nav);

            var retValue = ShowPopup(relativeView, nav, new CPModalDialogPopupManager(relativeView.ContextId, nav, animateFromRelativeView ? relativeView : null, null, delegateView, false, w, h));

           if (delegateView != null)
               delegateView.PopupId = retValue;

           return retValue;
        }

        #endregion ModalDialogs

        #region ContentPopups

            /// <summary>
            /// Like the other content helpers, hands the new popup id to the content when it
            /// implements CPPopupViewDelegate so it can close itself later.
            /// </summary>
            public static string ShowContentPopup(CPViewBase relativeView, CPContentPopupManager manager)
            {
                var retValue = ShowPopup(relativeView, manager);

                if (manager.ContentView is CPPopupViewDelegate)
                    ((CPPopupViewDelegate) manager.ContentView).PopupId = retValue;

                return retValue;
            }

            public static string ShowContentPopup(CPViewBase relativeView, CPViewBase captureView, CPViewBase content, double contentWidth, double contentHeight, CPPopupPosition preferedLocation, string title, ExecutionBlock dismissedBlock)
            {
                var retValue = ShowPopup(relativeView,
                                   new CPContentPopupManager(relativeView, captureView, content, contentWidth, contentHeight,
                                                             dismissedBlock, preferedLocation, true, title, true));

                if (content is CPPopupViewDelegate)
                    ((CPPopupViewDelegate) content).PopupId = retValue;

                return retValue;
            }

	        public static string ShowContentPopupWithClearBackground(CPViewBase relativeView, CPViewBase captureView,
		        CPViewBase content, double contentWidth, double contentHeight,
		        CPPopupPosition preferedLocation, string title, ExecutionBlock dismissedBlock)
	        {
		        var retValue = ShowPopup(relativeView,
			        new CPContentPopupManager(relativeView, captureView, content, contentWidth, contentHeight,
				        false, dismissedBlock, preferedLocation, true, title, true, false));

		        if (content is CPPopupViewDelegate)
			        ((CPPopupViewDelegate) content).PopupId = retValue;

		        return retValue;
	        }

	        public static string ShowContentPopup(CPViewBase relativeView, CPViewBase captureView, CPViewBase content, double contentWidth, double contentHeight, CPPopupPosition preferedLocation, string title, bool acceptsInput, ExecutionBlock dismissedBlock)
            {
                var retValue = ShowPopup(relativeView,
                                   new CPContentPopupManager(relativeView, captureView, content, contentWidth, contentHeight,
                                                             dismissedBlock, preferedLocation, true, title, acceptsInput));

                if (content is CPPopupViewDelegate)
                    ((CPPopupViewDelegate) content).PopupId = retValue;

                return retValue;
            }

            public static string ShowContentPopup(CPViewBase relativeView, CPViewBase captureView, CPViewBase content, double contentWidth, double contentHeight, bool fitContentToSize, CPPopupPosition preferedLocation, string title, bool acceptsInput, bool hasBackground, ExecutionBlock dismissedBlock)
            {
                var retValue = ShowPopup(relativeView,
                                   new CPContentPopupManager(relativeView, captureView, content, contentWidth, contentHeight, fitContentToSize,
                                                             dismissedBlock, preferedLocation, hasBackground, title, acceptsInput, true));

                if (content is CPPopupViewDelegate)
                    ((CPPopupViewDelegate)content).PopupId = retValue;

                return retValue;
            }

            /// <summary>
            /// Keeps at most one tooltip per context by closing the previous one first. When
            /// clickToDismiss is true, the relative view doubles as the capture view; otherwise no
            /// capture view is passed.
            /// </summary>
            public static string ShowTooltip(CPViewBase relativeView, CPViewBase content, double contentWidth, double contentHeight, CPPopupPosition preferedLocation, CPThemeColor bgColor, bool clickToDismiss)
            {
                var manager = Manager(relativeView.ContextId);

                CPViewBase captureView = null;
                if (clickToDismiss)
                    captureView = relativeView;

                manager.CloseTooltipPopup();

                manager._tooltipPopupId = ShowPopup(relativeView,
                                              new CPTooltipPopupManager(relativeView, captureView, content, contentWidth,
                                                                        contentHeight, preferedLocation, bgColor, clickToDismiss));
                return manager._tooltipPopupId;
            }

            /// <summary>
            /// Id of the current tooltip, cleared by ClosePopup when that id is closed through it.
            /// </summary>
            private string _tooltipPopupId;

            /// <summary>
            /// Closes with animation. The id is cleared inside ClosePopup only when it is still in
            /// the lookup; an id that is no longer open is left as it is and the call does nothing.
            /// </summary>
            public void CloseTooltipPopup()
            {
                if (_tooltipPopupId != null)
                {
                    ClosePopup(_tooltipPopupId, true);
                }
            }

            /// <summary>
            /// Styles the caller's navigation controller for modal use and shows its root view as
            /// the popup content.
            /// </summary>
            public static string ShowNavigationControllerPopup(CPViewBase relativeView, CPViewBase captureView, CPNavigationViewController vc, double contentWidth, double contentHeight, CPPopupPosition preferedLocation, string title, ExecutionBlock dismissedBlock)
            {
                ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(vc);

                return ShowPopup(relativeView, vc,
                                   new CPContentPopupManager(relativeView, captureView, vc.View, contentWidth, contentHeight,
                                                                          dismissedBlock, preferedLocation, true, title, true));
            }

        #endregion ContentPopups

        #region Bubble Popups

        /// <summary>
        /// The 0, 0 sequence values and false for the disable-hints option leave out the onboarding
        /// step counter and checkbox used by ShowOnboardingBubblePopup; no close block or position
        /// is given.
        /// </summary>
        public static string ShowBubblePopup(CPViewBase relativeView, CPViewBase captureView, ExecutionBlock captureViewAction, string title, string message, string turnOffText, string gotItText, ExecutionBlock turnOffAll, ExecutionBlock turnOffCurrent, double preferredWidth)
            {
                var bubbleManager = new CPBubblePopupManager(relativeView, captureView, captureViewAction, title, message, turnOffText, gotItText, 0, 0, false, null, turnOffAll, turnOffCurrent, null, preferredWidth);
                return ShowPopup(relativeView, bubbleManager);
            }

            public static string ShowBubblePopup(CPViewBase relativeView, CPViewBase captureView, ExecutionBlock captureViewAction, string title, string message, string turnOffText, string gotItText, ExecutionBlock turnOffAll, ExecutionBlock turnOffCurrent, double x, double y, double preferredWidth)
            {
                var bubbleManager = new CPBubblePopupManager(relativeView, captureView, captureViewAction, title, message, turnOffText, gotItText, 0, 0, false, null, turnOffAll, turnOffCurrent, null, preferredWidth, x, y);
                return ShowPopup(relativeView, bubbleManager);
            }

            public static string ShowOnboardingBubblePopup(CPViewBase relativeView, CPViewBase captureView, ExecutionBlock captureViewAction, string title, string message, string leftButtonText, string rightButtonText, int sequenceIndex, int sequenceCount, bool showDisableHints, string disableHintsText, ExecutionBlock leftButtonPressedBlock, ExecutionBlock rightButtonPressedBlock, ExecutionBlock closeButtonPressedBlock, double x, double y, double preferredWidth)
            {
                var bubbleManager = new CPBubblePopupManager(relativeView, captureView, captureViewAction, title, message, leftButtonText, rightButtonText, sequenceIndex, sequenceCount, showDisableHints, disableHintsText, leftButtonPressedBlock, rightButtonPressedBlock, closeButtonPressedBlock, preferredWidth, x, y);
                return ShowPopup(relativeView, bubbleManager);
            }

        #endregion Bubble Popups

        #region Editor Dialogs

            /// <summary>
            /// -1 for maxCharacterCount is passed straight to the editor manager as the default for
            /// this overload.
            /// </summary>
            public static string ShowTextEditorPopup(CPViewBase relativeView, string startText, string hintText, string applyButtonText, string cancelButtonText, PathIcon applyIcon, StringBlock applyAction)
            {
                return ShowTextEditorPopup(relativeView, startText, hintText, applyButtonText, cancelButtonText, applyIcon, applyAction, -1);
            }

            public static string ShowTextEditorPopup(CPViewBase relativeView, string startText, string hintText, string applyButtonText, string cancelButtonText, PathIcon applyIcon, StringBlock applyAction, int maxCharacterCount)
            {
                return ShowPopup(relativeView, new CPEditTextPopupManager(relativeView, startText, hintText, applyButtonText, cancelButtonText, applyIcon, -1, applyAction, null, maxCharacterCount));
            }

            public static string ShowTextEditorPopup(CPViewBase relativeView, CPViewBase catpureView, string startText, string hintText, string applyButtonText, string cancelButtonText, PathIcon applyIcon, StringBlock applyAction)
            {
                return ShowPopup(relativeView, new CPEditTextPopupManager(relativeView, catpureView, startText, hintText, applyButtonText, cancelButtonText, applyIcon, -1, applyAction, null));
            }

            public static string ShowTextEditorPopup(CPViewBase relativeView, CPViewBase catpureView, string startText, string hintText, string applyButtonText, string cancelButtonText, PathIcon applyIcon, StringBlock applyAction, bool allowEmpty, KeyboardType keyboardType)
            {
                return ShowPopup(relativeView, new CPEditTextPopupManager(relativeView, catpureView, startText, hintText, applyButtonText, cancelButtonText, applyIcon, -1, applyAction, null, allowEmpty, keyboardType, null));
            }

	        public static string ShowTextEditorPopup(CPViewBase relativeView, CPViewBase catpureView, string startText, string hintText, string applyButtonText, string cancelButtonText, PathIcon applyIcon, StringBlock applyAction, bool allowEmpty, KeyboardType keyboardType, StringForStringBlock validateAction)
	        {
				return ShowPopup(relativeView, new CPEditTextPopupManager(relativeView, catpureView, startText, hintText, applyButtonText, cancelButtonText, applyIcon, -1, applyAction, null, allowEmpty, keyboardType, validateAction));
	        }
            
            #endregion Editor Dialogs

        #region Notification Popups

            /// <summary>
            /// A null relative view returns null without showing anything. When only a message is
            /// given, it is moved into the title and the message is cleared.
            /// </summary>
            public static string NotifyPositiveMessage(CPViewBase relativeView, string title, string message, string url)
            {
                if (relativeView == null)
                    return null;

                //Support alias
                if (title == null)
                {
                    title = message;
                    message = null;
                }

                CPNotificationMessageView v = new CPNotificationMessageView(relativeView.ContextId, title, message, url, ThemeManager.Theme(relativeView.ContextId).SuccessColor.Native);
                // The size is measured before showing because the measured width and height are
                // passed to the notification manager.
                v.CalculateSizeToFit();

                v.PopupId = CPPopupManager.ShowPopup(relativeView, new CPPopupNotificationMessageManager(relativeView, v, v.GetCalculatedWidth(), v.GetCalculatedHeight(), CPPopupPosition.Toast));
                // The accessibility name is set after the popup is shown, from the title after the
                // alias swap.
                UIUtility.SetAccessibilityName(v, "notificationOK_", title);

                return v.PopupId;
            }

            public static string NotifyErrorMessage(CPViewBase relativeView, string title, string message, string url)
            {
                if (relativeView == null)
                    return null;

                //Support alias
                if (title == null)
                {
                    title = message;
                    message = null;
                }

                CPNotificationMessageView v = new CPNotificationMessageView(relativeView.ContextId, title, message, url, ThemeManager.Theme(relativeView.ContextId).ErrorColor.Native);
                v.CalculateSizeToFit();
                
                v.PopupId = CPPopupManager.ShowPopup(relativeView, new CPPopupNotificationMessageManager(relativeView, v, v.GetCalculatedWidth (), v.GetCalculatedHeight(), CPPopupPosition.Toast));
                UIUtility.SetAccessibilityName(v, "notificationError_", title);

                return v.PopupId;
            }

            #endregion Notification Popups

        #region Misc

            public static string MaximizeView(CPViewBase view)
            {
                return ShowPopup(view, new CPMaximizePopupManager(view));
            }

	        public static string ShowHighlightPopup(CPViewBase view)
	        {
		        return ShowPopup(view, new CPHighlightAreaPopupManager(view));
	        }

            public static string ShowHighlightViewPopup(CPViewBase captureView, ExecutionBlock viewClicked)
            {
                return ShowPopup(captureView, new CPHighlightViewPopupManager(captureView, viewClicked));
            }

            /// <summary>
            /// Keeps at most one full-screen progress popup per context by hiding the previous one
            /// first. Without a cancel block none is passed on.
            /// </summary>
            public static void ShowFullScreenProgress(CPViewBase rootView, string labelText, ExecutionBlock cancelBlock)
            {
                var manager = Manager(rootView.ContextId);
                manager.HideFullScreenProgress();

                ExecutionBlock internalCancelBlock = null;
                if (cancelBlock != null)
                {
                    // Wraps the caller's cancel so the progress popup is hidden before the
                    // caller's code runs; the manager is resolved again at cancel time.
                    internalCancelBlock = () =>
                                          {
                                              Manager(rootView.ContextId).HideFullScreenProgress();
                                              cancelBlock();
                                          };
                }

                manager._fullScreenProgressId = CPPopupManager.ShowPopup(rootView,
                                                                new CPProgressPopupManager(rootView.ContextId, labelText,
                                                                                           internalCancelBlock));
            }

            /// <summary>
            /// Id of the current full-screen progress popup, or null when none is shown through
            /// ShowFullScreenProgress.
            /// </summary>
            private string _fullScreenProgressId;

            /// <summary>
            /// Closes with animation and clears the id even if the popup had already closed by
            /// other means.
            /// </summary>
            public void HideFullScreenProgress()
            {
                if (_fullScreenProgressId != null)
                {
                    ClosePopup(_fullScreenProgressId, true);
                    _fullScreenProgressId = null;
                }
            }

        #endregion Misc


        public static string ShowContentPopupWithNav(CPViewBase relativeView, CPViewBase captureView, CPViewBase view, string title, CPPopupPosition preferredLocation)
            {
                //need to make nav because options popup not connected well to it like other
                //popups and therefore does not get the nav button
                //the close button is needed so the user can get back out if he changed his mind
                //to remove the options popup
                var vc = new CPContentViewController(view, title, null, true);
                CPNavigationViewController nav = new CPNavigationViewController(relativeView.ContextId, vc);
                ThemeManager.Theme(relativeView.ContextId).StyleNavigationBarForModal(nav);

                // The content size is -1, -1, so it is unset, and no dismissed block is passed.
                return ShowPopup(relativeView, nav,
                                   new CPContentPopupManager(relativeView, captureView, view, -1, -1, false,
                                                             null, preferredLocation, true, title, false, true));
            }



        #endregion Static API Shortcut Methods
    }
}
