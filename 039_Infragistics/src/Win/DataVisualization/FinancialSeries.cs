using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Linq;
using Infragistics.Controls.Charts;
using Infragistics.Portable.Extensions.ComponentModel;
using Infragistics.Portable.Runtime;
using Infragistics.Win.DataVisualization.UltraWinDataChart.Design;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Represents a series that displays open, high, low, and close values from your underlying data.
    /// </summary>
    public abstract class FinancialSeries : Series
    {
        #region Private Members

        /// <summary>
        /// Cached wrapper for the category axis. It is filled lazily from the implementation's
        /// axis, so it can be null even when an axis is attached.
        /// </summary>
        private CategoryAxisBase _xAxis;
        private NumericYAxis _yAxis;
        /// <summary>
        /// Axis ids hold the reference only while no live axis is attached, for example after
        /// loading and before FixupAxisReferences runs. Guid.Empty means no axis.
        /// </summary>
        private System.Guid _xAxisId = System.Guid.Empty;
        private System.Guid _yAxisId = System.Guid.Empty;
        /// <summary>
        /// Holds the wrapper brush the caller set. The implementation only receives a converted
        /// copy, so the getter returns this field rather than reading back.
        /// </summary>
        private Brush _negativeBrush;

        #endregion Private Members

        #region Events

        /// <summary>
        /// Handler lists for the public events. Each is hooked to the implementation only while it
        /// has at least one subscriber.
        /// </summary>
        private AssigningCategoryStyleEventHandler _assigningCategoryStyle;
        private FinancialEventHandler _typical;
        private FinancialEventHandler _typicalBasedOn;

        #endregion Events

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the FinancialSeries class.
        /// </summary>
        /// <param name="impl">The implementation instance of the FinancialSeries</param>
        internal FinancialSeries(Infragistics.Controls.Charts.FinancialSeries impl)
            : base(impl)
        {
        }

        #endregion Constructor

        #region Overrides

        #region XAxis

        /// <summary>
        /// Gets or sets the major horizontal axis that the series uses.
        /// </summary>
        /// <value>Default value is null.</value>
        /// <remarks>You can use this property to specify which axis is associated 
        /// with the series. You can create multiple horizontal axis 
        /// objects and then set this property to use the specific axis you created 
        /// to display the series.</remarks>
        [TypeConverter(typeof(AxisConverter))]
        [Editor("Infragistics.Win.DataVisualization.Design.AxisEditor, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        [LocalizedCategory("LC_Behavior")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [LocalizedDescription("LD_FinancialSeries_P_XAxis")]
        public CategoryAxisBase XAxis
        {
            get
            {
                // The cache is refilled from the implementation's axis wrapper. If that wrapper is
                // not a CategoryAxisBase, the cast gives null, nothing is cached, and the lookup
                // is retried on every get.
                if (_xAxis == null && Implementation.XAxis != null)
                    _xAxis = Implementation.XAxis.ExternalObject as CategoryAxisBase;
                return _xAxis;
            }
            set
            {
                _xAxis = value;
                // Clearing the axis also clears the stored id, so ShouldSerializeXAxisId turns
                // false and a stale id is not written out. A non-null axis leaves the stored id
                // alone, because XAxisId then reports the live axis's Id anyway.
                if (_xAxis == null)
                {
                    Implementation.XAxis = null;
                    _xAxisId = System.Guid.Empty;
                }
                else
                {
                    Implementation.XAxis = _xAxis.Implementation;
                }
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeXAxis()
        {
            return XAxis != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetXAxis()
        {
            XAxis = null;
        }

        #endregion // XAxis

        #region YAxis

        /// <summary>
        /// Gets or sets the major vertical axis that the series uses.
        /// </summary>
        /// <value>Default value is null.</value>
        /// <remarks>You can use this property to explicitly specify which axis is associated 
        /// with the series. You can create multiple vertical axis 
        /// objects and then set this property to use the specific axis you created 
        /// to display the series.</remarks>
        [TypeConverter(typeof(AxisConverter))]
        [Editor("Infragistics.Win.DataVisualization.Design.AxisEditor, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        [LocalizedCategory("LC_Behavior")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [LocalizedDescription("LD_FinancialSeries_P_YAxis")]
        public NumericYAxis YAxis
        {
            get
            {
                // The cache is refilled from the implementation's axis wrapper. If that wrapper is
                // not a NumericYAxis, the cast gives null, nothing is cached, and the lookup is
                // retried on every get.
                if (_yAxis == null && Implementation.YAxis != null)
                    _yAxis = Implementation.YAxis.ExternalObject as NumericYAxis;
                return _yAxis;
            }
            set
            {
                _yAxis = value;
                // Clearing the axis also clears the stored id, so ShouldSerializeYAxisId turns
                // false. A non-null axis leaves the stored id alone, because YAxisId then reports
                // the live axis's Id.
                if (_yAxis == null)
                {
                    Implementation.YAxis = null;
                    _yAxisId = System.Guid.Empty;
                }
                else
                {
                    Implementation.YAxis = _yAxis.Implementation;
                }
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeYAxis()
        {
            return YAxis != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetYAxis()
        {
            YAxis = null;
        }

        #endregion // YAxis

        #region XAxisId

        /// <summary>
        /// Gets or sets the id of the major horizontal axis that the series uses.
        /// </summary>
        /// <value>Default value is <see cref="System.Guid.Empty"/>.</value>
        /// <remarks>You can use this property to specify which axis is associated 
        /// with the series. You can create multiple horizontal axis 
        /// objects and then set this property to use the specific axis you created 
        /// to display the series.</remarks>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
        public System.Guid XAxisId
        {
            get
            {
                // A live axis always wins over the stored id. The stored value is returned only
                // when no axis is attached.
                if (XAxis != null)
                    return XAxis.Id;

                return _xAxisId;
            }
            set
            {
                // This only records the id and does not attach an axis. FixupAxisReferences later
                // turns the id into an axis.
                _xAxisId = value;
            }
        }

        /// <summary>
        /// Gets whether the property should be serialized.<br />
        /// <b>See Also:</b><br />
		/// <see cref="Type.IsSerializable"/> Type.IsSerializable and ISerializable Interface
		/// <br />
        /// </summary>
        /// <returns>A value of <b>true</b> if the contents of the property should be serialized; otherwise, <b>false</b>.</returns>
        protected internal bool ShouldSerializeXAxisId()
        {
            // This is false both when no axis is attached and when only Guid.Empty is stored.
            return !(XAxisId.Equals(System.Guid.Empty));
        }

        #endregion // XAxisId

        #region YAxisId

        /// <summary>
        /// Gets or sets the id of the major vertical axis that the series uses.
        /// </summary>
        /// <value>Default value is <see cref="System.Guid.Empty"/>.</value>
        /// <remarks>You can use this property to explicitly specify which axis is associated 
        /// with the series. You can create multiple vertical axis 
        /// objects and then set this property to use the specific axis you created 
        /// to display the series.</remarks>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
        public System.Guid YAxisId
        {
            get
            {
                // A live axis always wins over the stored id. The stored value is returned only
                // when no axis is attached.
                if (YAxis != null)
                    return YAxis.Id;

                return _yAxisId;
            }
            set
            {
                // This only records the id and does not attach an axis. FixupAxisReferences later
                // turns the id into an axis.
                _yAxisId = value;
            }
        }

        /// <summary>
        /// Gets whether the property should be serialized.<br />
        /// <b>See Also:</b><br />
		/// <see cref="Type.IsSerializable"/> Type.IsSerializable and ISerializable Interface
		/// <br />
        /// </summary>
        /// <returns>A value of <b>true</b> if the contents of the property should be serialized; otherwise, <b>false</b>.</returns>
        protected internal bool ShouldSerializeYAxisId()
        {
            // This is false both when no axis is attached and when only Guid.Empty is stored.
            return !(YAxisId.Equals(System.Guid.Empty));
        }

        #endregion // YAxisId

        /// <summary>
        /// Fixes up all axis references on series data binding
        /// </summary>
        /// <param name="axes">Axis collection with which to fix up references.</param>
        /// <remarks>When data binding is done, the legacy axis properties need to be updated so that they are properly set. This method does that for recently loaded series.</remarks>
        internal override void FixupAxisReferences(AxesCollection axes)
        {
            Axis result = null;
            if (this.ShouldSerializeXAxisId())
            {
                // The result's Implementation is read directly, so AxisFromId must return an axis
                // here.
                result = AxisFromId(axes, XAxisId, XAxis);
                // The implementation axis is set directly rather than through XAxis, so the
                // wrapper cache is left as it is. If the cache is null, the getter picks up the
                // new axis later. An axis of the wrong kind casts to null and detaches the
                // implementation axis.
                Implementation.XAxis = result.Implementation as Infragistics.Controls.Charts.CategoryAxisBase;
            }
            if (this.ShouldSerializeYAxisId())
            {
                result = AxisFromId(axes, YAxisId, YAxis);
                // The implementation axis is set directly rather than through YAxis. An axis that
                // is not a NumericYAxis casts to null and detaches the implementation axis.
                Implementation.YAxis = result.Implementation as Infragistics.Controls.Charts.NumericYAxis;
            }
        }

        /// <summary>
        /// Property names other than "XAxis" and "YAxis" are ignored. When setId is true, result
        /// must be non-null because its Id is read.
        /// </summary>
        internal override void SetAxisProperty(string propName, Axis result, bool setId = true)
        {
            if (propName == "XAxis")
            {
                // An axis of the wrong kind casts to null, which detaches the axis and clears the
                // stored id. The following id assignment can then store the id again.
                this.XAxis = result as CategoryAxisBase;
                if (setId)
                    this.XAxisId = result.Id;
            }
            else if (propName == "YAxis")
            {
                // An axis that is not a NumericYAxis casts to null, which detaches the axis and
                // clears the stored id. The following id assignment can then store the id again.
                this.YAxis = result as NumericYAxis;
                if (setId)
                    this.YAxisId = result.Id;
            }
        }

        #endregion // Overrides
        #region Public Properties

        #region CloseMemberPath

        /// <summary>
        /// Gets or sets the path to the close property of the item source.
        /// </summary>
        /// <value>Default value is <b>null</b>.</value>
        /// <remarks>
        /// <b>CloseMemberPath</b> is the XML element or database field name that defines which values are used for the close values of the series.
        /// </remarks>
        /// <b>See Also:</b><br />
        /// <seealso cref="OpenMemberPath"/>
        /// <seealso cref="HighMemberPath"/>
        /// <seealso cref="LowMemberPath"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_FinancialSeries_P_CloseMemberPath")]
        public string CloseMemberPath
        {
            get
            {
                return Implementation.CloseMemberPath;
            }
            set
            {
                Implementation.CloseMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeCloseMemberPath()
        {
            return CloseMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetCloseMemberPath()
        {
            CloseMemberPath = null;
        }

        #endregion // CloseMemberPath

        #region HighlightedCloseMemberPath

        /// <summary>
        /// Gets or sets the highlighted close field value path.
        /// </summary>
        /// <value>Default value is null.</value>
        /// <remarks>Use of this property is optional and is only applied if Highlight is used.</remarks>
        /// <seealso cref="CloseMemberPath"/>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_FinancialSeries_P_HighlightedCloseMemberPath")]
        public string HighlightedCloseMemberPath
        {
            get
            {
                return Implementation.HighlightedCloseMemberPath;
            }
            set
            {
                Implementation.HighlightedCloseMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeHighlightedCloseMemberPath()
        {
            return HighlightedCloseMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedCloseMemberPath()
        {
            HighlightedCloseMemberPath = null;
        }

        #endregion // HighlightedCloseMemberPath

        #region HighlightedHighMemberPath

        /// <summary>
        /// Gets or sets the highlighted high field value path.
        /// </summary>
        /// <value>Default value is null.</value>
        /// <remarks>Use of this property is optional and is only applied if Highlight is used.</remarks>
        /// <seealso cref="HighMemberPath"/>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_FinancialSeries_P_HighlightedHighMemberPath")]
        public string HighlightedHighMemberPath
        {
            get
            {
                return Implementation.HighlightedHighMemberPath;
            }
            set
            {
                Implementation.HighlightedHighMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeHighlightedHighMemberPath()
        {
            return HighlightedHighMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedHighMemberPath()
        {
            HighlightedHighMemberPath = null;
        }

        #endregion // HighlightedHighMemberPath

        #region HighlightedLowMemberPath

        /// <summary>
        /// Gets or sets the highlighted low field value path.
        /// </summary>
        /// <value>Default value is null.</value>
        /// <remarks>Use of this property is optional and is only applied if Highlight is used.</remarks>
        /// <seealso cref="LowMemberPath"/>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_FinancialSeries_P_HighlightedLowMemberPath")]
        public string HighlightedLowMemberPath
        {
            get
            {
                return Implementation.HighlightedLowMemberPath;
            }
            set
            {
                Implementation.HighlightedLowMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeHighlightedLowMemberPath()
        {
            return HighlightedLowMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedLowMemberPath()
        {
            HighlightedLowMemberPath = null;
        }

        #endregion // HighlightedLowMemberPath

        #region HighlightedOpenMemberPath

        /// <summary>
        /// Gets or sets the highlighted open field value path.
        /// </summary>
        /// <value>Default value is null.</value>
        /// <remarks>Use of this property is optional and is only applied if Highlight is used.</remarks>
        /// <seealso cref="OpenMemberPath"/>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_FinancialSeries_P_HighlightedOpenMemberPath")]
        public string HighlightedOpenMemberPath
        {
            get
            {
                return Implementation.HighlightedOpenMemberPath;
            }
            set
            {
                Implementation.HighlightedOpenMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeHighlightedOpenMemberPath()
        {
            return HighlightedOpenMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedOpenMemberPath()
        {
            HighlightedOpenMemberPath = null;
        }

        #endregion // HighlightedOpenMemberPath

        #region HighlightedVolumeMemberPath

        /// <summary>
        /// Gets or sets the highlighted volume field value path.
        /// </summary>
        /// <value>Default value is null.</value>
        /// <remarks>Use of this property is optional and is only applied if Highlight is used.</remarks>
        /// <seealso cref="VolumeMemberPath"/>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_FinancialSeries_P_HighlightedVolumeMemberPath")]
        public string HighlightedVolumeMemberPath
        {
            get
            {
                return Implementation.HighlightedVolumeMemberPath;
            }
            set
            {
                Implementation.HighlightedVolumeMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeHighlightedVolumeMemberPath()
        {
            return HighlightedVolumeMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighlightedVolumeMemberPath()
        {
            HighlightedVolumeMemberPath = null;
        }

        #endregion // HighlightedVolumeMemberPath

        #region HighMemberPath

        /// <summary>
        /// Gets or sets the path to the high property of the item source.
        /// </summary>
        /// <value>Default value is <b>null</b>.</value>
        /// <remarks>
        /// <b>HighMemberPath</b> is the XML element or database field name that defines which values are used for the high values of the series.
        /// </remarks>
        /// <b>See Also:</b><br />
        /// <seealso cref="CloseMemberPath"/>
        /// <seealso cref="OpenMemberPath"/>
        /// <seealso cref="LowMemberPath"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_FinancialSeries_P_HighMemberPath")]
        public string HighMemberPath
        {
            get
            {
                return Implementation.HighMemberPath;
            }
            set
            {
                Implementation.HighMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeHighMemberPath()
        {
            return HighMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHighMemberPath()
        {
            HighMemberPath = null;
        }

        #endregion // HighMemberPath

        #region Implementation

        /// <summary>
        /// Hides the base property with the financial implementation type. The cast throws if the
        /// wrapped object is of another type, which the internal constructor prevents by accepting
        /// only that type.
        /// </summary>
        internal new Infragistics.Controls.Charts.FinancialSeries Implementation
        {
            get
            {
                return (Infragistics.Controls.Charts.FinancialSeries)this._implementation;
            }
        }

        #endregion // Implementation

        #region IsCustomCategoryStyleAllowed

        /// <summary>
        /// Gets or sets a value indicating whether the consumer can specify per item styling
        /// in the AssigningCategoryStyle event.
        /// </summary>
        /// <value>Default value is <b>false</b>.</value>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_FinancialSeries_P_IsCustomCategoryStyleAllowed")]
        public bool IsCustomCategoryStyleAllowed
        {
            get
            {
                return Implementation.IsCustomCategoryStyleAllowed;
            }
            set
            {
                Implementation.IsCustomCategoryStyleAllowed = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeIsCustomCategoryStyleAllowed()
        {
            // This is written out only when it differs from the default of false.
            return IsCustomCategoryStyleAllowed;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsCustomCategoryStyleAllowed()
        {
            IsCustomCategoryStyleAllowed = false;
        }

        #endregion  // IsCustomCategoryStyleAllowed

        #region IsTransitionInEnabled

        /// <summary>
        /// Gets or sets a value indicating whether the markers animate when first bound.
        /// </summary>
        /// <value>Default value is <b>false</b>.</value>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_FinancialSeries_P_IsTransitionInEnabled")]
        public bool IsTransitionInEnabled
        {
            get
            {
                return Implementation.IsTransitionInEnabled;
            }
            set
            {
                Implementation.IsTransitionInEnabled = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeIsTransitionInEnabled()
        {
            // This is written out only when it differs from the default of false.
            return IsTransitionInEnabled;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsTransitionInEnabled()
        {
            IsTransitionInEnabled = false;
        }

        #endregion  // IsTransitionInEnabled

        #region LowMemberPath

        /// <summary>
        /// Gets or sets the path to the low property of the item source.
        /// </summary>
        /// <value>Default value is <b>null</b>.</value>
        /// <remarks>
        /// <b>LowMemberPath</b> is the XML element or database field name that defines which values are used for the low values of the series.
        /// </remarks>
        /// <b>See Also:</b><br />
        /// <seealso cref="CloseMemberPath"/>
        /// <seealso cref="OpenMemberPath"/>
        /// <seealso cref="HighMemberPath"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_FinancialSeries_P_LowMemberPath")]
        public string LowMemberPath
        {
            get
            {
                return Implementation.LowMemberPath;
            }
            set
            {
                Implementation.LowMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeLowMemberPath()
        {
            return LowMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLowMemberPath()
        {
            LowMemberPath = null;
        }

        #endregion // LowMemberPath

        #region NegativeBrush

        /// <summary>
        /// Gets or sets the brush that is used to draw the interior of the markers when the price change indicates a decrease in value.
        /// </summary>
        /// <value>Default value is <b>null</b>.</value>
        /// <remarks>
        /// <b>NegativeBrush</b> can be set to a brush created from a solid color or a gradient.
        /// </remarks>
        /// <b>See Also:</b><br />
        /// <seealso cref="Brush"/>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_FinancialSeries_P_NegativeBrush")]
        public Brush NegativeBrush
        {
            get
            {
                return _negativeBrush;
            }
            set
            {
                // The brush is converted and pushed to the implementation only when a different
                // reference is assigned. Re-assigning the same brush does nothing, so changes made
                // inside an already assigned brush are not pushed again.
                if (_negativeBrush != value)
                {
                    _negativeBrush = value;
                    // A null brush is passed to the conversion too, which clears the
                    // implementation's negative brush.
                    Implementation.NegativeBrush = Infragistics.Win.DataVisualization.Brush.ToBrush(value);
                }
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeNegativeBrush()
        {
            return NegativeBrush != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetNegativeBrush()
        {
            NegativeBrush = null;
        }

        #endregion // NegativeBrush

        #region OpenMemberPath

        /// <summary>
        /// Gets or sets the path to the open property of the item source.
        /// </summary>
        /// <value>Default value is <b>null</b>.</value>
        /// <remarks>
        /// <b>OpenMemberPath</b> is the XML element or database field name that defines which values are used for the open values of the series.
        /// </remarks>
        /// <b>See Also:</b><br />
        /// <seealso cref="CloseMemberPath"/>
        /// <seealso cref="HighMemberPath"/>
        /// <seealso cref="LowMemberPath"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_FinancialSeries_P_OpenMemberPath")]
        public string OpenMemberPath
        {
            get
            {
                return Implementation.OpenMemberPath;
            }
            set
            {
                Implementation.OpenMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeOpenMemberPath()
        {
            return OpenMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetOpenMemberPath()
        {
            OpenMemberPath = null;
        }

        #endregion // OpenMemberPath

        #region TransitionInMode

        /// <summary>
        /// Gets or sets a value indicating the animation mode of marker time sequenced data on the x-axis.
        /// </summary>
        /// <value>Default value is <b>Auto</b>.</value>
        /// <remarks>
        /// The <b>TransitionInMode</b> property can be set to values of the <b>CategoryTransitionInMode</b> enumeration.
        /// </remarks>
        /// <b>See Also:</b><br />
        /// <seealso cref="CategoryTransitionInMode"/>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_FinancialSeries_P_TransitionInMode")]
        public CategoryTransitionInMode TransitionInMode
        {
            get
            {
                // The cast between the two CategoryTransitionInMode enums relies on both having
                // the same underlying values.
                return (CategoryTransitionInMode)Implementation.TransitionInMode;
            }
            set
            {
                // The cast relies on matching underlying values. An unnamed integer value passes
                // through unchanged.
                Implementation.TransitionInMode = (Infragistics.Controls.Charts.CategoryTransitionInMode)value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeTransitionInMode()
        {
            // Auto is the default, so only other modes are written out.
            return TransitionInMode != CategoryTransitionInMode.Auto;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTransitionInMode()
        {
            TransitionInMode = CategoryTransitionInMode.Auto;
        }

        #endregion // TransitionInMode

        #region VolumeMemberPath

        /// <summary>
        /// Gets or sets the path to the volume property of the item source.
        /// </summary>
        /// <value>Default value is <b>null</b>.</value>
        /// <remarks>
        /// <b>VolumeMemberPath</b> is the XML element or database field name that defines which values are used for the volume values of the series.
        /// </remarks>
        /// <b>See Also:</b><br />
        /// <seealso cref="CloseMemberPath"/>
        /// <seealso cref="OpenMemberPath"/>
        /// <seealso cref="HighMemberPath"/>
        /// <seealso cref="LowMemberPath"/>
        [LocalizedCategory("LC_Data")]
        [LocalizedDescription("LD_FinancialSeries_P_VolumeMemberPath")]
        public string VolumeMemberPath
        {
            get
            {
                return Implementation.VolumeMemberPath;
            }
            set
            {
                Implementation.VolumeMemberPath = value;
            }
        }

        /// <summary>
        /// Returns true/false depending upon whether serialization is necessary.
        /// </summary>
        /// <returns>true/false depending upon whether serialization is necessary.</returns>
        protected bool ShouldSerializeVolumeMemberPath()
        {
            return VolumeMemberPath != null;
        }

        /// <summary>
        /// Resets the property to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetVolumeMemberPath()
        {
            VolumeMemberPath = null;
        }

        #endregion // VolumeMemberPath

        #endregion // Public Properties

        #region Public Methods

        /// <summary>
        /// <para>Evaluates whether a given <see cref="CategoryAxisBase"/> implementation object is a valid X-Axis coordinate system for this series.</para>
        /// <para>Returns true or false whether the axis is valid.</para>
        /// </summary>
        /// <param name="axis">The category axis.</param>
        /// <returns>True or false whether the axis is valid for this series.</returns>
        public bool CanUseAsXAxis(object axis)
        {
            return Implementation.CanUseAsXAxis(axis);
        }

        /// <summary>
        /// <para>Evaluates whether a given <see cref="NumericYAxis"/> instance is a valid numeric coordinate system for this series.</para>
        /// <para>Returns true or false whether the numeric axis is a valid coordinate system for this series.</para>
        /// </summary>
        /// <param name="axis">The axis.</param>
        /// <returns>True or false whether the axis is valid for this series.</returns>
        public bool CanUseAsYAxis(object axis)
        {
            return Implementation.CanUseAsYAxis(axis);
        }

        /// <summary>
        /// Returns the range of values as an array.
        /// </summary>
        /// <param name="orderedStartIndex"><para>The order of the startIndex item. For example: setting the <b>orderedStartIndex</b> to 0 gets the series.Item(0) item.</para></param>
        /// <param name="orderedEndIndex"><para>The order of the EndIndex item. For example: setting the <b>orderedEndIndex</b> to 2 gets up to and including the series.Item(2) item.</para></param>
        /// <returns>Returns the range of values.</returns>
        [Portable.Runtime.Unowned]
        public object[] GetCategoryItems(int orderedStartIndex, int orderedEndIndex)
        {
            return Implementation.GetCategoryItems(orderedStartIndex, orderedEndIndex);
        }

        /// <summary>
        /// Calculates the width of the category.
        /// </summary>
        /// <returns>The width of the category.</returns>
        public System.Double GetCategoryWidth()
        {
            return Implementation.GetCategoryWidth();
        }

        /// <summary>
        /// Initializes the offset value.
        /// </summary>
        /// <returns>Initialized offset value.</returns>
        public System.Double GetOffsetValue()
        {
            return Implementation.GetOffsetValue();
        }

        /// <summary>
        /// Retrieves the close value for the specified location.
        /// </summary>
        /// <param name="world">The location used to determine the value to retrieve.</param>
        /// <param name="useInterpolation">A value indicating whether to interpolate the value.</param>
        /// <param name="skipUnknowns">A value indicating whether to skip unknown values.</param>
        /// <returns>Returns the close value at the location.</returns>
        [Portable.Runtime.Strong]
        public double GetSeriesCloseValue(Point world, bool useInterpolation, bool skipUnknowns)
        {
            // The point is converted to the implementation's point type. The value is computed
            // entirely by the implementation.
            return Implementation.GetSeriesCloseValue(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns);
        }

        /// <summary>  
        /// Retrieves the closing value of the current series.  
        /// </summary> 
        /// <param name="world">The location on the point of interest. The values may be obtained from the PointY and  PointX objects within the IDataChartMouse**Event handler.</param> 
        /// <param name="useInterpolation">Will interpolate between the closest two points along the current series line (or area boundary) if true. Otherwise, the nearest value to world within the series will be used.</param>  
        /// <param name="skipUnknowns">Setting skipUnknowns to false forces GetSeriesValue to calculate values if necessary.</param> 
        /// <returns>A Point representing the on screen coordinates of the Close Value.</returns> 
        public Point GetSeriesCloseValuePosition(Point world, bool useInterpolation, bool skipUnknowns)
        {
            // The point is converted in both directions: the caller's point goes in, and the
            // screen position comes back as a wrapper Point.
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesCloseValuePosition(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns));
        }
        
        /// <summary>
        /// Retrieves the open value for the specified location.
        /// </summary>
        /// <param name="world">The location used to determine the value to retrieve.</param>
        /// <param name="useInterpolation">A value indicating whether to interpolate the value.</param>
        /// <param name="skipUnknowns">A value indicating whether to skip unknown values.</param>
        /// <returns>Returns the open value at the location.</returns>
        [Portable.Runtime.Strong]
        public double GetSeriesOpenValue(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return Implementation.GetSeriesOpenValue(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns);
        }

        /// <summary>  
        /// Retrieves the open value of the current series.  
        /// </summary> 
        /// <param name="world">The location on the point of interest. The values may be obtained from the PointY and  PointX objects within the IDataChartMouse**Event handler.</param> 
        /// <param name="useInterpolation">Will interpolate between the closest two points along the current series line (or area boundary) if true. Otherwise, the nearest value to world within the series will be used.</param>  
        /// <param name="skipUnknowns">Setting skipUnknowns to false forces GetSeriesValue to calculate values if necessary.</param> 
        /// <returns>A Point representing the on screen coordinates of the Open Value.</returns> 
        public Point GetSeriesOpenValuePosition(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesOpenValuePosition(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns));
        }
        
        /// <summary>
        /// Retrieves the volume value for the specified location.
        /// </summary>
        /// <param name="world">The location used to determine the value to retrieve.</param>
        /// <param name="useInterpolation">A value indicating whether to interpolate the value.</param>
        /// <param name="skipUnknowns">A value indicating whether to skip unknown values.</param>
        /// <returns>Returns the volume value at the location.</returns>
        [Portable.Runtime.Strong]
        public double GetSeriesVolumeValue(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return Implementation.GetSeriesVolumeValue(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns);
        }

        /// <summary>  
        /// Retrieves the volume value of the current series.  
        /// </summary> 
        /// <param name="world">The location on the point of interest. The values may be obtained from the PointY and  PointX objects within the IDataChartMouse**Event handler.</param> 
        /// <param name="useInterpolation">Will interpolate between the closest two points along the current series line (or area boundary) if true. Otherwise, the nearest value to world within the series will be used.</param>  
        /// <param name="skipUnknowns">Setting skipUnknowns to false forces GetSeriesValue to calculate values if necessary.</param> 
        /// <returns>A Point representing the on screen coordinates of the Volume Value.</returns> 
        public Point GetSeriesVolumeValuePosition(Point world, bool useInterpolation, bool skipUnknowns)
        {
            return DVAPIConverters.ConvertPoint(Implementation.GetSeriesVolumeValuePosition(DVAPIConverters.ConvertPoint(world), useInterpolation, skipUnknowns));
        }
        
        /// <summary>
        /// Resets all the properties on this object to their default values.
        /// </summary>
        public override void Reset()
        {
            // Resets this class's properties first, then the axes, and only then the base
            // properties.
            this.ResetCloseMemberPath();
            this.ResetHighlightedCloseMemberPath();
            this.ResetHighlightedHighMemberPath();
            this.ResetHighlightedLowMemberPath();
            this.ResetHighlightedOpenMemberPath();
            this.ResetHighlightedVolumeMemberPath();
            this.ResetHighMemberPath();
            this.ResetIsCustomCategoryStyleAllowed();
            this.ResetIsTransitionInEnabled();
            this.ResetLowMemberPath();
            this.ResetNegativeBrush();
            this.ResetOpenMemberPath();
            this.ResetTransitionInMode();
            this.ResetVolumeMemberPath();
            // Resetting the axes also clears both stored axis ids through the axis setters.
            this.ResetInternal();
            base.Reset();
        }

        private void ResetInternal()
        {
            this.ResetXAxis();
            this.ResetYAxis();
        }

        #endregion // Public Methods

        #region Events

        #region AssigningCategoryStyle

        private void OnAssigningCategoryStyle(object sender, Infragistics.Controls.Charts.AssigningCategoryStyleEventArgs args)
        {
            // Converts the implementation's event args to their wrapper before raising the public
            // event. The cast throws if the converted object is not an
            // AssigningCategoryStyleEventArgs.
            this.OnAssigningCategoryStyle((AssigningCategoryStyleEventArgs)WidgetUtilities.ToExternalObject(args));
        }

        /// <summary>
        /// Raises the <b>AssigningCategoryStyle</b> event.
        /// </summary>
        /// <param name="e">Event parameter.</param>
        protected virtual void OnAssigningCategoryStyle(AssigningCategoryStyleEventArgs e)
        {
            // The handler list is copied to a local, so a handler removed between the null check
            // and the call cannot cause a null invocation.
            AssigningCategoryStyleEventHandler ev = this._assigningCategoryStyle;
            if (ev != null)
                ev(this, e);
        }

        /// <summary>
        /// Supplies item values on a per item basis.
        /// </summary>
        [LocalizedDescription("LD_FinancialSeries_E_AssigningCategoryStyle")]
        public event AssigningCategoryStyleEventHandler AssigningCategoryStyle
        {
            add
            {
                var oldVal = this._assigningCategoryStyle;
                this._assigningCategoryStyle += value;
                // The bridge is attached to the implementation only on the change from no handlers
                // to some handlers. This way the implementation never holds the bridge twice, and
                // it does no conversion while nobody listens.
                if (this._assigningCategoryStyle != null && oldVal == null)
                {
                    this.Implementation.AssigningCategoryStyle += OnAssigningCategoryStyle;
                }
            }
            remove
            {
                var oldVal = this._assigningCategoryStyle;
                this._assigningCategoryStyle -= value;
                // The bridge is detached only when the last handler is removed. Removing a handler
                // that was never added leaves the list unchanged and does not unhook the bridge.
                if (this._assigningCategoryStyle == null && oldVal != null)
                {
                    this.Implementation.AssigningCategoryStyle -= OnAssigningCategoryStyle;
                }
            }
        }

        #endregion // AssigningCategoryStyle

        #region Typical

        private void OnTypical(object sender, Infragistics.Controls.Charts.FinancialEventArgs e)
        {
            // Converts the implementation's event args to their wrapper. The cast throws if the
            // converted object is not a FinancialEventArgs.
            this.OnTypical((FinancialEventArgs)WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Raises the <b>Typical</b> event.
        /// </summary>
        /// <param name="e">Event parameter.</param>
        protected virtual void OnTypical(FinancialEventArgs e)
        {
            // The handler list is copied to a local so that a removal between the check and the
            // call cannot cause a null invocation.
            FinancialEventHandler ev = this._typical;
            if (ev != null)
                ev(this, e);
        }

        /// <summary>
        /// Occurs when we compute the typical
        /// </summary>
        [LocalizedDescription("LD_FinancialSeries_E_Typical")]
        public event FinancialEventHandler Typical
        {
            add
            {
                var oldVal = this._typical;
                this._typical += value;
                // The bridge is attached to the implementation only when the first handler
                // arrives, so it is never hooked twice.
                if (this._typical != null && oldVal == null)
                {
                    this.Implementation.Typical += OnTypical;
                }
            }
            remove
            {
                var oldVal = this._typical;
                this._typical -= value;
                // The bridge is detached only when the last handler leaves.
                if (this._typical == null && oldVal != null)
                {
                    this.Implementation.Typical -= OnTypical;
                }
            }
        }

        #endregion // Typical

        #region TypicalBasedOn

        private void OnTypicalBasedOn(object sender, Infragistics.Controls.Charts.FinancialEventArgs e)
        {
            // Converts the implementation's event args to their wrapper. The cast throws if the
            // converted object is not a FinancialEventArgs.
            this.OnTypicalBasedOn((FinancialEventArgs)WidgetUtilities.ToExternalObject(e));
        }

        /// <summary>
        /// Raises the <b>TypicalBasedOn</b> event.
        /// </summary>
        /// <param name="e">Event parameter.</param>
        protected virtual void OnTypicalBasedOn(FinancialEventArgs e)
        {
            // The handler list is copied to a local so that a removal between the check and the
            // call cannot cause a null invocation.
            FinancialEventHandler ev = this._typicalBasedOn;
            if (ev != null)
                ev(this, e);
        }

        /// <summary>
        /// Occurs when we are about to compute the typical
        /// </summary>
        [LocalizedDescription("LD_FinancialSeries_E_TypicalBasedOn")]
        public event FinancialEventHandler TypicalBasedOn
        {
            add
            {
                var oldVal = this._typicalBasedOn;
                this._typicalBasedOn += value;
                // The bridge is attached to the implementation only when the first handler
                // arrives, so it is never hooked twice.
                if (this._typicalBasedOn != null && oldVal == null)
                {
                    this.Implementation.TypicalBasedOn += OnTypicalBasedOn;
                }
            }
            remove
            {
                var oldVal = this._typicalBasedOn;
                this._typicalBasedOn -= value;
                // The bridge is detached only when the last handler leaves.
                if (this._typicalBasedOn == null && oldVal != null)
                {
                    this.Implementation.TypicalBasedOn -= OnTypicalBasedOn;
                }
            }
        }

        #endregion // TypicalBasedOn

        #endregion //Event
    }
}
