/*
 * Base view adding three opt-in services on top of CPViewCore: dirty listeners keyed by generated
 * ids, overlay drop targets for external drags, and views that are re-laid out when this one's
 * size becomes dirty. Drop targets are CPDropTargetDisplayView overlays kept in _dropTargetLookup
 * by identifier and in _dropTargetViews in registration order. They stay hidden until a drag
 * enters the host, are stacked over it in SizeChanged, and are hidden again after a drop or
 * shortly after the drag leaves. Unload stops the hide timer, removes all drop targets and resets
 * the size listeners.
 */
namespace Infragistics
{
    public class CPViewBase : CPViewCore
    {
        public int TagInfo;
        CPDictionary _dirtyListenerCallbacks;
        CPDictionary _dropTargetLookup;
        CPList _dropTargetViews;
        CPTimer _delayDragHideTimer;
        /// <summary>
        /// Single key under which every size-dirty listener is registered and looked up.
        /// </summary>
        static string SizeDirtyKey = "sd";
        CPKeyedRegistrationManager _sizeDirtyCallbacks;

        public CPViewBase(string contextId) : base(contextId)
        {
        }

        /// <summary>
        /// Simulates a click at the centre of the view, and does nothing while disabled.
        /// </summary>
        public virtual void TriggerClick()
        {
            if (!IsDisabled())
                HandleClick(CurrentWidth / 2, CurrentHeight / 2);
        }

        /// <summary>
        /// Calls success synchronously with CaptureImage's result.
        /// </summary>
        public void Capture(ObjectBlock success)
        {
            success(CaptureImage());
        }

        /// <summary>
        /// Each call stores the listener under a fresh UID and returns it, so the same block added
        /// twice is called twice and needs two removals.
        /// </summary>
        public string AddDirtyListener(ExecutionBlock listener)
        {
            if (_dirtyListenerCallbacks == null)
                _dirtyListenerCallbacks = new CPDictionary();

            string regId = NativeStringUtility.GenerateUID();
            _dirtyListenerCallbacks[regId] = listener;
            return regId;
        }

        public void MarkViewAsDirty()
        {
            if (_dirtyListenerCallbacks != null)
            {
                // Keys are copied first and listeners run in that snapshot's order.
                CPList keys = NativeDictionaryUtility.GetKeys(_dirtyListenerCallbacks);
                for (int iCount = 0; iCount < keys.Count; iCount++)
                {
                    string tempRegID = (string)keys[iCount];

                    ExecutionBlock listener = (ExecutionBlock)_dirtyListenerCallbacks[tempRegID];
                    listener();
                }
            }
        }

        /// <summary>
        /// Unknown or already removed ids are ignored.
        /// </summary>
        public void RemoveDirtyListener(string regId)
        {
            if (_dirtyListenerCallbacks != null && NativeDictionaryUtility.ContainsKey(_dirtyListenerCallbacks, regId))
                NativeDictionaryUtility.RemoveValue(_dirtyListenerCallbacks, regId);
        }

        public bool SmallDraggingMode { get; set; }

        public void EnableExternalDropSupport()
        {
            // _dropTargetViews doubles as the enabled flag, so the handlers are attached only
            // once.
            if (_dropTargetViews == null)
            {
                _dropTargetViews = new CPList();
                _dropTargetLookup = new CPDictionary();

                EnableDrop();
                EnableDragOver();

                AddDragEnterHandler(new ExecutionBlock(delegate
                {
                    ExternalDragEnter();
                }));

                AddDragLeaveHandler(new PointExecutionBlock(delegate
                (double x, double y)
                {
                    ExternalDragLeave(x, y);
                }));
            }
        }

        public string RegisterExternalDropTargetView(string title, CPExternalDropHandler dropHandler)
        {
            return RegisterExternalDropTargetView(null, null, title, dropHandler);
        }

