/*
 * Defines the shared state and behavior of one entry in a ToolPanel: its identity, its nested
 * child actions, its command and argument data, and the style inputs that UpdateTheme resolves
 * into Actual* values, falling back to the owner's values. Every property setter raises
 * PropertyChanged only when the value changes, then calls PropertyUpdatedOverride, which pushes
 * the change into whichever native UI components (panel, button, icon, labels) already exist.
 * During row rendering, OnUpdatingRow creates or reuses a panel grid and then its inner components
 * through factory callbacks. CollectMeasurements computes the desired width from the icon, label,
 * input and auxiliary spans plus padding. When the action is performed, SendCommand builds a
 * command whose arguments are gathered from the action and its children, and the top-level action
 * raises Performed.
 */
using Infragistics.Reveal.Controls.Toolbar;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System.Collections.Specialized;
using System.Windows.Media;
using Infragistics.Reveal.ViewModels;
using Infragistics;
using Infragistics.Controls;
using System.Windows.Documents;

using Infragistics.Reveal;
using Infragistics.NordaTor.Implementation;

namespace Infragistics.NordaTor.Implementation
{
	/// <summary>
	///  This is an abstract base class for all toolbuttons (as shown on a toolstrip) that other button classes will extend
	/// </summary>
	[WidgetAttribute()]
    [XamWrapperAttribute()]
    [WidgetDependencyProperty()]
    [TSEmitModuleDefinitions()]
    [UwpWidgetAttribute()]
    [WpfWidgetAttribute()]
    internal abstract partial class ToolAction : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Subclasses return the public wrapper for this internal action. The explicit
        /// IWidgetInternalObject.ExternalObject getter calls it whenever the ExternalObject field
        /// is still null.
        /// </summary>
        internal abstract Infragistics.NordaTor.ToolAction CreateExternalObject();

        
        /// <summary>
        /// Wrapper handed out by the interface getter. While it is null, the getter builds a new
        /// wrapper through CreateExternalObject.
        /// </summary>
        internal NordaTor.ToolAction ExternalObject;
        

