using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// A layer that supplies callout annotations for a series
    /// </summary>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.ContentMemberPath"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.ContentColumn"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.LabelMemberPath"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.LabelColumn"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.LabelFormat"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.LabelFormatSpecifiers"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.KeyMemberPath"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.KeyColumn"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.XMemberPath"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.XColumn"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.YMemberPath"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.YColumn"/>
    /// <seealso cref="Infragistics.Reveal.Controls.Charts.CalloutLayer.IsCalloutOffsettingEnabled"/>
    public class CalloutLayer : AnnotationLayer
    {
        #region Fields

        private FontInfo _fontInfo;
        private LabelCollisionManager _collisionManager;
        private HashSet<CalloutAnnotationWrapper> _repositionedCalloutsSet = new HashSet<CalloutAnnotationWrapper>();
        private List<CalloutAnnotationWrapper> _repositionedCallouts = new List<CalloutAnnotationWrapper>();
        private bool _needsCollision;
        private int _currentColliding;
        private bool _dataSourceChanged;
        private List<CalloutAnnotationWrapper> _userCallouts = new List<CalloutAnnotationWrapper>();
        private LinkedList<CalloutAnnotationWrapper> _currentCallouts = new LinkedList<CalloutAnnotationWrapper>();
        private Dictionary<CalloutAnnotationWrapper, LinkedListNode<CalloutAnnotationWrapper>> _currentCalloutsMap = new Dictionary<CalloutAnnotationWrapper, LinkedListNode<CalloutAnnotationWrapper>>();
        private bool _mustInvalidateContent;
        private bool _zoomedIn;
        private bool _zoomedOut;
        private bool _viewportChanged;
        private Rect _lastPrepareWindow = new Rect(0, 0, 1, 1);
        private double _zoomPixelChange = 0.0;
        private Rect _calloutsViewport = Rect.Empty;
        private List<SeriesPointOfInterest> _points = new List<SeriesPointOfInterest>();
        private bool _calloutsDirty = true;
        private AutoCalloutVisibilityMode _actualAutoCalloutVisibilityMode = AutoCalloutVisibilityMode.Normal;

        #endregion // Fields

        #region Constructor

        /// <summary>
        /// Creates a new instance of the CalloutLayer class.
        /// </summary>
        public CalloutLayer()
            : base()
        {
            this.CachedAllowedPositions = null;
            this._allowedPositions = new CalloutPlacementPositionsCollection();
            this._allowedPositions.CollectionChanged += new NotifyCollectionChangedEventHandler(_allowedPositions_CollectionChanged);
            this.UseIndex = true;
            CalloutLayerFrame currentFrame = new CalloutLayerFrame();
            CalloutLayerFrame previousFrame = new CalloutLayerFrame();
            CalloutLayerFrame transitionFrame = new CalloutLayerFrame();

            var animTime = this.TransitionDuration.TotalSeconds;

            this.PreviousFrame = previousFrame;
            this.CurrentFrame = currentFrame;
            this.TransitionFrame = transitionFrame;

            this.DefaultStyleKey = typeof(CalloutLayer);
        }

        #endregion // Constructor

        #region Overrides

        #region CreateCloneInstance override
        /// <summary>
        /// Creates the clone instance.
        /// </summary>
        /// <returns>The new clone instance for this instance</returns>
        protected override Series CreateCloneInstance()
        {
            return new CalloutLayer();
        } 
        #endregion // CreateCloneInstance override

        #region IsAnnotationCalloutLayer
        /// <summary>
        /// Returns <c>true</c> if the layer displays callouts based on source data.
        /// </summary>
        public override bool IsAnnotationCalloutLayer
        {
            get { return true; }
        }
        #endregion // IsAnnotationCalloutLayer

        #region GetItemValue
        /// <summary>
        /// Retrieves the value for an item by a member path name.
        /// </summary>
        /// <param name="item">The item to return the value from.</param>
        /// <param name="memberPathName">The member path name to query.</param>
        /// <returns>The value of the named property.  If there is no property, <c>null</c> will be returned.</returns>
        public override object GetItemValue(object item, string memberPathName)
        {
            var resolved = this.ResolveMemberPath(memberPathName);
            if (resolved == CalloutLayer.LabelMemberPathPropertyName)
                return this.GetItemValueByMemberPath(item, memberPathName, this.LabelMemberPath);
            else if (resolved == CalloutLayer.XMemberPathPropertyName)
                return this.GetItemValueByMemberPath(item, memberPathName, this.XMemberPath);
            else if (resolved == CalloutLayer.YMemberPathPropertyName)
                return this.GetItemValueByMemberPath(item, memberPathName, this.YMemberPath);
            else if (resolved == CalloutLayer.KeyMemberPathPropertyName)
                return this.GetItemValueByMemberPath(item, memberPathName, this.KeyMemberPath);
            else if (resolved == CalloutLayer.ContentMemberPathPropertyName)
                return this.GetItemValueByMemberPath(item, memberPathName, this.ContentMemberPath);
            return base.GetItemValue(item, memberPathName);
        }
        #endregion // GetItemValue

        #region GetMemberPathValue
        /// <summary>
        /// Retrieves the value of a named member path.
        /// </summary>
        /// <param name="memberPathName">The name of the member path.</param>
        /// <returns>The value of the member path name.</returns>
        public override string GetMemberPathValue(string memberPathName)
        {
            var resolved = this.ResolveMemberPath(memberPathName);
            if (resolved == CalloutLayer.LabelMemberPathPropertyName)
                return this.LabelMemberPath;
            else if (resolved == CalloutLayer.XMemberPathPropertyName)
                return this.XMemberPath;
            else if (resolved == CalloutLayer.YMemberPathPropertyName)
                return this.YMemberPath;
            else if (resolved == CalloutLayer.KeyMemberPathPropertyName)
                return this.KeyMemberPath;
            else if (resolved == CalloutLayer.ContentMemberPathPropertyName)
                return this.ContentMemberPath;
            return base.GetMemberPathValue(memberPathName);
        }
        #endregion // GetMemberPathValue

        #region DataUpdatedOverride
        /// <summary>
        /// Called when the data has been updated.
        /// </summary>
        /// <param name="action">The kind of update to the data.</param>
        /// <param name="position">The position where the update occurred.</param>
        /// <param name="count">The number of items to update</param>
        /// <param name="propertyName">The name of the property that was updated.</param>
        protected override void DataUpdatedOverride(FastItemsSourceEventAction action, int position, int count, string propertyName)
        {
            base.DataUpdatedOverride(action, position, count, propertyName);

            var seriesMap = this.GetSeriesMap();
            switch (action)
            {
                case FastItemsSourceEventAction.Change:
                    this.UpdateCallout(position, seriesMap);
                    // Added items get new wrappers inserted at their positions, keeping
                    // _userCallouts index-aligned with the items source.
                    break;
                case FastItemsSourceEventAction.Add:
                    for (var i = position; i < position + count; i++)
                    {
                        this._userCallouts.Insert(i, new CalloutAnnotationWrapper { Callout = new CalloutAnnotation() { Series = this.TargetSeries } });
                        this.UpdateCallout(i, seriesMap);
                    }
                    break;
                // Removing the same range keeps indexes aligned. Callouts already displayed are
                // dropped on the next prepare, because they are no longer active.
                case FastItemsSourceEventAction.Remove:
                    this._userCallouts.RemoveRange(position, count);
                    break;
                case FastItemsSourceEventAction.ItemUpdated:
                    for (var i = position; i < position + count; i++)
                        this.UpdateCallout(i, seriesMap);
                    break;
                // A reset rebuilds every user callout from the current items.
                case FastItemsSourceEventAction.Reset:
                    this._userCallouts.Clear();
                    for (var i = 0; i < this.FastItemsSource.Count; i++)
                    {
                        this._userCallouts.Add(new CalloutAnnotationWrapper { Callout = new CalloutAnnotation() { Series = this.TargetSeries } });
                        this.UpdateCallout(i, seriesMap);
                    }
                    break;
            }

            this.RenderSeries(true);
        }
        #endregion // DataUpdatedOverride

        #region ShouldAnimateoverride
        /// <summary>
        /// Determines whether the layer should animate or not during this frame.
        /// </summary>
        /// <param name="animate">The general animation hint.</param>
        /// <returns><b>True</b> if the layer should animate, <b>false</b> if it should not.</returns>
        internal override bool ShouldAnimate(bool animate)
        {
            return false;
        }
        #endregion // ShouldAnimateoverride

        #region CreateView
        /// <summary>
        /// Creates the view for this instance.
        /// </summary>
        /// <returns>The new view for this instance.</returns>
        protected override SeriesView CreateView()
        {
            return new CalloutLayerView(this);
        } 
        #endregion // CreateView override

        #region OnViewCreated override
        /// <summary>
        /// Called when the view is created during layout template instantiation.
        /// </summary>
        /// <param name="view">The view.</param>
        protected internal override void OnViewCreated(SeriesView view)
        {
            base.OnViewCreated(view);
            this.CalloutView = (CalloutLayerView)view;
        } 
        #endregion // OnViewCreated override

        #region PropertyUpdatedOverride
        /// <summary>
        /// Called when a property has been updated.
        /// </summary>
        /// <param name="sender">The object that triggered the property update.</param>
        /// <param name="propertyName">The name of the property that has been updated.</param>
        /// <param name="oldValue">The old value of the property.</param>
        /// <param name="newValue">The new value of the property.</param>
        protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

            switch (propertyName)
            {
                case TargetSeriesNamePropertyName:
                case TargetSeriesPropertyName:
                    RenderSeries(true);
                    break;
                case LabelFormatPropertyName:
                case LabelFormatSpecifiersPropertyName:
                    if (this.LabelFormat != null)
                    {
                        this.BindingFormatter = new BindingFormatter();
                        this.BindingFormatter.FormatString = this.LabelFormat;
                        this.BindingFormatter.FormatSpecifiers = this.LabelFormatSpecifiers;
                    }
                    else
                    {
                        this.BindingFormatter = null;
                    }
                    break;
                case CollisionChannelPropertyName:
                case HighlightedValueLabelModePropertyName:
                    RenderSeries(true);
                    break;
                case SeriesViewerPropertyName:
                    // The SeriesAnimating subscription follows the viewer. Losing the viewer also
                    // releases the collision manager, which may be shared through a channel.
                    if (oldValue != null)
                        ((SeriesViewer)oldValue).SeriesAnimating -= new SeriesAnimatingEventHandler(SeriesAnimating);
                    if (newValue != null)
                        ((SeriesViewer)newValue).SeriesAnimating += new SeriesAnimatingEventHandler(SeriesAnimating);
                    else
                        this.DetachCollisionManager();
                    break;
                case AutoCalloutVisibilityModePropertyName:
                    ActualAutoCalloutVisibilityMode = ResolveCalloutVisibilityMode();
                    this.DirtyCallouts();
                    break;
                case CalloutLayer.AllowedPositionsPropertyName:
                    if (oldValue != null)
                        ((CalloutPlacementPositionsCollection)oldValue).CollectionChanged -= new NotifyCollectionChangedEventHandler(_allowedPositions_CollectionChanged);
                    if (newValue != null)
                        ((CalloutPlacementPositionsCollection)newValue).CollectionChanged += new NotifyCollectionChangedEventHandler(_allowedPositions_CollectionChanged);
                    // Assigning a new collection resubscribes to its changes and refreshes the
                    // cached array given to new collision managers.
                    this.CachedAllowedPositions = ToCachedAllowedPositions(this.AllowedPositions);
                    this.DirtyCallouts();
                    break;                    
                case IsAutoCalloutBehaviorEnabledPropertyName:
                case IsCalloutOffsettingEnabledPropertyName:
                case CalloutBackgroundPropertyName:
                case CalloutOutlinePropertyName:
                case CalloutLeaderBrushPropertyName:
                case UseInterpolatedValueForAutoCalloutLabelsPropertyName:
                case UseSeriesColorForOutlinePropertyName:
                case IsCustomCalloutStyleEnabledPropertyName:
                case IsCustomCalloutRenderStyleEnabledPropertyName:
                case CalloutPaddingPropertyName:
                case CalloutStrokeThicknessPropertyName:
                case CalloutTextColorPropertyName:
                case CalloutCollisionModePropertyName:
                    this.DirtyCallouts();
                    break;
                // Changing a member path swaps the registered column. The column setter then
                // raises its own change, which dirties the callouts.
                case LabelMemberPathPropertyName:
                    if (this.FastItemsSource != null)
                    {
                        this.FastItemsSource.DeregisterColumn(LabelColumn);
                        LabelColumn = RegisterObjectColumn(LabelMemberPath);
                    }
                    break;
                case LabelColumnPropertyName:
                    this.DirtyCallouts();
                    break;
                case ContentMemberPathPropertyName:
                    if (this.FastItemsSource != null)
                    {
                        this.FastItemsSource.DeregisterColumn(ContentColumn);
                        ContentColumn = RegisterObjectColumn(ContentMemberPath);
                    }
                    break;
                case ContentColumnPropertyName:
                    this.DirtyCallouts();
                    break;
                case XMemberPathPropertyName:
                    if (this.FastItemsSource != null)
                    {
                        this.FastItemsSource.DeregisterColumn(XColumn);
                        // An empty x path registers no column, so items fall back to their index
                        // as x.
                        XColumn = string.IsNullOrEmpty(XMemberPath) ? null : RegisterObjectColumn(XMemberPath);
                    }
                    break;
                case XColumnPropertyName:
                    this.DirtyCallouts();
                    break;
                case YMemberPathPropertyName:
                    if (this.FastItemsSource != null)
                    {
                        this.FastItemsSource.DeregisterColumn(YColumn);
                        YColumn = RegisterObjectColumn(YMemberPath);
                    }
                    break;
                case YColumnPropertyName:
                    this.DirtyCallouts();
                    break;
                case KeyMemberPathPropertyName:
                    if (this.FastItemsSource != null)
                    {
                        this.FastItemsSource.DeregisterColumn(KeyColumn);
                        KeyColumn = RegisterObjectColumn(KeyMemberPath);
                    }
                    break;
                case KeyColumnPropertyName:
                    this.DirtyCallouts();
                    break;
                case FastItemsSourcePropertyName:
                    // This flag forces a collision pass on the next prepare, even if no callout
                    // moved.
                    this._dataSourceChanged = true;
                    
                    // Columns are released from the old source and the user callouts are cleared,
                    // because they index items of that source.
                    if (oldValue is IFastItemsSource)
                    {
                        ((IFastItemsSource)oldValue).DeregisterColumn(LabelColumn);
                        ((IFastItemsSource)oldValue).DeregisterColumn(ContentColumn);
                        ((IFastItemsSource)oldValue).DeregisterColumn(XColumn);
                        ((IFastItemsSource)oldValue).DeregisterColumn(YColumn);
                        ((IFastItemsSource)oldValue).DeregisterColumn(KeyColumn);

                        LabelColumn = null;
                        ContentColumn = null;
                        XColumn = null;
                        YColumn = null;
                        KeyColumn = null;
                        _userCallouts.Clear();
                    }
                    
                    if (newValue is IFastItemsSource)
                    {                        
                        LabelColumn = RegisterObjectColumn(LabelMemberPath);
                        ContentColumn = RegisterObjectColumn(ContentMemberPath);
                        if (!string.IsNullOrEmpty(XMemberPath))
                            XColumn = RegisterObjectColumn(XMemberPath);
                        YColumn = RegisterObjectColumn(YMemberPath);
                        KeyColumn = RegisterObjectColumn(KeyMemberPath);                        
                    }

                    this.DirtyCallouts();
                    break;
            }
        }

        #endregion // PropertyUpdatedOverride

        #region ShouldHitTestOverride

        /// <summary>
        /// Determines if a position is inside the layer.
        /// </summary>
        /// <param name="position">The position to test for.</param>
        /// <param name="isFinger">Whether the hit test originates from a touch input.</param>
        /// <returns><c>True</c> if the position is on a layer item, else <c>false</c>.</returns> 
        public override bool TestHit(System.Windows.Point position, bool isFinger)
        {
            if (this._collisionManager == null)
                return false;

            var hitLabel = this._collisionManager.TestHit(position, isFinger);
            return hitLabel != null;
        }
        #endregion //ShouldHitTestOverride

        #region UpdateCalloutVisuals
        private void UpdateCalloutVisuals(CalloutAnnotationWrapper callout)
        {
            // NaN parts in the padding or corner radius mean "unset", and 3 device-independent
            // units are used instead.
            var padding = new Thickness(DeviceUtils.ToPixelUnits(3));
            if (double.IsNaN(CalloutPadding.Left) || double.IsNaN(CalloutPadding.Top) || double.IsNaN(CalloutPadding.Right) || double.IsNaN(CalloutPadding.Bottom))
                padding = new Thickness(DeviceUtils.ToPixelUnits(3));
            else
                padding = CalloutPadding;

            var cornerRadius = DeviceUtils.ToPixelUnits(3);
            if (double.IsNaN(this.CalloutCornerRadius))
                cornerRadius = DeviceUtils.ToPixelUnits(3);
            else
                cornerRadius = this.CalloutCornerRadius;

            // Item colour overrides only take effect through the view defaults. An explicit brush
            // is used only when the matching UseItemColor flag is off.
            var defaultBackground = (this.CalloutBackground != null) && !UseItemColorForFill ? this.CalloutBackground : this.CalloutView.GetDefaultCalloutBackground(callout.Callout.CachedSeries, callout.Callout.ItemColor);
            var defaultForeground = (this.CalloutTextColor != null) ? this.CalloutTextColor : null;
            var defaultLightForeground = (this.CalloutLightTextColor != null) ? this.CalloutLightTextColor : this.CalloutView.GetDefaultCalloutLightTextColor();
            var defaultDarkForeground = (this.CalloutDarkTextColor != null) ? this.CalloutDarkTextColor : this.CalloutView.GetDefaultCalloutDarkTextColor();
            var defaultOutline = (this.CalloutOutline != null) && !UseItemColorForOutline ? this.CalloutOutline : this.CalloutView.GetDefaultCalloutOutline(callout.Callout.CachedSeries, callout.Callout.ItemColor);
            var defaultLeaderBrush = (this.CalloutLeaderBrush != null) ? this.CalloutLeaderBrush : this.CalloutView.GetDefaultCalloutLeaderBrush(callout.Callout.CachedSeries, callout.Callout.ItemColor);
            var defaultStrokeThickness = double.IsNaN(this.CalloutStrokeThickness) ? 0 : this.CalloutStrokeThickness;

            if (defaultForeground == null)
            {
                // Contrast colours are picked only without an explicit text colour, and only when
                // contrast is on or a light or dark colour is given.
                if (UseAutoContrastingLabelColors || this.CalloutLightTextColor != null || this.CalloutDarkTextColor != null)
                {
                    var backgroundBrush = defaultBackground;
                    // A transparent or missing background falls back to the plot area, or to the
                    // item colour for labels placed inside. If still none, white is used, so the
                    // contrast always has something to compare against.
                    if (backgroundBrush == null || BrushUtil.IsFullyTransparent(defaultBackground))
                    {
                        backgroundBrush = (this.SeriesViewer != null) ? this.SeriesViewer.PlotAreaBackground : null;
                        if (callout.Label != null)
                        {
                            if (callout.Label.ActualPosition == LabelCollisionPlacementPositions.InsideCenter ||
                                                    callout.Label.ActualPosition == LabelCollisionPlacementPositions.InsideEnd)
                            {
                                backgroundBrush = callout.Callout.ItemColor;
                            }
                        }

                        if (backgroundBrush == null || BrushUtil.IsFullyTransparent(backgroundBrush))
                        {
                            backgroundBrush = BrushUtil.FromArgb(255, 255, 255, 255);
                        }
                    }
                    defaultForeground = BrushUtil.GetContrastingBrush(backgroundBrush, defaultDarkForeground, defaultLightForeground);
                }
            }

            if (defaultForeground == null)
            {
                defaultForeground = this.CalloutView.GetDefaultCalloutLightTextColor();
            }

            // The style event sees the computed defaults and may replace any of them. Whatever it
            // returns is stored, including null.
            if (IsCustomCalloutStyleEnabled && CalloutStyleUpdating != null)
            {
                var args = new CalloutStyleUpdatingEventArgs();
                args.Item = callout.Callout.CachedContent;
                args.XValue = callout.Callout.CachedXValue;
                args.YValue = callout.Callout.CachedYValue;
                args.Series = callout.Callout.CachedSeries;
                args.Background = defaultBackground;
                args.Foreground = defaultForeground;
                args.Outline = defaultOutline;
                args.LeaderBrush = defaultLeaderBrush;
                args.StrokeThickness = defaultStrokeThickness;
                CalloutStyleUpdating(this, args);

                defaultBackground = args.Background;
                defaultForeground = args.Foreground;
                defaultOutline = args.Outline;
                defaultLeaderBrush = args.LeaderBrush;
                defaultStrokeThickness = args.StrokeThickness;
            }


            callout.Callout.BackgroundPadding = padding;
            callout.Callout.BackgroundCornerRadius = cornerRadius;
            callout.Callout.Background = defaultBackground;
            callout.Callout.Foreground = defaultForeground;
            callout.Callout.Outline = defaultOutline;
            callout.Callout.LeaderBrush = defaultLeaderBrush;
            callout.Callout.StrokeThickness = defaultStrokeThickness;


        }
        #endregion // UpdateCalloutVisuals

        #region LabelMemberPath

        #region LabelMemberPath Property

        /// <summary>
        /// Identifies the <see cref="LabelMemberPath"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelMemberPath"/>
        public static readonly DependencyProperty LabelMemberPathProperty = DependencyProperty.Register("LabelMemberPath", typeof(string), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(LabelMemberPathPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // LabelMemberPath Property

        /// <summary>
        /// The name of the label member path property.
        /// </summary>
        internal const string LabelMemberPathPropertyName = "LabelMemberPath";

        /// <summary>
        /// The name of the path used to find the value of the labels to display in the callouts.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// If set, the callout layer will inspect instances in the <see cref="ItemsSource"/> collection for the data to display.
        /// </para>
        /// <para class="body">
        /// Paths can be nested, separating each part with the period (<b>.</b>) character.
        /// </para>
        /// </remarks>
        /// 
        /// <seealso cref="LabelMemberPathProperty"/>
        /// <seealso cref="LabelColumn"/>
        /// <seealso cref="YMemberPath"/>
        /// <seealso cref="YColumn"/>
        [WidgetDefaultString("null")]
        [XamTwoWayProperty(true)]
        public string LabelMemberPath
        {
            get { return (string)GetValue(LabelMemberPathProperty); }
            set { SetValue(LabelMemberPathProperty, value); }
        }

        #region LabelColumn

        /// <summary>
        /// Returns or sets the column generated from the <see cref="ItemsSource"/> based on the <see cref="LabelMemberPath"/> property.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Using <see cref="LabelMemberPath"/> to reference fields on source data results in the additional memory and runtime 
        /// overhead of a cached collection for each <see cref="LabelMemberPath"/>.  When possible, it is recommended to use a 
        /// <see cref="FastItem"/> data source instead, which inherently provides caching without requiring path parsing at runtime.
        /// </para>
        /// </remarks>
        /// <seealso cref="Infragistics.Reveal.FastItem"/>
        /// <seealso cref="Infragistics.Reveal.IFastItemsSource"/>
        /// <seealso cref="LabelMemberPath"/>
        protected internal IFastItemColumn<object> LabelColumn
        {
            get
            {
                return _labelColumn;
            }
            set
            {
                if (_labelColumn != value)
                {
                    IFastItemColumn<object> _oldValue = _labelColumn;
                    _labelColumn = value;
                    this.RaisePropertyChanged(LabelColumnPropertyName, _oldValue, _labelColumn);
                }
            }
        }

        private IFastItemColumn<object> _labelColumn = null;

        /// <summary>
        /// The name of the label column property.
        /// </summary>
        internal const string LabelColumnPropertyName = "LabelColumn";
        #endregion //LabelColumn

        #endregion //LabelMemberPath

        #region XMemberPath

        #region XMemberPath Property

        /// <summary>
        /// Identifies the <see cref="XMemberPath"/> dependency property.
        /// </summary>
        /// <seealso cref="XMemberPath"/>
        public static readonly DependencyProperty XMemberPathProperty = DependencyProperty.Register("XMemberPath", typeof(string), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(XMemberPathPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // XMemberPath Property

        /// <summary>
        /// The name of the x member path property.
        /// </summary>
        internal const string XMemberPathPropertyName = "XMemberPath";

        /// <summary>
        /// The name of the path used to find the window x position of the callout. 
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// If not set, the callout layer will use the index of the item in the <see cref="ItemsSource"/> collection.
        /// </para>
        /// <para class="body">
        /// Paths can be nested, separating each part with the period (<b>.</b>) character.
        /// </para>
        /// </remarks>
        /// 
        /// <seealso cref="XMemberPathProperty"/>
        [WidgetDefaultString("null")]
        [XamTwoWayProperty(true)]
        public string XMemberPath
        {
            get { return (string)GetValue(XMemberPathProperty); }
            set { SetValue(XMemberPathProperty, value); }
        }

        #region XColumn

        /// <summary>
        /// Returns or sets the column generated from the <see cref="ItemsSource"/> based on the <see cref="XMemberPath"/> property.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Using <see cref="XMemberPath"/> to reference fields on source data results in the additional memory and runtime 
        /// overhead of a cached collection for each <see cref="XMemberPath"/>.  When possible, it is recommended to use a 
        /// <see cref="FastItem"/> data source instead, which inherently provides caching without requiring path parsing at runtime.
        /// </para>
        /// </remarks>
        /// <seealso cref="Infragistics.Reveal.FastItem"/>
        /// <seealso cref="Infragistics.Reveal.IFastItemsSource"/>
        /// <seealso cref="XMemberPath"/>
        protected internal IFastItemColumn<object> XColumn
        {
            get
            {
                return _xColumn;
            }
            set
            {
                if (_xColumn != value)
                {
                    IFastItemColumn<object> _oldValue = _xColumn;
                    _xColumn = value;
                    this.RaisePropertyChanged(XColumnPropertyName, _oldValue, _xColumn);
                }
            }
        }

        private IFastItemColumn<object> _xColumn = null;

        /// <summary>
        /// The name of the x position column property.
        /// </summary>
        internal const string XColumnPropertyName = "XColumn";
        #endregion //XColumn

        #endregion //XMemberPath

        #region YMemberPath

        #region YMemberPath Property

        /// <summary>
        /// Identifies the <see cref="YMemberPath"/> dependency property.
        /// </summary>
        /// <seealso cref="YMemberPath"/>
        public static readonly DependencyProperty YMemberPathProperty = DependencyProperty.Register("YMemberPath", typeof(string), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(YMemberPathPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // YMemberPath Property

        /// <summary>
        /// The name of the y member path property.
        /// </summary>
        internal const string YMemberPathPropertyName = "YMemberPath";

        /// <summary>
        /// The name of the path used to find the y value of the callout. 
        /// </summary>
        /// <remarks>Paths can be nested, separating each part with the period (<b>.</b>) character.
        /// </remarks>
        /// 
        /// <seealso cref="YMemberPathProperty"/>
        [WidgetDefaultString("null")]
        [XamTwoWayProperty(true)]
        public string YMemberPath
        {
            get { return (string)GetValue(YMemberPathProperty); }
            set { SetValue(YMemberPathProperty, value); }
        }

        #region YColumn

        /// <summary>
        /// Returns or sets the column generated from the <see cref="ItemsSource"/> based on the <see cref="YMemberPath"/> property.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Using <see cref="YMemberPath"/> to reference fields on source data results in the additional memory and runtime 
        /// overhead of a cached collection for each <see cref="YMemberPath"/>.  When possible, it is recommended to use a 
        /// <see cref="FastItem"/> data source instead, which inherently provides caching without requiring path parsing at runtime.
        /// </para>
        /// </remarks>
        /// <seealso cref="Infragistics.Reveal.FastItem"/>
        /// <seealso cref="Infragistics.Reveal.IFastItemsSource"/>
        /// <seealso cref="YMemberPath"/>
        protected internal IFastItemColumn<object> YColumn
        {
            get
            {
                return _yColumn;
            }
            set
            {
                if (_yColumn != value)
                {
                    IFastItemColumn<object> _oldValue = _yColumn;
                    _yColumn = value;
                    this.RaisePropertyChanged(YColumnPropertyName, _oldValue, _yColumn);
                }
            }
        }

        private IFastItemColumn<object> _yColumn = null;

        /// <summary>
        /// The name of the y value column property.
        /// </summary>
        internal const string YColumnPropertyName = "YColumn";
        #endregion //YColumn

        #endregion //YMemberPath

        #region KeyMemberPath

        #region KeyMemberPath Property

        /// <summary>
        /// Identifies the <see cref="KeyMemberPath"/> dependency property.
        /// </summary>
        /// <seealso cref="KeyMemberPath"/>
        public static readonly DependencyProperty KeyMemberPathProperty = DependencyProperty.Register("KeyMemberPath", typeof(string), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(KeyMemberPathPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // KeyMemberPath Property

        /// <summary>
        /// The name of the key member path property.
        /// </summary>
        internal const string KeyMemberPathPropertyName = "KeyMemberPath";

        /// <summary>
        /// The name of the path used to find unique identifier of the callout dat from the <see cref="ItemsSource"/> collection. 
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// This may be used to assign a unique identifier that matches the underlying data item.  If no key is found, callout calculations are performed using sequential indexes 
        /// and positions, which may lead to inaccuracies when new items are inserted.
        /// </para>        
        /// </remarks>
        /// <seealso cref="KeyMemberPathProperty"/>       
        [WidgetDefaultString("null")]
        [XamTwoWayProperty(true)]
        public string KeyMemberPath
        {
            get { return (string)GetValue(KeyMemberPathProperty); }
            set { SetValue(KeyMemberPathProperty, value); }
        }

        #region KeyColumn

        /// <summary>
        /// Returns or sets the column generated from the <see cref="ItemsSource"/> based on the <see cref="KeyMemberPath"/> property.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Using <see cref="KeyMemberPath"/> to reference fields on source data results in the additional memory and runtime 
        /// overhead of a cached collection for each <see cref="KeyMemberPath"/>.  When possible, it is recommended to use a 
        /// <see cref="FastItem"/> data source instead, which inherently provides caching without requiring path parsing at runtime.
        /// </para>
        /// </remarks>
        /// <seealso cref="Infragistics.Reveal.FastItem"/>
        /// <seealso cref="Infragistics.Reveal.IFastItemsSource"/>
        /// <seealso cref="KeyMemberPath"/>
        protected internal IFastItemColumn<object> KeyColumn
        {
            get
            {
                return _keyColumn;
            }
            set
            {
                if (_keyColumn != value)
                {
                    IFastItemColumn<object> _oldValue = _keyColumn;
                    _keyColumn = value;
                    this.RaisePropertyChanged(KeyColumnPropertyName, _oldValue, _keyColumn);
                }
            }
        }

        private IFastItemColumn<object> _keyColumn = null;

        /// <summary>
        /// The name of the key value column property.
        /// </summary>
        internal const string KeyColumnPropertyName = "KeyColumn";
        #endregion //KeyColumn

        #endregion //KeyMemberPath

        #region IsCalloutOffsettingEnabled

        #region IsCalloutOffsettingEnabled Property

        /// <summary>
        /// Identifies the <see cref="IsCalloutOffsettingEnabled"/> dependency property.
        /// </summary>
        /// <seealso cref="IsCalloutOffsettingEnabled"/>
        public static readonly DependencyProperty IsCalloutOffsettingEnabledProperty = DependencyProperty.Register("IsCalloutOffsettingEnabled", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)true, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(IsCalloutOffsettingEnabledPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // IsCalloutOffsettingEnabled Property

        /// <summary>
        /// The name of the callout offsetting property.
        /// </summary>
        internal const string IsCalloutOffsettingEnabledPropertyName = "IsCalloutOffsettingEnabled";

        /// <summary>
        /// Returns or sets a value that indicates whether the callout will show an offseted version of the original
        /// source value.
        /// </summary>
        /// <seealso cref="IsCalloutOffsettingEnabledProperty"/>
        [WidgetDefaultBoolean(true)]
        [XamTwoWayProperty(true)]
        public bool IsCalloutOffsettingEnabled
        {
            get { return (bool)GetValue(IsCalloutOffsettingEnabledProperty); }
            set { SetValue(IsCalloutOffsettingEnabledProperty, value); }
        }
        #endregion

        #region LabelFormat

        #region LabelFormat Property

        /// <summary>
        /// Identifies the <see cref="LabelFormat"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelFormat"/>
        public static readonly DependencyProperty LabelFormatProperty = DependencyProperty.Register("LabelFormat", typeof(string), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(LabelFormatPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // LabelFormat Property

        /// <summary>
        /// The name of the label format property.
        /// </summary>
        internal const string LabelFormatPropertyName = "LabelFormat";

        /// <summary>
        /// Returns or sets a format string for the callout label.
        /// </summary>
        /// <seealso cref="LabelFormatProperty"/>
        [WidgetDefaultString("null")]
        public string LabelFormat
        {
            get { return (string)GetValue(LabelFormatProperty); }
            set { SetValue(LabelFormatProperty, value); }
        }

        #endregion

        #region LabelFormatSpecifiers

        #region LabelFormatSpecifiers Property

        /// <summary>
        /// Identifies the <see cref="LabelFormatSpecifiers"/> dependency property.
        /// </summary>
        /// <seealso cref="LabelFormatSpecifiers"/>
        public static readonly DependencyProperty LabelFormatSpecifiersProperty = DependencyProperty.Register("LabelFormatSpecifiers", typeof(object[]), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(LabelFormatSpecifiersPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // LabelFormatSpecifiers Property

        /// <summary>
        /// The name of the label format specifiers property.
        /// </summary>
        internal const string LabelFormatSpecifiersPropertyName = "LabelFormatSpecifiers";

        /// <summary>
        /// Returns or sets the format specifiers used together with <see cref="LabelFormat"/>.
        /// </summary>
        /// <seealso cref="LabelFormatSpecifiersProperty"/>
        [WidgetDefaultString("null")]
        [JsonAPITreatAsCollection("FormatSpecifier")]
        [JsonAPIMustSetInCodePlatforms("WebComponents;Blazor;React;WPF;Angular")]
        public object[] LabelFormatSpecifiers
        {
            get { return (object[])GetValue(LabelFormatSpecifiersProperty); }
            set { SetValue(LabelFormatSpecifiersProperty, value); }
        }

        #endregion

        #region ContentMemberPath

        #region ContentMemberPath Property

        /// <summary>
        /// Identifies the <see cref="ContentMemberPath"/> dependency property.
        /// </summary>
        /// <seealso cref="ContentMemberPath"/>
        public static readonly DependencyProperty ContentMemberPathProperty = DependencyProperty.Register("ContentMemberPath", typeof(string), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(ContentMemberPathPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // ContentMemberPath Property

        /// <summary>
        /// The name of the content member path property.
        /// </summary>
        internal const string ContentMemberPathPropertyName = "ContentMemberPath";

        /// <summary>
        /// A path that returns the value of a domain item to display as callout content.
        /// </summary>
        [WidgetDefaultString("null")]
        [XamTwoWayProperty(true)]
        public string ContentMemberPath
        {
            get { return (string)GetValue(ContentMemberPathProperty); }
            set { SetValue(ContentMemberPathProperty, value); }
        }

        #region ContentColumn

        /// <summary>
        /// Returns or sets the column generated from the <see cref="ItemsSource"/> based on the <see cref="ContentMemberPath"/> property.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Using <see cref="ContentMemberPath"/> to reference fields on source data results in the additional memory and runtime 
        /// overhead of a cached collection for each <see cref="ContentMemberPath"/>.  When possible, it is recommended to use a 
        /// <see cref="FastItem"/> data source instead, which inherently provides caching without requiring path parsing at runtime.
        /// </para>
        /// </remarks>
        /// <seealso cref="Infragistics.Reveal.FastItem"/>
        /// <seealso cref="Infragistics.Reveal.IFastItemsSource"/>
        /// <seealso cref="ContentMemberPath"/>
        protected internal IFastItemColumn<object> ContentColumn
        {
            get
            {
                return _contentColumn;
            }
            set
            {
                if (_contentColumn != value)
                {
                    IFastItemColumn<object> _oldValue = _contentColumn;
                    _contentColumn = value;
                    this.RaisePropertyChanged(ContentColumnPropertyName, _oldValue, _contentColumn);
                }
            }
        }

        private IFastItemColumn<object> _contentColumn = null;

        /// <summary>
        /// The name of the content column property.
        /// </summary>
        internal const string ContentColumnPropertyName = "ContentColumn";
        #endregion //ContentColumn

        #endregion

        #endregion // Overrides

        #region Methods

        #region Public

        /// <summary>
        /// Invalidates visual data cached in the Data object.
        /// </summary>
        public void InvalidateCalloutContent()
        {
            if (!this._mustInvalidateContent)
            {
                this._mustInvalidateContent = true;
                this.RenderSeries(true);
            }
        }

        #endregion //Public

        #region Private
        [Unowned]
        private void Callout_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Each moved callout is queued once per prepare. The set prevents duplicates, while
            // the list keeps the queue for PrepareCallouts to consume.
            if (e.PropertyName == "XValue" || e.PropertyName == "YValue")
            {
                var callout = ((CalloutAnnotation)sender).Wrapper;
                if (!this._repositionedCalloutsSet.Contains(callout))
                {
                    this._repositionedCalloutsSet.Add(callout);
                    this._repositionedCallouts.Add(callout);
                    this.RenderSeries(false);
                }
            }
        }

        [Weak]
        private void _allowedPositions_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            this.OnAllowedPositionsChanged();
        }

        private void OnAllowedPositionsChanged()
        {
            this.CachedAllowedPositions = ToCachedAllowedPositions(this.AllowedPositions);
            this.DirtyCallouts();
        }

        private void _callouts_CollectionResetting(object sender, EventArgs e)
        {
            // User callouts are cleared without touching the items source. EnsureCallouts rebuilds
            // them when the callouts are next dirtied.
            this._userCallouts.Clear();
            this.RenderSeries(false);
        }

        private void PrepareCallouts(CalloutLayerFrame f, List<CalloutAnnotationWrapper> activeUserCallouts, List<CalloutAnnotationWrapper> activeSeriesCallouts)
        {
            if (this.SeriesViewer != null)
            {
                this._lastPrepareWindow = this.SeriesViewer.ActualWindowRect;
            }

            // An empty viewport leaves the frame lists empty, so no callouts are drawn in it.
            if (this.Viewport.IsEmpty)
            {
                return;
            }

            this.CalloutsViewport = new Rect(this.Viewport.Left, this.Viewport.Top, this.Viewport.Width, this.Viewport.Height);

            // A manager taken from a channel must be released if this layer's channel has since
            // changed. Otherwise the layer would keep colliding against the old channel's labels.
            if (this._collisionManager != null && this.CollisionChannel != null && this.CollisionChannel != this._collisionManager.CollisionChannel)
                this.DetachCollisionManager();

            if (_collisionManager != null)
            {
                // The collision mode is fixed when the manager is constructed, so a different
                // resolved mode requires dropping it and building a new one.
                if (_collisionManager.Mode != ResolveCollisionMode())
                    this.DetachCollisionManager();
            }

            if (this._collisionManager == null)
            {
                // Reuses the manager of another layer on the same non-null channel, so callouts
                // from several layers avoid each other. In that case this layer subscribes to
                // LabelsMoved but does not create or configure the manager.
                LabelCollisionManager channelManager = this.GetChannelManager();

                if (channelManager != null)
                {
                    this._collisionManager = channelManager;
                    this._collisionManager.LabelsMoved += new CollisionManagerLabelsMovedEventHandler(_collisionManager_LabelsMoved);
                }
                else
                {
                    GetContentViewport(this.View);
                    // Default placements are above and below the target. They switch to left and
                    // right when the target series is vertical or, with no target, when every
                    // non-annotation series is vertical. An empty series list counts as not
                    // vertical.
                    var allowedPositions = new LabelCollisionPlacementPositions[] { LabelCollisionPlacementPositions.OutsideTop, LabelCollisionPlacementPositions.OutsideBottom };
                    if (this.TargetSeries != null)
                    {
                        if (this.TargetSeries.IsVertical)
                        {
                            allowedPositions = new LabelCollisionPlacementPositions[] { LabelCollisionPlacementPositions.OutsideLeft, LabelCollisionPlacementPositions.OutsideRight };
                        }
                    }
                    else
                    {
                        var allTargetsVertical = false;
                        if (this.SeriesViewer != null && this.SeriesViewer.Series.Count > 0)
                        {
                            allTargetsVertical = true;
                            foreach (Series s in this.SeriesViewer.Series)
                            {
                                if (!s.IsAnnotationLayer && !s.IsVertical)
                                {
                                    allTargetsVertical = false;
                                    break;
                                }
                            }
                        }
                        if (allTargetsVertical)
                        {
                            allowedPositions = new LabelCollisionPlacementPositions[] { LabelCollisionPlacementPositions.OutsideLeft, LabelCollisionPlacementPositions.OutsideRight };
                        }
                    }
                    // Collision modes override the orientation-based placements. The order of each
                    // array differs per mode: Slice9 tries InsideCenter first and Slice7 tries
                    // InsideEnd first. The order is passed to the manager unchanged, so reordering
                    // an array changes where labels go.
                    if (this.CalloutCollisionMode == CalloutCollisionMode.Annealed || this.CalloutCollisionMode == CalloutCollisionMode.Slice12)
                    {
                        allowedPositions = new LabelCollisionPlacementPositions[] { 
                            LabelCollisionPlacementPositions.OutsideEnd, 
                            LabelCollisionPlacementPositions.OutsideCenter, 
                            LabelCollisionPlacementPositions.InsideEnd, 
                            LabelCollisionPlacementPositions.InsideCenter };
                    }
                    if (this.CalloutCollisionMode == CalloutCollisionMode.Slice9)
                    {
                        allowedPositions = new LabelCollisionPlacementPositions[] { 
                            LabelCollisionPlacementPositions.InsideCenter, 
                            LabelCollisionPlacementPositions.OutsideEnd, 
                            LabelCollisionPlacementPositions.OutsideCenter, 
                            LabelCollisionPlacementPositions.InsideEnd };
                    }
                    if (this.CalloutCollisionMode == CalloutCollisionMode.Slice7)
                    {
                        allowedPositions = new LabelCollisionPlacementPositions[] { 
                            LabelCollisionPlacementPositions.InsideEnd, 
                            LabelCollisionPlacementPositions.OutsideEnd, 
                            LabelCollisionPlacementPositions.OutsideCenter, 
                            LabelCollisionPlacementPositions.InsideCenter };
                    }
                    // The manager is sized from the viewport's right and bottom edges as well as
                    // the viewport itself. The annealing step count (300) and time budget (20000
                    // ms) are fixed values.
                    this._collisionManager = new LabelCollisionManager(this.Viewport.Right, this.Viewport.Bottom, this.Viewport, this.CalloutView.GetExecutionContext(), this.CalloutPositionPadding, ResolveCollisionMode(), allowedPositions, this.ResolveAnnealingStepCount(), this.ResolveAnnealingMilliseconds(), this.IsCalloutOffsettingEnabled, this.CachedAllowedPositions);

                    // Owner is set only for channelled managers, so that other layers on the
                    // channel can be told apart from the creator.
                    if (CollisionChannel != null)
                    {
                        this._collisionManager.CollisionChannel = this.CollisionChannel;
                        this._collisionManager.Owner = this;
                    }
                    this._collisionManager.LabelsMoved += new CollisionManagerLabelsMovedEventHandler(_collisionManager_LabelsMoved);
                }
            }

            // After a zoom-in, collisions are rerun only if more than two labels still collide, so
            // small leftover overlaps do not restart the work on every zoom step.
            if (this._zoomedIn)
            {
                this._zoomedIn = false;
                if (this._collisionManager.CollisionsCount > 2)
                {
                    this._needsCollision = true;
                }
            }

            // After a zoom-out, collisions are rerun only if the window change exceeded 5 pixels,
            // as computed in WindowRectChangedOverride.
            if (this._zoomedOut)
            {
                this._zoomedOut = false;
                if (this._zoomPixelChange > 5)
                {
                    this._needsCollision = true;
                }
            }

            // A viewport resize must reach the manager before any target is moved, because label
            // boxes are measured against its bounds.
            if (this._viewportChanged)
            {
                this._viewportChanged = false;
                this._collisionManager.Resize(this.Viewport.Right, this.Viewport.Bottom, this.Viewport);
                this._needsCollision = true;
            }

            var currentActiveCallouts = new HashSet<CalloutAnnotationWrapper>();
            var hiddenActiveCallouts = new HashSet<CalloutAnnotationWrapper>();
            var newCallouts = new List<CalloutAnnotationWrapper>();
            var oldCallouts = new List<CalloutAnnotationWrapper>();
            
            var activeCallouts = new HashSet<CalloutAnnotationWrapper>();

            foreach (var item in activeUserCallouts)
            {
                activeCallouts.Add(item);
            }

            foreach (var item in activeSeriesCallouts)
            {
                activeCallouts.Add(item);
            }

            // Callouts that are no longer active are unsubscribed, removed from both the list and
            // the map, and taken out of the manager. The list and the map must always hold the
            // same set. The next node is read first because removing the current node unlinks it.
            var value = this._currentCallouts.First;
            while (value != null)
            {
                var next = value.Next;
                if (!activeCallouts.Contains(value.Value))
                {
                    oldCallouts.Add(value.Value);
                    hiddenActiveCallouts.Add(value.Value);
                    value.Value.Callout.PropertyChanged -= new PropertyChangedEventHandler(Callout_PropertyChanged);
                    this._currentCallouts.Remove(value);
                    this._currentCalloutsMap.Remove(value.Value);
                    this._collisionManager.RemoveLabel(value.Value.Label);
                }
                value = next;
            }

            // New callouts are appended to the end, so surviving callouts keep their order across
            // frames. Each one also subscribes to XValue and YValue changes so that it can be
            // repositioned.
            for (var i = 0; i < activeUserCallouts.Count; i++)
            {
                if (!this._currentCalloutsMap.ContainsKey(activeUserCallouts[i]))
                {
                    this._currentCallouts.AddLast(activeUserCallouts[i]);
                    activeUserCallouts[i].Callout.PropertyChanged += new PropertyChangedEventHandler(Callout_PropertyChanged);
                    this._currentCalloutsMap.Add(activeUserCallouts[i],  this._currentCallouts.Last);
                    newCallouts.Add(activeUserCallouts[i]);
                    currentActiveCallouts.Add(activeUserCallouts[i]);
                    this._needsCollision = true;
                }
            }

            for (var i = 0; i < activeSeriesCallouts.Count; i++)
            {
                if (!this._currentCalloutsMap.ContainsKey(activeSeriesCallouts[i]))
                {
                    this._currentCallouts.AddLast(activeSeriesCallouts[i]);
                    this._currentCalloutsMap.Add(activeSeriesCallouts[i], this._currentCallouts.Last);
                    activeSeriesCallouts[i].Callout.PropertyChanged += new PropertyChangedEventHandler(Callout_PropertyChanged);
                    newCallouts.Add(activeSeriesCallouts[i]);
                    currentActiveCallouts.Add(activeSeriesCallouts[i]);
                    this._needsCollision = true;
                }
            }

            if (this._dataSourceChanged)
            {
                this._dataSourceChanged = false;
                this._needsCollision = true;
            }

            // Reposition requests collected since the last prepare are consumed here. They only
            // force a collision pass further down if overlaps remain.
            bool repositioned = false;
            if (this._repositionedCallouts.Count > 0)
            {
                repositioned = true;
                this._repositionedCallouts.Clear();
                this._repositionedCalloutsSet.Clear();
            }


            value = this._currentCallouts.First;
            while (value != null)
            {
                QuadTreeBoundingBox targetBox = this.GetTargetBox(value.Value);

                if (targetBox == null)
                    return;

                // Only callouts whose target box changed are pushed to the manager. The box
                // equality check keeps unchanged frames from moving labels.
                if (!targetBox.Equals(value.Value.Label.TargetBox))
                {
                    // A label with no previous target box has never been added to the manager, so
                    // it is added rather than moved.
                    bool isNew = false;
                    if (value.Value.Label.TargetBox == null)
                        isNew = true;


                    LabelCollisionInfo label = value.Value.Label;
                    label.TargetX = targetBox.CenterX;
                    label.TargetY = targetBox.CenterY;

                    // A target that does not map to a number (NaN) is neither placed nor added.
                    // Its previous state is kept.
                    if (double.IsNaN(label.TargetX) || double.IsNaN(label.TargetY))
                    {
                        // do nothing and don't find optimistic position or readd label.
                    }
                    else
                    {
                        label.TargetHalfWidth = targetBox.HalfWidth;
                        label.TargetHalfHeight = targetBox.HalfHeight;

                        // A label that has no box yet gets an initial position before it is added
                        // or moved, so the manager never holds a label without a box.
                        if (label.ActualLabelBox == null)
                        {
                            this._collisionManager.FindOptimisticPosition(label, false);
                        }

                        if (isNew)
                        {
                            this._collisionManager.AddLabel(label);
                        }
                        else
                        {
                            this._collisionManager.MoveTarget(label);
                        }
                    }
                }
                value = value.Next;
            }

            int collisions = this._collisionManager.GetCurrentCollisionCount();
            bool boundaryCollisions = this._collisionManager.HasBoundaryCollisions();

            if (!this._needsCollision && repositioned && (collisions != 0 || boundaryCollisions))
                this._needsCollision = true;

            // Boundary collisions force a pass only when the manager reports that one could
            // actually be resolved. This avoids restarting a pass for labels that cannot fit.
            if (boundaryCollisions)
                if (this._collisionManager.BoundaryCollisionsHavePotentialResolution())
                    this._needsCollision = true;

            // A collision pass starts only when something asked for one and there is still an
            // overlap or a boundary collision to resolve. _currentColliding is reset to
            // int.MaxValue so the first LabelsMoved callback of this pass is treated as a baseline
            // and does not trigger a render.
            if (this._needsCollision && (collisions != 0 || boundaryCollisions))
            {
                this._needsCollision = false;
                this._currentColliding = int.MaxValue;
                // Layers sharing a collision channel share one manager. A pass is started only if
                // every layer on the channel has the same callouts viewport as the manager.
                // Otherwise labels measured in different coordinate spaces would be placed against
                // each other.
                if (this.CollisionChannel != null)
                {
                    bool allowed = true;
                    for (int i = 0; i < this.SeriesViewer.Series.Count; i++)
                    {
                        Series s = this.SeriesViewer.Series[i];
                        if (s.IsAnnotationLayer && s is CalloutLayer)
                        {
                            CalloutLayer layer = (CalloutLayer)s;
                            if (layer.CollisionChannel == this.CollisionChannel)
                            {
                                if (!layer.CalloutsViewport.Equals(this._collisionManager.Viewport))
                                {
                                    allowed = false;
                                    break;
                                }
                            }
                        }
                    }
                    if (allowed)
                    {
                        this._collisionManager.StartCollision();                        
                    }
                    else
                    {                        
                        // When the viewports disagree, any pass in progress is cancelled and the
                        // moved-label cache is dropped, so stale moves from the other viewport are
                        // not kept.
                        this._collisionManager.Cancel();
                        this._collisionManager.ClearMovedLabelsCache();
                    }
                } 
                else
                {                    
                    this._collisionManager.StartCollision();                    
                }
            }
            else
            {
                this._collisionManager.ClearMovedLabelsCache();
            }


            var current = this._currentCallouts.First;
            var customRenderStyle = IsCustomCalloutRenderStyleEnabled;
            var transparentBrush = this.View.GetTransparentBrush();
            while (current != null)
            {
                var c = current.Value;
                var callout = c.Callout;
                Brush calloutBackground = callout.CachedBackground;
                Brush calloutOutline = callout.CachedOutline;
                Brush calloutLeaderBrush = callout.CachedLeaderBrush;
                double calloutPaddingLeft = callout.BackgroundPadding.Left;
                double calloutPaddingTop = callout.BackgroundPadding.Top;
                double calloutPaddingRight = callout.BackgroundPadding.Right;
                double calloutPaddingBottom = callout.BackgroundPadding.Bottom;
                double calloutCornerRadius = callout.BackgroundCornerRadius;
                double calloutStrokeThickness = callout.CachedStrokeThickness;
                Brush calloutTextColor = callout.CachedForeground;
                string formatted = callout.CachedText;
                object content = callout.CachedContent;

                LabelCollisionInfo label = c.Label;
                // Target positions are stored relative to the label's top-left corner. For
                // example, a target at 100 with a label centred at 120 and a half width of 10
                // gives 100 - 110 = -10.
                double targetXPosition = label.TargetX - (label.ActualCenterX - label.LabelHalfWidth);
                double targetYPosition = label.TargetY - (label.ActualCenterY - label.LabelHalfHeight);
                double labelXPosition = label.ActualCenterX - label.LabelHalfWidth;
                double labelYPosition = label.ActualCenterY - label.LabelHalfHeight;

                // A hidden label gets NaN targets, and UpdateAnnotations skips NaN entries, so the
                // visual is released from the pool.
                if (c.Label.IsHidden)
                {
                    targetXPosition = double.NaN;
                    targetYPosition = double.NaN;
                }

                if (!c.Label.IsHidden)
                {
                    // Labels placed inside the target get no visible leader. The target point
                    // becomes the label centre, so there is no line to draw.
                    if (c.Label.ActualPosition == LabelCollisionPlacementPositions.InsideCenter ||
                                            c.Label.ActualPosition == LabelCollisionPlacementPositions.InsideEnd)
                    {
                        calloutLeaderBrush = transparentBrush;
                        targetXPosition = label.ActualCenterX;
                        targetYPosition = label.ActualCenterY;
                    }
                }

                // Render-style overrides apply only to this frame's values. They are not written
                // back to the callout, so the event fires again on every prepare.
                if (customRenderStyle)
                {
                    var args = new CalloutRenderStyleUpdatingEventArgs();
                    args.Background = calloutBackground;
                    args.Outline = calloutOutline;
                    args.LeaderBrush = calloutLeaderBrush;
                    args.StrokeThickness = calloutStrokeThickness;
                    args.TextColor = calloutTextColor;
                    args.Item = content;
                    args.Series = callout.CachedSeries;
                    args.ActualPosition = label.ActualPosition;
                    args.XValue = callout.CachedXValue;
                    args.YValue = callout.CachedYValue;

                    if (this.CalloutRenderStyleUpdating != null)
                    {
                        this.CalloutRenderStyleUpdating(this, args);

                        calloutBackground = args.Background;
                        calloutOutline = args.Outline;
                        calloutLeaderBrush = args.LeaderBrush;
                        calloutStrokeThickness = args.StrokeThickness;
                        calloutTextColor = args.TextColor;
                    }
                }

                // Each callout adds one entry to every frame list. All lists must stay
                // index-aligned, because UpdateAnnotations reads them by the same index.
                f.Callouts.Add(c);
                f.CalloutBackgrounds.Add(calloutBackground);
                f.CalloutOutlines.Add(calloutOutline);
                f.CalloutLeaderBrushes.Add(calloutLeaderBrush);
                f.CalloutPaddingsLeft.Add(calloutPaddingLeft);
                f.CalloutPaddingsTop.Add(calloutPaddingTop);
                f.CalloutPaddingsRight.Add(calloutPaddingRight);
                f.CalloutPaddingsBottom.Add(calloutPaddingBottom);
                f.CalloutCornerRadius.Add(calloutCornerRadius);
                f.CalloutStrokeThicknesses.Add(calloutStrokeThickness);
                f.CalloutTextColors.Add(calloutTextColor);
                f.Contents.Add(formatted);
                f.Contexts.Add(content);
                f.TargetXPositions.Add(targetXPosition);
                f.TargetYPositions.Add(targetYPosition);
                f.LabelXPositions.Add(labelXPosition);
                f.LabelYPositions.Add(labelYPosition);

                current = current.Next;
            }

        }

        private void DetachCollisionManager()
        {
            if (this._collisionManager != null)
            {
                // Labels are removed from the manager before unsubscribing, because a shared
                // channel manager outlives this layer.
                var current = this._currentCallouts.First;
                while (current != null)
                {
                    LabelCollisionInfo label = current.Value.Label;
                    if (label != null)
                    {
                        this._collisionManager.RemoveLabel(label);
                    }
                    current = current.Next;
                }

                this._collisionManager.LabelsMoved -= new CollisionManagerLabelsMovedEventHandler(_collisionManager_LabelsMoved);
                this._collisionManager = null;
            }

            // Callouts are cleared even when no manager was attached, so the pool and the current
            // list never refer to labels of a released manager.
            ClearCallouts();
        }

        private LabelCollisionManager GetChannelManager()
        {
            if (this.SeriesViewer == null)
                return null;
            
            for (int i = 0; i < this.SeriesViewer.Series.Count; i++)
            {
                Series s = this.SeriesViewer.Series[i];
                if (s.IsAnnotationLayer && s is CalloutLayer)
                {
                    CalloutLayer layer = (CalloutLayer)s;
                    if (layer != this)
                    {
                        if (layer.CollisionChannel != null && layer.CollisionChannel == this.CollisionChannel)
                        {
                            if (layer._collisionManager != null)
                            {
                                return layer._collisionManager;
                            }
                        }
                    }
                }
            }
            return null;
        }

        private double ConvertToDouble(object x)
        {
            if (x is DateTime)
            {
                return ((DateTime)x).Ticks;
            }

            return System.Convert.ToDouble(x);
        }

        private int ResolveAnnealingMilliseconds()
        {
            return 20000;
        }

        private int ResolveAnnealingStepCount()
        {
            return 300;
        }

        private Reveal.LabelCollisionManagerCollisionMode ResolveCollisionMode()
        {
            // Auto and any unlisted value fall back to Novel. AnnealingTwoSlice maps to Annealed,
            // while Annealed maps to SimulatedAnnealing.
            switch (this.CalloutCollisionMode)
            {
                case CalloutCollisionMode.Auto:
                    return Reveal.LabelCollisionManagerCollisionMode.Novel;
                case CalloutCollisionMode.AnnealingTwoSlice:
                    return Reveal.LabelCollisionManagerCollisionMode.Annealed;
                case CalloutCollisionMode.Novel:
                    return Reveal.LabelCollisionManagerCollisionMode.Novel;
                case CalloutCollisionMode.Legacy:
                    return Reveal.LabelCollisionManagerCollisionMode.Legacy;
                case CalloutCollisionMode.Annealed:
                    return Reveal.LabelCollisionManagerCollisionMode.SimulatedAnnealing;
                case CalloutCollisionMode.Slice7:
                    return Reveal.LabelCollisionManagerCollisionMode.Slice7;
                case CalloutCollisionMode.Slice9:
                    return Reveal.LabelCollisionManagerCollisionMode.Slice9;
                case CalloutCollisionMode.Slice12:
                    return Reveal.LabelCollisionManagerCollisionMode.Slice12;
                default:
                    return Reveal.LabelCollisionManagerCollisionMode.Novel;
            }
        }


        [Unowned]
        private void _collisionManager_LabelsMoved(List<Reveal.LabelCollisionInfo> obj)
        {
            int collisions = this._collisionManager.GetCurrentCollisionCount();
            int current = this._currentColliding;
            // Re-renders only when the collision count drops below the best count seen so far in
            // this pass. With counts of 8, 5, 5, 3, the renders happen at 5 and 3. The first
            // report after StartCollision (8) only records a baseline, because current is still
            // int.MaxValue.
            if (collisions < this._currentColliding)
            {
                this._currentColliding = collisions;
                if (current != int.MaxValue)
                    this.RenderSeries(false);
            }
        }

        private QuadTreeBoundingBox GetTargetBox(CalloutAnnotationWrapper value)
        {
            // The callout's own cached series takes priority over TargetSeries. With neither set,
            // the first non-annotation series in the viewer is used.
            Series series = TargetSeries;
            if (value.Callout.CachedSeries != null)
            {
                series = value.Callout.CachedSeries;
            }

            if (series == null)
            {
                for (int i = 0; i < this.SeriesViewer.Series.Count; i++)
                {
                    Series s = this.SeriesViewer.Series[i];
                    if (!s.IsAnnotationLayer) 
                    {
                        series = s;
                        break;
                    }
                }
            }

            if (series == null)
            {
                return null;
            }

            Axis[] axes = series.GetAxes();
            double referenceValue = series.GetReferenceValue();
            Axis axisX = null;
            Axis axisY = null;
            bool hasAngular = false;
            // Angular axes supply x and radial axes supply y. Either one marks the target as
            // polar. The last axis of each kind wins.
            for (int i = 0; i < axes.Length; i++)
            {
                if (axes[i] != null)
                {
                    if (axes[i].IsAngular)
                    {
                        hasAngular = true;
                        axisX = axes[i];
                    }
                    else if (axes[i].IsRadial)
                    {
                        hasAngular = true;
                        axisY = axes[i];
                    }
                    else if (axes[i].IsVertical)
                    {
                        axisY = axes[i];
                    }
                    else
                    {
                        axisX = axes[i];
                    }
                }
            }

            if (axisX == null || axisY == null)
            {
                return null;
            }

            if (!axisX.IsValid() || !axisY.IsValid())
            {
                return null;
            }

            double offsetCategoryAxisX = 0, offsetCategoryAxisY = 0;
            // Non-continuous category axes place items at a category offset, so the series offset
            // is added to land on the item's centre.
            if (axisX.IsCategory && ((CategoryAxisBase)axisX).CategoryMode != CategoryMode.Continuous)
            {
                if (series.IsFinancial)
                {
                    offsetCategoryAxisX = ((IHasCategoryAxis)series).GetOffsetValue();
                }
                else if (series.IsCategory)
                {
                    offsetCategoryAxisX = ((IHasCategoryAxis)series).GetOffsetValue();
                }
            }

            if (axisY.IsCategory && ((CategoryAxisBase)axisY).CategoryMode != CategoryMode.Continuous && series.IsCategory)
            {
                offsetCategoryAxisY = ((IHasCategoryAxis)series).GetOffsetValue();
            }

            ScalerParams paramsX = new ScalerParams(this.SeriesViewer.ActualWindowRect,
                                                       axisX.ViewportRect,
                                                       axisX.IsInverted,
                                                       axisX.GetCurrentEffectiveViewport());

            paramsX.ReferenceValue = referenceValue;

            ScalerParams paramsY = new ScalerParams(this.SeriesViewer.ActualWindowRect,
                                                       axisY.ViewportRect,
                                                       axisY.IsInverted,
                                                       axisY.GetCurrentEffectiveViewport());

            paramsY.ReferenceValue = referenceValue;

            double x = 0, y = 0;

            // In polar mode, x holds the scaled angle and y the scaled radius, and the point is
            // placed around the window centre (0.5, 0.5). For example, an angle of 0 and a radius
            // of 0.2 give a relative position of (0.7, 0.5) before the viewport transform.
            if (hasAngular)
            {
                x = axisX.GetScaledValue(ConvertToDouble(value.Callout.CachedXValue), paramsX) + offsetCategoryAxisX;
                y = axisY.GetScaledValue(ConvertToDouble(value.Callout.CachedYValue), paramsY) + offsetCategoryAxisY;
                var r = x;
                var theta = y;
                var region = new Point(.5, .5);
                x = ViewportUtils.TransformXToViewport(region.X + theta * Math.Cos(r), paramsX.WindowRect, paramsX.ViewportRect, paramsX.EffectiveViewportRect);
                y = ViewportUtils.TransformYToViewport(region.Y + theta * Math.Sin(r), paramsY.WindowRect, paramsY.ViewportRect, paramsY.EffectiveViewportRect);
            }
            else
            {
                x = axisX.GetScaledValue(ConvertToDouble(value.Callout.CachedXValue), paramsX) + offsetCategoryAxisX;
                y = axisY.GetScaledValue(ConvertToDouble(value.Callout.CachedYValue), paramsY) + offsetCategoryAxisY;
            }

            // Targets are 6×6 boxes (half size 3) around the data point.
            return new QuadTreeBoundingBox() { CenterX = x, CenterY = y, HalfWidth = 3, HalfHeight = 3, Data = value.Callout };
        }

        private List<CalloutAnnotationWrapper> GetActiveUserCallouts()
        {
            List<CalloutAnnotationWrapper> callouts = new List<CalloutAnnotationWrapper>();
            for (int i = 0; i < this._userCallouts.Count; i++)
            {
                // User callouts with empty text are skipped entirely and never get a label or a
                // collision entry.
                if (!string.IsNullOrEmpty(_userCallouts[i].Callout.CachedText))
                {
                    if (this._userCallouts[i].Label == null)
                    {
                        LabelCollisionInfo label = new LabelCollisionInfo();
                        this._userCallouts[i].Label = label;
                        // The label size is measured only once, when the label is first created.
                        // Later text changes do not resize it here.
                        var size = this.CalloutView.GetSizeForContent(this.ResolveContent(this._userCallouts[i]), _userCallouts[i].Callout.BackgroundPadding);

                        label.LabelHalfHeight = size.Height / 2;
                        label.LabelHalfWidth = size.Width / 2;
                    }

                    QuadTreeBoundingBox target = this.GetTargetBox(this._userCallouts[i]);
                    if (target != null)
                    {
                        // Only targets inside the viewport, edges included, become active. The
                        // negated comparisons also let NaN centres pass through.
                        if (!(target.CenterX < this.Viewport.Left) && !(target.CenterX > this.Viewport.Right) && !(target.CenterY < this.Viewport.Top) && !(target.CenterY > this.Viewport.Bottom))
                            callouts.Add(this._userCallouts[i]);
                    }
                }
            }
            return callouts;
        }

        private object ResolveContent(CalloutAnnotationWrapper calloutAnnotationWrapper)
        {
            return calloutAnnotationWrapper.Callout.CachedText;
        }


        /// <summary>
        /// Occurs when the label of a callout is being updated.
        /// </summary>
        public event CalloutLabelUpdatingEventHandler CalloutLabelUpdating;

        /// <summary>
        /// Occurs when the series of a callout is being selected.
        /// </summary>
        public event CalloutSeriesSelectingEventHandler CalloutSeriesSelecting;

        private void UpdateCallout(int position, Dictionary<string, Series> seriesMap)
        {
            // User callouts need both a y column and a label column. Without either, no callout is
            // updated.
            if (this.YColumn == null || this.LabelColumn == null)
                return;

            // Without an x column, the item index is used as the x value.
            object xValue = position;
            if (this.XColumn != null)
                xValue = this.XColumn[position];
            object yValue = this.YColumn[position];
            object label = this.LabelColumn[position];

            CalloutAnnotationWrapper callout = this._userCallouts[position];
            if (this.KeyColumn != null && callout.Callout.CachedKey != this.KeyColumn[position])
                callout.Callout.Key = this.KeyColumn[position];

            // If an equal wrapper is already displayed, its live CalloutAnnotation is reused, so
            // updates reach the instance the view shows.
            if (this._currentCalloutsMap.ContainsKey(callout))
                callout.Callout = this._currentCalloutsMap[callout].Value.Callout;

            callout.Callout.XValue = xValue;
            callout.Callout.YValue = yValue;

            // When a label handler exists, only its non-null label is used and the bound label
            // column is ignored. If the handler leaves Label null, the text stays unchanged.
            if (this.CalloutLabelUpdating != null)
            {
                var args = new CalloutLabelUpdatingEventArgs { XValue = xValue, YValue = yValue, Item = this.FastItemsSource[position] };
                this.CalloutLabelUpdating.Invoke(this, args);
                if (args.Label != null && !object.Equals(args.Label, callout.Callout.CachedText))
                {
                    object format = args.Label;
                    if (this.BindingFormatter != null)
                        callout.Callout.Text = this.BindingFormatter.Format(format);
                    else
                        callout.Callout.Text = format != null ? format.ToString() : "";
                }
            }
            else if (this.BindingFormatter != null)
                callout.Callout.Text = this.BindingFormatter.Format(label);
            else
                callout.Callout.Text = label != null ? label.ToString() : "";

            if (this.ContentColumn != null)
                callout.Callout.Content = this.ContentColumn[position];
            else
                callout.Callout.Content = this.FastItemsSource[position];

            if (this.CalloutSeriesSelecting != null)
            {
                var args = new CalloutSeriesSelectingEventArgs { XValue = xValue, YValue = yValue, Item = this.FastItemsSource[position] };
                this.CalloutSeriesSelecting(this, args);

                if (args.Series != null)
                {
                    callout.Callout.Series = args.Series;
                }
                else if (args.SeriesName != null)
                {
                    // An unknown series name is ignored and the callout keeps its current series.
                    if (seriesMap.ContainsKey(args.SeriesName))
                    {
                        callout.Callout.Series = seriesMap[args.SeriesName];
                    }
                }
            }


            this.UpdateCalloutVisuals(callout);

        }

        private void PrepareSeries(Series series, CalloutLayerFrame f, List<CalloutAnnotationWrapper> activeSeriesCallouts)
        {
            bool forceVisualUpdates = false;
            // The content invalidation flag is consumed by the first series prepared in a frame.
            // Later series in the same frame do not see it.
            if (this._mustInvalidateContent)
            {
                this._mustInvalidateContent = false;
                forceVisualUpdates = true;
            }

            // The formatter is lent to the series only while its points of interest are gathered,
            // and it is cleared at the end.
            series.CalloutBindingFormatter = this.BindingFormatter;
            if(!series.ShouldHideAutoCallouts && series.GetVisiblePointsOfInterest(_points, this.UseValueForAutoCalloutLabels, this.UseInterpolatedValueForAutoCalloutLabels, this.AutoCalloutLabelPrecision, false))
            {
                List<SeriesPointOfInterest> points = this._points;
                for (int i = 0; i < _points.Count; i++)
                {
                    SeriesPointOfInterest p = points[i];
                    object originalItem = p.DataContext != null ? p.DataContext.Item : null;
                    object o = p.DataContext.Item != null ? p.DataContext.Item : p.DataContext;
                    Brush brush = (Brush)p.ItemBrush;
                    Series s = series;
                    // The key is built from the item and the series, so the wrapper equality used
                    // by _currentCalloutsMap matches the same point across frames.
                    CalloutKey key = new CalloutKey(o, s);
                    CalloutAnnotationWrapper c = new CalloutAnnotationWrapper();
                    CalloutAnnotation a = new CalloutAnnotation();
                    c.Callout = a;
                    a.Key = key;
                    bool hasVisualUpdate = false;

                    if (this._currentCalloutsMap.ContainsKey(c))
                    {
                        c = this._currentCalloutsMap[c].Value;
                        a = c.Callout;
                        hasVisualUpdate = forceVisualUpdates;
                    }
                    else
                    {
                        hasVisualUpdate = true;
                    }

                    object aXV = a.CachedXValue;
                    object aYV = a.CachedYValue;

                    // Values are written only when their numeric forms differ. Skipping the write
                    // when both are NaN avoids a PropertyChanged event, and with it a reposition
                    // request, on every frame.
                    if (this.ConvertToDouble(aXV) != this.ConvertToDouble(p.XValue))
                    {
                        if (!double.IsNaN(this.ConvertToDouble(aXV)) || !double.IsNaN(this.ConvertToDouble(p.XValue)))
                            a.XValue = p.XValue;
                    }

                    if (this.ConvertToDouble(aYV) != this.ConvertToDouble(p.YValue))
                    {
                        if (!double.IsNaN(this.ConvertToDouble(aYV)) || !double.IsNaN(this.ConvertToDouble(p.YValue)))
                            a.YValue = p.YValue;
                    }

                    a.ItemColor = brush;

                    a.Series = series;

                    bool labelUpdated = false;
                    // The unformatted label is compared by reference, so a new string with equal
                    // text still counts as updated.
                    if (p.Label != a.UnformattedText)
                    {
                        a.UnformattedText = p.Label;
                        labelUpdated = true;
                    }


                    if (hasVisualUpdate || labelUpdated)
                    {
                        if (this.CalloutLabelUpdating != null)
                        {
                            var args = new CalloutLabelUpdatingEventArgs { XValue = a.CachedXValue, 
                                YValue = a.CachedYValue, 
                                Item = originalItem, Series = series, SeriesName = series.Name };

                            this.CalloutLabelUpdating(this, args);
                            if (args.Label != null && !object.Equals(args.Label, c.Callout.CachedText))
                            {
                                object format = args.Label;
                                if (this.BindingFormatter != null)
                                    c.Callout.Text = this.BindingFormatter.Format(format);
                                else
                                    c.Callout.Text = format != null ? format.ToString() : "";
                            }
                        }
                        else if (p.Label != null)
                        {
                            a.Text = p.Label;
                        }
                    }

                    if (a.CachedText != null)
                    {
                        if (hasVisualUpdate || labelUpdated)
                        {
                            if (this.CalloutContentUpdating != null)
                            {
                                var args = new CalloutContentUpdatingEventArgs { 
                                    XValue = a.CachedXValue, YValue = a.CachedYValue, Item = originalItem, 
                                    Content = o };

                                this.CalloutContentUpdating(this, args);


                                if (args.Content != null && args.Content != c.Callout.CachedContent)
                                    c.Callout.Content = args.Content;
                            }
                            else if (o != null && o != c.Callout.CachedContent)
                                c.Callout.Content = o;
                        }

                        if (hasVisualUpdate)
                        {
                            this.UpdateCalloutVisuals(c);
                        }

                        // Series callouts get their collision label and size on first use, the
                        // same way as user callouts.
                        if (c.Label == null)
                        {
                            LabelCollisionInfo label = new LabelCollisionInfo();
                            c.Label = label;
                            var size = this.CalloutView.GetSizeForContent(this.ResolveContent(c), c.Callout.BackgroundPadding);

                            label.LabelHalfHeight = size.Height / 2;
                            label.LabelHalfWidth = size.Width / 2;
                        }

                        QuadTreeBoundingBox target = this.GetTargetBox(c);
                        if (target != null)
                        {
                            if (!(target.CenterX < this.Viewport.Left) && !(target.CenterX > this.Viewport.Right) && !(target.CenterY < this.Viewport.Top) && !(target.CenterY > this.Viewport.Bottom))
                            {
                                // The screen target is cached so the dedicated-lanes check in
                                // PrepareFrame can measure spacing without recomputing it.
                                c.TempTargetX = target.CenterX;
                                c.TempTargetY = target.CenterY;

                                // An extra exclusion geometry from the point of interest keeps
                                // labels off that area as well as off the point.
                                if (p.TargetExclusion != null)
                                    c.Label.ExtraTargetGeometry = p.TargetExclusion;

                                activeSeriesCallouts.Add(c);
                            }
                        }
                    }
                }
            }
            series.CalloutBindingFormatter = null;
        }
        #endregion //Private
        #endregion //Methods

        #region Properties

        #region Public

        #region IsAutoCalloutBehaviorEnabled
        
        #region IsAutoCalloutBehaviorEnabled Property

        /// <summary>
        /// Identifies the <see cref="IsAutoCalloutBehaviorEnabled"/> dependency property.
        /// </summary>
        /// <seealso cref="IsAutoCalloutBehaviorEnabled"/>
        public static readonly DependencyProperty IsAutoCalloutBehaviorEnabledProperty = DependencyProperty.Register("IsAutoCalloutBehaviorEnabled", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)false, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(IsAutoCalloutBehaviorEnabledPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // IsAutoCalloutBehaviorEnabled Property

        /// <summary>
        /// The name of the auto callout behavior property.
        /// </summary>
        internal const string IsAutoCalloutBehaviorEnabledPropertyName = "IsAutoCalloutBehaviorEnabled";

        /// <summary>
        /// Returns or sets a value that indicates whether the callout will automatically display a callout with
        /// relevant data about source such as Min/Max values of a series.
        /// </summary>
        /// <seealso cref="IsAutoCalloutBehaviorEnabledProperty"/>
        [WidgetDefaultBoolean(false)]
        public bool IsAutoCalloutBehaviorEnabled
        {
            get { return (bool)GetValue(IsAutoCalloutBehaviorEnabledProperty); }
            set { SetValue(IsAutoCalloutBehaviorEnabledProperty, value); }
        }
        #endregion


        #region UseInterpolatedValueForAutoCalloutLabels
        
        #region UseInterpolatedValueForAutoCalloutLabels Property

        /// <summary>
        /// Identifies the <see cref="UseInterpolatedValueForAutoCalloutLabels"/> dependency property.
        /// </summary>
        /// <seealso cref="UseInterpolatedValueForAutoCalloutLabels"/>
        public static readonly DependencyProperty UseInterpolatedValueForAutoCalloutLabelsProperty = DependencyProperty.Register("UseInterpolatedValueForAutoCalloutLabels", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)false, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(UseInterpolatedValueForAutoCalloutLabelsPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // UseInterpolatedValueForAutoCalloutLabels Property

        /// <summary>
        /// The name of the interpolated value labels property.
        /// </summary>
        internal const string UseInterpolatedValueForAutoCalloutLabelsPropertyName = "UseInterpolatedValueForAutoCalloutLabels";

        /// <summary>
        /// Returns or sets whether interpolated values of auto-generated labels are used.
        /// </summary>
        /// <seealso cref="UseInterpolatedValueForAutoCalloutLabelsProperty"/>
        [WidgetDefaultBoolean(false)]
        public bool UseInterpolatedValueForAutoCalloutLabels
        {
            get { return (bool)GetValue(UseInterpolatedValueForAutoCalloutLabelsProperty); }
            set { SetValue(UseInterpolatedValueForAutoCalloutLabelsProperty, value); }
        }
        #endregion

        #region UseSeriesColorForOutline
        
        #region UseSeriesColorForOutline Property

        /// <summary>
        /// Identifies the <see cref="UseSeriesColorForOutline"/> dependency property.
        /// </summary>
        /// <seealso cref="UseSeriesColorForOutline"/>
        public static readonly DependencyProperty UseSeriesColorForOutlineProperty = DependencyProperty.Register("UseSeriesColorForOutline", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)false, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(UseSeriesColorForOutlinePropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // UseSeriesColorForOutline Property

        /// <summary>
        /// The name of the series color outline property.
        /// </summary>
        internal const string UseSeriesColorForOutlinePropertyName = "UseSeriesColorForOutline";

        /// <summary>
        /// Returns or sets a value that indicates if the outline color for the callout box should default to the brush used for the target series.
        /// </summary>
        /// <seealso cref="UseSeriesColorForOutlineProperty"/>
        [WidgetDefaultBoolean(false)]
        public bool UseSeriesColorForOutline
        {
            get { return (bool)GetValue(UseSeriesColorForOutlineProperty); }
            set { SetValue(UseSeriesColorForOutlineProperty, value); }
        }
        #endregion

        /// <summary>
        /// Determines if the callout belongs to the given series.
        /// </summary>
        /// <param name="series">The object to check for.</param>
        /// <returns><c>True</c> if the callout displays callouts for the series, <c>false</c> otherwise.</returns>
        internal override bool Targets(Series series)
        {
            // With no target series, the layer targets every series.
            if (this.TargetSeries == null)
                return true;
            else if (this.TargetSeries == series)
                return true;

            return false;
        }

        #region UseAutoContrastingLabelColors
        
        #region UseAutoContrastingLabelColors Property

        /// <summary>
        /// Identifies the <see cref="UseAutoContrastingLabelColors"/> dependency property.
        /// </summary>
        /// <seealso cref="UseAutoContrastingLabelColors"/>
        public static readonly DependencyProperty UseAutoContrastingLabelColorsProperty = DependencyProperty.Register("UseAutoContrastingLabelColors", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)false, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(UseAutoContrastingLabelColorsPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // UseAutoContrastingLabelColors Property

        /// <summary>
        /// The name of the auto contrasting label colors property.
        /// </summary>
        internal const string UseAutoContrastingLabelColorsPropertyName = "UseAutoContrastingLabelColors";

        /// <summary>
        /// Returns or sets whether the label color should be chosen to contrast with the dominant color behind the label.
        /// </summary>
        /// <seealso cref="UseAutoContrastingLabelColorsProperty"/>
        [WidgetDefaultBoolean(false)]
        public bool UseAutoContrastingLabelColors
        {
            get { return (bool)GetValue(UseAutoContrastingLabelColorsProperty); }
            set { SetValue(UseAutoContrastingLabelColorsProperty, value); }
        }
        #endregion

        #region UseItemColorForFill
        
        #region UseItemColorForFill Property

        /// <summary>
        /// Identifies the <see cref="UseItemColorForFill"/> dependency property.
        /// </summary>
        /// <seealso cref="UseItemColorForFill"/>
        public static readonly DependencyProperty UseItemColorForFillProperty = DependencyProperty.Register("UseItemColorForFill", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)false, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(UseItemColorForFillPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // UseItemColorForFill Property

        /// <summary>
        /// The name of the item color fill property.
        /// </summary>
        internal const string UseItemColorForFillPropertyName = "UseItemColorForFill";

        /// <summary>
        /// Returns or sets a value that indicates if the background color for the callout box should default to the brush used for the marker.
        /// </summary>
        /// <remarks>Hollow brushes will not be used as fills, they are exluded.</remarks>
        /// <seealso cref="UseItemColorForFillProperty"/>
        [WidgetDefaultBoolean(false)]
        public bool UseItemColorForFill
        {
            get { return (bool)GetValue(UseItemColorForFillProperty); }
            set { SetValue(UseItemColorForFillProperty, value); }
        }
        #endregion

        #region UseItemColorForOutline
        
        #region UseItemColorForOutline Property

        /// <summary>
        /// Identifies the <see cref="UseItemColorForOutline"/> dependency property.
        /// </summary>
        /// <seealso cref="UseItemColorForOutline"/>
        public static readonly DependencyProperty UseItemColorForOutlineProperty = DependencyProperty.Register("UseItemColorForOutline", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)false, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(UseItemColorForOutlinePropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // UseItemColorForOutline Property

        /// <summary>
        /// The name of the item color outline property.
        /// </summary>
        internal const string UseItemColorForOutlinePropertyName = "UseItemColorForOutline";

        /// <summary>
        /// Returns or sets a value that indicates if the outline color for the callout box should default to the brush used for the marker.
        /// </summary>
        /// <seealso cref="UseItemColorForOutlineProperty"/>
        [WidgetDefaultBoolean(false)]
        public bool UseItemColorForOutline
        {
            get { return (bool)GetValue(UseItemColorForOutlineProperty); }
            set { SetValue(UseItemColorForOutlineProperty, value); }
        }
        #endregion

        #region UseValueForAutoCalloutLabels
        
        #region UseValueForAutoCalloutLabels Property

        /// <summary>
        /// Identifies the <see cref="UseValueForAutoCalloutLabels"/> dependency property.
        /// </summary>
        /// <seealso cref="UseValueForAutoCalloutLabels"/>
        public static readonly DependencyProperty UseValueForAutoCalloutLabelsProperty = DependencyProperty.Register("UseValueForAutoCalloutLabels", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)true, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(UseValueForAutoCalloutLabelsPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // UseValueForAutoCalloutLabels Property

        /// <summary>
        /// The name of the value labels property.
        /// </summary>
        internal const string UseValueForAutoCalloutLabelsPropertyName = "UseValueForAutoCalloutLabels";

        /// <summary>
        /// Returns or sets whether the "interpolated" flag is removed from auto generated labels.
        /// </summary>
        /// <seealso cref="UseValueForAutoCalloutLabelsProperty"/>
        [WidgetDefaultBoolean(true)]
        public bool UseValueForAutoCalloutLabels
        {
            get { return (bool)GetValue(UseValueForAutoCalloutLabelsProperty); }
            set { SetValue(UseValueForAutoCalloutLabelsProperty, value); }
        }
        #endregion

        #region HighlightedValueLabelMode
        
        #region HighlightedValueLabelMode Property

        /// <summary>
        /// Identifies the <see cref="HighlightedValueLabelMode"/> dependency property.
        /// </summary>
        /// <seealso cref="HighlightedValueLabelMode"/>
        public static readonly DependencyProperty HighlightedValueLabelModeProperty = DependencyProperty.Register("HighlightedValueLabelMode", typeof(HighlightedValueLabelMode), typeof(CalloutLayer), new PropertyMetadata(HighlightedValueLabelMode.Auto, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(HighlightedValueLabelModePropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // HighlightedValueLabelMode Property

        /// <summary>
        /// The name of the highlighted value label mode property.
        /// </summary>
        internal const string HighlightedValueLabelModePropertyName = "HighlightedValueLabelMode";

        /// <summary>
        /// Returns or sets whether and how data items with the highligightedDataColor will be displayed in the callout. 
        /// </summary>
        /// <seealso cref="HighlightedValueLabelModeProperty"/>
        [WidgetDefaultString("auto")]
        public HighlightedValueLabelMode HighlightedValueLabelMode
        {
            get { return (HighlightedValueLabelMode)GetValue(HighlightedValueLabelModeProperty); }
            set { SetValue(HighlightedValueLabelModeProperty, value); }
        }
        #endregion

        #region AutoCalloutVisibilityMode
        
        #region AutoCalloutVisibilityMode Property

        /// <summary>
        /// Identifies the <see cref="AutoCalloutVisibilityMode"/> dependency property.
        /// </summary>
        /// <seealso cref="AutoCalloutVisibilityMode"/>
        public static readonly DependencyProperty CalloutVisibilityModeProperty = DependencyProperty.Register("AutoCalloutVisibilityMode", typeof(AutoCalloutVisibilityMode), typeof(CalloutLayer), new PropertyMetadata(AutoCalloutVisibilityMode.Auto, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(AutoCalloutVisibilityModePropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutVisibilityMode Property

        /// <summary>
        /// The name of the auto callout visibility mode property.
        /// </summary>
        internal const string AutoCalloutVisibilityModePropertyName = "AutoCalloutVisibilityMode";

        /// <summary>
        /// Returns or sets an enumeration value that indictes how series callouts are displayed depending on data sparsity.
        /// </summary>
        /// <seealso cref="CalloutVisibilityModeProperty"/>
        [WidgetDefaultString("auto")]
        public AutoCalloutVisibilityMode AutoCalloutVisibilityMode
        {
            get { return (AutoCalloutVisibilityMode)GetValue(CalloutVisibilityModeProperty); }
            set { SetValue(CalloutVisibilityModeProperty, value); }
        }

        internal AutoCalloutVisibilityMode ActualAutoCalloutVisibilityMode
        {
            get { return _actualAutoCalloutVisibilityMode; }

            private set
            {
                _actualAutoCalloutVisibilityMode = value;
            }
        }

        #endregion // AutoCalloutVisibilityMode

        

        #region CalloutCornerRadius
        
        #region CalloutCornerRadius Property

        /// <summary>
        /// Identifies the <see cref="CalloutCornerRadius"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutCornerRadius"/>
        public static readonly DependencyProperty CalloutCornerRadiusProperty = DependencyProperty.Register("CalloutCornerRadius", typeof(double), typeof(CalloutLayer), new PropertyMetadata((double)double.NaN, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutCornerRadiusPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutCornerRadius Property

        /// <summary>
        /// The name of the callout corner radius property.
        /// </summary>
        internal const string CalloutCornerRadiusPropertyName = "CalloutCornerRadius";

        /// <summary>
        /// Returns or sets the corner radius used rendering callouts.
        /// </summary>
        /// <seealso cref="CalloutCornerRadiusProperty"/>
        public double CalloutCornerRadius
        {
            get { return (double)GetValue(CalloutCornerRadiusProperty); }
            set { SetValue(CalloutCornerRadiusProperty, value); }
        }
        #endregion

        #region IsCustomCalloutStyleEnabled
        
        #region IsCustomCalloutStyleEnabled Property

        /// <summary>
        /// Identifies the <see cref="IsCustomCalloutStyleEnabled"/> dependency property.
        /// </summary>
        /// <seealso cref="IsCustomCalloutStyleEnabled"/>
        public static readonly DependencyProperty IsCustomCalloutStyleEnabledProperty = DependencyProperty.Register("IsCustomCalloutStyleEnabled", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)false, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(IsCustomCalloutStyleEnabledPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // IsCustomCalloutStyleEnabled Property

        /// <summary>
        /// The name of the custom callout style property.
        /// </summary>
        internal const string IsCustomCalloutStyleEnabledPropertyName = "IsCustomCalloutStyleEnabled";

        /// <summary>
        /// <para class="body">
        /// By default, callouts are styled using the Foreground, Background, CornerRadius, 
        /// etc. properties on the CalloutLayer or on the series the callout is coming from.
        /// </para>
        /// 
        /// Returns or sets whether styles from the callout layer should be applied to all
        /// callouts, or whether the CalloutStyleUpdating event should be raised to allow setting
        /// per callout styles on a case by case basis.        
        /// </summary>
        /// <seealso cref="IsCustomCalloutStyleEnabledProperty"/>
        [WidgetDefaultBoolean(false)]
        public bool IsCustomCalloutStyleEnabled
        {
            get { return (bool)GetValue(IsCustomCalloutStyleEnabledProperty); }
            set { SetValue(IsCustomCalloutStyleEnabledProperty, value); }
        }
        #endregion

        #region IsCustomCalloutRenderStyleEnabled
        
        #region IsCustomCalloutRenderStyleEnabled Property

        /// <summary>
        /// Identifies the <see cref="IsCustomCalloutRenderStyleEnabled"/> dependency property.
        /// </summary>
        /// <seealso cref="IsCustomCalloutRenderStyleEnabled"/>
        public static readonly DependencyProperty IsCustomCalloutRenderStyleEnabledProperty = DependencyProperty.Register("IsCustomCalloutRenderStyleEnabled", typeof(bool), typeof(CalloutLayer), new PropertyMetadata((bool)false, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(IsCustomCalloutRenderStyleEnabledPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // IsCustomCalloutRenderStyleEnabled Property

        /// <summary>
        /// The name of the custom callout render style property.
        /// </summary>
        internal const string IsCustomCalloutRenderStyleEnabledPropertyName = "IsCustomCalloutRenderStyleEnabled";

        /// <summary>
        /// <para class="body">
        /// By default, callouts are rendered using the Foreground, Background, CornerRadius, 
        /// etc. properties on the CalloutLayer or on the series the callout is coming from.
        /// </para>
        /// 
        /// Returns or sets whether styles from the callout layer should be applied to all
        /// callouts, or whether the CalloutRenderStyleUpdating event should be raised to allow setting
        /// per callout styles on a case by case basis.        
        /// </summary>
        /// <seealso cref="IsCustomCalloutRenderStyleEnabledProperty"/>
        [WidgetDefaultBoolean(false)]
        public bool IsCustomCalloutRenderStyleEnabled
        {
            get { return (bool)GetValue(IsCustomCalloutRenderStyleEnabledProperty); }
            set { SetValue(IsCustomCalloutRenderStyleEnabledProperty, value); }
        }
        #endregion
    
        
        #region AutoCalloutLabelPrecision
        
        #region AutoCalloutLabelPrecision Property

        /// <summary>
        /// Identifies the <see cref="AutoCalloutLabelPrecision"/> dependency property.
        /// </summary>
        /// <seealso cref="AutoCalloutLabelPrecision"/>
        public static readonly DependencyProperty AutoCalloutLabelPrecisionProperty = DependencyProperty.Register("AutoCalloutLabelPrecision", typeof(int), typeof(CalloutLayer), new PropertyMetadata((int)5, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(AutoCalloutLabelPrecisionPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // AutoCalloutLabelPrecision Property

        /// <summary>
        /// The name of the auto callout label precision property.
        /// </summary>
        internal const string AutoCalloutLabelPrecisionPropertyName = "AutoCalloutLabelPrecision";

        /// <summary>
        /// Returns or sets the precision used for the values of auto-generated labels.
        /// </summary>
        /// <seealso cref="AutoCalloutLabelPrecisionProperty"/>
        [WidgetDefaultNumber(5d)]
        public int AutoCalloutLabelPrecision
        {
            get { return (int)GetValue(AutoCalloutLabelPrecisionProperty); }
            set { SetValue(AutoCalloutLabelPrecisionProperty, value); }
        }
        #endregion

        #region CalloutTextColor
        
        #region CalloutTextColor Property

        /// <summary>
        /// Identifies the <see cref="CalloutTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutTextColor"/>
        public static readonly DependencyProperty CalloutTextColorProperty = DependencyProperty.Register("CalloutTextColor", typeof(Brush), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutTextColorPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutTextColor Property

        /// <summary>
        /// The name of the callout text color property.
        /// </summary>
        internal const string CalloutTextColorPropertyName = "CalloutTextColor";

        /// <summary>
        /// Returns or sets the brush used to draw the text inside the callout when no other callout foreground is specified.
        /// </summary>
        /// <seealso cref="CalloutTextColorProperty"/>
        public Brush CalloutTextColor
        {
            get { return (Brush)GetValue(CalloutTextColorProperty); }
            set { SetValue(CalloutTextColorProperty, value); }
        }
        #endregion

        #region CalloutLightTextColor
        
        #region CalloutLightTextColor Property

        /// <summary>
        /// Identifies the <see cref="CalloutLightTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutLightTextColor"/>
        public static readonly DependencyProperty CalloutLightTextColorProperty = DependencyProperty.Register("CalloutLightTextColor", typeof(Brush), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutLightTextColorPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutLightTextColor Property

        /// <summary>
        /// The name of the callout light text color property.
        /// </summary>
        internal const string CalloutLightTextColorPropertyName = "CalloutLightTextColor";

        /// <summary>
        /// Returns or sets the brush used to draw the text inside the callout when the image behind the text is dark and <see cref="UseAutoContrastingLabelColors"/> is <b>true</b>.
        /// </summary>
        /// <seealso cref="CalloutLightTextColorProperty"/>
        public Brush CalloutLightTextColor
        {
            get { return (Brush)GetValue(CalloutLightTextColorProperty); }
            set { SetValue(CalloutLightTextColorProperty, value); }
        }
        #endregion

        #region CalloutDarkTextColor
        
        #region CalloutDarkTextColor Property

        /// <summary>
        /// Identifies the <see cref="CalloutDarkTextColor"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutDarkTextColor"/>
        public static readonly DependencyProperty CalloutDarkTextColorProperty = DependencyProperty.Register("CalloutDarkTextColor", typeof(Brush), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutDarkTextColorPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutDarkTextColor Property

        /// <summary>
        /// The name of the callout dark text color property.
        /// </summary>
        internal const string CalloutDarkTextColorPropertyName = "CalloutDarkTextColor";

        /// <summary>
        /// Returns or sets the brush used to draw the text inside the callout when the image behind the text is light and <see cref="UseAutoContrastingLabelColors"/> is <b>true</b>.
        /// </summary>
        /// <seealso cref="CalloutDarkTextColorProperty"/>
        public Brush CalloutDarkTextColor
        {
            get { return (Brush)GetValue(CalloutDarkTextColorProperty); }
            set { SetValue(CalloutDarkTextColorProperty, value); }
        }
        #endregion

        #region CalloutBackground
        
        #region CalloutBackground Property

        /// <summary>
        /// Identifies the <see cref="CalloutBackground"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutBackground"/>
        public static readonly DependencyProperty CalloutBackgroundProperty = DependencyProperty.Register("CalloutBackground", typeof(Brush), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutBackgroundPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutBackground Property

        /// <summary>
        /// The name of the callout background property.
        /// </summary>
        internal const string CalloutBackgroundPropertyName = "CalloutBackground";

        /// <summary>
        /// Returns or sets the brush used to draw the background of the callout when no other callout background is specified.
        /// </summary>
        /// <seealso cref="CalloutBackgroundProperty"/>
        public Brush CalloutBackground
        {
            get { return (Brush)GetValue(CalloutBackgroundProperty); }
            set { SetValue(CalloutBackgroundProperty, value); }
        }
        #endregion

        #region CalloutInterpolatedValuePrecision
        
        #region CalloutInterpolatedValuePrecision Property

        /// <summary>
        /// Identifies the <see cref="CalloutInterpolatedValuePrecision"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutInterpolatedValuePrecision"/>
        public static readonly DependencyProperty CalloutInterpolatedValuePrecisionProperty = DependencyProperty.Register("CalloutInterpolatedValuePrecision", typeof(int), typeof(CalloutLayer), new PropertyMetadata((int)-1, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutInterpolatedValuePrecisionPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutInterpolatedValuePrecision Property     

        /// <summary>
        /// The name of the callout interpolated value precision property.
        /// </summary>
        internal const string CalloutInterpolatedValuePrecisionPropertyName = "CalloutInterpolatedValuePrecision";
   
        /// <summary>
        /// Returns or sets the number of decimal digits to show on interpolated values of auto-generated labels.
        /// </summary>
        /// <seealso cref="CalloutInterpolatedValuePrecisionProperty"/>
        public int CalloutInterpolatedValuePrecision
        {
            get { return (int)GetValue(CalloutInterpolatedValuePrecisionProperty); }
            set { SetValue(CalloutInterpolatedValuePrecisionProperty, value); }
        }
        #endregion

        #region CalloutOutline
        
        #region CalloutOutline Property

        /// <summary>
        /// Identifies the <see cref="CalloutOutline"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutOutline"/>
        public static readonly DependencyProperty CalloutOutlineProperty = DependencyProperty.Register("CalloutOutline", typeof(Brush), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutOutlinePropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutOutline Property

        /// <summary>
        /// The name of the callout outline property.
        /// </summary>
        internal const string CalloutOutlinePropertyName = "CalloutOutline";

        /// <summary>
        /// Returns or sets the brush used to draw the outline for the callout when no other callout outline is specified.
        /// </summary>
        /// <seealso cref="CalloutOutlineProperty"/>
        public Brush CalloutOutline
        {
            get { return (Brush)GetValue(CalloutOutlineProperty); }
            set { SetValue(CalloutOutlineProperty, value); }
        }
        #endregion

        #region CalloutLeaderBrush
        
        #region CalloutLeaderBrush Property

        /// <summary>
        /// Identifies the <see cref="CalloutLeaderBrush"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutLeaderBrush"/>
        public static readonly DependencyProperty CalloutLeaderBrushProperty = DependencyProperty.Register("CalloutLeaderBrush", typeof(Brush), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutLeaderBrushPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutLeaderBrush Property

        /// <summary>
        /// The name of the callout leader brush property.
        /// </summary>
        internal const string CalloutLeaderBrushPropertyName = "CalloutLeaderBrush";

        /// <summary>
        /// Returns or sets the brush used to draw the leader lines that indicate how a callout relates to its item in the series.
        /// </summary>
        /// <seealso cref="CalloutLeaderBrushProperty"/>
        public Brush CalloutLeaderBrush
        {
            get { return (Brush)GetValue(CalloutLeaderBrushProperty); }
            set { SetValue(CalloutLeaderBrushProperty, value); }
        }
        #endregion  

        #region CalloutPadding
        
        #region CalloutPadding Property

        /// <summary>
        /// Identifies the <see cref="CalloutPadding"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutPadding"/>
        public static readonly DependencyProperty CalloutPaddingProperty = DependencyProperty.Register("CalloutPadding", typeof(Thickness), typeof(CalloutLayer), new PropertyMetadata((Thickness)new Thickness(double.NaN, double.NaN, double.NaN, double.NaN), (sender, e) =>
        {
            (sender as CalloutLayer).RaisePropertyChanged(CalloutPaddingPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutPadding Property

        /// <summary>
        /// The name of the callout padding property.
        /// </summary>
        internal const string CalloutPaddingPropertyName = "CalloutPadding";

        /// <summary>
        /// Returns or sets a thickness structure used to indicate the padding for rendered callouts.
        /// </summary>
        /// <seealso cref="CalloutPaddingProperty"/>
        public Thickness CalloutPadding
        {
            get { return (Thickness)GetValue(CalloutPaddingProperty); }
            set { SetValue(CalloutPaddingProperty, value); }
        }
        #endregion

        #region CalloutCollisionMode
        
        #region CalloutCollisionMode Property

        /// <summary>
        /// Identifies the <see cref="CalloutCollisionMode"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutCollisionMode"/>
        public static readonly DependencyProperty CalloutCollisionModeProperty = DependencyProperty.Register("CalloutCollisionMode", typeof(CalloutCollisionMode), typeof(CalloutLayer), new PropertyMetadata(CalloutCollisionMode.Novel, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutCollisionModePropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutCollisionMode Property

        /// <summary>
        /// The name of the callout collision mode property.
        /// </summary>
        internal const string CalloutCollisionModePropertyName = "CalloutCollisionMode";

        /// <summary>
        /// Returns or sets a value that indicates the underlying algorithims used to adjust collisions.
        /// </summary>
        /// <seealso cref="CalloutCollisionModeProperty"/>
        public CalloutCollisionMode CalloutCollisionMode
        {
            get { return (CalloutCollisionMode)GetValue(CalloutCollisionModeProperty); }
            set { SetValue(CalloutCollisionModeProperty, value); }
        }
        #endregion

        #region CalloutPositionPadding
        
        #region CalloutPositionPadding Property

        /// <summary>
        /// Identifies the <see cref="CalloutPositionPadding"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutPositionPadding"/>
        public static readonly DependencyProperty CalloutPositionPaddingProperty = DependencyProperty.Register("CalloutPositionPadding", typeof(double), typeof(CalloutLayer), new PropertyMetadata((double)10.0, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutPositionPaddingPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutPositionPadding Property

        /// <summary>
        /// The name of the callout position padding property.
        /// </summary>
        internal const string CalloutPositionPaddingPropertyName = "CalloutPositionPadding";

        /// <summary>
        /// Returns or sets the padding used when calculating callout positions.
        /// </summary>
        /// <seealso cref="CalloutPositionPaddingProperty"/>
        public double CalloutPositionPadding
        {
            get { return (double)GetValue(CalloutPositionPaddingProperty); }
            set { SetValue(CalloutPositionPaddingProperty, value); }
        }
        #endregion

        #region CalloutStrokeThickness
        
        #region CalloutStrokeThickness Property

        /// <summary>
        /// Identifies the <see cref="CalloutStrokeThickness"/> dependency property.
        /// </summary>
        /// <seealso cref="CalloutStrokeThickness"/>
        public static readonly DependencyProperty CalloutStrokeThicknessProperty = DependencyProperty.Register("CalloutStrokeThickness", typeof(double), typeof(CalloutLayer), new PropertyMetadata((double)double.NaN, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CalloutStrokeThicknessPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion // CalloutStrokeThickness Property

        /// <summary>
        /// The name of the callout stroke thickness property.
        /// </summary>
        internal const string CalloutStrokeThicknessPropertyName = "CalloutStrokeThickness";

        /// <summary>
        /// Returns or sets the stroke thickness used rendering callouts.
        /// </summary>
        /// <seealso cref="CalloutStrokeThicknessProperty"/>
        public double CalloutStrokeThickness
        {
            get { return (double)GetValue(CalloutStrokeThicknessProperty); }
            set { SetValue(CalloutStrokeThicknessProperty, value); }
        }
        #endregion

        #region AllowedPositionsPropertyName
        /// <summary>
        /// The name of the allowed positions property.
        /// </summary>
        protected const string AllowedPositionsPropertyName = "AllowedPositions";

        private CalloutPlacementPositionsCollection _allowedPositions;

        /// <summary>
        /// Returns or sets a value indicating the set of allowed placement positions for the callout.
        /// </summary>
        [WFSuppressWidgetMember]
        [JsonAPITreatAsCollection]
        public CalloutPlacementPositionsCollection AllowedPositions
        {
            get
            {
                return this._allowedPositions;
            }
            set
            {
                CalloutPlacementPositionsCollection oldValue = this.AllowedPositions;
                if (value != oldValue)
                {
                    this._allowedPositions = value;
                    this.RaisePropertyChanged(AllowedPositionsPropertyName, oldValue, this.AllowedPositions);
                }
            }
        }
        #endregion

        #region TargetSeriesNamePropertyName
        /// <summary>
        /// The name of the target series name property.
        /// </summary>
        internal const string TargetSeriesNamePropertyName = "TargetSeriesName";

        /// <summary>
        /// Returns or sets the name of the series the callouts are displayed for.
        /// </summary>
        public string TargetSeriesName
        {
            get { return (string)GetValue(TargetSeriesNameProperty); }
            set { SetValue(TargetSeriesNameProperty, value); }
        }

        /// <summary>
        /// Identifies the <see cref="TargetSeriesName"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty TargetSeriesNameProperty = DependencyProperty.Register("TargetSeriesName", typeof(string), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(TargetSeriesNamePropertyName, e.OldValue, e.NewValue);
        }));
        #endregion

        #region TargetSeriesPropertyName
        /// <summary>
        /// The name of the target series property.
        /// </summary>
        internal const string TargetSeriesPropertyName = "TargetSeries";

        /// <summary>
        /// Returns or sets the series the callouts are displayed for.
        /// </summary>
        [WFSuppressWidgetMember]
        [JsonAPITreatAsRef]
        public Series TargetSeries
        {
            get { return (Series)GetValue(TargetSeriesProperty); }
            set { SetValue(TargetSeriesProperty, value); }
        }

        /// <summary>
        /// Identifies the <see cref="TargetSeries"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty TargetSeriesProperty = DependencyProperty.Register("TargetSeries", typeof(Series), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(TargetSeriesPropertyName, e.OldValue, e.NewValue);
        }));
        #endregion

        #region CollisionChannel

        /// <summary>
        /// The name of the collision channel property.
        /// </summary>
        internal const string CollisionChannelPropertyName = "CollisionChannel";

        /// <summary>
        /// Identifies the <see cref="CollisionChannel"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty CollisionChannelProperty = DependencyProperty.Register("CollisionChannel", typeof(string), typeof(CalloutLayer), new PropertyMetadata(null, (sender, e) =>
        {
            ((CalloutLayer)sender).RaisePropertyChanged(CollisionChannelPropertyName, e.OldValue, e.NewValue);
        }));

        /// <summary>
        /// Gets or sets the channel that collisions for this instance are measured against.
        /// </summary>
        /// <value>The collision channel.</value>
        public string CollisionChannel
        {
            get { return (string)GetValue(CollisionChannelProperty); }
            set { SetValue(CollisionChannelProperty, value); }
        }

        #endregion //CollisionChannel

        #endregion //Public

        #region Protected

        #region AnnotationLayerType
        #region CalloutView

        /// <summary>
        /// Returns or sets the callout layer view instance.
        /// </summary>
        [TSSuppressSynthesizedInitializer]
        protected CalloutLayerView CalloutView { get; set; }

        #endregion // CalloutView
        #endregion

        #region FontInfo
        internal FontInfo FontInfo
        {
            get
            {
                // The font info is built on first use from the current font properties and is not
                // rebuilt afterwards.
                if (_fontInfo == null)
                {
                    _fontInfo = new FontInfo
                    {
                        FontFamily = FontFamily,
                        FontSize = FontSize,
                        FontStretch = FontStretch,
                        FontStyle = FontStyle,
                        FontWeight = FontWeight
                    };
                }
                return _fontInfo;
            }
        }

        #endregion //FontInfo
        #endregion //Protected

        #region Internal

        #region OnDependentSeriesRender override
        /// <summary>
        /// Called when the target series has been updated/rendered.
        /// </summary>
        /// <param name="series">The series.</param>
        /// <param name="animate">if set to <c>true</c> [animate].</param>
        protected override void OnDependentSeriesRender(Series series, bool animate)
        {
            // A render from a dependent series is skipped while the content is dirty, because a
            // full refresh is already pending.
            if (this.TargetSeries == null || TargetSeries == series)
            {
                if (!this.ContentInfo.IsDirty)
                {
                    this.RenderSeries(animate);
                }
            }
        }

        #endregion // OnDependentSeriesRender override



        #region PrepareFrame override
        /// <summary>
        /// Prepares the frame.
        /// </summary>
        /// <param name="frame">The frame.</param>
        /// <param name="view">The view.</param>
        protected override void PrepareFrame(Frame frame, SeriesView view)
        {
            base.PrepareFrame(frame, view);

            CalloutLayerFrame f = (CalloutLayerFrame)frame;
            f.Contents.Clear();
            f.Contexts.Clear();
            f.Callouts.Clear();
            f.CalloutBackgrounds.Clear();
            f.CalloutOutlines.Clear();
            f.CalloutLeaderBrushes.Clear();
            f.CalloutPaddingsLeft.Clear();
            f.CalloutPaddingsTop.Clear();
            f.CalloutPaddingsRight.Clear();
            f.CalloutPaddingsBottom.Clear();
            f.CalloutCornerRadius.Clear();
            f.CalloutStrokeThicknesses.Clear();
            f.CalloutTextColors.Clear();

            f.TargetXPositions.Clear();
            f.TargetYPositions.Clear();
            f.LabelXPositions.Clear();
            f.LabelYPositions.Clear();

            // User callouts are gathered before series callouts, so in PrepareCallouts they are
            // appended first for any new entries.
            List<CalloutAnnotationWrapper> activeUserCallouts = this.GetActiveUserCallouts();
            List<CalloutAnnotationWrapper> activeSeriesCallouts = new List<CalloutAnnotationWrapper>();

            // This stays true when auto callouts are off or a target series is valid, so dedicated
            // lanes then compare y spacing.
            var allTargetsVertical = true;

            if (this.IsAutoCalloutBehaviorEnabled)
            {
                
                if (IsSeriesValid(TargetSeries))
                {
                    this.PrepareSeries(TargetSeries, f, activeSeriesCallouts);
                }
                else
                {
                    foreach (Series series in this.SeriesViewer.Series)
                    {
                        if (IsSeriesValid(series))
                        {
                            if ((series.IsAnnotationLayer == false) && (series.IsVertical == false))
                            {
                                allTargetsVertical = false;
                            }
                            bool dealtWithHighlightedLayers = false;

                            // With Auto mode, only series that have layers go through their
                            // layers. The Prefer modes apply to every series. Auto and
                            // PreferLayerHighlighted then skip the series itself, while
                            // PreferSeriesHighlighted prepares both.
                            if (series.HasLayers && this.HighlightedValueLabelMode == HighlightedValueLabelMode.Auto || this.HighlightedValueLabelMode == HighlightedValueLabelMode.PreferSeriesHighlighted || this.HighlightedValueLabelMode == HighlightedValueLabelMode.PreferLayerHighlighted)
                            {
                                if (this.HighlightedValueLabelMode == HighlightedValueLabelMode.Auto || this.HighlightedValueLabelMode == HighlightedValueLabelMode.PreferLayerHighlighted)
                                {
                                    dealtWithHighlightedLayers = true;
                                }

                                series.ForLayers(delegate(Series s)
                                {
                                    PrepareSeries(s, f, activeSeriesCallouts);
                                    return true;
                                });
                            }

                            if (!dealtWithHighlightedLayers)
                            {
                                this.PrepareSeries(series, f, activeSeriesCallouts);
                            }
                        }
                    }
                }
            }

            // Dedicated lanes hide every series callout when the widest or tallest label exceeds
            // the smallest target gap from the first callout. For example, labels 40 px wide at
            // points 30 px apart leave no callouts.
            if (this.IsAutoCalloutBehaviorEnabled && this.ActualAutoCalloutVisibilityMode == AutoCalloutVisibilityMode.DedicatedLanes)
            {
                var firstX = 0.0;
                var firstY = 0.0;
                var minXSpacing = double.MaxValue;
                var minYSpacing = double.MaxValue;

                var maxXLabelSpace = double.MinValue; // in case the markers are many but the callout labels are small widgets
                var maxYLabelSpace = double.MinValue;
                
                if (activeSeriesCallouts.Count > 0)
                {
                    // Spacing is measured only against the first callout, not between neighbours.
                    if (activeSeriesCallouts[0].Label != null)
                    {
                        firstX = activeSeriesCallouts[0].TempTargetX;
                        firstY = activeSeriesCallouts[0].TempTargetY;
                    }

                    for (int i = 0; i < activeSeriesCallouts.Count; i++)
                    {
                        var c = activeSeriesCallouts[i];
                        if (c.Label != null)
                        {
                            var tx = c.TempTargetX;
                            var ty = c.TempTargetY;
                            if (tx != firstX)
                                minXSpacing = Math.Min(minXSpacing, Math.Abs(tx - firstX));
                            if (ty != firstY)
                                minYSpacing = Math.Min(minYSpacing, Math.Abs(ty - firstY));

                            maxXLabelSpace = Math.Max(c.Label.LabelHalfWidth + c.Label.LabelHalfWidth, maxXLabelSpace);
                            maxYLabelSpace = Math.Max(c.Label.LabelHalfHeight + c.Label.LabelHalfHeight, maxYLabelSpace);
                        }
                    }

                    // Vertical layouts compare label heights with y gaps, and all other layouts
                    // compare label widths with x gaps.
                    if (allTargetsVertical)
                    {
                        if (maxYLabelSpace > minYSpacing)
                            activeSeriesCallouts.Clear();
                    }
                    else
                    {
                        if (maxXLabelSpace > minXSpacing)
                            activeSeriesCallouts.Clear();
                    }
                }
            }

            this.PrepareCallouts(f, activeUserCallouts, activeSeriesCallouts);
        }

        /// <summary>
        /// Determines whether the given series is one the layer displays callouts for.
        /// </summary>
        /// <param name="series">The series to check.</param>
        /// <returns><c>True</c> if the series is valid for this layer, otherwise <c>false</c>.</returns>
        protected override bool IsSeriesValid(Series series)
        {
            if (!base.IsSeriesValid(series))
                return false;
            if (this.TargetSeriesName != null)
            {
                if (series.IsFragment)
                {
                    // A fragment is matched by its resolved fragment name instead of its own name.
                    var frag = series.ResolveFragmentName();
                    if (!this.TargetSeriesName.Equals(frag))
                        return false;
                }
                else
                {
                    if (!this.TargetSeriesName.Equals(series.Name))
                        return false;
                }
            }
            return true;
        } 
        #endregion // PrepareFrame override

        #region OnBeforeContentRefresh override
        /// <summary>
        /// Called before the content of the layer is refreshed.
        /// </summary>
        protected internal override void OnBeforeContentRefresh()
        {
            base.OnBeforeContentRefresh();

            // Nothing is refreshed unless the content is dirty or an animation is running.
            if (!this.ContentInfo.IsDirty && !this.AnimationActive())
            {
                return;
            }

            // Callouts are rebuilt from the columns at most once per dirtying, before the
            // annotations are read from the frame.
            if (this._calloutsDirty)
            {
                this._calloutsDirty = false;
                this.EnsureCallouts();
            }

            if (this.AnimationActive())
            {
                // During an animation, the transition frame is shown in place of the current
                // frame.
                this.UpdateAnnotations((CalloutLayerFrame)this.TransitionFrame, false);
                return;
            }

            this.UpdateAnnotations((CalloutLayerFrame)this.CurrentFrame, false);
        }
        #endregion // OnBeforeContentRefresh override

        #region UpdateAnnotations
        /// <summary>
        /// Updates the callout visuals from the given frame.
        /// </summary>
        /// <param name="frame">The frame to read the callout data from.</param>
        /// <param name="forceAxisUpdate">Whether an axis update is forced.</param>
        protected void UpdateAnnotations(CalloutLayerFrame frame, bool forceAxisUpdate)
        {
            var shownCallouts = new HashSet<CalloutAnnotationWrapper>();

            for (int i = 0; i < frame.Contents.Count; i++)
            {
                CalloutAnnotationWrapper callout = (CalloutAnnotationWrapper)frame.Callouts[i];
                // Entries with NaN targets are not shown. The cleanup below then returns their
                // visuals to the pool.
                if (double.IsNaN(frame.TargetXPositions[i]) || double.IsNaN(frame.TargetYPositions[i]))
                {
                    continue;
                }

                var calloutVisual = this.CalloutView.CalloutPool[callout];
                shownCallouts.Add(callout);

                // The visual is measured again only when its content changes.
                if (calloutVisual.Content != frame.Contents[i])
                {
                    calloutVisual.Content = frame.Contents[i];
                    calloutVisual.GetSize();
                }

                calloutVisual.CalloutStrokeThickness = frame.CalloutStrokeThicknesses[i];
                calloutVisual.CalloutBackground = frame.CalloutBackgrounds[i];
                calloutVisual.CalloutTextColor = frame.CalloutTextColors[i];
                // With zero stroke thickness, the outline becomes transparent whatever brush was
                // chosen.
                calloutVisual.CalloutOutline = calloutVisual.CalloutStrokeThickness > 0 ? frame.CalloutOutlines[i] : this.View.GetTransparentBrush();
                calloutVisual.CalloutLeaderBrush = frame.CalloutLeaderBrushes[i];
                calloutVisual.CalloutPadding = new Thickness(frame.CalloutPaddingsLeft[i], frame.CalloutPaddingsTop[i], frame.CalloutPaddingsRight[i], frame.CalloutPaddingsBottom[i]);
                calloutVisual.CalloutCornerRadius = frame.CalloutCornerRadius[i];

                // The visual's corner is the smaller of the label corner and the absolute target,
                // so a target to the left of or above the label extends the box to include the
                // leader.
                this.CalloutView.SetCalloutPosition(calloutVisual,
                    Math.Min(frame.LabelXPositions[i], frame.LabelXPositions[i] + frame.TargetXPositions[i]),
                    Math.Min(frame.LabelYPositions[i], frame.LabelYPositions[i] + frame.TargetYPositions[i]));
                this.CalloutView.UpdateContext(calloutVisual, callout, frame.Contexts[i]);
                calloutVisual.TargetPoint = new Point(frame.TargetXPositions[i], frame.TargetYPositions[i]);
            }

            var hiddenCallouts = new List<CalloutAnnotationWrapper>();
            // Visuals are collected first and removed afterwards, so ActiveKeys is not changed
            // while it is being enumerated.
            foreach (CalloutAnnotationWrapper callout in this.CalloutView.CalloutPool.ActiveKeys)
            {
                if (!shownCallouts.Contains(callout))
                {
                    hiddenCallouts.Add(callout);
                }
            }

            for (int i = 0; i < hiddenCallouts.Count; i++)
            {
                this.CalloutView.CalloutPool.Remove(hiddenCallouts[i]);
            }
        }
        #endregion // UpdateAnnotations

        #region RenderFrame override
        /// <summary>
        /// Renders the frame.
        /// </summary>
        /// <param name="frame">The frame to render.</param>
        /// <param name="view">The view to render into.</param>
        protected override void RenderFrame(Frame frame, SeriesView view)
        {
            base.RenderFrame(frame, view);

            if (this.AnimationActive())
            {
                this.UpdateAnnotations((CalloutLayerFrame)this.TransitionFrame, true);
                return;
            }

            this.UpdateAnnotations((CalloutLayerFrame)this.CurrentFrame, false);
        }
        #endregion // RenderFrame override

        #region WindowRectChangedOverride
        /// <summary>
        /// Called when the window rectangle (or its parent) has changed.
        /// </summary>
        /// <param name="oldWindowRect">The old window rectangle.</param>
        /// <param name="newWindowRect">The new window rectangle.</param>
        protected override void WindowRectChangedOverride(Rect oldWindowRect, Rect newWindowRect)
        {
            base.WindowRectChangedOverride(oldWindowRect, newWindowRect);

            // The window change is measured against the window used at the last prepare, not the
            // previous window. Its larger axis is then scaled to pixels. For example, a width
            // change of 0.01 on an 800 px viewport gives 8 px.
            var widthAmount = newWindowRect.Width - this._lastPrepareWindow.Width;
            var heightAmount = newWindowRect.Height - this._lastPrepareWindow.Height;
            var amount = 0.0;
            if (Math.Abs(widthAmount) > Math.Abs(heightAmount))
            {
                amount = widthAmount;
                this._zoomPixelChange = widthAmount * this.Viewport.Width;
            }
            else
            {
                amount = heightAmount;
                this._zoomPixelChange = heightAmount * this.Viewport.Height;
            }

            // A positive change means the window grew (zoomed out), and a negative one means it
            // shrank. Both need more than 5 px to count.
            if (amount > 0 && this._zoomPixelChange > 5)
            {
                this._zoomedOut = true;
            }

            if (amount < 0 && -this._zoomPixelChange > 5)
            {
                this._zoomedIn = true;
            }
        }
        #endregion WindowRectChangedOverride

        #region ViewportRectChangedOverride
        /// <summary>
        /// Called when the viewport rectangle has changed.
        /// </summary>
        /// <param name="oldViewportRect">The old viewport.</param>
        /// <param name="newViewportRect">The new viewport.</param>
        protected override void ViewportRectChangedOverride(Rect oldViewportRect, Rect newViewportRect)
        {
            base.ViewportRectChangedOverride(oldViewportRect, newViewportRect);

            if (!oldViewportRect.Equals(newViewportRect))
            {
                this._viewportChanged = true;
            }
        }
        #endregion ViewportRectChangedOverride

        #endregion //Internal
        #region RequiresPrepare override
        /// <summary>
        /// Determines whether a frame needs to be prepared before the current frame is rendered.
        /// </summary>
        /// <returns><b>True</b> if the next frame needs to be prepared, <b>false</b> otherwise.</returns>
        protected override bool RequiresPrepare()
        {
            // A prepare is required on every frame, because callout placement depends on the
            // current window and collision state.
            return true;
        }
        #endregion // RequiresPrepare override

        #region Private

        private Infragistics.Reveal.Controls.BindingFormatter BindingFormatter { get; set; }

        private AutoCalloutVisibilityMode ResolveCalloutVisibilityMode()
        {
            AutoCalloutVisibilityMode mode = this.AutoCalloutVisibilityMode;
            switch(mode)
            {
                // Auto currently resolves to Normal, and other modes pass through unchanged.
                case AutoCalloutVisibilityMode.Auto:
                    return AutoCalloutVisibilityMode.Normal;
            }
            return mode;
        }

        private Reveal.LabelCollisionPlacementPositions[] ToCachedAllowedPositions(CalloutPlacementPositionsCollection allowedPositions)
        {
            // A null or empty collection yields null, so the manager uses its own placements.
            if (allowedPositions == null || allowedPositions.Count == 0)
                return null;

            var items = new LabelCollisionPlacementPositions[allowedPositions.Count];
            for (var i = 0; i < allowedPositions.Count; i++)
                items[i] = allowedPositions[i];
            return items;
        }

        #region SeriesAnimating
        [Unowned]
        private void SeriesAnimating(Series s)
        {
            // Only animations of data series, not of annotation layers, trigger a re-render, and
            // only when auto callouts are on.
            if (s.IsAnnotationLayer)
                return;

            if (s == this.TargetSeries || this.TargetSeries == null)
            {
                if (this.IsAutoCalloutBehaviorEnabled)
                    this.RenderSeries(false);
            }
        }
        #endregion // SeriesAnimating

        #region DirtyCallouts
        private void DirtyCallouts()
        {
            // Only the first dirtying before a refresh requests a render. Later calls are absorbed
            // until OnBeforeContentRefresh clears the flag.
            if (!this._calloutsDirty)
            {
                this._calloutsDirty = true;
                this.RenderSeries(false);
            }
        }

        #endregion // DirtyCallouts

        #region ClearCallouts
        private void ClearCallouts()
        {
            this.CalloutView.CalloutPool.Clear();
            this._currentCallouts.Clear();
            this._currentCalloutsMap.Clear();
        }
        #endregion // ClearCallouts

        #region EnsureCallouts
        private void EnsureCallouts()
        {
            // Without the columns there are no user callouts to rebuild, so only the styling of
            // displayed callouts is refreshed.
            if (this.YColumn == null || this.LabelColumn == null)
            {
                var current = this._currentCallouts.First;
                while (current != null)
                {
                    this.UpdateCalloutVisuals(current.Value);
                    current = current.Next;
                }
                return;
            }

            var seriesMap = this.GetSeriesMap();
            for (int i = 0; i < this.YColumn.Count; i++)
            {
                CalloutAnnotationWrapper callout;
                // User callouts grow to match the column length but never shrink here. Removals go
                // through DataUpdatedOverride.
                if (this._userCallouts.Count <= i)
                {
                    callout = new CalloutAnnotationWrapper { Callout = new CalloutAnnotation() { Series = this.TargetSeries } };
                    this._userCallouts.Add(callout);
                }
                else
                {
                    callout = this._userCallouts[i];
                }
                this.UpdateCallout(i, seriesMap);
            }
        }
        #endregion // EnsureCallouts

        #region GetSeriesMap
        private Dictionary<string, Series> GetSeriesMap()
        {
            Dictionary<string, Series> seriesMap = new Dictionary<string, Series>();
            if (this.SeriesViewer != null)
            {
                for (int i = 0; i < this.SeriesViewer.Series.Count; i++)
                {
                    Series s = this.SeriesViewer.Series[i];
                    // Series without a name are left out, and for duplicate names the first series
                    // wins.
                    if (s.Name != null && !seriesMap.ContainsKey(s.Name))
                    {
                        seriesMap.Add(s.Name, s);
                    }
                }
            }

            return seriesMap;
        }
        #endregion // GetSeriesMap
        #endregion //Private

        #endregion //Properties

        #region Events

        #region Public

        /// <summary>
        /// Occurs when the callout styling is updating.
        /// </summary>
        public event CalloutStyleUpdatingEventHandler CalloutStyleUpdating;

        /// <summary>
        /// Occurs when the callout style for rendering is being updated.
        /// </summary>
        public event CalloutRenderStyleUpdatingEventHandler CalloutRenderStyleUpdating;

        /// <summary>
        /// Occurs when a callout or associated item is updated.
        /// </summary>
        public event CalloutContentUpdatingEventHandler CalloutContentUpdating;

        #endregion //Public

        #endregion //Events

        internal Rect CalloutsViewport
        {
            get
            {
                return this._calloutsViewport;
            }
            set
            {
                this._calloutsViewport = value;
            }
        }

        internal Reveal.LabelCollisionPlacementPositions[] CachedAllowedPositions
        {
            get;
            set;
        }
    }
}