        /// <summary>
        /// A null identifier is passed straight to CPDropTargetDisplayView, and the id actually
        /// used is whatever view.Identifier reports.
        /// </summary>
        public string RegisterExternalDropTargetView(string identifer, PathIcon normal, string title, CPExternalDropHandler dropHandler)
        {
            if (_dropTargetViews == null)
                EnableExternalDropSupport();

            CPDropTargetDisplayView view = new CPDropTargetDisplayView(ContextId, identifer, normal, title);
            view.DropHandler = dropHandler;
            var dropId = view.Identifier;

            // Unregister an already registered target with the same identifier
            UnregisterDropTargetView(dropId);
            
            _dropTargetLookup[dropId] = view;
            _dropTargetViews.Add(dropId);
            // New targets start hidden and appear only when ExternalDragEntered shows them.
            view.IsHidden = true;

            view.EnableDrop();
            view.EnableDragOver();

            view.AddDropHandler(new ObjectBlock((object o) => {
                ExternalDrop(dropId, o);
            }));
            view.AddDragLeaveHandler(new PointExecutionBlock(delegate (double x, double y) {
                DropTargetViewLeave(dropId, x, y);
            }));
            // Dragging over a target stops the pending hide, so a drag-leave followed within 0.1
            // by a drag over a target does not hide the targets.
            view.AddDraggingOverHanlder(new ExecutionBlock(delegate () {
                DropTargetViewEnter(dropId);
            }));

            // Added to ExternalDropTargetViewParent, which is this view unless a subclass
            // overrides it; later layout and removal use the same parent.
            ExternalDropTargetViewParent.AddSubview(view);

            return dropId;
        }

        /// <summary>
        /// Leaving a target starts the same delayed hide as leaving the host, while entering one
        /// stops that timer; the target's hover state follows each.
        /// </summary>
        void DropTargetViewLeave(string dropId, double x, double y)
        {
            ExternalDragLeave(x, y);
            SetIsOverForDropTargetView(dropId, false);
        }

        void DropTargetViewEnter(string dropId)
        {
            StopDragLeaveTimer();
            SetIsOverForDropTargetView(dropId, true);
        }

        void SetIsOverForDropTargetView(string dropId, bool isOver)
        {
            ((CPDropTargetDisplayView)_dropTargetLookup[dropId]).SetIsOver(isOver);
        }

        public void UnregisterAllDropTargetViews()
        {
            if (_dropTargetLookup != null)
            {
                // Keys are snapshotted because each unregister removes entries from the lookup.
                CPList keys = NativeDictionaryUtility.GetKeys(_dropTargetLookup);
                for (int i = 0; i < keys.Count; i++)
                    UnregisterDropTargetView((string)keys[i]);
            }
        }

        public void UnregisterDropTargetView(string identifier)
        {
            if (_dropTargetLookup != null && NativeDictionaryUtility.ContainsKey(_dropTargetLookup, identifier))
            {
                // Removes the id from both collections and the view from its parent, so a later
                // registration with the same id starts fresh.
                _dropTargetViews.Remove(identifier);
                CPDropTargetDisplayView view = (CPDropTargetDisplayView)_dropTargetLookup[identifier];
                NativeDictionaryUtility.RemoveValue(_dropTargetLookup, identifier);                
                ExternalDropTargetViewParent.RemoveSubview(view);
            }
        }

        void ExternalDragEnter()
        {
            ExternalDragEntered();
        }

        void ExternalDragLeave(double x, double y)
        {
            ExternalDragLeft();
        }

        void ExternalDrop(string dropId, object o)
        {
            CPDropTargetDisplayView dropTarget = (CPDropTargetDisplayView)_dropTargetLookup[dropId];
            if (dropTarget != null)
                ExternalDropped(dropTarget, o);
        }

        /// <summary>
        /// Expects drop support to be enabled, since _dropTargetViews is used without a null check.
        /// When showing, a relayout is requested only if the target checked last, in registration
        /// order, has zero height.
        /// </summary>
        public void SetDropTargetsHidden(bool hidden)
        {
            bool shouldTriggerSizeChanged = false;
            for (int iCount = 0; iCount < _dropTargetViews.Count; iCount++)
            {
                string tempKey = (string)_dropTargetViews[iCount];
                CPDropTargetDisplayView tempDropTarget = (CPDropTargetDisplayView)_dropTargetLookup[tempKey];
                shouldTriggerSizeChanged = tempDropTarget.CurrentHeight==0;
                tempDropTarget.IsHidden = hidden;
            }

            if (!hidden && shouldTriggerSizeChanged)
            {
				TriggerSizeChanged();
            }
        }

        protected void BringDropTargetsToFront()
        {
            if (_dropTargetViews != null)
            {
                for (int iCount = 0; iCount < _dropTargetViews.Count; iCount++)
                {
                    string tempKey = (string)_dropTargetViews[iCount];
                    CPDropTargetDisplayView tempDropTarget = (CPDropTargetDisplayView)_dropTargetLookup[tempKey];
                    tempDropTarget.BringToFront();                                         

                }
            }
        }


        protected virtual void ExternalDragEntered()
        {
            StopDragLeaveTimer();
            SetDropTargetsHidden(false);
        }

