using System;
using System.ComponentModel;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Base class for series that render shapes taken from a data source against numeric X and Y axes.
    /// </summary>
    public abstract class ShapeSeriesBase : Series
    {
        #region Constants

        /// <summary>
        /// The name of the <see cref="ShapeFilterResolution"/> property.
        /// </summary>
        public const string ShapeFilterResolutionPropertyName = "ShapeFilterResolution";

        /// <summary>
        /// The name of the <see cref="ShapeMemberPath"/> property.
        /// </summary>
        public const string ShapeMemberPathPropertyName = "ShapeMemberPath";

        #endregion //Constants

        #region Member Variables

        /// <summary>
        /// The backing delegates for the two style events; each one is bridged to the internal
        /// series only while it has handlers.
        /// </summary>
        private AssigningShapeMarkerStyleEventHandler _assigningShapeMarkerStyle;
        private AssigningShapeStyleEventHandler _assigningShapeStyle;
        /// <summary>
        /// Cached wrappers for the axes; the getters fill them lazily from the internal series.
        /// </summary>
        private NumericXAxis _xAxis;
        private NumericYAxis _yAxis;
        /// <summary>
        /// Axis identifiers kept for designer serialization; Guid.Empty means no axis has been
        /// recorded.
        /// </summary>
        private Guid _xAxisId = Guid.Empty;
        private Guid _yAxisId = Guid.Empty;

        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// Abstract base; a derived series supplies its concrete internal shape series.
        /// </summary>
        internal ShapeSeriesBase(Infragistics.Controls.Charts.ShapeSeriesBase impl)
            : base(impl) { }

        #endregion //Constructor

        #region Implementation

        /// <summary>
        /// The cast holds because every constructor path passes an internal ShapeSeriesBase.
        /// </summary>
        internal new Infragistics.Controls.Charts.ShapeSeriesBase Implementation { get { return (Infragistics.Controls.Charts.ShapeSeriesBase)this._implementation; } }

        #endregion //Implementation

        #region Properties

        #region ActualItemSearchMode

        /// <summary>
        /// Gets the item search mode currently in effect for the series.
        /// </summary>
        public ShapeItemSearchMode ActualItemSearchMode
        {
            // The read-only value in effect; it can differ from ItemSearchMode when that is Auto.
            get { return (ShapeItemSearchMode)this.Implementation.ActualItemSearchMode; }
        }

        #endregion //ActualItemSearchMode

        #region HighlightedShapeMemberPath

        /// <summary>
        /// Gets/sets the path of the data member that provides the highlighted shapes.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_ShapeSeriesBase_P_HighlightedShapeMemberPath")]
        public string HighlightedShapeMemberPath
        {
            get { return this.Implementation.HighlightedShapeMemberPath; }
            set { this.Implementation.HighlightedShapeMemberPath = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeHighlightedShapeMemberPath() { return this.HighlightedShapeMemberPath != null; }

        /// <summary>
        /// Resets the <see cref="HighlightedShapeMemberPath"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedShapeMemberPath() { this.HighlightedShapeMemberPath = null; }

        #endregion //HighlightedShapeMemberPath

        #region IsCustomShapeMarkerStyleAllowed

        /// <summary>
        /// Gets/sets whether the <see cref="AssigningShapeMarkerStyle"/> event may supply custom marker styles.
        /// </summary>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_ShapeSeriesBase_P_IsCustomShapeMarkerStyleAllowed")]
        public bool IsCustomShapeMarkerStyleAllowed
        {
            get { return this.Implementation.IsCustomShapeMarkerStyleAllowed; }
            set { this.Implementation.IsCustomShapeMarkerStyleAllowed = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeIsCustomShapeMarkerStyleAllowed() { return this.IsCustomShapeMarkerStyleAllowed; }

        /// <summary>
        /// Resets the <see cref="IsCustomShapeMarkerStyleAllowed"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsCustomShapeMarkerStyleAllowed() { this.IsCustomShapeMarkerStyleAllowed = false; }

        #endregion //IsCustomShapeMarkerStyleAllowed

        #region IsCustomShapeStyleAllowed

        /// <summary>
        /// Gets/sets whether the <see cref="AssigningShapeStyle"/> event may supply custom shape styles.
        /// </summary>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_ShapeSeriesBase_P_IsCustomShapeStyleAllowed")]
        public bool IsCustomShapeStyleAllowed
        {
            get { return this.Implementation.IsCustomShapeStyleAllowed; }
            set { this.Implementation.IsCustomShapeStyleAllowed = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeIsCustomShapeStyleAllowed() { return this.IsCustomShapeStyleAllowed; }

        /// <summary>
        /// Resets the <see cref="IsCustomShapeStyleAllowed"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsCustomShapeStyleAllowed() { this.IsCustomShapeStyleAllowed = false; }

        #endregion //IsCustomShapeStyleAllowed

        #region ItemSearchMode

        /// <summary>
        /// Gets/sets the mode used to find the item under a given position.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_ShapeSeriesBase_P_ItemSearchMode")]
        public ShapeItemSearchMode ItemSearchMode
        {
            // The enums are cast by underlying value, so the wrapper and engine enums must keep
            // matching members in the same order.
            get { return (ShapeItemSearchMode)this.Implementation.ItemSearchMode; }
            // Converted by numeric value; an undefined value is passed through without a check.
            set { this.Implementation.ItemSearchMode = (Infragistics.Controls.Charts.ShapeItemSearchMode)value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeItemSearchMode() { return this.ItemSearchMode != ShapeItemSearchMode.Auto; }

        /// <summary>
        /// Resets the <see cref="ItemSearchMode"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetItemSearchMode() { this.ItemSearchMode = ShapeItemSearchMode.Auto; }

        #endregion //ItemSearchMode

        #region ItemSearchPointsThreshold

        /// <summary>
        /// Gets/sets the point count threshold used when searching for items.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_ShapeSeriesBase_P_ItemSearchPointsThreshold")]
        public int ItemSearchPointsThreshold
        {
            // The default of 10000 is assumed by the serialization and reset methods.
            get { return this.Implementation.ItemSearchPointsThreshold; }
            set { this.Implementation.ItemSearchPointsThreshold = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeItemSearchPointsThreshold() { return this.ItemSearchPointsThreshold != 10000; }

        /// <summary>
        /// Resets the <see cref="ItemSearchPointsThreshold"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetItemSearchPointsThreshold() { this.ItemSearchPointsThreshold = 10000; }

        #endregion //ItemSearchPointsThreshold

        #region ItemSearchThreshold

        /// <summary>
        /// Gets/sets the item count threshold used when searching for items.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_ShapeSeriesBase_P_ItemSearchThreshold")]
        public int ItemSearchThreshold
        {
            // The default of 10000 is shared with ItemSearchPointsThreshold but tracked
            // separately.
            get { return this.Implementation.ItemSearchThreshold; }
            set { this.Implementation.ItemSearchThreshold = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeItemSearchThreshold() { return this.ItemSearchThreshold != 10000; }

        /// <summary>
        /// Resets the <see cref="ItemSearchThreshold"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetItemSearchThreshold() { this.ItemSearchThreshold = 10000; }

        #endregion //ItemSearchThreshold

        #region ShapeFilterResolution

        /// <summary>
        /// Gets/sets the resolution at which shapes are filtered.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_ShapeSeriesBase_P_ShapeFilterResolution")]
        public double ShapeFilterResolution
        {
            // 0.0 is the default; Equals is used in the serialization check.
            get { return this.Implementation.ShapeFilterResolution; }
            set { this.Implementation.ShapeFilterResolution = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeShapeFilterResolution() { return !this.ShapeFilterResolution.Equals(0.0); }

        /// <summary>
        /// Resets the <see cref="ShapeFilterResolution"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetShapeFilterResolution() { this.ShapeFilterResolution = 0.0; }

        #endregion //ShapeFilterResolution

        #region ShapeMemberPath

        /// <summary>
        /// Gets/sets the path of the data member that provides the shapes.
        /// </summary>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_ShapeSeriesBase_P_ShapeMemberPath")]
        public string ShapeMemberPath
        {
            // Null is the default; an empty string is treated as a set value and gets serialized.
            get { return this.Implementation.ShapeMemberPath; }
            set { this.Implementation.ShapeMemberPath = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeShapeMemberPath() { return this.ShapeMemberPath != null; }

        /// <summary>
        /// Resets the <see cref="ShapeMemberPath"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetShapeMemberPath() { this.ShapeMemberPath = null; }

        #endregion //ShapeMemberPath

        #region XAxis

        /// <summary>
        /// Gets/sets the numeric X axis used by the series.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [LocalizedDescription("LD_ShapeSeriesBase_P_XAxis")]
        [LocalizedCategory("LC_Behavior")]
        public NumericXAxis XAxis
        {
            get
            {
                // Fills the cache lazily from the internal axis; if that axis has no NumericXAxis
                // wrapper, the "as" cast yields null and the getter returns null.
                if (this._xAxis == null && this.Implementation.XAxis != null)
                {
                    // The cache is refreshed only while it is null, so a change made directly on
                    // the internal series after the first read is not seen here.
                    this._xAxis = this.Implementation.XAxis.ExternalObject as NumericXAxis;
                }
                return this._xAxis;
            }
            set
            {
                // The cache is updated first so the getter returns the new axis even before the
                // internal series accepts it.
                this._xAxis = value;
                if (this._xAxis == null)
                {
                    // Clearing the axis also clears the stored identifier, so XAxisId becomes
                    // Guid.Empty and is no longer serialized.
                    this.Implementation.XAxis = null;
                    this._xAxisId = Guid.Empty;
                }
                else
                {
                    // A non-null axis leaves _xAxisId unchanged, but XAxisId then reads the axis's
                    // own Id instead.
                    this.Implementation.XAxis = this._xAxis.Implementation;
                }
            }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeXAxis() { return this.XAxis != null; }

        /// <summary>
        /// Resets the <see cref="XAxis"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetXAxis() { this.XAxis = null; }

        #endregion //XAxis

        #region YAxis

        /// <summary>
        /// Gets/sets the numeric Y axis used by the series.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [LocalizedDescription("LD_ShapeSeriesBase_P_YAxis")]
        [LocalizedCategory("LC_Behavior")]
        public NumericYAxis YAxis
        {
            get
            {
                // Same lazy lookup as XAxis; it returns null if the internal axis has no
                // NumericYAxis wrapper.
                if (this._yAxis == null && this.Implementation.YAxis != null)
                {
                    // Filled only while the cache is null, so later direct changes on the internal
                    // series are not picked up.
                    this._yAxis = this.Implementation.YAxis.ExternalObject as NumericYAxis;
                }
                return this._yAxis;
            }
            set
            {
                // The cache is set before the internal series is updated.
                this._yAxis = value;
                if (this._yAxis == null)
                {
                    // A null axis clears both the internal link and the stored identifier.
                    this.Implementation.YAxis = null;
                    this._yAxisId = Guid.Empty;
                }
                else
                {
                    // The stored identifier is kept, but an attached axis's own Id takes
                    // precedence when XAxisId or YAxisId is read.
                    this.Implementation.YAxis = this._yAxis.Implementation;
                }
            }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeYAxis() { return this.YAxis != null; }

        /// <summary>
        /// Resets the <see cref="YAxis"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetYAxis() { this.YAxis = null; }

        #endregion //YAxis

        #region XAxisId

        /// <summary>
        /// Gets/sets the identifier of the X axis, used for serialization.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public Guid XAxisId
        {
            get
            {
                // An attached axis supplies the identifier; the stored field is used only when no
                // axis is set, for example while designer code is being loaded before axes are
                // resolved.
                if (this.XAxis != null)
                {
                    return this.XAxis.Id;
                }
                return this._xAxisId;
            }
            // Only the field is set; assigning an identifier does not attach an axis, and the
            // value is ignored while XAxis is non-null.
            set { this._xAxisId = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected internal bool ShouldSerializeXAxisId() { return this.XAxisId != Guid.Empty; }

        /// <summary>
        /// Resets the <see cref="XAxisId"/> to its default value.
        /// </summary>
        protected internal void ResetXAxisId() { this.XAxisId = Guid.Empty; }

        #endregion //XAxisId

        #region YAxisId

        /// <summary>
        /// Gets/sets the identifier of the Y axis, used for serialization.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public Guid YAxisId
        {
            get
            {
                // An attached axis takes precedence over the stored identifier.
                if (this.YAxis != null)
                {
                    return this.YAxis.Id;
                }
                return this._yAxisId;
            }
            // Setting this does not attach a Y axis; it only records the identifier.
            set { this._yAxisId = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected internal bool ShouldSerializeYAxisId() { return this.YAxisId != Guid.Empty; }

        /// <summary>
        /// Resets the <see cref="YAxisId"/> to its default value.
        /// </summary>
        protected internal void ResetYAxisId() { this.YAxisId = Guid.Empty; }

        #endregion //YAxisId

        #endregion //Properties

        #region Methods

        /// <summary>
        /// Gets the shape items in the given index range.
        /// </summary>
        /// <param name="startIndex">The index of the first item.</param>
        /// <param name="endIndex">The index of the last item.</param>
        public object[] GetShapeItems(int startIndex, int endIndex)
        {
            // Delegates to the internal series; the range bounds are not checked here.
            return this.Implementation.GetShapeItems(startIndex, endIndex);
        }

        /// <summary>
        /// Resets properties to their original state.
        /// </summary>
        public override void Reset()
        {
            // Each property is reset to the default that its ShouldSerialize method checks, so no
            // value is written by the designer afterwards.
            this.ResetHighlightedShapeMemberPath();
            this.ResetIsCustomShapeMarkerStyleAllowed();
            this.ResetIsCustomShapeStyleAllowed();
            this.ResetItemSearchMode();
            this.ResetItemSearchPointsThreshold();
            this.ResetItemSearchThreshold();
            this.ResetShapeFilterResolution();
            this.ResetShapeMemberPath();
            // The axes are reset before base.Reset so that the axis links and identifiers are
            // cleared first.
            this.ResetInternal();
            base.Reset();
        }

        private void ResetInternal()
        {
            // The axes are cleared before their identifiers; ResetXAxis already empties the stored
            // identifier, and the identifier resets then make sure it stays empty.
            this.ResetXAxis();
            this.ResetYAxis();
            // With both axes null, XAxisId and YAxisId read the stored fields, so these resets
            // leave them at Guid.Empty.
            this.ResetXAxisId();
            this.ResetYAxisId();
        }

        #endregion //Methods

        #region Events

        #region AssigningShapeMarkerStyle

        private void OnAssigningShapeMarkerStyle(object sender, Infragistics.Controls.Charts.AssigningShapeMarkerStyleEventArgs args)
        {
            // Converts the engine's args to the external wrapper; handlers see and change the same
            // underlying args the engine reads back.
            this.OnAssigningShapeMarkerStyle((AssigningShapeMarkerStyleEventArgs)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(args));
        }

        /// <summary>
        /// Raises the <see cref="AssigningShapeMarkerStyle"/> event.
        /// </summary>
        /// <param name="e">Arguments of the event being raised.</param>
        protected virtual void OnAssigningShapeMarkerStyle(AssigningShapeMarkerStyleEventArgs e)
        {
            // A local copy guards against the delegate becoming null between the check and the
            // call.
            AssigningShapeMarkerStyleEventHandler handler = this._assigningShapeMarkerStyle;
            if (null != handler)
            {
                handler(this, e);
            }
        }

        /// <summary>
        /// Occurs when a marker style is assigned to a shape.
        /// </summary>
        [LocalizedDescription("LD_ShapeSeriesBase_E_AssigningShapeMarkerStyle")]
        public event AssigningShapeMarkerStyleEventHandler AssigningShapeMarkerStyle
        {
            add
            {
                // The engine event is subscribed only on the first handler, so shape styling is
                // not bridged while nobody listens.
                AssigningShapeMarkerStyleEventHandler oldHandler = this._assigningShapeMarkerStyle;
                _assigningShapeMarkerStyle += value;
                if (_assigningShapeMarkerStyle != null && oldHandler == null)
                {
                    this.Implementation.AssigningShapeMarkerStyle += OnAssigningShapeMarkerStyle;
                }
            }
            remove
            {
                // Detaches from the engine once the last handler is removed.
                AssigningShapeMarkerStyleEventHandler oldHandler = this._assigningShapeMarkerStyle;
                _assigningShapeMarkerStyle -= value;
                if (_assigningShapeMarkerStyle == null && oldHandler != null)
                {
                    this.Implementation.AssigningShapeMarkerStyle -= OnAssigningShapeMarkerStyle;
                }
            }
        }

        #endregion //AssigningShapeMarkerStyle

        #region AssigningShapeStyle

        private void OnAssigningShapeStyle(object sender, Infragistics.Controls.Charts.AssigningShapeStyleEventArgs args)
        {
            // Handlers get the wrapper of the same internal args, so any style they assign reaches
            // the engine.
            this.OnAssigningShapeStyle((AssigningShapeStyleEventArgs)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(args));
        }

        /// <summary>
        /// Raises the <see cref="AssigningShapeStyle"/> event.
        /// </summary>
        /// <param name="e">Arguments of the event being raised.</param>
        protected virtual void OnAssigningShapeStyle(AssigningShapeStyleEventArgs e)
        {
            // The delegate is copied to a local before the null check and call.
            AssigningShapeStyleEventHandler handler = this._assigningShapeStyle;
            if (null != handler)
            {
                handler(this, e);
            }
        }

        /// <summary>
        /// Occurs when a style is assigned to a shape.
        /// </summary>
        [LocalizedDescription("LD_ShapeSeriesBase_E_AssigningShapeStyle")]
        public event AssigningShapeStyleEventHandler AssigningShapeStyle
        {
            add
            {
                // The bridge to the internal series is added only when moving from zero handlers
                // to one.
                AssigningShapeStyleEventHandler oldHandler = this._assigningShapeStyle;
                _assigningShapeStyle += value;
                if (_assigningShapeStyle != null && oldHandler == null)
                {
                    this.Implementation.AssigningShapeStyle += OnAssigningShapeStyle;
                }
            }
            remove
            {
                // Unsubscribes from the internal series when the last handler goes, so it holds no
                // reference back to this wrapper.
                AssigningShapeStyleEventHandler oldHandler = this._assigningShapeStyle;
                _assigningShapeStyle -= value;
                if (_assigningShapeStyle == null && oldHandler != null)
                {
                    this.Implementation.AssigningShapeStyle -= OnAssigningShapeStyle;
                }
            }
        }

        #endregion //AssigningShapeStyle

        #endregion //Events
    }
}