        /// <summary>
        /// Returns the external object which allows access to <see cref="ToolAction"/> properties and methods.
        /// </summary>
        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                // The wrapper created on the fallback path is returned but not stored into the
                // field, so each read made while the field is null builds a new wrapper.
                return ExternalObject ?? CreateExternalObject();
            }
        }

        /// <summary>
        /// Changed only through SetOwner, which also moves the OnContextChanged subscription.
        /// UpdateTheme, the measurement code and the command code all read their fallbacks and
        /// collaborators from it.
        /// </summary>
        [WeakAttribute]
        internal ToolPanel Owner { get; private set; }
        /// <summary>
        /// Attaches this action to a panel. The steps run in this order: assign the owner, stop if
        /// it did not change, move the context-change handler from the old owner to the new one,
        /// merge values saved before an owner existed, drop the temporary store, run the subclass
        /// hook, and clear Info.
        /// </summary>
        internal void SetOwner(ToolPanel owner)
        {
            ToolPanel oldOwner = this.Owner;
            this.Owner = owner;
            // The comparison runs after the assignment, so setting the same owner twice does
            // nothing and the handler is never subscribed twice.
            if (this.Owner == oldOwner)
            {
                return;
            }
            if (oldOwner != null)
            {
                // Unsubscribing from the old owner stops context changes on a panel this action
                // has left from reaching ContextChangedOverride.
                oldOwner.OnContextChanged -= OnContextChanged;
            }
            if (this.Owner != null)
            {
                this.Owner.OnContextChanged += OnContextChanged;
            }
            // SaveToContext and LoadFromContext write to _temporaryContext while Owner is null.
            // Those values are carried into the owner's context here.
            if (_temporaryContext != null)
            {
                foreach (var kvp in _temporaryContext)
                {
                    // Keys the owner already holds are kept as they are, so the panel's existing
                    // state wins over values saved before attachment.
                    if (!this.Owner.Context.Contains(kvp.Key))
                    {
                        this.Owner.Context.Set(kvp.Key, kvp.Value);
                    }
                }
            }
            // Once the temporary store is discarded, later SaveToContext and LoadFromContext calls
            // go straight to Owner.Context.
            _temporaryContext = null;

            // Subclass hook that runs after the owner and its subscriptions are in place, and
            // before Info is cleared.
            OnOwnerSetOverride();

            // Info is set by CreateFromInfo. It is cleared once an owner change has been
            // processed, so overrides that need the descriptor must read it before this point.
            this.Info = null;
        }

        /// <summary>
        /// Base version does nothing. Overrides can rely on Owner and the merged context being
        /// current when it runs.
        /// </summary>
        protected virtual void OnOwnerSetOverride() { }



        #region Actions

        /// <summary>
        /// Nested child actions. The constructor subscribes to this collection, so every add,
        /// remove or reset keeps each child's Parent link and its PropertyChanged subscription in
        /// step.
        /// </summary>
        [DontObfuscate()]
        [WidgetDependencyProperty(false)]
        [LogicalChildren()]
        [JsonAPITreatAsCollection()]
        public ToolActionCollection Actions => _actions;

        #endregion

        #region Size

        /// <summary>
        /// NaN means unset. CollectMeasurementsOverride uses it only in vertical orientation, where
        /// it overrides the summed spans. Overlay copies it only when it is not NaN.
        /// </summary>
        private double _width = double.NaN;
        /// <summary>
        /// Specifies the width in dips of the item.
        /// </summary>
        public double Width
        {
            get { return _width; }
            // Unlike most properties here, this setter raises no change notification, so a new
            // width takes effect only at the next measurement pass.
            set { _width = value; }
        }
        #endregion

        #region Execution Context

        /// <summary>
        /// Property-name constants such as this one are sent as PropertyChanged names and double as
        /// the case labels in PropertyUpdatedOverride, so a rename must keep the two in agreement.
        /// </summary>
        internal const string ExecutionContextPropertyName = "ExecutionContext";

        private IExecutionContext _executionContext;
        /// <summary>
        /// The base switch has no case for this name; reacting to a change is left to subclasses
        /// through PropertyUpdatedOverride.
        /// </summary>
        internal IExecutionContext ExecutionContext
        {
            get
            {
                return _executionContext;
            }
            set
            {
                if (_executionContext != value)
                {
                    var oldValue = _executionContext;
                    _executionContext = value;
                    OnPropertyChanged(ExecutionContextPropertyName, oldValue, _executionContext);
                }
            }
        }

        #endregion

        #region Identification

        private string _guid;
        /// <summary>
        /// Resolves an identity in three steps: Name if set, else Title with spaces turned into
        /// underscores, else a GUID created once and cached. For example, a null Name and a Title
        /// of "Sort Rows" give "Sort_Rows". The result is never null, but it changes when Name or
        /// Title changes later. Context keys and the OnContextChanged filter are built from it, so
        /// values saved under the old Id are no longer reached.
        /// </summary>
        public string Id
        {
            get
            {
                if (Name != null)
                {
                    return Name;
                }
                if (Title != null)
                {
                    return Sanitize(Title);
                }
                if (_guid == null)
                {
                    // The GUID is made only on this last branch and kept, so an action with
                    // neither Name nor Title keeps a stable Id across reads.
                    _guid = Guid.NewGuid().ToString();
                }
                return _guid;
            }
        }

        /// <summary>
        /// Only spaces are replaced. Any other character, including a dot, passes through unchanged
        /// into Id and into the context keys built from it.
        /// </summary>
        private string Sanitize(string label)
        {
            return label.Replace(" ", "_");
        }

        #endregion

        #region Hierarchy

        /// <summary>
        /// Object link set by the parent's Actions collection handlers. This is separate from
        /// ParentId, a string that OnToolActionPerformed resolves through Owner.GetAction.
        /// </summary>
        internal ToolAction Parent { get; private set; }

        internal const string ParentIdPropertyName = "ParentId";
        private string _parentId;
        /// <summary>
        /// A non-null value makes IsChild true. Perform events from a child are then routed to the
        /// action the owner returns for this id, not to Parent.
        /// </summary>
        public string ParentId
        {
            get
            {
                return _parentId;
            }
            set
            {
                string oldParentId = _parentId;
                // The field is assigned before the comparison, so handlers called from
                // OnPropertyChanged already see the new value.
                _parentId = value;
                if (oldParentId != _parentId)
                {
                    OnPropertyChanged(ParentIdPropertyName, oldParentId, _parentId);
                }
            }
        }

        /// <summary>
        /// Initialized as a field so the collection already exists when the constructor body
        /// subscribes to its events.
        /// </summary>
        private ToolActionCollection _actions = new ToolActionCollection();
        /// <summary>
        /// Wires the collection handlers that keep each child's Parent link and PropertyChanged
        /// subscription in step with membership.
        /// </summary>
        public ToolAction()
        {
            Actions.CollectionChanged += OnActionsCollectionChanged;
            Actions.CollectionResetting += OnActionsCollectionResetting;
        }

        /// <summary>
        /// Called on a child when it leaves a parent's Actions, either by removal or on reset.
        /// Subclasses release their own resources here; the base version does nothing.
        /// </summary>
        public virtual void CleanUp()
        { }

        /// <summary>
        /// Handles old items before new ones, so a replace first detaches the outgoing item and
        /// then attaches the incoming one. Each item is cast to ToolAction by the foreach, so a
        /// non-ToolAction element throws InvalidCastException.
        /// </summary>
        private void OnActionsCollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs args)
        {
            if (args.OldItems != null)
            {
                foreach (ToolAction item in args.OldItems)
                {
                    // CleanUp runs before Parent is cleared, so an override can still reach its
                    // former parent.
                    item.CleanUp();
                    item.Parent = null;
                    item.PropertyChanged -= OnChildPropertyChanged;
                }
            }
            if (args.NewItems != null)
            {
                foreach (ToolAction item in args.NewItems)
                {
                    item.Parent = this;
                    // This subscription is what lets changes in a child's properties reach
                    // ChildPropertyChangedOverride on this action.
                    item.PropertyChanged += OnChildPropertyChanged;
                }
            }
        }

        /// <summary>
        /// Cleans up each item currently in Actions and clears its Parent link.
        /// </summary>
        private void OnActionsCollectionResetting(object sender, EventArgs args)
        {
            foreach (ToolAction toolAction in Actions)
            {
                toolAction.CleanUp();
                toolAction.Parent = null;
            }
        }
        /// <summary>
        /// Adapts the standard event to the override, passing the sending child and the changed
        /// property's name.
        /// </summary>
        private void OnChildPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            ChildPropertyChangedOverride((ToolAction)sender, e.PropertyName);
        }
        /// <summary>
        /// The default bubbles the notification up the Parent chain. For example, a grandchild G
        /// whose Title changes reaches its parent C, then C's Parent P, then stops where Parent is
        /// null. An override that does not call the base version stops the bubbling at that level.
        /// </summary>
        protected virtual void ChildPropertyChangedOverride(ToolAction child, string propertyName)
        {
            if (Parent != null)
            {
                Parent.ChildPropertyChangedOverride(child, propertyName);
            }
        }
        #endregion

        /// <summary>
        /// Allows the specification of a preceding from the Actions parent collection.
        /// </summary>
        public string BeforeId { get; set; }

        /// <summary>
        /// Allows the specification of a following tool action from the Actions parent collection.
        /// </summary>
        public string AfterId { get; set; }

        /// <summary>
        /// Allows the specification of an overlay ID.
        /// </summary>
        public string OverlayId { get; set; }

        internal const string CommandIdPropertyName = "CommandId";
        private string _commandId;
        /// <summary>
        /// Name of the command to send. When it is null, ResolveCommandId falls back to Id.
        /// </summary>
        public string CommandId
        {
            get
            {
                return _commandId;
            }
            set
            {
                string oldCommandId = _commandId;
                _commandId = value;
                if (oldCommandId != _commandId)
                {
                    OnPropertyChanged(CommandIdPropertyName, oldCommandId, _commandId);
                }
            }
        }

        /// <summary>
        /// Returns CommandId if it is set, otherwise Id. Since Id never returns null, the base
        /// version always yields a command id; only an override that returns null makes SendCommand
        /// skip sending.
        /// </summary>
        internal virtual string ResolveCommandId()
        {
            if (CommandId != null)
            {
                return CommandId;
            }
            return this.Id;
        }

        #region Arguments

        internal const string CommandArgumentPropertyName = "CommandArgument";
        private string _commandArgument;
        /// <summary>
        /// Argument name for this action's own command argument. When it is null,
        /// ResolveArgumentName falls back to Id.
        /// </summary>
        public string CommandArgument
        {
            get
            {
                return _commandArgument;
            }
            set
            {
                string oldCommandArg = _commandArgument;
                _commandArgument = value;
                if (oldCommandArg != _commandArgument)
                {
                    OnPropertyChanged(CommandArgumentPropertyName, oldCommandArg, _commandArgument);
                }
            }
        }

        /// <summary>
        /// Adds one argument only when CommandArgument or CommandArgumentValue is set, then lets
        /// subclasses append more. For example, with CommandArgument null, CommandArgumentValue 5
        /// and Name "zoom", it adds an argument named "zoom" with value 5.
        /// </summary>
        private void GetArguments(List<ToolCommandArgument> arguments)
        {
            if (CommandArgument != null || CommandArgumentValue != null)
            {
                arguments.Add(new ToolCommandArgument()
                                  {
                                      ArgumentName = ResolveArgumentName(),
                                      Value = ResolveArgumentValue()
                                  });
            }
            GetArgumentsOverride(arguments);
        }

        /// <summary>
        /// Appends subclass-specific arguments after this action's own one. CollectArguments
        /// appends children's arguments after this hook returns.
        /// </summary>
        protected virtual void GetArgumentsOverride(List<ToolCommandArgument> arguments)
        {
        }

        /// <summary>
        /// Resolves the argument name as CommandArgument if set, otherwise Id.
        /// </summary>
        internal virtual string ResolveArgumentName()
        {
            if (CommandArgument != null)
            {
                return CommandArgument;
            }
            if (Id == null)
            {
                return "Unknown";
            }
            return Id;
        }

        /// <summary>
        /// An explicit CommandArgumentValue wins; otherwise the subclass hook decides. The base
        /// hook returns null, so an argument created only through CommandArgument carries a null
        /// value.
        /// </summary>
        internal object ResolveArgumentValue()
        {
            if (CommandArgumentValue != null)
            {
                return CommandArgumentValue;
            }
            return ResolveArgumentValueOverride();
        }

        /// <summary>
        /// Subclasses override this to report their current state, such as an input's value, as the
        /// argument value.
        /// </summary>
        internal virtual object ResolveArgumentValueOverride()
        {
            return null;
        }

        internal const string CommandArgumentValuePropertyName = "CommandArgumentValue";

        private object _commandArgumentValue;
        [JsonAPIPrimitiveValue()]
        public object CommandArgumentValue
        {
            get
            {
                return _commandArgumentValue;
            }
            set
            {
                object oldValue = _commandArgumentValue;
                _commandArgumentValue = value;
                if (oldValue != _commandArgumentValue)
                {
                    OnPropertyChanged(CommandArgumentValuePropertyName, oldValue, _commandArgumentValue);
                }
            }
        }
        #endregion

        #region Styling

        internal const string BaseThemePropertyName = "BaseTheme";

        private BaseControlTheme _baseTheme;
        /// <summary>
        /// Copied from Owner.BaseTheme at the start of UpdateTheme and handed to the button
        /// component in ConfigureContent.
        /// </summary>
        internal BaseControlTheme BaseTheme
        {
            get
            {
                return _baseTheme;
            }
            set
            {
                BaseControlTheme old = _baseTheme;
                _baseTheme = value;
                if (old != _baseTheme)
                {
                    OnPropertyChanged(BaseThemePropertyName, old, value);
                }
            }
        }

        #region PaddingLeft / ActualPaddingLeft

        internal const string PaddingLeftPropertyName = "PaddingLeft";
        internal const string ActualPaddingLeftPropertyName = "ActualPaddingLeft";

        double _PaddingLeft = double.NaN;
        /// <summary>
        /// NaN means unset. UpdateTheme then uses DeviceUtils.ToPixelUnits(12) for
        /// ActualPaddingLeft. The base switch has no case for this name, so a change takes effect
        /// only at the next UpdateTheme call.
        /// </summary>
        public double PaddingLeft
        {
            get
            {
                return _PaddingLeft;
            }
            set
            {
                double oldValue = _PaddingLeft;
                _PaddingLeft = value;
                // Because NaN != NaN is true, assigning NaN over NaN still raises a change
                // notification. The same holds for every double property here.
                if (oldValue != _PaddingLeft)
                {
                    OnPropertyChanged(PaddingLeftPropertyName, oldValue, _PaddingLeft);
                }
            }
        }

        double _actualPaddingLeft = double.NaN;
        /// <summary>
        /// Resolved value, set only by UpdateTheme. It is added to the measured width and used as
        /// the content container's left padding in UpdateContentSettings.
        /// </summary>
        public double ActualPaddingLeft
        {
            get
            {
                return _actualPaddingLeft;
            }
            protected set
            {
                double oldValue = _actualPaddingLeft;
                _actualPaddingLeft = value;
                if (oldValue != _actualPaddingLeft)
                {
                    OnPropertyChanged(ActualPaddingLeftPropertyName, oldValue, _actualPaddingLeft);
                }
            }
        }

        #endregion

        #region PaddingRight/ActualPaddingRight

        internal const string PaddingRightPropertyName = "PaddingRight";
        internal const string ActualPaddingRightPropertyName = "ActualPaddingRight";

        double _PaddingRight = double.NaN;
        /// <summary>
        /// NaN means unset; UpdateTheme then falls back to DeviceUtils.ToPixelUnits(12), the same
        /// default as the left side.
        /// </summary>
        public double PaddingRight
        {
            get
            {
                return _PaddingRight;
            }
            set
            {
                double oldValue = _PaddingRight;
                _PaddingRight = value;
                if (oldValue != _PaddingRight)
                {
                    OnPropertyChanged(PaddingRightPropertyName, oldValue, _PaddingRight);
                }
            }
        }
        double _actualPaddingRight = double.NaN;
        /// <summary>
        /// Resolved right padding. It joins ActualPaddingLeft in the width sum of
        /// CollectMeasurementsOverride.
        /// </summary>
        public double ActualPaddingRight
        {
            get
            {
                return _actualPaddingRight;
            }
            protected set
            {
                double oldValue = _actualPaddingRight;
                _actualPaddingRight = value;
                if (oldValue != _actualPaddingRight)
                {
                    OnPropertyChanged(ActualPaddingRightPropertyName, oldValue, _actualPaddingRight);
                }
            }
        }
        #endregion

        #region PaddingBottom / ActualPaddingBottom

        internal const string PaddingBottomPropertyName = "PaddingBottom";
        internal const string ActualPaddingBottomPropertyName = "ActualPaddingBottom";

        double _PaddingBottom = double.NaN;
        /// <summary>
        /// NaN means unset; UpdateTheme then falls back to DeviceUtils.ToPixelUnits(2).
        /// </summary>
        public double PaddingBottom
        {
            get
            {
                return _PaddingBottom;
            }
            set
            {
                double oldValue = _PaddingBottom;
                _PaddingBottom = value;
                if (oldValue != _PaddingBottom)
                {
                    OnPropertyChanged(PaddingBottomPropertyName, oldValue, _PaddingBottom);
                }
            }
        }
        double _actualPaddingBottom = double.NaN;
        /// <summary>
        /// Resolved bottom padding, applied only through the content container's padding in
        /// UpdateContentSettings.
        /// </summary>
        public double ActualPaddingBottom
        {
            get
            {
                return _actualPaddingBottom;
            }
            protected set
            {
                double oldValue = _actualPaddingBottom;
                _actualPaddingBottom = value;
                if (oldValue != _actualPaddingBottom)
                {
                    OnPropertyChanged(ActualPaddingBottomPropertyName, oldValue, _actualPaddingBottom);
                }
            }
        }
        #endregion

        #region PaddingTop / ActualPaddingTop

        internal const string PaddingTopPropertyName = "PaddingTop";
        internal const string ActualPaddingTopPropertyName = "ActualPaddingTop";

        double _PaddingTop = double.NaN;
        /// <summary>
        /// NaN means unset; UpdateTheme then falls back to DeviceUtils.ToPixelUnits(2), the same as
        /// the bottom side.
        /// </summary>
        public double PaddingTop
        {
            get
            {
                return _PaddingTop;
            }
            set
            {
                double oldValue = _PaddingTop;
                _PaddingTop = value;
                if (oldValue != _PaddingTop)
                {
                    OnPropertyChanged(PaddingTopPropertyName, oldValue, _PaddingTop);
                }
            }
        }
        double _actualPaddingTop = double.NaN;
        /// <summary>
        /// Resolved top padding, applied only through the content container's padding in
        /// UpdateContentSettings.
        /// </summary>
        public double ActualPaddingTop
        {
            get
            {
                return _actualPaddingTop;
            }
            protected set
            {
                double oldValue = _actualPaddingTop;
                _actualPaddingTop = value;
                if (oldValue != _actualPaddingTop)
                {
                    OnPropertyChanged(ActualPaddingTopPropertyName, oldValue, _actualPaddingTop);
                }
            }
        }
        #endregion

        #region ActualHoverBackground

        internal const string ActualHoverBackgroundPropertyName = "ActualHoverBackground";

        System.Windows.Media.Brush _actualHoverBackground;
        /// <summary>
        /// Either HoverBackground or the owner's ActualHoverBackgroundColor. It is read only when
        /// ConfigureContent configures the button, so a later change does not reach a button that
        /// already exists.
        /// </summary>
        public System.Windows.Media.Brush ActualHoverBackground
        {
            get
            {
                return _actualHoverBackground;
            }
            protected set
            {
                System.Windows.Media.Brush oldValue = _actualHoverBackground;
                _actualHoverBackground = value;
                if (oldValue != _actualHoverBackground)
                {
                    OnPropertyChanged(ActualHoverBackgroundPropertyName, oldValue, _actualHoverBackground);
                }
            }
        }

        #endregion

        #region HoverBackground

        internal const string HoverBackgroundPropertyName = "HoverBackground";

        System.Windows.Media.Brush _hoverBackground;
        /// <summary>
        /// The base switch has no case for this name; a change is picked up at the next UpdateTheme
        /// call.
        /// </summary>
        public System.Windows.Media.Brush HoverBackground
        {
            get
            {
                return _hoverBackground;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _hoverBackground;
                _hoverBackground = value;
                if (oldValue != _hoverBackground)
                {
                    OnPropertyChanged(HoverBackgroundPropertyName, oldValue, _hoverBackground);
                }
            }
        }

        #endregion

        #region ActualBackground / Background

        internal const string ActualBackgroundPropertyName = "ActualBackground";

        System.Windows.Media.Brush _actualBackground;
        /// <summary>
        /// The switch pushes each change straight to Panel.BackgroundColor, and UpdatePanel applies
        /// it again on every row update.
        /// </summary>
        public System.Windows.Media.Brush ActualBackground
        {
            get
            {
                return _actualBackground;
            }
            protected set
            {
                System.Windows.Media.Brush oldValue = _actualBackground;
                _actualBackground = value;
                if (oldValue != _actualBackground)
                {
                    OnPropertyChanged(ActualBackgroundPropertyName, oldValue, _actualBackground);
                }
            }
        }

        /// <summary>
        /// Fallback used by UpdateTheme when Background is null. Its alpha is 0, so it is fully
        /// transparent. Unlike the other brushes, the background does not fall back to the owner's
        /// value.
        /// </summary>
        System.Windows.Media.Brush _defaultBackground = BrushUtil.FromArgb(0, 0, 0, 0);

        internal const string BackgroundPropertyName = "Background";

        System.Windows.Media.Brush _background;
        /// <summary>
        /// A change re-runs UpdateTheme, which resolves ActualBackground and so updates the panel.
        /// </summary>
        public System.Windows.Media.Brush Background
        {
            get
            {
                return _background;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _background;
                _background = value;
                if (oldValue != _background)
                {
                    OnPropertyChanged(BackgroundPropertyName, oldValue, _background);
                }
            }
        }

        #endregion
        #region ActualTextColor / TextColor

        internal const string ActualTextColorPropertyName = "ActualTextColor";
        System.Windows.Media.Brush _actualTextColor;
        /// <summary>
        /// Resolved title color. UpdateLabelSettings uses it unless IsDisabled selects
        /// ActualDisabledTextColor instead.
        /// </summary>
        public System.Windows.Media.Brush ActualTextColor
        {
            get
            {
                return _actualTextColor;
            }
            protected set
            {
                System.Windows.Media.Brush oldValue = _actualTextColor;
                _actualTextColor = value;
                if (oldValue != _actualTextColor)
                {
                    OnPropertyChanged(ActualTextColorPropertyName, oldValue, _actualTextColor);
                }
            }
        }

        internal const string TextColorPropertyName = "TextColor";
        System.Windows.Media.Brush _textColor;
        /// <summary>
        /// A change re-runs UpdateTheme; when it is null, the owner's ActualTextColor is used.
        /// </summary>
        public System.Windows.Media.Brush TextColor
        {
            get
            {
                return _textColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _textColor;
                _textColor = value;
                if (oldValue != _textColor)
                {
                    OnPropertyChanged(TextColorPropertyName, oldValue, _textColor);
                }
            }
        }
        #endregion

        #region ActualSubtitleTextColor / SubtitleTextColor

        internal const string ActualSubtitleTextColorPropertyName = "ActualSubtitleTextColor";
        System.Windows.Media.Brush _actualSubtitleTextColor;
        /// <summary>
        /// Resolved subtitle color, replaced by ActualDisabledTextColor while IsDisabled is true.
        /// </summary>
        public System.Windows.Media.Brush ActualSubtitleTextColor
        {
            get
            {
                return _actualSubtitleTextColor;
            }
            protected set
            {
                System.Windows.Media.Brush oldValue = _actualSubtitleTextColor;
                _actualSubtitleTextColor = value;
                if (oldValue != _actualSubtitleTextColor)
                {
                    OnPropertyChanged(ActualSubtitleTextColorPropertyName, oldValue, _actualSubtitleTextColor);
                }
            }
        }

        internal const string SubtitleTextColorPropertyName = "SubtitleTextColor";
        System.Windows.Media.Brush _subtitleTextColor;
        /// <summary>
        /// The base switch has no case for this name; it is resolved at the next UpdateTheme call,
        /// falling back to the owner's value.
        /// </summary>
        public System.Windows.Media.Brush SubtitleTextColor
        {
            get
            {
                return _subtitleTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _subtitleTextColor;
                _subtitleTextColor = value;
                if (oldValue != _subtitleTextColor)
                {
                    OnPropertyChanged(SubtitleTextColorPropertyName, oldValue, _subtitleTextColor);
                }
            }
        }
        #endregion

        #region ActualDisabledTextColor / DisabledTextColor

        internal const string ActualDisabledTextColorPropertyName = "ActualDisabledTextColor";
        System.Windows.Media.Brush _actualDisabledTextColor;
        /// <summary>
        /// One color shared by the title and subtitle labels whenever IsDisabled is true.
        /// </summary>
        public System.Windows.Media.Brush ActualDisabledTextColor
        {
            get
            {
                return _actualDisabledTextColor;
            }
            protected set
            {
                System.Windows.Media.Brush oldValue = _actualDisabledTextColor;
                _actualDisabledTextColor = value;
                if (oldValue != _actualDisabledTextColor)
                {
                    OnPropertyChanged(ActualDisabledTextColorPropertyName, oldValue, _actualDisabledTextColor);
                }
            }
        }

        internal const string DisabledTextColorPropertyName = "DisabledTextColor";
        System.Windows.Media.Brush _disabledTextColor;
        /// <summary>
        /// FromInfo sets it only when the descriptor's string is non-empty, leaving null so that
        /// UpdateTheme falls back to the owner.
        /// </summary>
        public System.Windows.Media.Brush DisabledTextColor
        {
            get
            {
                return _disabledTextColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _disabledTextColor;
                _disabledTextColor = value;
                if (oldValue != _disabledTextColor)
                {
                    OnPropertyChanged(DisabledTextColorPropertyName, oldValue, _disabledTextColor);
                }
            }
        }
        #endregion


        #region ActualTextStyle / TextStyle
        internal const string ActualTextStylePropertyName = "ActualTextStyle";

        /// <summary>
        /// Resolved title font: TextStyle if it is set, otherwise the owner's ActualCellTextStyle.
        /// GetDesiredLabelSpan measures Title with this font, so it must be resolved before
        /// measurement.
        /// </summary>
        Reveal.FontInfo _actualTextStyle;
        [JsonAPISuppressWidgetMember()]
        [XamSuppressWidgetMember()]
        [UwpSuppressWidgetMember()]
        public Reveal.FontInfo ActualTextStyle
        {
            get
            {
                return _actualTextStyle;
            }
            internal set
            {
                FontInfo oldValue = _actualTextStyle;
                _actualTextStyle = value;
                if (oldValue != _actualTextStyle)
                {
                    OnPropertyChanged(ActualTextStylePropertyName, oldValue, _actualTextStyle);
                }
            }
        }

        internal const string TextStylePropertyName = "TextStyle";
        /// <summary>
        /// A change re-runs UpdateTheme, which re-resolves ActualTextStyle and, through its setter,
        /// refreshes the labels.
        /// </summary>
        Reveal.FontInfo _textStyle;
        [WidgetFontProperty("", "text", "Verdana", 13, false, false)]
        public Reveal.FontInfo TextStyle
        {
            get
            {
                return _textStyle;
            }
            set
            {
                FontInfo oldValue = _textStyle;
                _textStyle = value;
                if (oldValue != _textStyle)
                {
                    OnPropertyChanged(TextStylePropertyName, oldValue, _textStyle);
                }
            }
        }
        #endregion

        #region ActualSubtitleTextStyle / SubtitleTextStyle
        internal const string ActualSubtitleTextStylePropertyName = "ActualSubtitleTextStyle";
        /// <summary>
        /// Resolved subtitle font, used both to measure Subtitle in GetDesiredLabelSpan and to
        /// render the subtitle label.
        /// </summary>
        Reveal.FontInfo _actualSubtitleTextStyle;
        [JsonAPISuppressWidgetMember()]
        [XamSuppressWidgetMember()]
        [UwpSuppressWidgetMember()]
        public Reveal.FontInfo ActualSubtitleTextStyle
        {
            get
            {
                return _actualSubtitleTextStyle;
            }
            internal set
            {
                FontInfo oldValue = _actualSubtitleTextStyle;
                _actualSubtitleTextStyle = value;
                if (oldValue != _actualSubtitleTextStyle)
                {
                    OnPropertyChanged(ActualSubtitleTextStylePropertyName, oldValue, _actualSubtitleTextStyle);
                }
            }
        }

        internal const string SubtitleTextStylePropertyName = "SubtitleTextStyle";
        /// <summary>
        /// The base switch has no case for this name; it is resolved at the next UpdateTheme call,
        /// falling back to the owner's ActualSubtitleTextStyle.
        /// </summary>
        Reveal.FontInfo _subtitleTextStyle;
        [WidgetFontProperty("Subtitle", "text", "Verdana", 10, false, false)]
        public Reveal.FontInfo SubtitleTextStyle
        {
            get
            {
                return _subtitleTextStyle;
            }
            set
            {
                FontInfo oldValue = _subtitleTextStyle;
                _subtitleTextStyle = value;
                if (oldValue != _subtitleTextStyle)
                {
                    OnPropertyChanged(SubtitleTextStylePropertyName, oldValue, _subtitleTextStyle);
                }
            }
        }
        #endregion

        #region IsDisabled
        internal const string IsDisabledPropertyName = "IsDisabled";
        bool _isDisabled;
        /// <summary>
        /// The only effect shown here is on label colors. A change calls UpdateLabelSettings, which
        /// switches both labels to ActualDisabledTextColor.
        /// </summary>
        public bool IsDisabled
        {
            get
            {
                return _isDisabled;
            }
            set
            {
                bool oldValue = _isDisabled;
                _isDisabled = value;
                if (oldValue != _isDisabled)
                {
                    OnPropertyChanged(IsDisabledPropertyName, oldValue, _isDisabled);
                }
            }
        }
        #endregion

        #region IsHighlighted
        internal const string IsHighlightedPropertyName = "IsHighlighted";
        bool _isHighlighted;
        /// <summary>
        /// A change restyles the panel border through UpdateIsHighlightedStyle, using the resolved
        /// highlight width, radius and color.
        /// </summary>
        public bool IsHighlighted
        {
            get
            {
                return _isHighlighted;
            }
            set
            {
                bool oldValue = _isHighlighted;
                _isHighlighted = value;
                if (oldValue != _isHighlighted)
                {
                    OnPropertyChanged(IsHighlightedPropertyName, oldValue, _isHighlighted);
                }
            }
        }
        #endregion

        /// <summary>
        /// Based on the ParentId string, not on the Parent object link. It decides whether
        /// OnToolActionPerformed forwards to a parent or raises Performed itself.
        /// </summary>
        internal bool IsChild { get { return this.ParentId != null; } }

        #endregion

        #region Properties

        internal const string NamePropertyName = "Name";

        private string _name;
        /// <summary>
        /// Takes priority over Title and the GUID when Id is resolved, so setting it changes Id and
        /// every context key derived from it.
        /// </summary>
        public string Name
        {
            get
            {
                return _name;
            }
            set
            {
                string oldValue = _name;
                _name = value;
                if (oldValue != _name)
                {
                    OnPropertyChanged(NamePropertyName, oldValue, _name);
                }
            }
        }
        internal const string TitlePropertyName = "Title";
        private string _title;
        /// <summary>
        /// Shown by the title label and used for Id when Name is null. A change refreshes the
        /// labels through UpdateLabelSettings.
        /// </summary>
        public string Title
        {
            get
            {
                return _title;
            }
            set
            {
                string oldValue = _title;
                _title = value;
                if (oldValue != _title)
                {
                    OnPropertyChanged(TitlePropertyName, oldValue, _title);
                }
            }
        }
        internal const string SubtitlePropertyName = "Subtitle";
        private string _subtitle;
        /// <summary>
        /// HasSubtitle uses string.IsNullOrEmpty, so an empty string counts as no subtitle and
        /// removes the second label row.
        /// </summary>
        public string Subtitle
        {
            get
            {
                return _subtitle;
            }
            set
            {
                string oldValue = _subtitle;
                _subtitle = value;
                if (oldValue != _subtitle)
                {
                    OnPropertyChanged(SubtitlePropertyName, oldValue, _subtitle);
                }
            }
        }
        /// <summary>
        /// Extra width of 30 added to the measured text width in GetDesiredLabelSpan.
        /// ConfigureContent subtracts it again to size the label column and passes it separately
        /// for the trailing column. Subclasses can override the property.
        /// </summary>
        double _residualLabelWidth = 30;
        internal virtual double ResidualLabelWidth
        {
            get { return _residualLabelWidth; }
        }
        #endregion

        #region Icon

        internal const string IconNamePropertyName = "IconName";
        private string _iconName;
        /// <summary>
        /// A non-empty name reserves a fixed DeviceUtils.ToPixelUnits(36) icon span in measurement;
        /// null or empty reserves none. A change reaches the icon through OnIconChanged.
        /// </summary>
        public string IconName
        {
            get
            {
                return _iconName;
            }
            set
            {
                string oldValue = _iconName;
                _iconName = value;
                if (oldValue != _iconName)
                {
                    OnPropertyChanged(IconNamePropertyName, oldValue, _iconName);
                }
            }
        }

        internal const string IconCollectionNamePropertyName = "IconCollectionName";
        private string _iconCollectionName;
        /// <summary>
        /// Paired with IconName when the icon is drawn. A change also reaches the icon through
        /// OnIconChanged.
        /// </summary>
        public string IconCollectionName
        {
            get
            {
                return _iconCollectionName;
            }
            set
            {
                string oldValue = _iconCollectionName;
                _iconCollectionName = value;
                if (oldValue != _iconCollectionName)
                {
                    OnPropertyChanged(IconCollectionNamePropertyName, oldValue, _iconCollectionName);
                }
            }
        }

        internal const string IconViewBoxLeftPropertyName = "IconViewBoxLeft";
        double _iconViewBoxLeft = double.NaN;
        /// <summary>
        /// NaN means unset. The view-box values have no case in PropertyUpdatedOverride; they are
        /// copied to the icon only in UpdateContentSettings during a row update.
        /// </summary>
        public double IconViewBoxLeft
        {
            get
            {
                return _iconViewBoxLeft;
            }
            set
            {
                double oldValue = _iconViewBoxLeft;
                _iconViewBoxLeft = value;
                if (oldValue != _iconViewBoxLeft)
                {
                    OnPropertyChanged(IconViewBoxLeftPropertyName, oldValue, _iconViewBoxLeft);
                }
            }
        }

        internal const string IconViewBoxTopPropertyName = "IconViewBoxTop";
        double _iconViewBoxTop = double.NaN;
        /// <summary>
        /// Like the other view-box values, it is forwarded to the icon only during a row update.
        /// </summary>
        public double IconViewBoxTop
        {
            get
            {
                return _iconViewBoxTop;
            }
            set
            {
                double oldValue = _iconViewBoxTop;
                _iconViewBoxTop = value;
                if (oldValue != _iconViewBoxTop)
                {
                    OnPropertyChanged(IconViewBoxTopPropertyName, oldValue, _iconViewBoxTop);
                }
            }
        }

        internal const string IconViewBoxWidthPropertyName = "IconViewBoxWidth";
        double _iconViewBoxWidth = double.NaN;
        /// <summary>
        /// Like the other view-box values, it is forwarded to the icon only during a row update.
        /// </summary>
        public double IconViewBoxWidth
        {
            get
            {
                return _iconViewBoxWidth;
            }
            set
            {
                double oldValue = _iconViewBoxWidth;
                _iconViewBoxWidth = value;
                if (oldValue != _iconViewBoxWidth)
                {
                    OnPropertyChanged(IconViewBoxWidthPropertyName, oldValue, _iconViewBoxWidth);
                }
            }
        }

        internal const string IconViewBoxHeightPropertyName = "IconViewBoxHeight";
        double _iconViewBoxHeight = double.NaN;
        /// <summary>
        /// Like the other view-box values, it is forwarded to the icon only during a row update.
        /// </summary>
        public double IconViewBoxHeight
        {
            get
            {
                return _iconViewBoxHeight;
            }
            set
            {
                double oldValue = _iconViewBoxHeight;
                _iconViewBoxHeight = value;
                if (oldValue != _iconViewBoxHeight)
                {
                    OnPropertyChanged(IconViewBoxHeightPropertyName, oldValue, _iconViewBoxHeight);
                }
            }
        }


        #region ActualIconFill

        internal const string IconFillPropertyName = "IconFill";
        System.Windows.Media.Brush _iconFill;
        /// <summary>
        /// A change re-runs UpdateTheme, which sets ActualIconFill from this value or from the
        /// owner's ActualIconFill.
        /// </summary>
        public System.Windows.Media.Brush IconFill
        {
            get
            {
                return _iconFill;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _iconFill;
                _iconFill = value;
                if (oldValue != _iconFill)
                {
                    OnPropertyChanged(IconFillPropertyName, oldValue, _iconFill);
                }
            }
        }
        internal const string ActualIconFillPropertyName = "ActualIconFill";
        System.Windows.Media.Brush _actualIconFill;
        /// <summary>
        /// The private setter means only UpdateTheme sets it. Its switch case pushes fill, stroke
        /// and both color collections to the icon together.
        /// </summary>
        public System.Windows.Media.Brush ActualIconFill
        {
            get
            {
                return _actualIconFill;
            }
            private set
            {
                System.Windows.Media.Brush oldValue = _actualIconFill;
                _actualIconFill = value;
                if (oldValue != _actualIconFill)
                {
                    OnPropertyChanged(ActualIconFillPropertyName, oldValue, _actualIconFill);
                }
            }
        }

        internal const string IconFillColorsPropertyName = "IconFillColors";
        private BrushCollection _iconFillColors;
        /// <summary>
        /// Has no Actual counterpart, so it reaches the icon as it is: from the switch, from
        /// UpdateTheme, and from UpdateContentSettings.
        /// </summary>
        public BrushCollection IconFillColors
        {
            get
            {
                return _iconFillColors;
            }
            set
            {
                BrushCollection oldValue = _iconFillColors;
                _iconFillColors = value;
                if (oldValue != _iconFillColors)
                {
                    OnPropertyChanged(IconFillColorsPropertyName, oldValue, _iconFillColors);
                }
            }
        }

        #endregion

        #region ActualIconStroke

        internal const string IconStrokePropertyName = "IconStroke";
        System.Windows.Media.Brush _iconStroke;
        /// <summary>
        /// A change re-runs UpdateTheme, which resolves ActualIconStroke from this value or from
        /// the owner's ActualIconStroke.
        /// </summary>
        public System.Windows.Media.Brush IconStroke
        {
            get
            {
                return _iconStroke;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _iconStroke;
                _iconStroke = value;
                if (oldValue != _iconStroke)
                {
                    OnPropertyChanged(IconStrokePropertyName, oldValue, _iconStroke);
                }
            }
        }
        internal const string ActualIconStrokePropertyName = "ActualIconStroke";
        System.Windows.Media.Brush _actualIconStroke;
        /// <summary>
        /// Unlike the other Actual brushes, this setter is public, but UpdateTheme overwrites it on
        /// every run.
        /// </summary>
        public System.Windows.Media.Brush ActualIconStroke
        {
            get
            {
                return _actualIconStroke;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _actualIconStroke;
                _actualIconStroke = value;
                if (oldValue != _actualIconStroke)
                {
                    OnPropertyChanged(ActualIconStrokePropertyName, oldValue, _actualIconStroke);
                }
            }
        }

        internal const string IconStrokeColorsPropertyName = "IconStrokeColors";
        private BrushCollection _iconStrokeColors;
        /// <summary>
        /// Passed to the icon as it is, in the same places as IconFillColors.
        /// </summary>
        public BrushCollection IconStrokeColors
        {
            get
            {
                return _iconStrokeColors;
            }
            set
            {
                BrushCollection oldValue = _iconStrokeColors;
                _iconStrokeColors = value;
                if (oldValue != _iconStrokeColors)
                {
                    OnPropertyChanged(IconStrokeColorsPropertyName, oldValue, _iconStrokeColors);
                }
            }
        }
        #endregion

        #region IconStrokeWidth

        internal const string IconStrokeWidthPropertyName = "IconStrokeWidth";
        double _iconStrokeWidth = double.NaN;
        /// <summary>
        /// NaN means unset. It is forwarded to the icon only in UpdateContentSettings and is not
        /// resolved by UpdateTheme.
        /// </summary>
        public double IconStrokeWidth
        {
            get
            {
                return _iconStrokeWidth;
            }
            set
            {
                double oldValue = _iconStrokeWidth;
                _iconStrokeWidth = value;
                if (oldValue != _iconStrokeWidth)
                {
                    OnPropertyChanged(IconStrokeWidthPropertyName, oldValue, _iconStrokeWidth);
                }
            }
        }
        #endregion

        #region IconWidth / ActualIconWidth

        internal const string IconWidthPropertyName = "IconWidth";
        double _iconWidth = double.NaN;
        /// <summary>
        /// NaN means unset. A change re-runs UpdateTheme, which sets ActualIconWidth to this value
        /// or to 28.
        /// </summary>
        public double IconWidth
        {
            get
            {
                return _iconWidth;
            }
            set
            {
                double oldValue = _iconWidth;
                _iconWidth = value;
                if (oldValue != _iconWidth)
                {
                    OnPropertyChanged(IconWidthPropertyName, oldValue, _iconWidth);
                }
            }
        }

        internal const string ActualIconWidthPropertyName = "ActualIconWidth";
        /// <summary>
        /// Starts at 28, the same value as the UpdateTheme fallback, so the icon size is consistent
        /// even before the first theme pass.
        /// </summary>
        double _actualIconWidth = 28;
        public double ActualIconWidth
        {
            get
            {
                return _actualIconWidth;
            }
            // A change triggers OnIconChanged, which converts the value with
            // DeviceUtils.ToPixelUnits before sizing the icon.
            private set
            {
                double oldValue = _actualIconWidth;
                _actualIconWidth = value;
                if (oldValue != _actualIconWidth)
                {
                    OnPropertyChanged(ActualIconWidthPropertyName, oldValue, _actualIconWidth);
                }
            }
        }
        #endregion

        #region IconHeight / ActualIconHeight

        internal const string IconHeightPropertyName = "IconHeight";
        double _iconHeight = double.NaN;
        /// <summary>
        /// NaN means unset; the change is resolved into ActualIconHeight the same way as the width,
        /// with 28 as the fallback.
        /// </summary>
        public double IconHeight
        {
            get
            {
                return _iconHeight;
            }
            set
            {
                double oldValue = _iconHeight;
                _iconHeight = value;
                if (oldValue != _iconHeight)
                {
                    OnPropertyChanged(IconHeightPropertyName, oldValue, _iconHeight);
                }
            }
        }

        internal const string ActualIconHeightPropertyName = "ActualIconHeight";
        double _actualIconHeight = 28;
        /// <summary>
        /// Starts at 28 to match the UpdateTheme fallback. A change resizes the icon through
        /// OnIconChanged.
        /// </summary>
        public double ActualIconHeight
        {
            get
            {
                return _actualIconHeight;
            }
            private set
            {
                double oldValue = _actualIconHeight;
                _actualIconHeight = value;
                if (oldValue != _actualIconHeight)
                {
                    OnPropertyChanged(ActualIconHeightPropertyName, oldValue, _actualIconHeight);
                }
            }
        }
        #endregion

       

        #endregion

        #region Visibility

        internal const string VisibilityPropertyName = "Visibility";
        /// <summary>
        /// The field starts at default(Visibility), which is Visible. A change asks the owner to
        /// RefreshLayout, and UpdatePanel copies the value onto the panel at each row update.
        /// </summary>
        private Visibility _visibility;
        [WidgetDefaultString("visible")]
        public Visibility Visibility
        {
            get
            {
                return _visibility;
            }
            set
            {
                Visibility oldValue = _visibility;
                _visibility = value;
                if (oldValue != _visibility)
                {
                    OnPropertyChanged(VisibilityPropertyName, oldValue, _visibility);
                }
            }
        }
        #endregion

        #region CloseOnExecute

        internal const string CloseOnExecutePropertyName = "CloseOnExecute";
        private bool _closeOnExecute;
        /// <summary>
        /// Copied into every ToolCommandEventArgs. For a child, it is also passed up the ParentId
        /// chain so the top-level action closes its submenu after performing.
        /// </summary>
        public bool CloseOnExecute
        {
            get
            {
                return _closeOnExecute;
            }
            set
            {
                bool oldValue = _closeOnExecute;
                _closeOnExecute = value;
                if (oldValue != _closeOnExecute)
                {
                    OnPropertyChanged(CloseOnExecutePropertyName, oldValue, _closeOnExecute);
                }
            }
        }
        #endregion

        #region HighlightWidth / HighlightRadius / HighlightColor

        internal const string HighlightWidthPropertyName = "HighlightWidth";
        double _highlightWidth = double.NaN;
        /// <summary>
        /// NaN means unset; UpdateTheme then falls back to the owner's ActualHighlightWidth.
        /// </summary>
        public double HighlightWidth
        {
            get
            {
                return _highlightWidth;
            }
            set
            {
                double oldValue = _highlightWidth;
                _highlightWidth = value;
                if (oldValue != _highlightWidth)
                {
                    OnPropertyChanged(HighlightWidthPropertyName, oldValue, _highlightWidth);
                }
            }
        }

        internal const string ActualHighlightWidthPropertyName = "ActualHighlightWidth";
        double _actualHighlightWidth = double.NaN;
        /// <summary>
        /// Border thickness applied while IsHighlighted is true. It is converted by
        /// DeviceUtils.ToPixelUnits in UpdateIsHighlightedStyle.
        /// </summary>
        public double ActualHighlightWidth
        {
            get
            {
                return _actualHighlightWidth;
            }
            protected set
            {
                double oldValue = _actualHighlightWidth;
                _actualHighlightWidth = value;
                if (oldValue != _actualHighlightWidth)
                {
                    OnPropertyChanged(ActualHighlightWidthPropertyName, oldValue, _actualHighlightWidth);
                }
            }
        }

        internal const string HighlightRadiusPropertyName = "HighlightRadius";
        double _highlightRadius = double.NaN;
        /// <summary>
        /// NaN means unset; UpdateTheme then falls back to the owner's ActualHighlightRadius.
        /// </summary>
        public double HighlightRadius
        {
            get
            {
                return _highlightRadius;
            }
            set
            {
                double oldValue = _highlightRadius;
                _highlightRadius = value;
                if (oldValue != _highlightRadius)
                {
                    OnPropertyChanged(HighlightRadiusPropertyName, oldValue, _highlightRadius);
                }
            }
        }

        internal const string ActualHighlightRadiusPropertyName = "ActualHighlightRadius";
        double _actualHighlightRadius = double.NaN;
        /// <summary>
        /// Corner radius applied only while IsHighlighted is true; otherwise the border radius is
        /// reset to a converted 0.
        /// </summary>
        public double ActualHighlightRadius
        {
            get
            {
                return _actualHighlightRadius;
            }
            protected set
            {
                double oldValue = _actualHighlightRadius;
                _actualHighlightRadius = value;
                if (oldValue != _actualHighlightRadius)
                {
                    OnPropertyChanged(ActualHighlightRadiusPropertyName, oldValue, _actualHighlightRadius);
                }
            }
        }

        internal const string HighlightColorPropertyName = "HighlightColor";
        System.Windows.Media.Brush _highlightColor;
        /// <summary>
        /// When it is null, UpdateTheme uses the owner's ActualHighlightColor.
        /// </summary>
        public System.Windows.Media.Brush HighlightColor
        {
            get
            {
                return _highlightColor;
            }
            set
            {
                System.Windows.Media.Brush oldValue = _highlightColor;
                _highlightColor = value;
                if (oldValue != _highlightColor)
                {
                    OnPropertyChanged(HighlightColorPropertyName, oldValue, _highlightColor);
                }
            }
        }

        internal const string ActualHighlightColorPropertyName = "ActualHighlightColor";
        System.Windows.Media.Brush _actualHighlightColor;
        /// <summary>
        /// Assigned as the panel border color whether or not the action is highlighted. When it is
        /// not highlighted, the border width is 0.
        /// </summary>
        public System.Windows.Media.Brush ActualHighlightColor
        {
            get
            {
                return _actualHighlightColor;
            }
            protected set
            {
                System.Windows.Media.Brush oldValue = _actualHighlightColor;
                _actualHighlightColor = value;
                if (oldValue != _actualHighlightColor)
                {
                    OnPropertyChanged(ActualHighlightColorPropertyName, oldValue, _actualHighlightColor);
                }
            }
        }
        #endregion

        /// <summary>
        /// The native components are null until the first row render creates them. Every method
        /// that pushes values checks them for null, so property changes made earlier are applied
        /// later by UpdateContentSettings.
        /// </summary>
        Infragistics.Reveal.NativeUIGrid _panelComponent;
        Infragistics.Reveal.NativeUIGrid _contentContainer;
        Infragistics.Reveal.NativeUIButton _buttonComponent;
        Infragistics.Reveal.NativeUIIcon _iconComponent;
        Infragistics.Reveal.NativeUIGrid _labelContainer;
        Infragistics.Reveal.NativeUILabel _labelComponent;
        Infragistics.Reveal.NativeUILabel _subtitleComponent;
        FontInfo _defaultFontInfo = new FontInfo() {
            FontFamily = new FontFamily("Verdana"),
            FontSize = 13,
            FontStyle = FontStyles.Normal,
            FontWeight = FontWeights.Normal,
            FontStretch = FontStretches.Normal
        };

        /// <summary>
        /// Subclasses override these flags to shape the button. ConfigureContent sets
        /// DisablePointer to the inverse of IsActionClickable, DisableHover to the inverse of
        /// IsActionHoverable, and ClickTunneling to CanTunnelClicks.
        /// </summary>
        protected virtual bool IsActionClickable { get { return true; } }
        protected virtual bool IsActionHoverable { get { return true; } }
        protected virtual bool IsRippleEnabled { get { return true; } }
        protected virtual bool TakesFocusOnClick { get { return true; } }
        protected virtual bool CanTunnelClicks { get { return true; } }

        /// <summary>
        /// Raised when a property on this object has been modified.
        /// </summary>
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Bubbles a size change up the Parent chain until it reaches an action with no parent.
        /// Subclasses override it to react at their own level.
        /// </summary>
        protected virtual void OnChildSizeChanged()
        {
            if (Parent == null)
            {
                return;
            }
            Parent.OnChildSizeChanged();
        }
        /// <summary>
        /// Subscribers, including a parent's OnChildPropertyChanged, are notified before this
        /// action's own PropertyUpdatedOverride runs. For a style input they therefore see the
        /// event before UpdateTheme has recomputed the Actual values.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged.Invoke(this, new PropertyChangedEventArgs(propertyName));
            }
            PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        /// <summary>
        /// None in the base version. The value is compared with the reused content's Tag to decide
        /// whether existing native components can be reused, so each subclass needs a distinct
        /// value.
        /// </summary>
        internal virtual ToolActionType ToolActionType
        {
            get
            {
                return ToolActionType.None;
            }
        }

        /// <summary>
        /// Routes each changed property to the refresh it needs. Style inputs re-run UpdateTheme.
        /// The Actual values set there come back through their own setters and reach the
        /// components. Every branch tolerates components that do not exist yet.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                // For example, setting TextColor runs UpdateTheme, and the ActualTextColor setter
                // then comes back here and calls UpdateLabelSettings. Without an Owner,
                // UpdateTheme returns at once and nothing is refreshed.
                case TextStylePropertyName:
                case BackgroundPropertyName:
                case TextColorPropertyName:
                case IconFillPropertyName:
                case IconStrokePropertyName:
                case IconWidthPropertyName:
                case IconHeightPropertyName:
                    UpdateTheme();
                    break;
                // Panel is null before the first render; UpdatePanel applies the background once
                // the panel exists.
                case ActualBackgroundPropertyName:
                    if (Panel != null)
                    {
                        Panel.BackgroundColor = ActualBackground;
                    }
                    break;