        void StopDragLeaveTimer()
        {
            if (_delayDragHideTimer != null)
            {
                _delayDragHideTimer.Stop();
                _delayDragHideTimer = null;
            }
        }

        /// <summary>
        /// Hiding is delayed by a one-shot 0.1 timer; a new drag-enter or a drag over a target
        /// stops it first. While a timer is pending, further leaves start no new one.
        /// </summary>
        protected virtual void ExternalDragLeft()
        {
            if (_delayDragHideTimer == null)
            {
                _delayDragHideTimer = new CPTimer(ContextId);
                _delayDragHideTimer.StartAndFireOnce(.1, new ExecutionBlock(delegate
                {
                    SetDropTargetsHidden(true);
                    StopDragLeaveTimer();
                }));
            }
        }

        /// <summary>
        /// Hides all targets, then calls the target's handler only when both handler and object are
        /// non-null; the object must be a CPDropInfo or the cast throws.
        /// </summary>
        protected virtual void ExternalDropped(CPDropTargetDisplayView dropTarget, object o)
        {
            SetDropTargetsHidden(true);

            if (dropTarget != null)
                if (dropTarget.DropHandler != null)
                    if (o != null)
                        dropTarget.DropHandler.HandleDroppedObject(dropTarget.Identifier, (CPDropInfo)o);
        }

        /// <summary>
        /// Returning true in a subclass stops SizeChanged from stacking the targets over the whole
        /// view, leaving LayoutDropTargetView to be called by the subclass.
        /// </summary>
        public virtual bool CustomLayoutExteranlDropTargetView
        {
            get
            {
                return false;
            }
        }

        protected virtual CPViewBase ExternalDropTargetViewParent
        {
            get
            {
                return this;
            }
        }

        public void MarkViewAsNeedSizeChanged()
        {
            MarkSizeDirty();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            if (!CustomLayoutExteranlDropTargetView)
                if (_dropTargetViews != null)
                    LayoutDropTargetView(0, 0, w, h);
        }

        protected void LayoutDropTargetView(double x, double y, double w, double h)
        {
            if (_dropTargetViews != null && _dropTargetViews.Count > 0)
            {
                // Targets are stacked vertically with equal heights; with h 300 and three targets
                // each is 100 tall, at y, y+100 and y+200, each measured through
                // ExternalDropTargetViewParent.
                double keyH = (double)(h / _dropTargetViews.Count);

                for (int i = 0; i < _dropTargetViews.Count; i++)
                {
                    string key = (string)_dropTargetViews[i];
                    CPDropTargetDisplayView view = (CPDropTargetDisplayView)_dropTargetLookup[key];
                    ExternalDropTargetViewParent.MeasureView(view, x, y, w, keyH, .9);
                    y += keyH;
                }
            }
        }

        protected void SetDropTargetCornerRadius(double cornerRadius)
        {
            if (_dropTargetViews != null && _dropTargetViews.Count > 0)
            {
                for (int i = 0; i < _dropTargetViews.Count; i++)
                {
                    string key = (string)_dropTargetViews[i];
                    CPDropTargetDisplayView view = (CPDropTargetDisplayView)_dropTargetLookup[key];
                    view.SetCornerRadius(cornerRadius);

                }
            }
        }

        public virtual double CalculateHeightForWidth(double width)
        {
            return 0;
        }

        /// <summary>
        /// Registers viewToTrigger to have TriggerSizeChanged called whenever
        /// NotifySizeDirtyListeners runs; the returned id is a generated unique id.
        /// </summary>
        public string RegisterSizeDirtyListener(CPViewBase viewToTrigger)
        {
            if (_sizeDirtyCallbacks == null)
                _sizeDirtyCallbacks = new CPKeyedRegistrationManager();

            string regId = CPStringUtility.GenerateUniquieID();
            _sizeDirtyCallbacks.Register(regId, SizeDirtyKey, viewToTrigger);

            return regId;
        }

        protected void NotifySizeDirtyListeners()
        {
            // With no listener manager, nothing happens, not even marking this view size-dirty.
            if (_sizeDirtyCallbacks != null)
            {
                MarkViewAsNeedSizeChanged();
                CPList listeners = _sizeDirtyCallbacks.GetCallbackObjectsToNotify(SizeDirtyKey);
                foreach (CPViewBase view in listeners)
                {
                    view.TriggerSizeChanged();
                }
            }
        }

        public override void Unload()
        {
            base.Unload();
            StopDragLeaveTimer();
            UnregisterAllDropTargetViews();
            if (_sizeDirtyCallbacks != null)
                _sizeDirtyCallbacks.Reset();
        }
    }
}
