/*
 * Routes keyboard focus among registered views, which are grouped into sections that are ordered
 * by creation. Each section id maps to a list of FocusableElement wrappers that hold weak
 * references, and Tab and Shift+Tab walk the current list and spill into the next or previous
 * section. A start point recorded on each key press lets the recursive skipping of unfocusable
 * entries stop when it wraps back to where it began. The Oem6 and Oem4 combos highlight a whole
 * section with a popup that a one-shot timer closes. The active command set is built from the
 * focused text box, the active element, its section, a paging view, caller intercepts and finally
 * the manager's own combos.
 */
using System;
using System.Windows.Input;
namespace Infragistics {
    /// <summary>
    /// This class is responsible for taking input and giving out focus to appropriate components.
    /// It offers commands for keyboard navigation in both directions, and between sections.
    /// This is controlled by section registration.
    /// </summary>
    public class CPFocusManager : CPKeyboardCommandListener {
        /// <summary>
        /// Sections in creation order; each section's Index is its position at creation, and
        /// GetSectionByIndex finds sections by that Index.
        /// </summary>
        CPList _sections;
        /// <summary>
        /// The section that navigation starts from; CreateNewSection sets it to the first section
        /// created, and it follows focus and highlights afterwards.
        /// </summary>
        public CPSection CurrentSection;
        /// <summary>
        /// Maps a section id to a CPList of FocusableElement wrappers in tab order;
        /// UnregisterFocusableElements drops a key when it empties that key's list.
        /// </summary>
        CPDictionary _focusableElements;
        /// <summary>
        /// Maps a parent container id to the ChildFocusListener that is notified when an element
        /// with that ParentContainerId becomes active.
        /// </summary>
        CPDictionary _childFocusListeners;
        /// <summary>
        /// Wrapper of the element that navigation treats as current; it can stay set while the
        /// element is not marked focused, which the flag below tracks.
        /// </summary>
        FocusableElement _currentActiveElement;
        /// <summary>
        /// Start point of a Tab sequence: StoreFirstFocusMovePoint sets the section and resets the
        /// index to -1, the first step records the active element's index, and a later step that
        /// returns to that section and index stops.
        /// </summary>
        string _initialIdOfSection;
        int _initialIndexOfElement;
        bool _currentActiveElementIsFocused;
        /// <summary>
        /// Id of the popup from HighlightSection; it is null when the highlighted section had no
        /// container.
        /// </summary>
        string _sectionPopupId;
        CPTimer _sectionHighlightTimer;
        /// <summary>
        /// View to activate in OnViewDidAppear; it is cleared after use, so it applies once.
        /// </summary>
        CPWeakObject _initialFocus;
        string _identifier;
        /// <summary>
        /// Id returned by RegisterPagingContainer; only this latest id unregisters, so a key from
        /// an earlier registration cannot clear a newer paging view.
        /// </summary>
        string _pagingRegId;
        CPWeakObject _pagingView;
        /// <summary>
        /// Id returned by RegisterFocusedTextbox; UnregisterFocusedTextbox ignores any other key.
        /// </summary>
        string _focusedTextboxgRegId;
        CPWeakObject _focusedTextBox;
        /// <summary>
        /// Starts with no sections; the first CreateNewSection call makes its section current.
        /// </summary>
        public CPFocusManager(string contextId) : base(contextId)
        {
            CurrentSection = null;
            _sections = new CPList();
            _focusableElements = new CPDictionary();
            _childFocusListeners = new CPDictionary();
            _identifier = NativeStringUtility.GenerateUID();
        }
        public string Identifier { get { return _identifier; } }
        /// <summary>
        /// Stores only a weak reference, so a view that is released before OnViewDidAppear is
        /// skipped.
        /// </summary>
        public void SetInitialFocusElement(CPViewBase view)
        {
            _initialFocus = new CPWeakObject(view);
        }
        public FocusableElement GetCurrentActiveElement()
        {
            return _currentActiveElement;
        }
        /// <summary>
        /// Builds the manager's own commands and returns an empty list when keyboard navigation is
        /// disabled for this context. The section-switching combos are added only when more than
        /// one section exists, since with one there is nowhere to switch.
        /// </summary>
        CPList GetFocusManagerLevelKeyCombos()
        {
            CPList retVal = new CPList();
            if (CPKeyboardEventManager.Manager(this.ContextId).KeyboardNavigationEnabled) {
                retVal.Add(new CPKeyCommand(new CPKeyCombo("Move Focus Forward", Key.Tab, false, false, false), new CPKeyboardCommandBlock((k) =>
                {
                    // Each Tab press resets the start point before moving, so skips that recurse
                    // through GiveCurrentActiveElementFocus stop if they wrap back to the starting
                    // element.
                    this.StoreFirstFocusMovePoint();
                    this.MoveFocusForward();
                }
)));
                retVal.Add(new CPKeyCommand(new CPKeyCombo("Move Focus Back", Key.Tab, false, true, false), new CPKeyboardCommandBlock((k) =>
                {
                    this.StoreFirstFocusMovePoint();
                    this.MoveFocusBackward();
                }
)));
                if (_sections != null && _sections.Count > 1) {
                    retVal.Add(new CPKeyCommand(new CPKeyCombo("Next Section", Key.Oem6, true, false, false), new CPKeyboardCommandBlock((k) =>
                    {
                        this.MoveToNextSection();
                    }
)));
                    retVal.Add(new CPKeyCommand(new CPKeyCombo("Previous Section", Key.Oem4, true, false, false), new CPKeyboardCommandBlock((k) =>
                    {
                        this.MoveBackSection();
                    }
)));
                }
            }
            return retVal;
        }
        /// <summary>
        /// Combines the section container's commands with those of every live, focusable element in
        /// the section that opts in through SupportsSectionKeyCommands. A section without a
        /// container starts from an empty list; sectionId is expected to name a created section.
        /// </summary>
        CPList GetSectionKeyboardCommands(string sectionId)
        {
            CPSectionContainer sectionContainer = GetSectionById(sectionId).SectionContainer;
            CPList retVal = sectionContainer != null ? sectionContainer.GetSupportedKeyCommands() : new CPList();
            if (_focusableElements.ContainsKey(sectionId)) {
                CPList elements = (CPList)_focusableElements[sectionId];
                for (int i = 0; i < elements.Count; i++) {
                    FocusableElement elem = (FocusableElement)elements[i];
                    FocusableElementDelegate item = elem.GetElement();
                    if (elem.IsFocusable && item != null && item.SupportsSectionKeyCommands()) {
                        ArrayUtility.AddToCPReadOnlyList(retVal, item.GetSupportedSectionKeyCommands());
                    }
                }
            }
            return retVal;
        }
        /// <summary>
        /// Sets the index to -1 so that the next MoveFocusForward or MoveFocusBackward records the
        /// start index; nothing changes when no section is current.
        /// </summary>
        void StoreFirstFocusMovePoint()
        {
            if (this.CurrentSection != null) {
                _initialIdOfSection = this.CurrentSection.SectionId;
                _initialIndexOfElement = -1;
            }
        }
        /// <summary>
        /// Assembles the active command list, with the focused text box's commands first. If that
        /// text box disallows outside commands, the active element contributes only its commands
        /// that include a Tab combo, so Tab can still leave the text box. Otherwise the active
        /// element, the current section and a visible paging view contribute all of their commands.
        /// Intercept commands and the manager's own combos are appended last in both cases.
        /// </summary>
        public CPList GetCurrentListOfSupportedKeyCombos(CPList interceptCommands)
        {
            CPList retVal = new CPList();
            if (this.HasFocusedTextBox) {
                ArrayUtility.AddToCPReadOnlyList(retVal, this.GetFocusedTextbox().GetSupportedKeyCommands());
            }
            if (this.HasFocusedTextBox && !this.GetFocusedTextbox().AllowOutsideKeyCommandsAtSameLevel) {
                if (_currentActiveElement != null) {
                    FocusableElementDelegate passToElement = _currentActiveElement.GetElement();
                    if (passToElement != null) {
                        CPList commands = passToElement.GetSupportedKeyCommands();
                        CPList commandsWithTabKeyCombo = new CPList();
                        // Keeps a command if any of its combos uses Tab; the break stops a command
                        // with several Tab combos from being added twice.
                        for (int i = 0; i < commands.Count; i++) {
                            CPKeyCommand keyCommand = (CPKeyCommand)commands[i];
                            for (int j = 0; j < keyCommand.Combos.Count; j++) {
                                if (((CPKeyCombo)keyCommand.Combos[j]).Key == Key.Tab) {
                                    commandsWithTabKeyCombo.Add(keyCommand);
                                    break;
                                }
                            }
                        }
                        ArrayUtility.AddToCPReadOnlyList(retVal, commandsWithTabKeyCombo);
                    }
                }
            }
            else {
                {
                    if (_currentActiveElement != null) {
                        FocusableElementDelegate passToElement = _currentActiveElement.GetElement();
                        if (passToElement != null) {
                            ArrayUtility.AddToCPReadOnlyList(retVal, passToElement.GetSupportedKeyCommands());
                        }
                    }
                    CPSection currentSection = this.CurrentSection;
                    if (currentSection != null) {
                        ArrayUtility.AddToCPReadOnlyList(retVal, this.GetSectionKeyboardCommands(currentSection.SectionId));
                    }
                }
                // Paging commands apply only while the paging view is still alive and not hidden.
                CPViewBase pageView = this.GetPagingView();
                if (pageView != null && !pageView.IsHidden) {
                    ArrayUtility.AddToCPReadOnlyList(retVal, pageView.GetPagingKeyCommands());
                }
            }
            if (interceptCommands != null) {
                ArrayUtility.AddToCPReadOnlyList(retVal, interceptCommands);
            }
            ArrayUtility.AddToCPReadOnlyList(retVal, this.GetFocusManagerLevelKeyCombos());
            return retVal;
        }
        /// <summary>
        /// Returns null when no text box is focused. A manager that is not topmost falls back to
        /// the full command list when the scoped list is null or empty, while the topmost manager
        /// keeps an empty result.
        /// </summary>
        public CPList GetFocusedTextViewCommands(bool isTopMostManager)
        {
            if (this.HasFocusedTextBox) {
                CPList retVal = this.GetFocusedTextbox().GetSupportedKeyCommands(isTopMostManager);
                if (!isTopMostManager) {
                    if (retVal == null || retVal.Count == 0) {
                        retVal = this.GetFocusedTextbox().GetSupportedKeyCommands();
                    }
                }
                return retVal;
            }
            return null;
        }
        /// <summary>
        /// Replaces any earlier paging view; the new id makes keys from earlier registrations stop
        /// working.
        /// </summary>
        public string RegisterPagingContainer(CPViewBase pagingView)
        {
            _pagingRegId = NativeStringUtility.GenerateUID();
            _pagingView = new CPWeakObject(pagingView);
            return _pagingRegId;
        }
        public bool UnregisterPagingContainer(string key)
        {
            if (CPStringUtility.AreStringsEqual(key, _pagingRegId)) {
                _pagingView = null;
                return true;
            }
            return false;
        }
        CPViewBase GetPagingView()
        {
            if (_pagingView != null && _pagingView.IsAlive) {
                return (CPViewBase)_pagingView.Value;
            }
            return null;
        }
        /// <summary>
        /// Passing null clears the registration and returns null; otherwise it returns a fresh id,
        /// which must be passed to UnregisterFocusedTextbox.
        /// </summary>
        public string RegisterFocusedTextbox(CPTextViewBase textBox)
        {
            if (textBox == null) {
                _focusedTextboxgRegId = null;
                _focusedTextBox = null;
            }
            else {
                _focusedTextboxgRegId = NativeStringUtility.GenerateUID();
                _focusedTextBox = new CPWeakObject(textBox);
            }
            return _focusedTextboxgRegId;
        }
        public void UnregisterFocusedTextbox(string key)
        {
            if (CPStringUtility.AreStringsEqual(key, _focusedTextboxgRegId)) {
                _focusedTextBox = null;
            }
        }
        public CPTextViewBase GetFocusedTextbox()
        {
            if (this.HasFocusedTextBox) {
                return (CPTextViewBase)_focusedTextBox.Value;
            }
            return null;
        }
        /// <summary>
        /// True when no text box is focused or when the focused one agrees to lose focus.
        /// </summary>
        public bool CanCurrentTextBoxLoseFocus()
        {
            CPTextViewBase txt = this.GetFocusedTextbox();
            if (txt != null) {
                if (!txt.CanLoseFocus()) {
                    return false;
                }
            }
            return true;
        }
        /// <summary>
        /// Becomes false once the weak reference is collected, even without an unregister call.
        /// </summary>
        public bool HasFocusedTextBox { get { return _focusedTextBox != null && _focusedTextBox.IsAlive; } }
        public bool TextboxHandledCommand(CPKeyCombo command)
        {
            return this.HasFocusedTextBox && this.GetFocusedTextbox().CapturesKey(command);
        }
        public bool CurrentElementHandledCommand(CPKeyCombo command)
        {
            return _currentActiveElement != null;
        }
        /// <summary>
        /// Notifies the element only when it was marked focused, and clears the flag first, so
        /// repeated calls notify once.
        /// </summary>
        void CurrentElementLostFocus()
        {
            if (_currentActiveElement != null && _currentActiveElementIsFocused) {
                _currentActiveElementIsFocused = false;
                FocusableElementDelegate commit = _currentActiveElement.GetElement();
                if (commit != null) {
                    commit.ElementLostFocus();
                }
            }
        }
        /// <summary>
        /// Activates the registered entry that wraps element, searching every section. A
        /// DynamicFocusableContainer entry also matches when element is a view whose
        /// ParentContainerId equals the container's id; the container is told of the manual focus
        /// and becomes active. With no match, the search repeats with the view's parent when that
        /// parent is a FocusableElementDelegate, so it climbs to a registered ancestor. Passing
        /// null drops the active element, and then nothing matches.
        /// </summary>
        public void SetCurrentActiveElement(FocusableElementDelegate element, bool giveFocus)
        {
            if (element == null) {
                this.CurrentElementLostFocus();
                _currentActiveElement = null;
            }
            bool setActiveElement = false;
            CPList sectionKeys = NativeDictionaryUtility.GetKeys(_focusableElements);
            for (int i = 0; i < sectionKeys.Count; i++) {
                string sectionId = (string)sectionKeys[i];
                CPList elements = (CPList)_focusableElements[sectionId];
                for (int j = 0; j < elements.Count; j++) {
                    FocusableElement elem = ((FocusableElement)elements[j]);
                    FocusableElementDelegate item = elem.GetElement();
                    // Entries whose wrapper is not focusable are skipped entirely, even when they
                    // wrap element.
                    if (elem.IsFocusable) {
                        if (item != null && item == element) {
                            setActiveElement = true;
                            // Activating the element that is already active and focused returns
                            // early, so it is not refocused or notified again; a different active
                            // element is first told that it lost focus.
                            if (_currentActiveElement != null) {
                                if (elem != _currentActiveElement) {
                                    CurrentElementLostFocus();
                                }
                                else if (_currentActiveElementIsFocused) {
                                    return;
                                }
                            }
                        }
                        else if (item is DynamicFocusableContainer && element is CPViewBase) {
                            DynamicFocusableContainer container = (DynamicFocusableContainer)item;
                            CPViewBase view1 = (CPViewBase)container;
                            CPViewBase view2 = (CPViewBase)element;
                            if (view1.GetContainerId().Equals(view2.ParentContainerId)) {
                                setActiveElement = true;
                                // Setting the flag here means a different previous element
                                // receives ElementLostFocus below even when it was not marked
                                // focused.
                                _currentActiveElementIsFocused = true;
                                container.ElementInContainerGotManualFocus(view2);
                                if (_currentActiveElement != null) {
                                    FocusableElementDelegate current = _currentActiveElement.GetElement();
                                    if (current != null && current != view1) {
                                        CurrentElementLostFocus();
                                    }
                                }
                            }
                        }
                        if (setActiveElement) {
                            _currentActiveElement = elem;
                            // With giveFocus the element goes through
                            // GiveCurrentActiveElementFocus, which may move on to a neighbour if
                            // the element cannot take focus; otherwise it is only marked focused.
                            if (giveFocus) {
                                this.GiveCurrentActiveElementFocus(true);
                            }
                            else {
                                _currentActiveElementIsFocused = true;
                            }
                            // Notifies the listener registered under the element's
                            // ParentContainerId, if there is one.
                            string newChildParentId = this.GetFocusElementParentContainerId(_currentActiveElement.GetElement());
                            if (!CPStringUtility.IsNullOrEmpty(newChildParentId) && _childFocusListeners.ContainsKey(newChildParentId)) {
                                ChildFocusListener newListener = (ChildFocusListener)_childFocusListeners[newChildParentId];
                                if (newListener != null) {
                                    newListener.ChildGotFocus();
                                }
                            }
                            // CurrentSection follows the section in whose list the element was
                            // found.
                            this.CurrentSection = GetSectionById(sectionId);
                            return;
                        }
                    }
                }
            }
            if (!setActiveElement) {
                if (element is CPViewBase) {
                    CPViewBase elemAsView = (CPViewBase)element;
                    // Recursing with the parent lets a child view of a registered view activate
                    // that ancestor; without such a parent, the previous element just loses focus.
                    if (elemAsView.GetParent() is FocusableElementDelegate) {
                        SetCurrentActiveElement((FocusableElementDelegate)elemAsView.GetParent(), giveFocus);
                    }
                    else {
                        CurrentElementLostFocus();
                    }
                }
                else {
                    CurrentElementLostFocus();
                }
            }
        }
        /// <summary>
        /// Focus is moving forward
        /// </summary>
        public void MoveFocusForward()
        {
            // Both variables start as the active element; comparing them at the end decides
            // whether focus actually changed.
            FocusableElement oldFocusElement = _currentActiveElement;
            FocusableElement newFocusElement = _currentActiveElement;
            // Clears any section highlight and native focus before choosing the next element.
            this.HideSectionHighlight();
            NativeUIUtility.Utility().ClearFocus();
            if (_sections != null && _sections.Count == 0) {
                return;
            }
            // With no active element, starts at the first entry of the current section; if that
            // section has no registered list, starts at the first entry of the section from
            // GetNextSection.
            if (newFocusElement == null) {
                if (_focusableElements.ContainsKey(CurrentSection.SectionId)) {
                    CPList elems = (CPList)_focusableElements[CurrentSection.SectionId];
                    if (elems.Count > 0) {
                        newFocusElement = (FocusableElement)elems[0];
                    }
                }
                else {
                    CPSection nextSection = this.GetNextSection();
                    if (nextSection != null) {
                        CurrentSection = nextSection;
                        CPList elems = (CPList)_focusableElements[CurrentSection.SectionId];
                        if (elems.Count > 0) {
                            newFocusElement = (FocusableElement)elems[0];
                        }
                    }
                }
            }
            else {
                // An element that is still active but marked unfocused, for example by
                // CurrentElementLostFocus, is refocused in place instead of being stepped past.
                if (!_currentActiveElementIsFocused && this.IsElementFocusable(_currentActiveElement)) {
                    GiveCurrentActiveElementFocus(true);
                    return;
                }
                FocusableElementDelegate item = newFocusElement.GetElement();
                string sectionId = newFocusElement.SectionId;
                CPList elements = (CPList)_focusableElements[sectionId];
                bool gotoNextSection = false;
                int elementsCount = elements.Count;
                // Finds the active entry by reference and steps to its successor; a successor that
                // cannot take focus is matched on the next iteration and stepped past in turn.
                // Example: with A, B, C and A active but B hidden, i=0 picks B, which fails, and
                // i=1 picks C and breaks.
                for (int i = 0; i < elementsCount; i++) {
                    if (((FocusableElement)elements[i]) == newFocusElement) {
                        // The first step after a key press records the start index; later steps,
                        // including recursive ones, stop when they come back to it.
                        if (_initialIndexOfElement == -1) {
                            _initialIndexOfElement = i;
                        }
                        else if (sectionId.Equals(_initialIdOfSection) && i == _initialIndexOfElement) {
                            return;
                        }
                        // From the last entry, the walk spills into the next section.
                        if (i < (elementsCount - 1)) {
                            newFocusElement = (FocusableElement)elements[i + 1];
                            if (newFocusElement.IsFocusable && this.IsElementFocusable(newFocusElement)) {
                                break;
                            }
                        }
                        else {
                            gotoNextSection = true;
                            break;
                        }
                    }
                }
                // If GetNextSection finds nothing, the current section is kept and its first entry
                // chosen, which wraps within a single section. The chosen entry is not checked
                // here; GiveCurrentActiveElementFocus moves on again if it cannot take focus.
                if (gotoNextSection) {
                    CPSection nextSection = this.GetNextSection();
                    if (nextSection != null) {
                        CurrentSection = nextSection;
                    }
                    elements = (CPList)_focusableElements[CurrentSection.SectionId];
                    if (elements.Count > 0) {
                        newFocusElement = (FocusableElement)elements[0];
                    }
                    else {
                        newFocusElement = null;
                    }
                }
            }
            // With no candidate, the active element is notified and cleared.
            if (newFocusElement == null) {
                CurrentElementLostFocus();
                _currentActiveElement = null;
                return;
            }
            // Ending on the same element sends no notifications.
            if (newFocusElement != oldFocusElement) {
                CurrentElementLostFocus();
                _currentActiveElement = newFocusElement;
                GiveCurrentActiveElementFocus(true);
            }
        }
        /// <summary>
        /// Focuses the active element or, if it cannot take focus, recurses into MoveFocusForward
        /// or MoveFocusBackward in the given direction. A DynamicFocusableContainer with focusable
        /// children passes focus to them through ContainerGotForwardFocus or
        /// ContainerGotBackwardFocus and is then itself sent ElementGotFocus if it passes
        /// IsElementFocusable. An empty container is marked focused, then skipped by the recursive
        /// move. Does nothing when no element is active.
        /// </summary>
        void GiveCurrentActiveElementFocus(bool focusIsMovingForwards)
        {
            bool shouldSkip = true;
            if (_currentActiveElement != null) {
                FocusableElementDelegate current = _currentActiveElement.GetElement();
                if (_currentActiveElement.IsFocusable && current != null && current is DynamicFocusableContainer) {
                    DynamicFocusableContainer container = (DynamicFocusableContainer)current;
                    if (container.ContainerHasFocusableElements()) {
                        if (focusIsMovingForwards) {
                            container.ContainerGotForwardFocus();
                        }
                        else {
                            container.ContainerGotBackwardFocus();
                        }
                    }
                    else {
                        _currentActiveElementIsFocused = true;
                        shouldSkip = false;
                    }
                }
                if (current != null && shouldSkip && this.IsElementFocusable(_currentActiveElement)) {
                    _currentActiveElementIsFocused = true;
                    current.ElementGotFocus();
                }
                else {
                    if (focusIsMovingForwards) {
                        this.MoveFocusForward();
                    }
                    else {
                        this.MoveFocusBackward();
                    }
                }
            }
        }
        /// <summary>
        /// Only CPFocusViewDelegate elements yield a parent id; null means no listener lookup.
        /// </summary>
        string GetFocusElementParentContainerId(FocusableElementDelegate elemItem)
        {
            if (elemItem != null && elemItem is CPFocusViewDelegate) {
                CPFocusViewDelegate v = (CPFocusViewDelegate)elemItem;
                return v.ParentContainerId;
            }
            return null;
        }
        /// <summary>
        /// A view-backed element fails when it is hidden, disabled, not focusable or fully
        /// transparent. Every element also needs a focusable wrapper and a section container, if
        /// any, that allows focus. element.SectionId is expected to name a created section.
        /// </summary>
        bool IsElementFocusable(FocusableElement element)
        {
            FocusableElementDelegate item = element.GetElement();
            if (item != null && item is CPViewBase) {
                CPViewBase viewItem = (CPViewBase)item;
                if (viewItem.IsHidden || viewItem.IsDisabled() || !viewItem.IsFocusable || viewItem.Opacity == 0) {
                    return false;
                }
            }
            CPSection section = this.GetSectionById(element.SectionId);
            CPSectionContainer container = section.SectionContainer;
            bool canGetFocus = container == null || container.CanSectionGetFocus();
            return element.IsFocusable && canGetFocus;
        }
        /// <summary>
        /// True when the section has the highest index or no later section has a key in the map; a
        /// key whose list is empty still counts.
        /// </summary>
        bool IsLastSectionWithFocusElements(CPSection section)
        {
            if (section.Index == _sections.Count - 1) {
                return true;
            }
            for (int i = 0; i < _sections.Count; i++) {
                CPSection iSection = (CPSection)_sections[i];
                if (iSection.Index > section.Index) {
                    if (_focusableElements.ContainsKey(iSection.SectionId)) {
                        return false;
                    }
                }
            }
            return true;
        }
        /// <summary>
        /// Scans upward from the section's own index, inclusive, and returns the first section
        /// whose container allows focus and whose list is non-empty, or null. It does not wrap;
        /// GetNextSection wraps by starting at index 0.
        /// </summary>
        CPSection GetNextSectionWithFocusElements(CPSection section)
        {
            if (_sections.Count > 0) {
                for (int i = section.Index; i < _sections.Count; i++) {
                    CPSection nextSection = this.GetSectionByIndex(i);
                    if (nextSection.SectionContainer == null || nextSection.SectionContainer.CanSectionGetFocus()) {
                        if (_focusableElements.ContainsKey(nextSection.SectionId)) {
                            if (((CPList)_focusableElements[nextSection.SectionId]).Count > 0) {
                                return nextSection;
                            }
                        }
                    }
                }
            }
            return null;
        }
        /// <summary>
        /// Scans downward from the section's own index, inclusive, with the same tests as the
        /// upward scan, and returns null when none qualify.
        /// </summary>
        CPSection GetPreviousSectionWithFocusElements(CPSection section)
        {
            if (_sections.Count > 0) {
                for (int i = section.Index; i >= 0; i--) {
                    CPSection prevSection = this.GetSectionByIndex(i);
                    if (prevSection.SectionContainer == null || prevSection.SectionContainer.CanSectionGetFocus()) {
                        if (_focusableElements.ContainsKey(prevSection.SectionId)) {
                            if (((CPList)_focusableElements[prevSection.SectionId]).Count > 0) {
                                return prevSection;
                            }
                        }
                    }
                }
            }
            return null;
        }
        /// <summary>
        /// An explicit NextSectionId wins when it resolves; otherwise the scan starts after the
        /// current section, or at index 0 when no later section has elements. Example: sections 0,
        /// 1 and 2 with elements only in 0 and 2. From 0 the scan starts at 1 and returns 2; from
        /// 2, the last index, it restarts at 0 and returns 0.
        /// </summary>
        CPSection GetNextSection()
        {
            CPSection activeSection = CurrentSection;
            CPSection next = null;
            if (!CPStringUtility.IsNullOrEmpty(activeSection.NextSectionId)) {
                next = this.GetSectionById(activeSection.NextSectionId);
            }
            if (next == null) {
                if (this.IsLastSectionWithFocusElements(CurrentSection)) {
                    next = this.GetNextSectionWithFocusElements(this.GetSectionByIndex(0));
                }
                else {
                    next = this.GetNextSectionWithFocusElements(this.GetSectionByIndex(CurrentSection.Index + 1));
                }
            }
            return next;
        }
        /// <summary>
        /// A section that names the current one as its NextSectionId is taken as the previous
        /// section, so explicit chains run both ways. Otherwise it scans down from the section
        /// before the current one and wraps to the last index. The wrapped scan includes the
        /// current section, so that section is returned when it is the only one with elements.
        /// </summary>
        CPSection GetPrevSection()
        {
            CPSection activeSection = CurrentSection;
            for (int i = 0; i < _sections.Count; i++) {
                CPSection testSection = (CPSection)_sections[i];
                if (!CPStringUtility.IsNullOrEmpty(testSection.NextSectionId) && CPStringUtility.AreStringsEqual(activeSection.SectionId, testSection.NextSectionId)) {
                    return testSection;
                }
            }
            CPSection prev;
            if (CurrentSection.Index == 0) {
                prev = this.GetPreviousSectionWithFocusElements(this.GetSectionByIndex(_sections.Count - 1));
            }
            else {
                prev = this.GetPreviousSectionWithFocusElements(this.GetSectionByIndex(CurrentSection.Index - 1));
                if (prev == null) {
                    prev = this.GetPreviousSectionWithFocusElements(this.GetSectionByIndex(_sections.Count - 1));
                }
            }
            return prev;
        }
        /// <summary>
        /// Null yields false; otherwise the view must be focusable, visible, not fully transparent
        /// and enabled.
        /// </summary>
        public static bool CanFocus(CPViewCore view)
        {
            if (view == null) {
                return false;
            }
            if (view.IsFocusable && !view.IsHidden && view.Opacity != 0 && !view.IsDisabled()) {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Mirrors MoveFocusForward but walks toward lower indexes and enters sections at their
        /// last entry. With no active element it always starts in the previous section, not the
        /// current one. Entries also match through IsSameElementReference when two wrappers hold
        /// the same view. When no previous section is found, the entry reached at index 0 stays the
        /// candidate.
        /// </summary>
        public void MoveFocusBackward()
        {
            FocusableElement oldFocusElement = _currentActiveElement;
            FocusableElement newFocusElement = _currentActiveElement;
            this.HideSectionHighlight();
            NativeUIUtility.Utility().ClearFocus();
            if (_sections.Count == 0) {
                return;
            }
            if (newFocusElement == null) {
                CPSection nextSection = this.GetPrevSection();
                if (nextSection != null) {
                    CurrentSection = nextSection;
                    // A section without a registered list yields no candidate.
                    System.Collections.Generic.List<object> elemList = _focusableElements.ContainsKey(CurrentSection.SectionId) ? (System.Collections.Generic.List<object>)_focusableElements[CurrentSection.SectionId] : null;
                    if (elemList != null && elemList.Count > 0) {
                        newFocusElement = (FocusableElement)elemList[elemList.Count - 1];
                    }
                }
            }
            else {
                FocusableElementDelegate item = newFocusElement.GetElement();
                string sectionId = newFocusElement.SectionId;
                CPList elements = (CPList)_focusableElements[sectionId];
                bool gotoPrevSection = false;
                for (int j = elements.Count - 1; j >= 0; j--) {
                    FocusableElement elemItem = (FocusableElement)elements[j];
                    if (elemItem == newFocusElement || FocusableElement.IsSameElementReference(elemItem, newFocusElement)) {
                        // Same start-index bookkeeping as in the forward walk, so a wrap back to
                        // the start stops the sequence.
                        if (_initialIndexOfElement == -1) {
                            _initialIndexOfElement = j;
                        }
                        else if (sectionId.Equals(_initialIdOfSection) && j == _initialIndexOfElement) {
                            return;
                        }
                        // Steps to the predecessor; a predecessor that cannot take focus is
                        // matched on the next iteration and stepped past.
                        if (j != 0) {
                            if (elements.Count > 0) {
                                newFocusElement = (FocusableElement)elements[j - 1];
                            }
                            if (newFocusElement != null && newFocusElement.IsFocusable && this.IsElementFocusable(newFocusElement)) {
                                break;
                            }
                        }
                        else {
                            gotoPrevSection = true;
                            break;
                        }
                    }
                }
                if (gotoPrevSection) {
                    CPSection nextSection = this.GetPrevSection();
                    if (nextSection != null) {
                        CurrentSection = nextSection;
                        CPList elems = (CPList)_focusableElements[CurrentSection.SectionId];
                        if (elems.Count > 0) {
                            newFocusElement = (FocusableElement)elems[elems.Count - 1];
                        }
                        else {
                            newFocusElement = null;
                        }
                    }
                }
            }
            if (newFocusElement == null) {
                CurrentElementLostFocus();
                _currentActiveElement = null;
                return;
            }
            if (newFocusElement != oldFocusElement) {
                CurrentElementLostFocus();
                _currentActiveElement = newFocusElement;
                GiveCurrentActiveElementFocus(false);
            }
        }
        /// <summary>
        /// Registers an element with the manager
        /// </summary>
        public void RegisterFocusableElement(CPViewCore view, string sectionId)
        {
            // Notifies the view first, then appends a new wrapper even if the view is already
            // listed, so calling twice adds a second entry. The wrapper holds only a weak
            // reference; collected entries are pruned by UnregisterFocusElement.
            view.FocusManagerRegistered(sectionId);
            if (!_focusableElements.ContainsKey(sectionId)) {
                _focusableElements[sectionId] = new CPList();
            }
            CPList arr = (CPList)_focusableElements[sectionId];
            FocusableElement elem = new FocusableElement(new CPWeakObject(view));
            elem.SectionId = sectionId;
            arr.Add(elem);
        }
        /// <summary>
        /// Registers a set of elements with the manager
        /// </summary>
        public void RegisterFocusableElements(CPList focusableElements, string sectionId)
        {
            // Each wrapper gets the section id, even when sectionId is null and nothing is
            // registered.
            for (int i = 0; i < focusableElements.Count; i++) {
                ((FocusableElement)focusableElements[i]).SectionId = sectionId;
            }
            if (sectionId == null) {
                return;
            }
            if (!_focusableElements.ContainsKey(sectionId)) {
                _focusableElements[sectionId] = new CPList();
            }
            CPList arr = (CPList)_focusableElements[sectionId];
            for (int i = 0; i < focusableElements.Count; i++) {
                FocusableElement focusable = (FocusableElement)focusableElements[i];
                FocusableElementDelegate viewOrElem = focusable.GetElement();
                // Skips wrappers that are already listed or whose target has been collected.
                // Interaction views are added and notified, and a DynamicFocusableContainer is
                // added without notification. Any other delegate is listed only if it supports
                // section key commands, but it is notified either way.
                if (viewOrElem != null && !arr.Contains(focusable)) {
                    if (viewOrElem is CPInteractionView) {
                        arr.Add(focusable);
                        viewOrElem.FocusManagerRegistered(focusable.SectionId);
                    }
                    else if (viewOrElem is DynamicFocusableContainer) {
                        arr.Add(focusable);
                    }
                    else {
                        if (viewOrElem.SupportsSectionKeyCommands()) {
                            arr.Add(focusable);
                        }
                        viewOrElem.FocusManagerRegistered(focusable.SectionId);
                    }
                }
            }
        }
        /// <summary>
        /// Unregisters an element with the manager
        /// </summary>
        public void UnregisterFocusElement(CPFocusViewDelegate element, string sectionId)
        {
            // If the element is active, it is deactivated first, which sends it ElementLostFocus
            // when it was marked focused.
            FocusableElementDelegate assignedFocus = _currentActiveElement != null ? _currentActiveElement.GetElement() : null;
            if (assignedFocus == element) {
                SetCurrentActiveElement(null, false);
            }
            int index = -1;
            if (sectionId != null && _focusableElements.ContainsKey(sectionId)) {
                CPList arr = (CPList)_focusableElements[sectionId];
                for (int i = 0; i < arr.Count; i++) {
                    FocusableElement focusable = (FocusableElement)arr[i];
                    bool alive = focusable.IsAlive;
                    FocusableElementDelegate viewOrElem = focusable.GetElement();
                    // Removes dead entries on the way and the first entry that matches element,
                    // then stops. The index steps back after a dead entry so none is skipped.
                    if (!alive || (viewOrElem != null && viewOrElem == element)) {
                        if (index < 0 && viewOrElem == assignedFocus) {
                            index = i;
                        }
                        arr.Remove(focusable);
                        //try to only find element once
                        if (alive) {
                            break;
                        }
                        i--;
                    }
                }
                // Also removes the element's own FocusElements wrappers; a null element passes
                // null, which only drops the section key if its list is already empty.
                CPList focusableElements = null;
                if (element != null) {
                    focusableElements = element.FocusElements;
                }
                this.UnregisterFocusableElements(focusableElements, sectionId);
            }
        }
        /// <summary>
        /// Unregisters a set of elements with the manager
        /// </summary>
        public void UnregisterFocusableElements(CPList focusableElements, string sectionId)
        {
            // Removes each listed wrapper by reference and clears the active element, without a
            // lost-focus notification, when it is among them. count advances only when nothing was
            // removed, so a wrapper listed several times is removed every time. A section whose
            // list ends empty loses its key, so section scans treat it as having no elements.
            if (sectionId == null) {
                return;
            }
            if (_focusableElements.ContainsKey(sectionId)) {
                CPList arr = (CPList)_focusableElements[sectionId];
                int count = 0;
                while (focusableElements != null && count < focusableElements.Count) {
                    FocusableElement var = (FocusableElement)focusableElements[count];
                    FocusableElementDelegate item = var.GetElement();
                    if (_currentActiveElement == var) {
                        _currentActiveElement = null;
                    }
                    if (arr.Contains(var)) {
                        arr.Remove(var);
                    }
                    else {
                        count++;
                    }
                }
                if (arr.Count == 0) {
                    _focusableElements.Remove(sectionId);
                }
            }
        }
        /// <summary>
        /// A later registration under the same key replaces the earlier listener.
        /// </summary>
        public void RegisterChildFocusListener(ChildFocusListener listener, string key)
        {
            _childFocusListeners[key] = listener;
        }
        public void UnregisterChildFocusListener(string key)
        {
            if (_childFocusListeners.ContainsKey(key)) {
                NativeDictionaryUtility.RemoveValue(_childFocusListeners, key);
            }
        }
        /// <summary>
        /// Stops the pending one-shot timer so that its delayed hide cannot close a newer
        /// highlight.
        /// </summary>
        void CleanupHighlightTimer()
        {
            if (_sectionHighlightTimer != null) {
                _sectionHighlightTimer.Stop();
                _sectionHighlightTimer = null;
            }
        }
        /// <summary>
        /// Drops registrations, sections and references without sending lost-focus notifications;
        /// the initial-focus view and the registration ids are kept.
        /// </summary>
        public void Unload()
        {
            this.CleanupHighlightTimer();
            _childFocusListeners.Clear();
            _focusableElements.Clear();
            _sections.Clear();
            CurrentSection = null;
            _currentActiveElement = null;
            _focusedTextBox = null;
            _pagingView = null;
        }
        /// <summary>
        /// The new index is the count before adding, so sections are numbered 0, 1, 2 in creation
        /// order; only the first section becomes current by itself.
        /// </summary>
        public CPSection CreateNewSection(string sectionId, CPSectionContainer container)
        {
            CPSection retVal = new CPSection(this.ContextId, sectionId, _sections.Count, container);
            _sections.Add(retVal);
            if (CurrentSection == null) {
                if (_sections.Count == 1) {
                    CurrentSection = retVal;
                }
            }
            return retVal;
        }
        /// <summary>
        /// Linear search by id; returns null for an unknown id.
        /// </summary>
        public CPSection GetSectionById(string sectionId)
        {
            for (int i = 0; i < _sections.Count; i++) {
                CPSection section = this.GetSectionByIndex(i);
                if (section != null && section.SectionId.Equals(sectionId)) {
                    return section;
                }
            }
            return null;
        }
        /// <summary>
        /// Matches the stored Index rather than the list position.
        /// </summary>
        CPSection GetSectionByIndex(int index)
        {
            for (int i = 0; i < _sections.Count; i++) {
                CPSection section = (CPSection)_sections[i];
                if (section.Index == index) {
                    return section;
                }
            }
            return null;
        }
        /// <summary>
        /// Section switching only highlights the target, which makes it current and clears the
        /// active element; the next Tab then starts from that section.
        /// </summary>
        public void MoveToNextSection()
        {
            CPSection next = this.GetNextSection();
            if (next != null) {
                this.HighlightSection(next);
            }
        }
        public void MoveBackSection()
        {
            CPSection prev = this.GetPrevSection();
            if (prev != null) {
                this.HighlightSection(prev);
            }
        }
        void HideSectionHighlight()
        {
            this.CleanupHighlightTimer();
            if (_sectionPopupId != null) {
                CPPopupManager.Manager(this.ContextId).ClosePopup(_sectionPopupId, false);
            }
        }
        /// <summary>
        /// Makes the section current and clears the active element after sending it
        /// ElementLostFocus directly, without checking the focused flag. When the section has a
        /// container, its view is shown in a highlight popup that the one-shot timer hides again.
        /// The next Tab starts at the first entry of this section.
        /// </summary>
        public void HighlightSection(CPSection section)
        {
            this.HideSectionHighlight();
            this.CurrentSection = section;
            if (_currentActiveElement != null) {
                FocusableElementDelegate focusable = _currentActiveElement.GetElement();
                if (focusable != null) {
                    focusable.ElementLostFocus();
                }
            }
            _currentActiveElement = null;
            if (this.CurrentSection.SectionContainer != null) {
                _sectionPopupId = CPPopupManager.ShowHighlightPopup((CPViewBase)this.CurrentSection.SectionContainer.GetSectionView());
                this.CleanupHighlightTimer();
                _sectionHighlightTimer = new CPTimer(this.ContextId);
                _sectionHighlightTimer.StartAndFireOnce(1d, new ExecutionBlock(() =>
                {
                    this.HideSectionHighlight();
                }
));
            }
            else {
                _sectionPopupId = null;
            }
        }
        /// <summary>
        /// Activates the view from SetInitialFocusElement once, with focus, if it is still alive.
        /// </summary>
        public void OnViewDidAppear()
        {
            if (_initialFocus != null && _initialFocus.IsAlive) {
                FocusableElementDelegate fed = (FocusableElementDelegate)_initialFocus.Value;
                this.SetCurrentActiveElement(fed, true);
                _initialFocus = null;
            }
        }
    }
}
