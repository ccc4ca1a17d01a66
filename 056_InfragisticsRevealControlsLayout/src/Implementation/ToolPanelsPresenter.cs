/*
 * Keeps a horizontal strip of native tool panels side by side inside an absolute panel, which sits
 * inside a root grid, and slides between them. Drilling down adds a panel to the right of the
 * current one, after dropping any panels past it. Making a panel active plays two keyframe
 * animations with the same timing: one moves the container's render transform to minus the panel's
 * offset, and one resizes the root grid to the panel's desired size. Activations asked for while
 * an animation runs are queued and played one per completion, except a request back to the start
 * point, which reverses the running animations. Init must finish before any other member is used,
 * because it creates Root and PanelsContainer.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    internal class ToolPanelsPresenter : System.ComponentModel.INotifyPropertyChanged
    {
        #region Members
        private object _context;
        private IExecutionContext _executionContext;
        /// <summary>
        /// Pending activations made while the slide animation is running; OnAnimationComplete takes
        /// out one per finished animation, in FIFO order.
        /// </summary>
        private Queue<Implementation.PanelAnimationRequest> _animationRequests = new Queue<Implementation.PanelAnimationRequest>();
        /// <summary>
        /// Ordered left to right; a panel's list index is what _currentPanelIndex refers to.
        /// </summary>
        private List<PanelInfo> _panels = new List<PanelInfo>();
        /// <summary>
        /// Set by MakeActive before its animation runs, so it may name a panel that is still queued
        /// or sliding in.
        /// </summary>
        private PanelInfo _lastActivePanel;
        /// <summary>
        /// Sum of the widths of the panels already in the strip when a panel is added; it becomes
        /// the new panel's X offset.
        /// </summary>
        private double _lastOffsetX;

        private IKeyFrameAnimation _animation;
        private AnimationKeyFrameEffect _animationEffect;
        private AnimationKeyFrameProperty _fromProperty;
        private AnimationKeyFrameProperty _toProperty;
        private TranslateTransform _fromTransform;
        /// <summary>
        /// The setter also stores the transform in the first keyframe, so it may only be used once
        /// EnsureAnimations has created _fromProperty.
        /// </summary>
        private TranslateTransform FromTransform
        {
            get { return _fromTransform; }
            set { _fromProperty.Value = _fromTransform = value; }
        }
        private TranslateTransform _toTransform;
        /// <summary>
        /// The setter also stores the transform in the last keyframe; ToTransform.X is the resting
        /// position the next slide starts from.
        /// </summary>
        private TranslateTransform ToTransform
        {
            get { return _toTransform; }
            set { _toProperty.Value = _toTransform = value; }
        }

        /// <summary>
        /// Animates the root grid's width and height next to the slide, so the visible area matches
        /// the active panel.
        /// </summary>
        private IKeyFrameAnimation _sizeAnimation;
        private AnimationKeyFrameEffect _sizeAnimationEffect;
        private AnimationKeyFrameProperty _fromWidthProperty;
        private AnimationKeyFrameProperty _toWidthProperty;
        private AnimationKeyFrameProperty _fromHeightProperty;
        private AnimationKeyFrameProperty _toHeightProperty;
        #endregion //Members

        #region Constructor
        /// <summary>
        /// The context is handed to native component creation; the execution context is used for
        /// deferred refreshes and delayed activation.
        /// </summary>
        public ToolPanelsPresenter(object context, IExecutionContext executionContext)
        {
            _context = context;
            _executionContext = executionContext;
        }
        #endregion //Constructor

        #region Properties
        public NativeUIGrid Root { get; private set; }

        public NativeUIAbsolutePanel PanelsContainer { get; private set; }
        public List<PanelInfo> Panels { get { return _panels; } }
        #endregion //Properties

        /// <summary>
        /// Creates the grid and absolute panel in one asynchronous call; objs come back in the
        /// order requested, and completed runs only after both are assigned.
        /// </summary>
        public void Init(Action completed)
        {
            NativeUIComponent.CreateComponents(_context, new NativeUIComponentBuiltInType[] {
                Infragistics.Reveal.NativeUIComponentBuiltInType.Grid,
                Infragistics.Reveal.NativeUIComponentBuiltInType.AbsolutePanel,
            }, objs =>
            {
                Root = (NativeUIGrid)objs[0];
                PanelsContainer = (NativeUIAbsolutePanel)objs[1];
                Root.AddChild(PanelsContainer);
                
                // A non-null transform makes Animate play animations; with a null transform
                // Animate only resizes Root.
                PanelsContainer.Transform = new System.Windows.Media.MatrixTransform();
                if (completed != null)
                    completed();
            });
        }
        /// <summary>
        /// Uses the last activated panel's size; before any activation, measures Root with no size
        /// constraint.
        /// </summary>
        public Size GetDesiredSize()
        {
            if (this._lastActivePanel != null)
                return this._lastActivePanel.GetDesiredSize();
            return this.Root.GetDesiredSize(new Size(double.PositiveInfinity, double.PositiveInfinity));
        }
        internal PanelInfo GetActivePanel()
        {
            return this._lastActivePanel;
        }
        /// <summary>
        /// If a panel for the same action already exists, the callback gets that panel and nothing
        /// is created. Otherwise the native panel is created asynchronously, styled from the
        /// action's owner and placed after all existing panels.
        /// </summary>
        public void AddPanel(ToolAction associatedAction, Action<NativeUIToolPanel> cb = null)
        {
            for (int i = 0; i < Panels.Count; i++)
            {
                if (Panels[i].AssociatedAction == associatedAction)
                {
                    if (cb != null)
                        cb(Panels[i].Panel);
                    return;
                }
            }
            NativeUIComponent.CreateComponent(_context, Infragistics.Reveal.NativeUIComponentBuiltInType.ToolPanel, (toolPanel) =>
            {
                var nativeToolPanel = (Infragistics.Reveal.NativeUIToolPanel)toolPanel;
                nativeToolPanel.BaseTheme = this.Theme;
                nativeToolPanel.TextColor = associatedAction.Owner.TextColor;
                nativeToolPanel.Context = associatedAction.Owner.Context;
                nativeToolPanel.DisabledTextColor = associatedAction.Owner.DisabledTextColor;
                nativeToolPanel.BackgroundColor = associatedAction.Owner.SubmenuBackgroundColor;
                nativeToolPanel.SubmenuBackgroundColor = associatedAction.Owner.SubmenuBackgroundColor;
                nativeToolPanel.GroupHeaderBackgroundColor = associatedAction.Owner.GroupHeaderBackgroundColor;
                nativeToolPanel.GroupHeaderTextColor = associatedAction.Owner.GroupHeaderTextColor;
                nativeToolPanel.SeparatorBackgroundColor = associatedAction.Owner.SeparatorBackgroundColor;
                nativeToolPanel.CellTextStyle = associatedAction.Owner.ActualCellTextStyle;

                nativeToolPanel.UncheckedBackgroundColor = associatedAction.Owner.UncheckedBackgroundColor;
                nativeToolPanel.UncheckedBorderColor = associatedAction.Owner.UncheckedBorderColor;
                nativeToolPanel.CheckedBackgroundColor = associatedAction.Owner.CheckedBackgroundColor;
                nativeToolPanel.CheckedBorderColor = associatedAction.Owner.CheckedBorderColor;
                nativeToolPanel.MenuArrowStroke = associatedAction.Owner.MenuArrowStroke;

                nativeToolPanel.IconFill = associatedAction.Owner.IconFill;
                nativeToolPanel.IconStroke = associatedAction.Owner.IconStroke;
                nativeToolPanel.SubtitleTextColor = associatedAction.Owner.SubtitleTextColor;
                nativeToolPanel.GroupHeaderSubtitleTextColor = associatedAction.Owner.GroupHeaderSubtitleTextColor;
                nativeToolPanel.SubtitleTextStyle = associatedAction.Owner.SubtitleTextStyle;
                nativeToolPanel.RowHeight = associatedAction.Owner.RowHeight;
                nativeToolPanel.Actions = associatedAction.Actions;
                nativeToolPanel.DrillDownRequested = this.OnDrillDownRequested;
                nativeToolPanel.DrillUpRequested = this.OnDrillUpRequested;
                nativeToolPanel.OnCommand = this.OnCommand;
                this.PanelsContainer.AddChild(nativeToolPanel);
                // Rebuilt from the existing panels each time, so earlier changes to _lastOffsetX
                // are replaced. For example, panels 200 and 150 wide put the new panel at X 350.
                this._lastOffsetX = 0;
                for (int i = 0; i < Panels.Count; i++)
                {
                    Size size = Panels[i].GetDesiredSize();
                    this._lastOffsetX += size.Width;
                    // Each existing panel is also fixed to its desired width, so the offsets
                    // stored in PanelInfo match what is drawn.
                    Panels[i].Panel.Width = size.Width;
                }

                this.PanelsContainer.SetX(nativeToolPanel, this._lastOffsetX);
                this.PanelsContainer.SetY(nativeToolPanel, 0);
                this.Panels.Add(new Implementation.PanelInfo(associatedAction, nativeToolPanel, this._lastOffsetX));
                // The refresh is deferred through the execution context, after the new panel has
                // been added to Panels.
                this.QueueRefresh();
                if (cb != null)
                    cb(nativeToolPanel);
            });
        }
        /// <summary>
        /// Matches by reference and does not stop at the first match, so each PanelInfo holding
        /// this panel gets activated.
        /// </summary>
        public void MakeActive(NativeUIToolPanel panel)
        {
            for (int i = 0; i < Panels.Count; i++)
            {
                if (Panels[i].Panel == panel)
                    this.MakeActive(i);
            }
        }
        public void MakeActive(int panelIndex)
        {
            this.MakeActive(Panels[panelIndex], null);
        }
        /// <summary>
        /// Slides to minus the floored offset, e.g. offset 350.6 gives a target X of -350. The
        /// callback runs when the slide finishes or, if queued, when its request is played.
        /// </summary>
        public void MakeActive(PanelInfo panel, Action cb = null)
        {
            this.Animate(panel, -Math.Floor(panel.Offset), cb);
            this._lastActivePanel = panel;
        }

        /// <summary>
        /// Advances the current index, removes every panel to its right, and reuses the panel at
        /// the new index only if it belongs to the same action. Otherwise that panel is removed
        /// too, and a new one is added and then activated.
        /// </summary>
        private void OnDrillDownRequested(object sender, DrillDownRequestedEventArgs e)
        {
            this._currentPanelIndex++;

            // With only one panel, or when the index has moved past the last panel, nothing is
            // removed and a panel is simply appended.
            if (this.Panels.Count > 1 && this._currentPanelIndex < this.Panels.Count)
            {
                // Walks from the end so RemoveAt does not shift indexes still to be visited;
                // handlers are cleared so removed panels no longer call back here.
                for (int i = this.Panels.Count - 1; i > this._currentPanelIndex; i--)
                {
                    this.Panels[i].Panel.DrillDownRequested = null;
                    this.Panels[i].Panel.DrillUpRequested = null;
                    this.PanelsContainer.RemoveChild(this.Panels[i].Panel);
                    this._lastOffsetX -= this.Panels[i].Panel.Width;
                    this.Panels.RemoveAt(i);
                }

                if (this.Panels[this._currentPanelIndex].AssociatedAction == e.Action)
                {
                    this.MakeActive(this.Panels[this._currentPanelIndex].Panel);
                    return;
                }
                else
                {
                    this.Panels[this._currentPanelIndex].Panel.DrillDownRequested = null;
                    this.Panels[this._currentPanelIndex].Panel.DrillUpRequested = null;
                    this.PanelsContainer.RemoveChild(this.Panels[this._currentPanelIndex].Panel);
                    this._lastOffsetX -= this.Panels[this._currentPanelIndex].Panel.Width;
                    this.Panels.RemoveAt(this._currentPanelIndex);
                }
            }
            // Makes the refresh queued by AddPanel leave Root's size alone, so the slide animation
            // sets the size instead.
            this._drillDownRequested = true;
            this.AddPanel(e.Action, (panel) =>
            {
                // Activation is delayed by a zero-length delay, so it runs after the current work
                // has finished rather than inside the creation callback.
                this._executionContext.ExecuteDelayed(() =>
                {
                    this.MakeActive(panel);
                }, 0);
            });
        }
        /// <summary>
        /// Steps back one panel, never below index 0, and slides to it. Panels to the right stay in
        /// place until the next drill down removes them.
        /// </summary>
        private void OnDrillUpRequested(object sender, DrillDownRequestedEventArgs e)
        {
            this._currentPanelIndex = Math.Max(0, this._currentPanelIndex - 1);
            this.MakeActive(this.Panels[this._currentPanelIndex], () => { });
        }

        /// <summary>
        /// Forwards panel commands to SubMenuCommand; with no handler set, the command is dropped.
        /// </summary>
        private void OnCommand(object sender, ToolCommandEventArgs e)
        {
            if (this.SubMenuCommand != null)
                this.SubMenuCommand(e);
        }
        public System.Action<ToolCommandEventArgs> SubMenuCommand;

        /// <summary>
        /// Starts both animations toward the target, or, while they run, reverses them or queues
        /// the request. Starting always uses the current ToTransform.X as the start point.
        /// </summary>
        private void Animate(PanelInfo panel, double to, Action cb = null)
        {
            this.EnsureAnimations();

            // Without a container transform there is no slide: Root jumps to the panel's floored
            // size.
            if (this.PanelsContainer.Transform == null)
            {
                var size = panel.GetDesiredSize();
                this.Root.Width = Math.Floor(size.Width);
                this.Root.Height = Math.Floor(size.Height);
                return;
            }
            if (this._animation.PlayState == KeyFrameAnimationPlayState.Running)
            {
                // A target equal to where the running animation began (its From when playing
                // forward, its To when reversed) turns both animations around instead of waiting.
                if (this._animation.PlaybackRate > 0 && this.FromTransform.X == to ||
                    this._animation.PlaybackRate < 0 && this.ToTransform.X == to)
                {
                    this._animation.Reverse();
                    this._sizeAnimation.Reverse();
                    return;
                }

                var request = new PanelAnimationRequest();
                request.Panel = panel;
                request.DesiredOffset = to;
                request.Callback = cb;

                this._animationRequests.Enqueue(request);
                return;
            }

            // The new slide starts from the last resting X and ends at the target. Going through
            // the properties also updates the keyframes.
            this.FromTransform = new TranslateTransform() { X = this.ToTransform.X };
            this.ToTransform = new TranslateTransform() { X = to };
            
            var desiredSize = panel.GetDesiredSize();
            // The size animation starts from Root's current size and ends at the panel's floored
            // desired size.
            this._fromWidthProperty.Value = this.Root.Width;
            this._fromHeightProperty.Value = this.Root.Height;
            this._toWidthProperty.Value = Math.Floor(desiredSize.Width);
            this._toHeightProperty.Value = Math.Floor(desiredSize.Height);
            
            // The rate is reset to forward because an earlier Reverse may have left it negative.
            this._animation.UpdatePlaybackRate(1.0);
            this._animation.Play();
            // The continuation runs on the caller's synchronization context, so completion
            // handling stays on the UI thread.
            this._animation.Finished.ContinueWith((t) =>
            {
                this.OnAnimationComplete(cb);
            }, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext());

            this._sizeAnimation.UpdatePlaybackRate(1.0);
            this._sizeAnimation.Play();
            this._sizeAnimation.Finished.ContinueWith((t) =>
            {
                // Committing keeps the final width and height on Root after the animation ends.
                if (this._sizeAnimation != null)
                    this._sizeAnimation.CommitStyles();
            }, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext());
        }
        /// <summary>
        /// Builds both animations once, on first use, reading AnimationDuration at that moment and
        /// using linear easing. The keyframe values are placeholders that Animate fills in before
        /// each run.
        /// </summary>
        private void EnsureAnimations()
        {
            if (this._animation == null)
            {
                var animTiming = new AnimationKeyFrameEffectTiming();
                animTiming.Duration = this.AnimationDuration;
                animTiming.Easing = KeyFrameEffectEasing.Linear;

                this._animationEffect = new AnimationKeyFrameEffect(
                    this.PanelsContainer.NativeElement,
                    AnimationKeyFrameEffectTargetType.Element,
                    null,
                    animTiming);

                // Assigned to the fields directly because the property setters write to
                // _fromProperty and _toProperty, which do not exist yet.
                this._fromTransform = new TranslateTransform() { X = 0 };
                this._toTransform = new TranslateTransform() { X = 0 };

                this._fromProperty = new AnimationKeyFrameProperty(UIElementPropertyId.RenderTransform, this._fromTransform);
                this._toProperty = new AnimationKeyFrameProperty(UIElementPropertyId.RenderTransform, this._toTransform);

                this._animation = KeyFrameAnimationFactory.Instance.CreateAnimation(this._animationEffect
                    .AddFrame(this._fromProperty)
                    .AddFrame(this._toProperty));

                this._sizeAnimationEffect = new AnimationKeyFrameEffect(
                    this.Root.NativeElement,
                    AnimationKeyFrameEffectTargetType.Element,
                    null,
                    animTiming);

                // Width and height share each keyframe, so both sizes change together.
                this._fromWidthProperty = new AnimationKeyFrameProperty(UIElementPropertyId.Width, 0);
                this._fromHeightProperty = new AnimationKeyFrameProperty(UIElementPropertyId.Height, 0);
                this._toWidthProperty = new AnimationKeyFrameProperty(UIElementPropertyId.Width, 0);
                this._toHeightProperty = new AnimationKeyFrameProperty(UIElementPropertyId.Height, 0);

                this._sizeAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(this._sizeAnimationEffect
                    .AddFrame(this._fromWidthProperty, this._fromHeightProperty)
                    .AddFrame(this._toWidthProperty, this._toHeightProperty));
            }
        }

        /// <summary>
        /// Commits the final transform, runs the callback, normalizes From and To after a reversed
        /// run, and then starts the next queued activation, if any.
        /// </summary>
        private void OnAnimationComplete(Action cb)
        {
            if (this._animation != null)
                this._animation.CommitStyles();

            if (cb != null)
                cb();

            // A reversed run ends at the old From, so swapping makes ToTransform.X the real
            // resting point. For example, a slide from 0 to -200 that is reversed ends at 0, and
            // the swap sets To to 0 and From to -200.
            if (this._animation.PlaybackRate < 0)
            {
                var from = this.ToTransform.X;
                this.ToTransform = new TranslateTransform() { X = this.FromTransform.X };
                this.FromTransform = new TranslateTransform() { X = from };
            }
            if (this._animationRequests.Count > 0)
            {
                // Only one request is taken here; that activation's own completion takes the next.
                var request = this._animationRequests.Dequeue();
                this.MakeActive(request.Panel, request.Callback);
            }
        }
        private double _animationDuration = 200d;
        public double AnimationDuration
        {
            get { return this._animationDuration; }
            set { this._animationDuration = value; }
        }

        private bool _refreshQueued = false;
        /// <summary>
        /// Coalesces refreshes: while one is queued, further calls add nothing to the execution
        /// context.
        /// </summary>
        public void QueueRefresh()
        {
            if (this._refreshQueued)
                return;
            this._refreshQueued = true;
            this._executionContext.EnqueueAction(this.DoRefresh);
        }
        /// <summary>
        /// Refreshes every panel, applies its desired size to the native panel and notifies it.
        /// Root follows the current panel only when neither a drill down nor a running animation is
        /// setting its size.
        /// </summary>
        private void DoRefresh()
        {
            if (!this._refreshQueued)
                return;
            this._refreshQueued = false;
            for (int i = 0; i < Panels.Count; i++)
            {
                Panels[i].Refresh();
                var size = Panels[i].GetDesiredSize();
                Panels[i].Panel.Width = size.Width;
                Panels[i].Panel.Height = size.Height;
                Panels[i].Panel.NotifySizeChanged(size);

                if (!this._drillDownRequested &&
                    (this._animation == null || this._animation.PlayState != KeyFrameAnimationPlayState.Running) &&
                    this._currentPanelIndex == i)
                {
                    this.Root.Width = size.Width;
                    this.Root.Height = size.Height;
                }
            }
            // Cleared after a single pass, so only the refresh right after a drill down skips
            // sizing Root.
            this._drillDownRequested = false;
        }
        /// <summary>
        /// Needs at least one panel. Jumps back to the first panel without animating and resets
        /// both resting transforms to X 0. The fields are set directly, so the keyframes pick up
        /// the new values on the next Animate.
        /// </summary>
        public void Reset()
        {
            _currentPanelIndex = 0;
            this.PanelsContainer.Transform = new System.Windows.Media.MatrixTransform();
            var size = this.Panels[0].GetDesiredSize();
            this.Root.Width = Math.Floor(size.Width);
            this.Root.Height = Math.Floor(size.Height);
            this._fromTransform = new TranslateTransform() { X = 0 };
            this._toTransform = new TranslateTransform() { X = 0 };
        }
        /// <summary>
        /// Sets _theme without the Theme setter, so no PropertyChanged is raised. Only the theme
        /// and this subset of colors are copied to existing panels.
        /// </summary>
        public void UpdateTheme(Controls.Theming.Implementation.BaseControlTheme theme, ToolPanel rootPanel)
        {
            this._theme = theme;
            for (int i = 0; i < Panels.Count; i++)
            {
                var p = Panels[i].Panel;
                p.BaseTheme = theme;
                p.TextColor = rootPanel.TextColor;
                p.DisabledTextColor = rootPanel.DisabledTextColor;
                p.BackgroundColor = rootPanel.SubmenuBackgroundColor;
                p.SubmenuBackgroundColor = rootPanel.SubmenuBackgroundColor;
                p.GroupHeaderBackgroundColor = rootPanel.GroupHeaderBackgroundColor;
                p.GroupHeaderTextColor = rootPanel.GroupHeaderTextColor;
                p.SeparatorBackgroundColor = rootPanel.SeparatorBackgroundColor;
            }
        }
        /// <summary>
        /// Resizes and notifies only the first panel, so at least one panel must exist.
        /// </summary>
        public void NotifySizeChanged()
        {
            var size = Panels[0].GetDesiredSize();
            Panels[0].Panel.Width = size.Width;
            Panels[0].Panel.Height = size.Height;
            Panels[0].NotifySizeChanged(size);
        }

        #region Events
        public event ToolPanelsContainerReadyEventHandler ContainerReady;

        /// <summary>
        /// Raised only when at least one handler is attached.
        /// </summary>
        private void OnContainerReady()
        {
            if (this.ContainerReady != null)
                ContainerReady(this);
        }
        public event ToolPanelsContainerSizeChangedHandler SizeChanged;

        private void OnSizeChanged()
        {
            if (this.SizeChanged != null)
                SizeChanged(this);
        }
        #endregion //Events

        #region Theme

        private Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme _theme = Controls.Theming.Implementation.BaseControlTheme.Light;
        public Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme Theme
        {
            get { return this._theme; }
            // Notifies only on an actual change, which also pushes the new theme to every panel.
            set
            {
                var oldValue = this._theme;
                this._theme = value;

                if (oldValue != this._theme)
                    this.OnPropertyChanged("Theme", oldValue, this._theme);
            }
        }

        #endregion //Theme

        #region INotifyPropertyChanged

        internal const string ThemePropertyName = "Theme";
        internal const string AnimationDurationPropertyName = "AnimationDuration";

        [System.Runtime.CompilerServices.WidgetHighFrequencyEvent] public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Raises PropertyChanged first, then runs the override hook with the old and new values.
        /// </summary>
        private void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (this.PropertyChanged != null)
                PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        /// <summary>
        /// On a Theme change, every existing panel receives the new theme; new panels take it in
        /// AddPanel.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            if (propertyName == ThemePropertyName)
            {
                for (int i = 0; i < Panels.Count; i++)
                {
                    Panels[i].Panel.BaseTheme = this.Theme;
                }
            }
        }
        #endregion // INotifyPropertyChanged

        /// <summary>
        /// Index in Panels of the panel that drill navigation treats as current; moved by drill
        /// down and drill up, and used by DoRefresh to size Root.
        /// </summary>
        private int _currentPanelIndex = 0;
        /// <summary>
        /// Set just before a drill down adds its panel, and cleared by the next DoRefresh.
        /// </summary>
        private bool _drillDownRequested = false;
    }
}
