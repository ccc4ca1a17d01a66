/*
 * A native panel that places each child from its CPLayoutParams, stored in an attached dependency
 * property, and animates children by evaluating those params at a percent. MeasureChildren detects
 * a new or dirty size and calls the virtual SizeChanged, then the registered size listeners. A
 * second listener list runs from the LayoutUpdated event when the laid-out size changes. Animate
 * prepares each child's params, runs the caller's block, resets the percent to 0 and starts the
 * AnimationHelper. The delegate callbacks AnimationTick and AnimationFinished then move children
 * through the percent and settle them at 1. The panel also tracks focusable subviews as
 * FocusableElement entries and registers them with the focus manager of its section.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
    public class CPViewCore : NativePanel, AnimationHelperDelegate, FocusableElementDelegate, CPSectionContainer, ICPViewCore, CPFocusViewDelegate
    {
        /// <summary>
        /// Guards InternalSetup so the animator, listener lists and Setup are created or run only
        /// once.
        /// </summary>
        bool _isInit;

        /// <summary>
        /// Last size passed to MeasureChildren. It is used to detect size changes and as the size
        /// fallback when this view has no layout params.
        /// </summary>
        double _prevW;
        double _prevH;

        /// <summary>
        /// Progress used by LayoutChildren. It is 1 outside an animation, reset to 0 when Animate
        /// starts, and set back to 1 by AnimationFinished.
        /// </summary>
        double _percent = 1;

        /// <summary>
        /// The duration passed to Animate multiplied by 1000, which AnimationDuration reports.
        /// </summary>
        double _duration;

        /// <summary>
        /// Completion of the current animation. It is cleared before it is invoked, so one finish
        /// runs it at most once.
        /// </summary>
        ExecutionBoolBlock _finishAnimationBlock;

        /// <summary>
        /// Listeners run from MeasureChildren when the measured size changes.
        /// </summary>
        CPList _sizeChangedBlocks;
        /// <summary>
        /// Listeners run from the LayoutUpdated handler. The handler is attached when the first
        /// listener is added.
        /// </summary>
        CPList _afterSizeChangedBlocks;

        AnimationHelper _animator;

        /// <summary>
        /// Holds each child's CPLayoutParams, and AffectsMeasure makes setting it invalidate
        /// measure. GetParams reads this property, and the layout and animation loops dereference
        /// the result without a null check, so every child needs its params set before layout.
        /// </summary>
        public static readonly DependencyProperty LayoutInfoProperty = DependencyProperty.RegisterAttached("LayoutInfo", typeof(CPLayoutParams), typeof(CPViewBase), new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.AffectsMeasure));

        CPList _focusElements;
        public CPList FocusElements
        {
            get
            {
                return _focusElements;
            }
        }
        
        string _sectionId;

        string _containerId;
        string _parnentContainerId;

        bool _isFocusable;

        bool _isAnimatingView;

        /// <summary>
        /// Set by CalculateSizeToFit and MarkSizeDirty. It makes the next MeasureChildren with a
        /// positive size rerun size handling even if the size is unchanged.
        /// </summary>
        bool _sizeIsDirty;

        bool _isUnloaded;

        /// <summary>
        /// Set after a successful FocusManagerRegistered. It lets later subviews register at once
        /// and lets UnregisterFocus unregister this view.
        /// </summary>
        bool _isFocusManagerRegistered;

        /// <summary>
        /// Identifier of the focus manager the elements were last registered with. It is used to
        /// unregister from that manager when the manager or the section changes.
        /// </summary>
        string _focusManagerId;

        /// <summary>
        /// Size seen by the last LayoutUpdated handler run, so the handler reacts only to actual
        /// size changes.
        /// </summary>
        double _lastLayoutWidth;
        double _lastLayoutHeight;

        public CPViewCore(string contextId)
            : base(contextId)
        {
            _focusElements = new CPList();
            // The focus list is created before InternalSetup, because Setup may add subviews and
            // AddSubview appends to FocusElements.
            InternalSetup();
        }

        /// <summary>
        /// Position and size are read from this view's own params evaluated at percent 1. Position
        /// falls back to 0 and size to the last measured size when no params are set.
        /// </summary>
        public double CurrentX
        {
            get
            {
                var layout = GetParams(this);

                if (layout != null)
                {
                    return layout.GetX(1);
                }

                return 0;
            }
        }

        public double CurrentY
        {
            get
            {
                var layout = GetParams(this);

                if (layout != null)
                {
                    return layout.GetY(1);
                }

                return 0;
            }
        }

        public double CurrentWidth
        {
            get
            {
                var layout = GetParams(this);

                if (layout != null)
                {
                    return layout.GetW(1);
                }

                return _prevW;
            }
        }

        public double CurrentHeight
        {
            get
            {
                var layout = GetParams(this);

                if (layout != null)
                {
                    return layout.GetH(1);
                }

                return _prevH;
            }
        }

        public bool IsFocusable
        {
            get
            {
                return _isFocusable;
            }

            set
            {
                _isFocusable = value;
            }
        }

        public virtual string AccessibilityName
        {
            get
            {
                return this.Name;
            }

            set
            {
                this.Name = value;
            }
        }

        public override void MeasureChildren(double w, double h)
        {
            // Example: marked dirty and called again with 300 by 200 after 300 by 200 reruns size
            // handling. Called with 0 by 200 instead, it records the new size and clears the flag,
            // because the size differs, but NotifySizeChanged stays silent.
            if (_prevW != w || _prevH != h || (_sizeIsDirty && w > 0 && h > 0))
            {
                _sizeIsDirty = false;

                _prevW = w;
                _prevH = h;

                SizeChanged(_prevW, _prevH);
                NotifySizeChanged();
            }
        }

        void NotifySizeChanged()
        {
            // Listeners only hear sizes with both dimensions positive, so a zero-width pass
            // updates the stored size without notifying anyone.
            if (_prevH > 0 && _prevW > 0)
            {
                // The blocks are copied before the loop, so a listener that adds or removes a
                // block affects only the next notification.
                CPList blockCopy = ArrayUtility.CopyCPList(_sizeChangedBlocks);
                var countBlocks = blockCopy.Count;
                for (int o = 0; o < countBlocks; o++)
                {
                    ((SizeChangeBlock)blockCopy[o])(_prevW, _prevH);
                }
            }
        }

        void NotifyAfterSizeChanged()
        {
            if (_prevH > 0 && _prevW > 0)
            {
                var countBlocks = _afterSizeChangedBlocks.Count;

                // avoid modifying the array while enumerating
                CPList blockCopy = ArrayUtility.CopyCPList(_afterSizeChangedBlocks);

                for (int i = 0; i < countBlocks; i++)
                {
                    ((SizeChangeBlock)blockCopy[i])(_prevW, _prevH);
                }
            }
        }

        public void ForceFullLayoutOfChildren()
        {
            // Zeroing the stored size makes MeasureChildren see a change, so SizeChanged and the
            // listeners rerun with the same size. Children are then laid out at the current
            // percent.
            var prevW = _prevW;
            var prevH = _prevH;
            _prevW = _prevH = 0;
            MeasureChildren(prevW, prevH);
            LayoutChildren();
        }

        protected override void LayoutChildren()
        {
            LayoutChildren(_percent, false);
        }

        /// <summary>
        /// Children whose params are animating are skipped unless the call comes from
        /// AnimationTick. This keeps an ordinary layout pass from placing them independently of the
        /// running animation.
        /// </summary>
        protected void LayoutChildren(double percent, bool invokedFromAnimation)
        {
            var childCount = GetChildCount();

            for (int i = 0; i < childCount; i++)
            {
                var view = GetChildAt(i);
                var info = GetParams(view);

                if (info.IsAnimating)
                {
                    if (invokedFromAnimation)
                    {
                        LayoutChild(view, info, percent);
                    }
                }
                else
                {
                    LayoutChild(view, info, percent);
                }
            }
        }

        /// <summary>
        /// Unlike LayoutChildren, this does not skip animating children.
        /// </summary>
        public void LayoutChildrenRecursive(double percent)
        {
            var childCount = GetChildCount();

            for (int i = 0; i < childCount; i++)
            {
                var view = GetChildAt(i);
                var info = GetParams(view);
                LayoutChildRecursive(view, info, percent);
            }
        }

        public virtual bool Scalable
        {
            get
            {
                return true;
            }
        }

        void InternalSetup()
        {
            if (!_isInit)
            {
                _isInit = true;
                _animator = new AnimationHelper(ContextId, this);

                _sizeChangedBlocks = new CPList();
                _afterSizeChangedBlocks = new CPList();

                // Setup is virtual and runs inside the constructor, before a subclass's
                // constructor body. Returning true from DelaySetupFromCtor skips this call.
                if (!DelaySetupFromCtor)
                {
                    Setup();
                }
            }
        }

        protected virtual bool DelaySetupFromCtor
        {
            get
            {
                return false;
            }
        }

        public void ChangeAnimationType(AnimationType type)
        {
            _animator.SetAnimationType(type);
        }

        public virtual void Setup()
        {

        }

        public virtual void SizeChanged(double w, double h)
        {

        }

        /// <summary>
        /// Order matters: children are prepared first, the caller's block then repositions them,
        /// and only then the percent is reset to 0 and the animator started.
        /// </summary>
        public void Animate(double duration, ExecutionBlock animate, ExecutionBoolBlock completed)
        {
            _isAnimatingView = true;

            _finishAnimationBlock = completed;

            var childCount = GetChildCount();

            for (int i = 0; i < childCount; i++)
            {
                var child = GetChildAt(i);
                var childParams = GetParams(child);

                childParams.PrepareForAnimation();
            }

            // Example: a duration of 0.3 is stored as 300.
            _duration = duration * 1000.0;

            animate();

            _percent = 0;

            _animator.Start();
        }

        public bool IsCurrentlyAnimating
        {
            get
            {
                return _animator != null && _animator.IsCurrentlyAnimating;
            }
        }

        /// <summary>
        /// Each child's params receive moveToFinalPosition through FinishedAnimating. Unlike
        /// AnimationFinished, this leaves _percent and the completion block as they are.
        /// </summary>
        public void StopAnimation(bool moveToFinalPosition)
        {
            _isAnimatingView = false;

            if (_animator != null)
            {
                _animator.Stop();
                var childCount = GetChildCount();

                for (int i = 0; i < childCount; i++)
                {
                    var child = GetChildAt(i);
                    var childParams = GetParams(child);

                    childParams.FinishedAnimating(moveToFinalPosition);
                }
            }
        }

        public virtual double AnimationDuration()
        {
            return _duration;
        }

        /// <summary>
        /// Each tick stores the percent and pushes it into every child's params. It then measures
        /// each child at its size for that percent and lays the children out with
        /// invokedFromAnimation true, so animating children move as well.
        /// </summary>
        public virtual void AnimationTick(double percent)
        {
            _percent = percent;

            var childCount = GetChildCount();

            for (int i = 0; i < childCount; i++)
            {
                var child = GetChildAt(i);
                var childParams = GetParams(child);

                childParams.SetPercent(_percent);

                MeasureChild(child, childParams.GetW(percent), childParams.GetH(percent));
            }

            LayoutChildren(percent, true);
        }

        /// <summary>
        /// A running animation is stopped and finished at once, so its children settle at percent 1
        /// and its completion runs before anything new starts.
        /// </summary>
        public void EnsurePreviousAnimationStopped()
        {
            if (_isAnimatingView)
            {
                _animator.Stop();
                AnimationFinished();
            }
        }

        /// <summary>
        /// Settles every child at percent 1 and lays them out, then runs and clears the completion,
        /// passing true.
        /// </summary>
        public virtual void AnimationFinished()
        {
            _percent = 1;

            var childCount = GetChildCount();

            for (int i = 0; i < childCount; i++)
            {
                var child = GetChildAt(i);
                var childParams = GetParams(child);

                childParams.FinishedAnimating(true);
            }

            LayoutChildren(1, false);

            // The flag is cleared before the completion runs, so an Animate started from it keeps
            // its own flag.
            _isAnimatingView = false;

            if (_finishAnimationBlock != null)
            {
                var block = _finishAnimationBlock;
                _finishAnimationBlock = null;
                block(true);
            }
        }

        public void MeasureView(UIElement elem, double x, double y, double w, double h)
        {
            // This overload uses the panel's own Opacity for the child.
            MeasureView(elem, x, y, w, h, this.Opacity);
        }

        /// <summary>
        /// Negative sizes are clamped to 0 before being stored. Non-animating children are measured
        /// and laid out immediately at percent 1. Animating children are only updated in their
        /// params and laid out at their current percent.
        /// </summary>
        public virtual void MeasureView(UIElement elem, double x, double y, double w, double h, double opacity)
        {
            var elemParams = GetParams(elem);

            if (w < 0)
                w = 0;

            if (h < 0)
                h = 0;

            elemParams.Set(x, y, w, h, opacity);

            if (!elemParams.IsAnimating)
            {
                MeasureChild(elem, w, h);
                LayoutChild(elem, elemParams, 1);

                if (elem is CPViewCore)
                {
                    var view = (CPViewCore)elem;

                    // The dirty flag makes the child's MeasureChildren rerun size handling even
                    // when this width and height equal its previous size.
                    if (view._sizeIsDirty)
                    {
                        view.MeasureChildren(w, h);
                    }
                }
            }
            else
            {
                MeasureChild(elem, elemParams.GetW(elemParams.Percent), elemParams.GetH(elemParams.Percent));
                LayoutChild(elem, elemParams, elemParams.Percent);
            }
        }

        /// <summary>
        /// The LayoutUpdated handler is attached only when the first listener is added, so a view
        /// with no listeners does no work on layout passes.
        /// </summary>
        public void RegisterAfterSizeChangedListener(SizeChangeBlock block)
        {
            if (_afterSizeChangedBlocks.Count == 0)
            {
                LayoutUpdated += CPViewBase_LayoutUpdated;
            }

            _afterSizeChangedBlocks.Add(block);
        }

        public void UnregisterAfterSizeChangedListener(SizeChangeBlock block)
        {
            // Detaches the handler when the list holds one listener, that is, before the last one
            // is removed.
            if (_afterSizeChangedBlocks.Count == 1)
            {
                LayoutUpdated -= CPViewBase_LayoutUpdated;
            }

            _afterSizeChangedBlocks.Remove(block);
        }

        public void RegisterSizeChangedListener(SizeChangeBlock block)
        {
            _sizeChangedBlocks.Add(block);
        }

        public void UnregisterSizeChangedListener(SizeChangeBlock block)
        {
            _sizeChangedBlocks.Remove(block);
        }

        /// <summary>
        /// Marks the size dirty so the next MeasureChildren with a positive size reruns size
        /// handling even at the same size.
        /// </summary>
        public override void CalculateSizeToFit()
        {
            _sizeIsDirty = true;
            base.CalculateSizeToFit();
        }

        protected void MarkSizeDirty()
        {
            _sizeIsDirty = true;
        }

        public bool IsUnloaded
        {
            get
            {
                return _isUnloaded;
            }
        }

        /// <summary>
        /// Unregisters this view from its section's focus manager if it was registered, then
        /// recurses into focus elements that are CPViewCore.
        /// </summary>
        public virtual void UnregisterFocus()
        {
            if (_isFocusManagerRegistered)
            {
                CPFocusManager focusManager = CPKeyboardEventManager.Manager(ContextId).GetFocusManagerWithSectionId(SectionId);

                if (focusManager != null)
                {
                    focusManager.UnregisterFocusElement(this, SectionId);
                }
            }

            for (int i = 0; i < _focusElements.Count; i++)
            {
                FocusableElementDelegate childView = ((FocusableElement)_focusElements[i]).GetElement();

                if (childView != null && childView is CPViewCore)
                {
                    ((CPViewCore)childView).UnregisterFocus();
                }
            }
        }

        /// <summary>
        /// Stops a running animation without running its completion. It then marks the view
        /// unloaded, so later subviews are not registered for focus, and unregisters focus down the
        /// tree.
        /// </summary>
        public virtual void Unload()
        {
            if (_isAnimatingView)
            {
                _isAnimatingView = false;

                if (_animator != null)
                {
                    _animator.Stop();
                }
            }

            _isUnloaded = true;
            UnregisterFocus();
        }		

        /// <summary>
        /// Records the new section first. When there are focus elements and a manager exists for
        /// that section, the elements are moved to it, so a section change from A to B under the
        /// same manager still unregisters them from A.
        /// </summary>
        public virtual void FocusManagerRegistered(string sectionId)
        {
            string prevSectionId = _sectionId;
            _sectionId = sectionId;

            // With no focus elements or a null section, only the section id changes.
            if (FocusElements.Count > 0 && sectionId != null)
            {
                CPFocusManager focusManager = CPKeyboardEventManager.Manager(ContextId).GetFocusManagerWithSectionId(_sectionId);

                if (focusManager != null)
                {
                    // If focus manager is different, we need to unregister our children elements
                    // from the old
                    if (!CPStringUtility.IsNullOrEmpty(_focusManagerId))
                    {
                        if (!CPStringUtility.AreStringsEqual(_focusManagerId, focusManager.Identifier) ||
                            !CPStringUtility.AreStringsEqual(prevSectionId, sectionId))
                        {
                            CPFocusManager prevFocusManager = CPKeyboardEventManager.Manager(ContextId).GetFocusManagerWithId(_focusManagerId);
                            if (prevFocusManager != null)
                            {
                                prevFocusManager.UnregisterFocusableElements(FocusElements, prevSectionId);
                            }
                        }
                    }

                    _focusManagerId = focusManager.Identifier;

                    focusManager.RegisterFocusableElements(FocusElements, this._sectionId);
                    _isFocusManagerRegistered = true;
                }
            }
        }

        protected override void OnIsHiddenChanged(bool value)
        {
            ToggleFocusElements(!(value));
        }

        public virtual void ToggleFocusElements(bool isFocusable)
        {
            // Enabling is refused while this view is hidden or disabled, but disabling always
            // proceeds.
            if (isFocusable)
            {
                // View that has become visible should not be eligible to become focusable if it is set to hidden
                // or is disabled
                if (IsHidden || IsDisabled())
                {
                    return;
                }
            }

            for (int i = 0; i < FocusElements.Count; i++)
            {
                FocusableElement focusElement = (FocusableElement)this.FocusElements[i];
                FocusableElementDelegate childView = focusElement.GetElement();

                // Child views are toggled before their own element flag is set.
                if (childView != null && childView is CPViewBase)
                {
                    ((CPViewBase)childView).ToggleFocusElements(isFocusable);
                }

                focusElement.IsFocusable = isFocusable;                
            }
        }

        public string SectionId
        {
            get
            {
                return _sectionId;
            }
        }

        public string ParentContainerId
        {
            get
            {
                return _parnentContainerId;
            }

            set
            {
                _parnentContainerId = value;
            }
        }

        /// <summary>
        /// Generates a unique id the first time, when the id is null or empty, and keeps it, so
        /// every element registered in this container shares it.
        /// </summary>
        public string GetContainerId()
        {
            if (_containerId == null || _containerId.Equals(""))
            {
                _containerId = NativeStringUtility.GenerateUID();
            }

            return _containerId;
        }

        /// <summary>
        /// Stamps the element with this container's id. With includeChildren, every descendant
        /// reachable through FocusElements gets the same id.
        /// </summary>
        public void RegisterChildElementInContainer(CPFocusViewDelegate element, bool includeChildren)
        {
            element.ParentContainerId = GetContainerId();

            if (includeChildren)
            {
                for (int i = 0; i < element.FocusElements.Count; i++)
                {
                    FocusableElementDelegate childView = ((FocusableElement)element.FocusElements[i]).GetElement();

                    if (childView != null && childView is CPFocusViewDelegate)
                    {
                        var cpView = (CPFocusViewDelegate)childView;
                        RegisterChildElementInContainer(cpView, includeChildren);
                    }
                }
            }
        }

        public virtual void ElementGotFocus()
        {
        }

        public virtual void ElementLostFocus()
        {
        }

        public virtual CPList GetSupportedKeyCommands()
        {
            return new CPList();
        }

        public virtual CPList GetSupportedSectionKeyCommands()
        {
            return new CPList();
        }

        public virtual bool SupportsSectionKeyCommands()
        {
            return false;
        }

        public virtual CPList GetPagingKeyCommands()
        {
            return new CPList();
        }


        public virtual FocusableElementDelegate GetSectionView()
        {
            return this;
        }

        public virtual bool CanSectionGetFocus()
        {
            return !IsHidden;
        }

        public override void AddSubview(UIElement subView)
        {
            base.AddSubview(subView);

            if (subView is CPFocusViewDelegate)
            {
                // Only subviews implementing CPFocusViewDelegate are tracked as focus elements,
                // after the base has added them.
                AddFocusableElement((FocusableElementDelegate)subView);
            }
        }

        void AddFocusableElement(FocusableElementDelegate view)
        {
            // Each element is wrapped in a CPWeakObject. If registration with the focus manager
            // has already happened and the view is not unloaded, the new element is registered at
            // once with the current section. Otherwise it waits for FocusManagerRegistered, which
            // registers the whole list.
            FocusableElement focusElement = new FocusableElement(new CPWeakObject(view));

            // if sectionID is not nil, we've been added dynamically after the focus manager has been registered.
            if (_isFocusManagerRegistered && !_isUnloaded && SectionId != null)
            {
                focusElement.SectionId = SectionId;
                CPList focusableElements = new CPList();
                focusableElements.Add(focusElement);
                CPFocusManager focusManager = CPKeyboardEventManager.Manager(ContextId).GetFocusManagerWithSectionId(SectionId);

                if (focusManager != null)
                {
                    focusManager.RegisterFocusableElements(focusableElements, SectionId);
                }
            }

            FocusElements.Add(focusElement);
        }

        public override void RemoveSubview(UIElement subView)
        {
            // Matching focus entries are unregistered from the section's manager and dropped
            // before the view itself is removed.
            for (int i = 0; i < FocusElements.Count; i++)
            {
                FocusableElement focusElement = (FocusableElement)FocusElements[i];
                FocusableElementDelegate view = focusElement.GetElement();

                if (view != null && view == subView)
                {
                    CPFocusManager focusManager = CPKeyboardEventManager.Manager(ContextId).GetFocusManagerWithSectionId(SectionId);

                    if (focusManager != null)
                    {
                        focusManager.UnregisterFocusElement((CPViewBase)view, SectionId);
                    }

                    FocusElements.Remove(focusElement);
                }
            }

            base.RemoveSubview(subView);
        }

        void CPViewBase_LayoutUpdated(object sender, System.EventArgs e)
        {
            // Runs on every layout pass but acts only when the current size differs from the last
            // one seen. After-size listeners run first, then the children get a full relayout.
            if (CurrentWidth != _lastLayoutWidth || CurrentHeight != _lastLayoutHeight)
            {
                _lastLayoutWidth = CurrentWidth;
                _lastLayoutHeight = CurrentHeight;
                NotifyAfterSizeChanged();
                ForceFullLayoutOfChildren();
            }
        }

        public static void SetLayoutInfo(UIElement element, CPLayoutParams value)
        {
            element.SetValue(LayoutInfoProperty, value);
        }

        public static CPLayoutParams GetLayoutInfo(UIElement element)
        {
            return (CPLayoutParams)element.GetValue(LayoutInfoProperty);
        }

        public override CPLayoutParams GetParams(UIElement view)
        {
            return GetLayoutInfo(view);
        }

        public void TriggerSizeChanged()
        {
            // Reruns the SizeChanged hook with the current size only when both dimensions are
            // positive. Size listeners are not notified.
            if (CurrentHeight > 0 && CurrentWidth > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        protected virtual void ViewInsetsChanged()
        {

        }

        public double BottomInset
        {
            get
            {
                return 0;
            }
        }

        public double TopInset
        {
            get
            {
                return 0;
            }
        }

        protected virtual bool SupportsInsets
        {
            get { return false; }
        }
    }
}