#pragma warning disable 618, 612
                // Everything that changes label text, color, font or the subtitle row goes through
                // one refresh path.
                case ActualTextColorPropertyName:
                case ActualTextStylePropertyName:
                case ActualSubtitleTextColorPropertyName:
                case ActualSubtitleTextStylePropertyName:
                case IsDisabledPropertyName:
                case TitlePropertyName:
                case SubtitlePropertyName:
                    UpdateLabelSettings();
                    break;
#pragma warning restore 618, 612
                // All four icon paint values are pushed together, so changing any one of them also
                // reapplies the current values of the others.
                case ActualIconFillPropertyName:
                case ActualIconStrokePropertyName:
                case IconFillColorsPropertyName:
                case IconStrokeColorsPropertyName:
                    if (_iconComponent != null)
                    {
                        _iconComponent.Fill = ActualIconFill;
                        _iconComponent.Stroke = ActualIconStroke;
                        _iconComponent.FillColors = IconFillColors;
                        _iconComponent.StrokeColors = IconStrokeColors;
                    }
                    break;
                // A visibility change can add or remove a row, so the owner rebuilds its layout
                // instead of the panel being updated alone.
                case VisibilityPropertyName:
                    if (Owner != null)
                    {
                        Owner.RefreshLayout();
                    }
                    break;
                // The icon identity and its resolved size share OnIconChanged, which subclasses
                // can override.
                case IconNamePropertyName:
                case IconCollectionNamePropertyName:
                case ActualIconWidthPropertyName:
                case ActualIconHeightPropertyName:
                    OnIconChanged();
                    break;
                case IsHighlightedPropertyName:
                    UpdateIsHighlightedStyle(Panel);
                    break;
            }
        }

        /// <summary>
        /// Descriptor that CreateFromInfo sets before calling FromInfo. SetOwner clears it, so it
        /// is only available between creation and attachment.
        /// </summary>
        protected Reveal.Controls.Toolbar.ToolActionInfo Info { get; private set; }

        /// <summary>
        /// Pushes title and subtitle text, colors and fonts into the existing labels, then adds or
        /// removes the second label row. The title is aligned to the bottom when a subtitle exists,
        /// so the title stacks directly above the subtitle.
        /// </summary>
        private void UpdateLabelSettings()
        {
            if (_subtitleComponent != null)
            {
                _subtitleComponent.Text = Subtitle;
                _subtitleComponent.Color = IsDisabled ? ActualDisabledTextColor : ActualSubtitleTextColor;
                _subtitleComponent.FontInfo = ActualSubtitleTextStyle;
            }
            if (_labelComponent != null)
            {
                _labelComponent.Text = Title;
                _labelComponent.Color = IsDisabled ? ActualDisabledTextColor : ActualTextColor;
                _labelComponent.FontInfo = ActualTextStyle;
                _labelComponent.VerticalAlignment = HasSubtitle() ? NativeUIComponentVerticalAlignment.Bottom : NativeUIComponentVerticalAlignment.Center;
            }

            if (_labelContainer != null)
            {
                if (HasSubtitle())
                {
                    // Checking the row count keeps repeated calls idempotent: the subtitle row is
                    // added only when one row exists and removed only when two exist.
                    // ConfigureContent uses the same rule.
                    if (_labelContainer.RowDefinitionsCount == 1)
                    {
                        _labelContainer.AddRowDefinition(1, NativeUIGridHeightType.Auto, 1);
                        _labelContainer.AddChild(_subtitleComponent);
                        _labelContainer.SetRow(_subtitleComponent, 1);
                    }
                }
                else
                {
                    if (_labelContainer.RowDefinitionsCount == 2)
                    {
                        _labelContainer.RemoveRowDefinition(1);
                        _labelContainer.RemoveChild(_subtitleComponent);
                    }
                }
            }
        }

        /// <summary>
        /// The owner raises this for every action on the panel, so the event is filtered by Id. The
        /// filter compares against the current Id, so changing Name or Title changes which events
        /// match.
        /// </summary>
        private void OnContextChanged(object sender, ToolPanelContextChangedEventArgs args)
        {
            if (args.Id != this.Id)
            {
                return;
            }
            ContextChangedOverride(args.PropertyName, args.OldValue, args.NewValue);
        }

        /// <summary>
        /// Receives only context changes addressed to this action's Id. The base version ignores
        /// them.
        /// </summary>
        protected virtual void ContextChangedOverride(string propertyName, object oldValue, object newValue)
        {
        }

        /// <summary>
        /// Applies the border for the highlighted state: the resolved width and radius while
        /// highlighted, a converted 0 otherwise. A null panel, as before the first render, is
        /// ignored.
        /// </summary>
        private void UpdateIsHighlightedStyle(Infragistics.Reveal.NativeUIGrid panel)
        {
            if (panel != null)
            {
                if (IsHighlighted)
                {
                    panel.BorderWidth = new Thickness(DeviceUtils.ToPixelUnits(ActualHighlightWidth));
                    panel.BorderRadius = new CornerRadius(DeviceUtils.ToPixelUnits(ActualHighlightRadius));
                }
                else
                {
                    panel.BorderWidth = new Thickness(DeviceUtils.ToPixelUnits(0));
                    panel.BorderRadius = new CornerRadius(DeviceUtils.ToPixelUnits(0));
                }
                panel.BorderColor = ActualHighlightColor;
            }
        }

        /// <summary>
        /// True only when the owner panel is itself owned by a Toolbar. Subclasses use it to vary
        /// their behavior by host.
        /// </summary>
        protected bool IsOwnedByToolbar()
        {
            return Owner != null && Owner.Owner != null && Owner.Owner is Toolbar;
        }

        /// <summary>
        /// Resolves each Actual value: the action's own value when it is set (non-null, or not NaN
        /// for doubles), otherwise the owner's value or a fixed default. Each assignment goes
        /// through a setter, so components update immediately. It returns early without an Owner.
        /// </summary>
        internal void UpdateTheme()
        {
            if (Owner == null)
            {
                return;
            }
            // The base theme is copied first, so that handlers triggered by the later assignments
            // see the owner's current theme.
            this.BaseTheme = Owner.BaseTheme;
            this.ActualBackground = (this.Background != null) ? this.Background : _defaultBackground;
            this.ActualTextColor = (this.TextColor != null) ? this.TextColor : Owner.ActualTextColor;
            this.ActualSubtitleTextColor = (this.SubtitleTextColor != null) ? this.SubtitleTextColor : Owner.ActualSubtitleTextColor;
            this.ActualDisabledTextColor = (this.DisabledTextColor != null) ? this.DisabledTextColor : Owner.ActualDisabledTextColor;
            this.ActualHoverBackground = (this.HoverBackground != null) ? this.HoverBackground : Owner.ActualHoverBackgroundColor;
            this.ActualIconFill = (this.IconFill != null) ? this.IconFill : Owner.ActualIconFill;
            this.ActualIconStroke = (this.IconStroke != null) ? this.IconStroke : Owner.ActualIconStroke;
            // The color collections have no Actual properties, so they are pushed to the icon
            // directly.
            if (_iconComponent != null)
            {
                _iconComponent.FillColors = this.IconFillColors;
                _iconComponent.StrokeColors = this.IconStrokeColors;
            }

            this.ActualTextStyle = (this.TextStyle != null) ? this.TextStyle : Owner.ActualCellTextStyle;
            this.ActualSubtitleTextStyle = (this.SubtitleTextStyle != null) ? this.SubtitleTextStyle : Owner.ActualSubtitleTextStyle;

            // Padding falls back to fixed defaults rather than to the owner: for example, an unset
            // PaddingLeft becomes DeviceUtils.ToPixelUnits(12).
            this.ActualPaddingLeft = (!double.IsNaN(PaddingLeft)) ? PaddingLeft : DeviceUtils.ToPixelUnits(12);
            this.ActualPaddingRight = (!double.IsNaN(PaddingRight)) ? PaddingRight : DeviceUtils.ToPixelUnits(12);
            this.ActualPaddingTop = (!double.IsNaN(PaddingTop)) ? PaddingTop : DeviceUtils.ToPixelUnits(2);
            this.ActualPaddingBottom = (!double.IsNaN(PaddingBottom)) ? PaddingBottom : DeviceUtils.ToPixelUnits(2);

            this.ActualHighlightWidth = !double.IsNaN(HighlightWidth) ? HighlightWidth : Owner.ActualHighlightWidth;
            this.ActualHighlightRadius = !double.IsNaN(HighlightRadius) ? HighlightRadius : Owner.ActualHighlightRadius;
            this.ActualHighlightColor = (this.HighlightColor != null) ? this.HighlightColor : Owner.ActualHighlightColor;

            // The 28 fallback is kept unconverted; OnIconChanged converts it with
            // DeviceUtils.ToPixelUnits when it sizes the icon.
            this.ActualIconWidth = !double.IsNaN(IconWidth) ? IconWidth : 28;
            this.ActualIconHeight = !double.IsNaN(IconHeight) ? IconHeight : 28;

            // Runs last, so subclasses can build on the fully resolved base values.
            this.UpdateThemeOverride();
        }

        protected virtual void UpdateThemeOverride() { }

        /// <summary>
        /// Reapplies the icon name, collection and converted size to the icon component when it
        /// exists. Subclasses override it to update additional visuals.
        /// </summary>
        protected virtual void OnIconChanged() 
        {
            if (_iconComponent != null)
            {
                _iconComponent.IconName = IconName;
                _iconComponent.CollectionName = IconCollectionName;
                _iconComponent.Width = DeviceUtils.ToPixelUnits(ActualIconWidth);
                _iconComponent.Height = DeviceUtils.ToPixelUnits(ActualIconHeight);
            }
        }

        #region Measurement And Creation

        /// <summary>
        /// Called for each list row this action renders. The steps are chained through callbacks
        /// because component creation returns its results through a callback. First EnsurePanel
        /// readies the outer grid. Then old handlers are cleared, EnsureContent readies the inner
        /// components, and finally the settings and the subclass hook are applied.
        /// </summary>
        internal void OnUpdatingRow(ListPanel listPanel, ToolPanel toolPanel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            this.EnsurePanel(args.InternalContent, args, context, panel =>
            {
                // This runs before _panelComponent is replaced, so it clears the Clicked handler
                // of the previously cached panel, not the new one.
                this.ClearEventHandlers(args.InternalContent);

                _panelComponent = panel;
                this.EnsureContent(args.InternalContent, _panelComponent, context, () =>
                {
                    // The row's content is set only after the inner components exist, so a row is
                    // never shown with a half-built tree.
                    args.InternalContent.Content = _panelComponent;
                    UpdateContentSettings(_contentContainer, _iconComponent, _labelComponent, _subtitleComponent);
                    // Subclasses get the content grid when ConfigureContent has created one,
                    // otherwise the outer panel.
                    OnUpdatingRowOverride((_contentContainer == null) ? _panelComponent : _contentContainer, args, context);
                });
            });
        }

        /// <summary>
        /// Base no-op. Subclasses add their own controls to the grid passed in, after the base
        /// settings have been applied.
        /// </summary>
        internal virtual void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
        }

        /// <summary>
        /// Base no-op. This overload carries the list panel and tool panel as well.
        /// </summary>
        internal virtual void OnUpdatingRowOverride(ListPanel listPanel, ToolPanel toolPanel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
        }

        /// <summary>
        /// Single entry point for measurement, so that callers do not need to know which override
        /// does the work.
        /// </summary>
        internal void CollectMeasurements(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            this.CollectMeasurementsOverride(toolPanel, context);
        }

        /// <summary>
        /// Stores the icon, label, input and auxiliary spans on the context, skipping any that are
        /// NaN, and derives DesiredWidth from them. Horizontal orientation always uses the sum plus
        /// padding. Vertical orientation uses Width when it is set; otherwise it stretches to
        /// AvailableWidth when the content fits.
        /// </summary>
        internal virtual void CollectMeasurementsOverride(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            context.IconSpan = this.GetDesiredIconSpan(toolPanel, context);
            context.LabelSpan = this.GetDesiredLabelSpan(toolPanel, context);
            context.InputSpan = this.GetDesiredInputSpan(toolPanel, context);
            context.AuxiliarySpan = this.GetDesiredAuxiliarySpan(toolPanel, context);

            double width;
            if (context.Orientation == ToolPanelOrientation.Horizontal)
            {
                width = 0;
                if (!double.IsNaN(context.IconSpan))
                {
                    width += context.IconSpan;
                }
                if (!double.IsNaN(context.LabelSpan))
                {
                    width += context.LabelSpan;
                }
                if (!double.IsNaN(context.InputSpan))
                {
                    width += context.InputSpan;
                }
                if (!double.IsNaN(context.AuxiliarySpan))
                {
                    width += context.AuxiliarySpan;
                }
                // For example, an icon span of 36 and a label span of 80 with 12 padding on each
                // side give a desired width of 140.
                width += this.ActualPaddingLeft + this.ActualPaddingRight;
                context.DesiredWidth = width;
                return;
            }

            // An explicit Width ignores the computed spans entirely, although the spans are still
            // stored on the context.
            if (!double.IsNaN(this.Width))
            {
                context.DesiredWidth = this.Width;
                return;
            }

            // Total width
            width = 0;
            if (!double.IsNaN(context.IconSpan))
            {
                width += context.IconSpan;
            }
            if (!double.IsNaN(context.LabelSpan))
            {
                width += context.LabelSpan;
            }
            if (!double.IsNaN(context.InputSpan))
            {
                width += context.InputSpan;
            }
            if (!double.IsNaN(context.AuxiliarySpan))
            {
                width += context.AuxiliarySpan;
            }

            width += this.ActualPaddingLeft + this.ActualPaddingRight;
            // When no finite width is available, or the content is too wide, the natural width is
            // used. For example, a content width of 140 against an available width of 120 gives
            // 140.
            if (double.IsNaN(context.AvailableWidth) ||
                double.IsPositiveInfinity(context.AvailableWidth) || width > context.AvailableWidth)
            {
                context.DesiredWidth = width;
                return;
            }

            // Otherwise the action fills the available width. For example, a content width of 140
            // against an available width of 200 gives 200.
            context.DesiredWidth = context.AvailableWidth;
        }

        /// <summary>
        /// NaN means no input area. Subclasses with an input part return its width.
        /// </summary>
        internal virtual double GetDesiredInputSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            return double.NaN;
        }

        /// <summary>
        /// Measures Title with ActualTextStyle, takes the wider of that and Subtitle measured with
        /// ActualSubtitleTextStyle, and adds ResidualLabelWidth. For example, a title of 70 gives
        /// 100. NaN means no label space.
        /// </summary>
        internal virtual double GetDesiredLabelSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            var titleWidth = double.NaN;
            if (Title != null)
            {
                titleWidth = toolPanel.View.MeasureString(Title, ActualTextStyle);
            }
            if (Subtitle != null)
            {
                titleWidth = Math.Max(titleWidth, toolPanel.View.MeasureString(Subtitle, ActualSubtitleTextStyle));
            }
            if (double.IsNaN(titleWidth))
            {
                return double.NaN;
            }
            return titleWidth + this.ResidualLabelWidth;
        }


        /// <summary>
        /// Any non-empty IconName reserves the same fixed span, whatever the actual icon size.
        /// ConfigureContent turns NaN into a zero-width icon column.
        /// </summary>
        internal virtual double GetDesiredIconSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            if (!string.IsNullOrEmpty(this.IconName))
            {
                return DeviceUtils.ToPixelUnits(36);
            }
            return double.NaN;
        }

        /// <summary>
        /// TextStyle wins; otherwise the panel's font is used, not the resolved ActualTextStyle.
        /// </summary>
        internal virtual FontInfo GetDesiredFontInfo(ToolPanel toolPanel)
        {
            if (this.TextStyle != null)
            {
                return this.TextStyle;
            }
            return toolPanel.GetFont();
        }

        /// <summary>
        /// NaN means no auxiliary area. Subclasses with trailing content return its width.
        /// </summary>
        internal virtual double GetDesiredAuxiliarySpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            return double.NaN;
        }

        #endregion

        #region Events

        #region Command
        /// <summary>
        /// Sends this action's command first, then reports upward. A child is forwarded to the
        /// action the owner finds by ParentId. A top-level action with children raises Performed
        /// with a detail for every descendant. A top-level action without children raises it with
        /// the single detail. Owner must be set.
        /// </summary>
        internal virtual void OnToolActionPerformed(ToolActionEventDetail detail, ToolAction modifiedAction)
        {
            this.SendCommand();

            if (this.IsChild)
            {
                var parentAction = Owner.GetAction(this.ParentId);
                if (parentAction != null)
                {
                    // For example, a child C of a menu M: C sends its command, then M receives (C,
                    // C.CloseOnExecute), performs itself with C marked as the modified action, and
                    // closes its submenu if the flag is true.
                    parentAction.OnChildToolActionPerformed(this, CloseOnExecute);
                }
            }
            else
            {
                if (Owner.HasChildren(this))
                {
                    if (this.Performed != null)
                    {
                        var detailCollection = new ToolActionEventDetailCollection();
                        // Details are collected from this action down, and IsModified is true only
                        // on the action that triggered the event.
                        CollectDetail(this, detailCollection, modifiedAction);

                        this.Performed(this, new ToolActionPerformedEventArgs()
                        {
                            IsAggregate = true,
                            DetailCollection = detailCollection,
                        });
                    }
                }
                else
                {
                    if (this.Performed != null)
                    {
                        this.Performed(this, new ToolActionPerformedEventArgs()
                        {
                            IsAggregate = false,
                            Detail = detail
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Builds a command from ResolveCommandId and the collected arguments. It notifies
        /// OnCommand subscribers first, then the owner's OnToolCommandExecuting.
        /// </summary>
        private void SendCommand()
        {
            var commandId = this.ResolveCommandId();
            if (commandId == null)
            {
                return;
            }
            var command = new ToolCommand();
            command.CommandId = commandId;
            var arguments = new List<ToolCommandArgument>();
            // Arguments come from this action and, recursively, from each of its active children,
            // so a menu's command carries its checked options.
            this.CollectArguments(this, arguments);
            command.ArgumentsList = arguments.ToArray();
            var eventArgs = new ToolCommandEventArgs()
            {
                Command = command,
                CloseOnExecute = this.CloseOnExecute
            };
            if (this.OnCommand != null)
            {
                this.OnCommand(this, eventArgs);
            }
            if (Owner != null)
            {
                Owner.OnToolCommandExecuting(this, eventArgs);
            }
        }

        /// <summary>
        /// Raised when this action sends a command.
        /// </summary>
        public event ToolCommandEventHandler OnCommand;

        /// <summary>
        /// Lets subclasses send a command they built themselves, with the same CloseOnExecute flag
        /// and the same dispatch order, and without argument collection.
        /// </summary>
        protected void SendCommand(Reveal.Controls.Toolbar.ToolCommand tc)
        {
            var eventArgs = new ToolCommandEventArgs()
            {
                Command = tc,
                CloseOnExecute = this.CloseOnExecute
            };
            if (this.OnCommand != null)
            {
                this.OnCommand(this, eventArgs);
            }
            if (Owner != null)
            {
                Owner.OnToolCommandExecuting(this, eventArgs);
            }
        }

        /// <summary>
        /// Lets subclasses tell whether any handler is attached to OnCommand before they do extra
        /// work.
        /// </summary>
        protected bool UserHookedCommand()
        {
            return this.OnCommand != null;
        }

        /// <summary>
        /// Depth-first: an action's own arguments come before its children's, in Owner.GetChildren
        /// order. A child whose IsActiveInCommand is false is skipped together with its entire
        /// subtree.
        /// </summary>
        private void CollectArguments(ToolAction toolAction, List<ToolCommandArgument> arguments)
        {
            toolAction.GetArguments(arguments);
            var children = Owner.GetChildren(toolAction);
            if (children != null)
            {
                for (var i = 0; i < children.Count; ++i)
                {
                    if (children[i].IsActiveInCommand())
                    {
                        this.CollectArguments(children[i], arguments);
                    }
                }
            }
        }

        /// <summary>
        /// Subclasses return false to leave themselves, and their descendants, out of a parent's
        /// command arguments.
        /// </summary>
        internal virtual bool IsActiveInCommand() { return true; }
        /// <summary>
        /// Walks up the ParentId chain without sending commands at intermediate levels. The
        /// top-level action then performs itself with the originating action as the modified one,
        /// and closes its submenu if requested.
        /// </summary>
        private void OnChildToolActionPerformed(ToolAction toolAction, bool closeMenu)
        {
            if (this.IsChild)
            {
                var parentAction = Owner.GetAction(this.ParentId);
                if (parentAction != null)
                {
                    parentAction.OnChildToolActionPerformed(toolAction, closeMenu);
                }
            }
            else
            {
                this.OnToolActionPerformed(this.GetDetail(false), toolAction);
                if (closeMenu)
                {
                    this.CloseSubmenu();
                }
            }
        }

        /// <summary>
        /// Identifies an action in Performed events by Id and ToolActionType. Subclasses add their
        /// own state to the detail.
        /// </summary>
        internal virtual ToolActionEventDetail GetDetail(bool isModified)
        {
            return new ToolActionEventDetail()
            {
                ActionId = this.Id,
                ActionType = this.ToolActionType,
                IsModified = isModified
            };
        }

        /// <summary>
        /// Pre-order traversal. The modified action is matched by reference, so exactly one detail
        /// is flagged when that action is in the tree.
        /// </summary>
        private void CollectDetail(ToolAction toolAction, ToolActionEventDetailCollection details, ToolAction modifiedAction)
        {
            var detail = toolAction.GetDetail(toolAction==modifiedAction);
            details.Add(detail);

            var children = Owner.GetChildren(toolAction);
            if (children != null)
            {
                for (var i = 0; i < children.Count; ++i)
                {
                    CollectDetail(children[i], details, modifiedAction);
                }
            }
        }

        /// <summary>
        /// Raised only by top-level actions; events from children arrive through the parent's
        /// aggregate event.
        /// </summary>
        public event ToolActionPerformedEventHandler Performed;
        #endregion

        #endregion

        /// <summary>
        /// Factory that maps a descriptor's ToolActionType to its concrete subclass. It returns
        /// null for None. Info is set before FromInfo because FromInfo reads everything from it.
        /// </summary>
        [JsonAPISuppressWidgetMember()]
        public static ToolAction CreateFromInfo(Reveal.Controls.Toolbar.ToolActionInfo info)
        {
            ToolAction toolAction = null;
            switch (info.ToolActionType)
            {
                case ToolActionType.Checkbox:
                    toolAction = new ToolActionCheckbox();
                    break;
                case ToolActionType.CheckboxList:
                    toolAction = new ToolActionCheckboxList();
                    break;
                case ToolActionType.GroupHeader:
                    toolAction = new ToolActionGroupHeader();
                    break;
                case ToolActionType.IconButton:
                    toolAction = new ToolActionIconButton();
                    break;
                case ToolActionType.Label:
                    toolAction = new ToolActionLabel();
                    break;
                case ToolActionType.NumberInput:
                    toolAction = new ToolActionNumberInput();
                    break;
                case ToolActionType.Radio:
                    toolAction = new ToolActionRadio();
                    break;
                case ToolActionType.Separator:
                    toolAction = new ToolActionSeparator();
                    break;
                case ToolActionType.IconMenu:
                    toolAction = new ToolActionIconMenu();
                    break;
                case ToolActionType.Button:
                    toolAction = new ToolActionButton();
                    break;
                case ToolActionType.SubPanel:
                    toolAction = new ToolActionSubPanel();
                    break;
                case ToolActionType.None:
                    return null;
            }
            toolAction.Info = info;
            toolAction.FromInfo();
            return toolAction;
        }

        [BlazorSuppressWidgetMember]
        [JsonAPISuppressWidgetMember()]
        protected virtual void FromInfo()
        {
            this.Name = Info.Name;
            this.Title = Info.Title;
            this.CommandArgument = Info.CommandArgument;
            this.CommandArgumentValue = Info.CommandArgumentValue;
            this.CommandId = Info.CommandId;
            this.IconName = Info.IconName;
            this.IconCollectionName = Info.IconCollectionName;
            this.IconViewBoxLeft = Info.IconViewBoxLeft;
            this.IconViewBoxTop = Info.IconViewBoxTop;
            this.IconViewBoxWidth = Info.IconViewBoxWidth;
            this.IconViewBoxHeight = Info.IconViewBoxHeight;

            this.IconWidth = Info.IconWidth;
            this.IconHeight = Info.IconHeight;
            this.PaddingLeft = Info.PaddingLeft;
            this.PaddingRight = Info.PaddingRight;
            this.PaddingTop = Info.PaddingTop;
            this.PaddingBottom = Info.PaddingBottom;
            this.ParentId = Info.ParentId;
            this.IsDisabled = Info.IsDisabled;
            this.CloseOnExecute = Info.CloseOnExecute;
            if (!string.IsNullOrEmpty(Info.TextColor))
            {
                this.TextColor = CSSColorUtil.StringToBrush(Info.TextColor);
            }
            if (!string.IsNullOrEmpty(Info.DisabledTextColor))
            {
                this.DisabledTextColor = CSSColorUtil.StringToBrush(Info.DisabledTextColor);
            }
            this.IsHighlighted = Info.IsHighlighted;

            // Children are appended in descriptor order; that order becomes the order of Actions
            // and later drives NeedsBackButton.
            if (Info.Actions != null && Info.Actions.Length > 0)
            {
                for (int i = 0; i < Info.Actions.Length; i++)
                {
                    this.Actions.Add(ToolAction.CreateFromInfo(Info.Actions[i]));
                }
            }

        }

        /// <summary>
        /// True when this is the first entry of a parent that itself has a parent, meaning it leads
        /// a list nested at least two levels deep.
        /// </summary>
        protected bool NeedsBackButton()
        {
            return this.Parent != null &&
                this.Parent.Parent != null &&
                this.Parent.Actions[0] == this;
        }

        /// <summary>
        /// Subclasses return false to make GetFlavor choose the native flavor for the
        /// cross-platform-capable component types too.
        /// </summary>
        protected virtual bool UseXPlat() { return true; }

        /// <summary>
        /// Only the listed control types can switch to the cross-platform flavor. All other types,
        /// such as Grid and Label, always use the native flavor.
        /// </summary>
        protected virtual NativeUIElementFactoryFlavor GetFlavor(
            NativeUIComponentBuiltInType type)
        {
            switch (type)
            {
                case NativeUIComponentBuiltInType.Button:
                case NativeUIComponentBuiltInType.Checkbox:
                case NativeUIComponentBuiltInType.Popup:
                case NativeUIComponentBuiltInType.IconButton:
                case NativeUIComponentBuiltInType.Icon:
                case NativeUIComponentBuiltInType.Line:
                case NativeUIComponentBuiltInType.Rectangle:
                    if (!UseXPlat())
                    {
                        return NativeUIElementFactoryFlavor.Platform_Native;
                    }
                    return NativeUIElementFactoryFlavor.Platform_Xplat;
            }
            return NativeUIElementFactoryFlavor.Platform_Native;
        }

        /// <summary>
        /// The outer grid of the current row. It is null until OnUpdatingRow has run.
        /// </summary>
        protected NativeUIGrid Panel { get { return this._panelComponent; } }

        /// <summary>
        /// Reuses the row's existing grid only when the content is present and its Tag matches this
        /// ToolActionType. Otherwise it creates a new grid. A new grid is configured once and then
        /// updated; a reused grid is only updated, so its orientation-based alignment stays as set
        /// when it was created.
        /// </summary>
        private void EnsurePanel(
            Infragistics.Reveal.NativeUIContent content, 
            ListPanelTemplateItemUpdatingEventArgs args, 
            ToolActionMeasurementContext context, 
            Action<Infragistics.Reveal.NativeUIGrid> ready)
        {
            if (content.Content == null ||
                content.Tag == null ||
                ((ToolActionType)content.Tag) != this.ToolActionType)
            {
                // Owner must already be set, because the UI context for creating components comes
                // from the owner's view.
                NativeUIComponent.CreateComponent(this.Owner.View.GetUIContext(), NativeUIComponentBuiltInType.Grid, (panel) =>
                {
                    Infragistics.Reveal.NativeUIGrid newPanel = (Infragistics.Reveal.NativeUIGrid)panel;
                    this.ConfigurePanel(newPanel, context);
                    this.UpdatePanel(newPanel, args, context);
                    if (ready != null)
                    {
                        ready(newPanel);
                    }
                });
            }
            else
            {
                Infragistics.Reveal.NativeUIGrid newPanel = (Infragistics.Reveal.NativeUIGrid)(object)content.Content;
                this.UpdatePanel(newPanel, args, context);
                if (ready != null)
                {
                    ready(newPanel);
                }
            }
        }

        /// <summary>
        /// Creates the six inner components in one batch, using the same reuse test as EnsurePanel.
        /// On reuse it only refreshes settings on the cached components. Subclasses can override it
        /// to build different content.
        /// </summary>
        protected virtual void EnsureContent(
            Infragistics.Reveal.NativeUIContent content, 
            Infragistics.Reveal.NativeUIGrid panel, 
            ToolActionMeasurementContext context, 
            Action ready)
        {
            if (content.Content == null ||
                content.Tag == null ||
                ((ToolActionType)content.Tag) != this.ToolActionType)
            {
                // Order matters, because the callback reads the results by index: button, content
                // grid, icon, title label, subtitle label, label container grid. The types array,
                // the flavors array and the casts must stay aligned.
                NativeUIComponentBuiltInType[] types = new NativeUIComponentBuiltInType[]
                   {
                       NativeUIComponentBuiltInType.Button,
                       NativeUIComponentBuiltInType.Grid,
                       NativeUIComponentBuiltInType.Icon,
                       NativeUIComponentBuiltInType.Label,
                       NativeUIComponentBuiltInType.Label,
                       NativeUIComponentBuiltInType.Grid
                   };
                NativeUIElementFactoryFlavor[] flavors = new NativeUIElementFactoryFlavor[]
                   {
                       this.GetFlavor(NativeUIComponentBuiltInType.Button),
                       this.GetFlavor(NativeUIComponentBuiltInType.Grid),
                       this.GetFlavor(NativeUIComponentBuiltInType.Icon),
                       this.GetFlavor(NativeUIComponentBuiltInType.Label),
                       this.GetFlavor(NativeUIComponentBuiltInType.Label),
                       this.GetFlavor(NativeUIComponentBuiltInType.Grid)
                   };
                NativeUIComponent.CreateComponents(this.Owner.View.GetUIContext(), types, flavors, (objs) =>
                {
                    Infragistics.Reveal.NativeUIButton btn = (Infragistics.Reveal.NativeUIButton)objs[0];
                    Infragistics.Reveal.NativeUIGrid grid = (Infragistics.Reveal.NativeUIGrid)objs[1];
                    Infragistics.Reveal.NativeUIIcon icon = (Infragistics.Reveal.NativeUIIcon)objs[2];
                    Infragistics.Reveal.NativeUILabel label = (Infragistics.Reveal.NativeUILabel)objs[3];
                    Infragistics.Reveal.NativeUILabel subtitle = (Infragistics.Reveal.NativeUILabel)objs[4];
                    Infragistics.Reveal.NativeUIGrid labelContainer = (Infragistics.Reveal.NativeUIGrid)objs[5];
                    this.ConfigureContent(btn, grid, icon, label, subtitle, labelContainer, context);
                    if (ready != null)
                    {
                        ready();
                    }
                });
            }
            else
            {
                this.UpdateContentSettings(_contentContainer, _iconComponent, _labelComponent, _subtitleComponent);
                if (ready != null)
                {
                    ready();
                }
            }
        }

        /// <summary>
        /// Horizontal panels align left so their width comes from DesiredWidth. Vertical panels
        /// stretch across the list.
        /// </summary>
        protected virtual void ConfigurePanel(Infragistics.Reveal.NativeUIGrid panel, ToolActionMeasurementContext context)
        {
            panel.HorizontalAlignment = (context.Orientation == ToolPanelOrientation.Horizontal) ? NativeUIComponentHorizontalAlignment.Left : NativeUIComponentHorizontalAlignment.Stretch;
            panel.BoxSizing = NativeUIBoxSizing.ContentBox;
        }

        /// <summary>
        /// Reapplied on every row update. The width comes from the measurement context, so
        /// CollectMeasurements must have run first for the width to be current.
        /// </summary>
        protected virtual void UpdatePanel(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            panel.Height = args.Model.RowHeight;
            panel.Width = context.DesiredWidth;
            panel.BackgroundColor = ActualBackground;
            panel.Visibility = Visibility;
            panel.Margin = new Thickness(0, 0, 0, 0);
            UpdateIsHighlightedStyle(panel);
        }

        /// <summary>
        /// Builds the component tree only when the panel is still empty. The panel's single cell
        /// holds the button, and the button contains the grid. The grid has an icon column and a
        /// label column sized in pixels from the measured spans, and a trailing auto column. The
        /// button and label settings that follow are applied every time.
        /// </summary>
        private void ConfigureContent(
            NativeUIButton btn,
            NativeUIGrid grid,
            NativeUIIcon icon,
            NativeUILabel label,
            NativeUILabel subtitle,
            NativeUIGrid labelContainer,
            ToolActionMeasurementContext context)
        {
            if (_panelComponent.ChildrenCount == 0)
            {
                _panelComponent.AddColumnDefinition(0, NativeUIGridWidthType.Auto, 1);
                _panelComponent.AddRowDefinition(0, NativeUIGridHeightType.Auto, 1);
                _panelComponent.AddChild(btn);
                _panelComponent.SetColumn(btn, 0);
                _panelComponent.SetRow(btn, 0);
                btn.Content = grid;

                grid.BoxSizing = NativeUIBoxSizing.ContentBox;

                var iconWidth = GetDesiredIconSpan(this.Owner, context);
                iconWidth = double.IsNaN(iconWidth) ? 0 : iconWidth;

                var titleWidth = GetDesiredLabelSpan(this.Owner, context);
                // The residual added in GetDesiredLabelSpan is removed again, so the label column
                // matches the text. For example, a span of 100 gives a column of 70.
                titleWidth = double.IsNaN(titleWidth) ? 0 : (titleWidth-this.ResidualLabelWidth);

                grid.AddRowDefinition(0, NativeUIGridHeightType.Auto, 1);
                grid.AddColumnDefinition(0, NativeUIGridWidthType.Pixel, iconWidth);
                grid.AddColumnDefinition(1, NativeUIGridWidthType.Pixel, titleWidth);
                grid.AddColumnDefinition(2, NativeUIGridWidthType.Auto, 1, this.ResidualLabelWidth);

                labelContainer.AddRowDefinition(0, NativeUIGridHeightType.Auto, 1);
                labelContainer.AddChild(label);
                labelContainer.SetRow(label, 0);

                grid.AddChild(icon);
                grid.AddChild(labelContainer);
                grid.SetRow(labelContainer, 0);
                grid.SetColumn(icon, 0);
                grid.SetColumn(labelContainer, 1);
            }

            // The component references are cached so that later property changes and
            // UpdateContentSettings reach the live components.
            _buttonComponent = btn;
            _buttonComponent.BaseTheme = this.BaseTheme;
            _buttonComponent.DesiredDisplayDensity = NativeUIDisplayDensity.Compact;
            _buttonComponent.DisplayType = NativeUIButtonDisplayType.Contained;
            _buttonComponent.ContentPadding = new Thickness(0, 0, 0, 0);
            _buttonComponent.HorizontalContentAlignment = NativeUIComponentHorizontalAlignment.Stretch;
            _buttonComponent.VerticalContentAlignment = NativeUIComponentVerticalAlignment.Stretch;

            _buttonComponent.HoverBackgroundColor = this.ActualHoverBackground;
            _buttonComponent.FillAvailableSpace = true;

            // If handling clicks directly ourselves, 
            // then we don't need button to handle them as well
            _buttonComponent.DisablePointer = !this.IsActionClickable;
            _buttonComponent.ClickTunneling = this.CanTunnelClicks;
            _buttonComponent.DisableHover = !this.IsActionHoverable;
            _buttonComponent.DisableRipple = true;
            _buttonComponent.DisableFocusStyle = true;


            // Assigned, not added with +=, so configuring the same button again replaces the
            // handler instead of stacking another one.
            _buttonComponent.Clicked = OnButtonClicked;

            _iconComponent = icon;
            _iconComponent.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
            _iconComponent.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Center;

            _labelComponent = label;

            _labelComponent.IsWrapEnabled = false;
            _labelComponent.VerticalAlignment = HasSubtitle() ? NativeUIComponentVerticalAlignment.Bottom : NativeUIComponentVerticalAlignment.Center;
            _labelComponent.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Left;

            _subtitleComponent = subtitle;
            _subtitleComponent.IsWrapEnabled = false;
            _subtitleComponent.VerticalAlignment = NativeUIComponentVerticalAlignment.Top;
            _subtitleComponent.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Left;

            // Same row toggling as UpdateLabelSettings, applied here so that a subtitle set before
            // the first render is shown.
            if (HasSubtitle())
            {
                if (labelContainer.RowDefinitionsCount == 1)
                {
                    labelContainer.AddRowDefinition(1, NativeUIGridHeightType.Auto, 1);
                    labelContainer.AddChild(_subtitleComponent);
                    labelContainer.SetRow(_subtitleComponent, 1);
                }
            }
            else
            {
                if (labelContainer.RowDefinitionsCount == 2)
                {
                    labelContainer.RemoveRowDefinition(1);
                    labelContainer.RemoveChild(_subtitleComponent);
                }
            }

            // The content grid and label container are cached last, so UpdateLabelSettings can
            // toggle the subtitle row afterwards.
            _contentContainer = grid;
            _labelContainer = labelContainer;
        }

        /// <summary>
        /// An empty string counts as no subtitle, in both the label alignment and the row toggling.
        /// </summary>
        private bool HasSubtitle()
        {
            return !string.IsNullOrEmpty(Subtitle);
        }

        /// <summary>
        /// Bridges the button's Clicked delegate to the subclass hook. The base hook does nothing.
        /// </summary>
        private void OnButtonClicked(object sender, NativeUIButtonClickedEventArgs args)
        {
            this.OnClickOverride();
        }

        /// <summary>
        /// Pushes the current resolved values into whichever components are passed in and ignores
        /// null ones. It runs at every row update, so values that the property switch does not
        /// handle, such as view box and stroke width, are applied here.
        /// </summary>
        private void UpdateContentSettings(
            NativeUIGrid contentContainer,
            NativeUIIcon icon, 
            NativeUILabel label,
            NativeUILabel subtitle
            )
        {
            if(contentContainer!=null)
            {
                contentContainer.Padding = new Thickness(
                    this.ActualPaddingLeft,
                    this.ActualPaddingTop,
                    this.ActualPaddingRight,
                    this.ActualPaddingBottom);
            }
            
            if (icon != null)
            {
                // The right margin of 9 separates the icon from the label column.
                icon.Margin = new Thickness(0, 0, 9, 0);
                icon.ViewBoxLeft = IconViewBoxLeft;
                icon.ViewBoxTop = IconViewBoxTop;
                icon.ViewBoxWidth = IconViewBoxWidth;
                icon.ViewBoxHeight = IconViewBoxHeight;

                icon.IconName = IconName;
                icon.CollectionName = IconCollectionName;
                icon.Fill = ActualIconFill;
                icon.FillColors = IconFillColors;
                icon.Stroke = ActualIconStroke;
                icon.StrokeColors = IconStrokeColors;
                icon.StrokeWidth = IconStrokeWidth;
            }

            if (label != null)
            {
                label.Text = Title;
                label.FontInfo = ActualTextStyle;
                label.Color = IsDisabled ? ActualDisabledTextColor : ActualTextColor;
            }

            if (subtitle != null)
            {
                subtitle.Text = this.Subtitle;
                subtitle.FontInfo = this.ActualSubtitleTextStyle;
                subtitle.Color = IsDisabled ? ActualDisabledTextColor : ActualSubtitleTextColor;
            }
        }

        /// <summary>
        /// When the row content holds no tag or one for a different action type, the Clicked
        /// handler on the cached panel is removed, so it stops firing for a panel this action no
        /// longer uses.
        /// </summary>
        protected virtual void ClearEventHandlers(Infragistics.Reveal.NativeUIContent content)
        {
            if (
                content.Tag == null ||
                ((ToolActionType)content.Tag) != this.ToolActionType)
            {
                if (_panelComponent != null)
                {
                    _panelComponent.Clicked = null;
                }
            }
        }

        /// <summary>
        /// Called when the button is clicked. Subclasses put their perform logic here.
        /// </summary>
        protected virtual void OnClickOverride()
        {
        }

        /// <summary>
        /// Base no-op.
        /// </summary>
        protected virtual void OnClicked(object sender, NativeUIClickedEventArgs e)
        {
        }

        /// <summary>
        /// Base no-op; subclasses with a submenu open it here.
        /// </summary>
        public virtual void OpenSubMenu()
        {

        }

        /// <summary>
        /// Called by the top-level action after a child's perform when CloseOnExecute was set.
        /// Subclasses with a submenu close it here.
        /// </summary>
        public virtual void CloseSubmenu()
        {

        }

        /// <summary>
        /// Copies only the values the other action actually sets: strings when non-empty,
        /// references when non-null, doubles when not NaN. Visibility has no unset state, so it is
        /// copied whenever it differs. A non-empty child list replaces all current children.
        /// </summary>
        internal virtual void Overlay(ToolAction action)
        {
            if (!string.IsNullOrEmpty(action.Title))
            {
                this.Title = action.Title;
            }
            if (!string.IsNullOrEmpty(action.Subtitle))
            {
                this.Subtitle = action.Subtitle;
            }
            if (!string.IsNullOrEmpty(action.IconName))
            {
                this.IconName = action.IconName;
            }
            if (!string.IsNullOrEmpty(action.IconCollectionName))
            {
                this.IconCollectionName = action.IconCollectionName;
            }
            if (!string.IsNullOrEmpty(action.CommandId))
            {
                this.CommandId = action.CommandId;
            }
            if (!string.IsNullOrEmpty(action.CommandArgument))
            {
                this.CommandArgument = action.CommandArgument;
            }
            if (action.CommandArgumentValue != null)
            {
                this.CommandArgumentValue = action.CommandArgumentValue;
            }
            if (action.Background != null)
            {
                this.Background = action.Background;
            }
            if (action.HoverBackground != null)
            {
                this.HoverBackground = action.HoverBackground;
            }
            if (action.TextColor != null)
            {
                this.TextColor = action.TextColor;
            }
            if (action.TextStyle != null)
            {
                this.TextStyle = action.TextStyle;
            }
            if (action.DisabledTextColor != null)
            {
                this.DisabledTextColor = action.DisabledTextColor;
            }
            if (action.IconFill != null)
            {
                this.IconFill = action.IconFill;
            }
            if (action.IconFillColors != null)
            {
                this.IconFillColors = action.IconFillColors;
            }
            if (action.IconStroke != null)
            {
                this.IconStroke = action.IconStroke;
            }
            if (action.IconStrokeColors != null)
            {
                this.IconStrokeColors = action.IconStrokeColors;
            }
            if (!double.IsNaN(action.IconStrokeWidth))
            {
                this.IconStrokeWidth = action.IconStrokeWidth;
            }
            if (!double.IsNaN(action.PaddingLeft))
            {
                this.PaddingLeft = action.PaddingLeft;
            }
            if (!double.IsNaN(action.PaddingTop))
            {
                this.PaddingTop = action.PaddingTop;
            }
            if (!double.IsNaN(action.PaddingRight))
            {
                this.PaddingRight = action.PaddingRight;
            }
            if (!double.IsNaN(action.PaddingBottom))
            {
                this.PaddingBottom = action.PaddingBottom;
            }
            if (!double.IsNaN(action.Width))
            {
                this.Width = action.Width;
            }
            // For example, an overlay left at the default Visible turns a Collapsed action back to
            // Visible.
            if (this.Visibility != action.Visibility)
            {
                this.Visibility = action.Visibility;
            }
            if (action.Actions != null &&
                action.Actions.Count > 0)
            {
                // Clearing first means the overlay's children replace the existing ones instead of
                // being appended to them.
                this.Actions.Clear();
                for (int i = 0; i < action.Actions.Count; i++)
                {
                    this.Actions.Add(action.Actions[i]);
                }
            }
        }

        /// <summary>
        /// Holds values saved while there is no Owner. SetOwner copies them into the owner's
        /// context and then drops this store.
        /// </summary>
        ToolPanelContext _temporaryContext;
        /// <summary>
        /// Stores a value under the key Id + "." + propertyName, in the owner's context when
        /// attached or in the temporary store before that. For example, Id "Zoom_In" and property
        /// "Value" give the key "Zoom_In.Value".
        /// </summary>
        protected void SaveToContext(string propertyName, object value)
        {
            ToolPanelContext ctx;
            if (Owner != null)
            {
                ctx = Owner.Context;
            }
            else
            {
                if (_temporaryContext == null)
                {
                    _temporaryContext = new ToolPanelContext();
                }
                ctx = _temporaryContext;
            }
            var key = Id + "." + propertyName;
            ctx.Set(key, value);
        }

        /// <summary>
        /// Reads from the same store and key as SaveToContext. A missing key is filled with
        /// default(T), which is then returned, so the key exists afterwards and SetOwner can carry
        /// it over.
        /// </summary>
        protected T LoadFromContext<T>(string propertyName)
        {
            ToolPanelContext ctx;
            if (Owner != null)
            {
                ctx = Owner.Context;
            }
            else
            {
                if (_temporaryContext == null)
                {
                    _temporaryContext = new ToolPanelContext();
                }
                ctx = _temporaryContext;
            }
            var key = Id + "." + propertyName;
            T value;
            if (ctx.TryGet<T>(key, out value))
            {
                return value;
            }
            ctx.Set(key, default(T));
            return default(T);
        }

        /// <summary>
        /// Structural match between a live action and a descriptor: same ToolActionType and Name,
        /// then the same children compared recursively by position. Other properties such as Title
        /// are not compared.
        /// </summary>
        internal static bool Equals(
            ToolAction toolAction, 
            Reveal.Controls.Toolbar.ToolActionInfo toolActionInfo)
        {
            if (toolAction.ToolActionType !=
                toolActionInfo.ToolActionType)
            {
                return false;
            }
            if (toolAction.Name != toolActionInfo.Name)
            {
                return false;
            }
            // Two empty child lists count as equal whether each side is null or empty; the
            // action's check treats Count 0 the same as null.
            if (toolAction.Actions == null ||
                toolAction.Actions.Count == 0)
            {
                if (toolActionInfo.Actions == null ||
                    toolActionInfo.Actions.Length == 0)
                {
                    return true;
                }
            }
            // For example, an action with two children against a descriptor with three returns
            // false here, before any child is compared.
            if (toolAction.Actions == null ||
                toolActionInfo.Actions == null ||
                toolAction.Actions.Count != toolActionInfo.Actions.Length)
            {
                return false;
            }
            for (int i = 0; i < toolActionInfo.Actions.Length; i++)
            {
                var lhs = toolAction.Actions[i];
                var rhs = toolActionInfo.Actions[i];
                if (!Equals(lhs, rhs))
                {
                    return false;
                }
            }
            return true;
        }

        #region Used by Blazor

        /// <summary>
        /// Base version reports no open dropdown; subclasses with a dropdown return it.
        /// </summary>
        internal virtual NativeUIToolPanel GetDropdownShown()
        {
            return null;
        }
        /// <summary>
        /// Returns ExportVisualData's result as a serialized string.
        /// </summary>
        public string ExportSerializedVisualData()
        {
            return ExportVisualData().Serialize();
        }
        #endregion
    }
}
