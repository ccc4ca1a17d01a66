using System;
using System.ComponentModel;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Contains details of property that is going to be overlaid onto an object.
    /// Specific to <see cref="SeriesLayerCollection"/>
    /// </summary>
    /// <seealso cref="SeriesLayerCollection"/>
    public
		class SeriesLayerPropertyOverlay : 
			IWidgetExternalObject
    {
        #region Members

        internal readonly Infragistics.Controls.Charts.SeriesLayerPropertyOverlay _implementation;
        /// <summary>
        /// Raised only through OnPropertyChanged; never wired to an engine event.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Handler lists for the engine-backed events; each is hooked to the engine only while it
        /// is non-empty.
        /// </summary>
        private PropertyUpdatedEventHandler _propertyUpdated;
        private SeriesLayerPropertyOverlayValueResolvingEventHandler _valueResolving;

        #endregion // Members

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the SeriesLayerPropertyOverlay class.
        /// </summary>
        public SeriesLayerPropertyOverlay()
            : this(new Infragistics.Controls.Charts.SeriesLayerPropertyOverlay()) { }

        internal SeriesLayerPropertyOverlay(Infragistics.Controls.Charts.SeriesLayerPropertyOverlay impl)
        {
            _implementation = impl;
            // Links the engine overlay back to this wrapper so WidgetUtilities can find it from
            // the engine side.
            _implementation.ExternalObject = this;
        }
        #endregion // Constructor

		#region Properties

		#region Public

		#region CurrentValuePropertyName

		/// <summary>
		/// Gets/sets the name of the update value that will be displayed
		/// </summary>
		public string CurrentValuePropertyName
		{
			get
			{
				return this.Implementation.CurrentValuePropertyName;
			}
			set
			{
				this.Implementation.CurrentValuePropertyName = value;
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="SeriesLayerPropertyOverlay.CurrentValuePropertyName"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// True if the <see cref="SeriesLayerPropertyOverlay.CurrentValuePropertyName"/> property has been set; 
		/// otherwise, false.
		/// </returns>
		protected bool ShouldSerializeCurrentValuePropertyName()
		{
			return this.CurrentValuePropertyName != null;
		}

		/// <summary>
		/// Resets the <see cref="CurrentValuePropertyName"/> property to its default value.
		/// </summary>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetCurrentValuePropertyName()
		{
			this.CurrentValuePropertyName = null;
		}

        #endregion // CurrentValuePropertyName

		#endregion // Public

		#region Internal

		internal Infragistics.Controls.Charts.SeriesLayerPropertyOverlay Implementation { get { return _implementation; } }

		#endregion // Internal

		#region Public

		#region InternalPropertyName
		/// <summary>
		/// Gets the name of the property on the target object resolved with the fully-qualified
		/// property <see cref="PropertyName"/>.
		/// </summary>
		public string InternalPropertyName
		{
			get
			{
				return this.Implementation.InternalPropertyName;
			}
		}
		#endregion // InternalPropertyName

		#region IsAlwaysApplied

		/// <summary>
		/// Indicates whether this overlay will be automatically applied when bound to a new Series state.
		/// </summary>
		public bool IsAlwaysApplied
		{
			get
			{
				return this.Implementation.IsAlwaysApplied;
			}
			set
			{
				this.Implementation.IsAlwaysApplied = value;
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="SeriesLayerPropertyOverlay.IsAlwaysApplied"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// True if the <see cref="SeriesLayerPropertyOverlay.IsAlwaysApplied"/> property has been set; 
		/// otherwise, false.
		/// </returns>
		protected bool ShouldSerializeIsAlwaysApplied()
		{
			// False is the default, so only a true value is persisted.
			return this.IsAlwaysApplied;
		}

		/// <summary>
		/// Resets the <see cref="IsAlwaysApplied"/> property to its default value.
		/// </summary>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetIsAlwaysApplied()
		{
			this.IsAlwaysApplied = false;
		}

		#endregion IsAlwaysApplied

		#region IsSourceOverlay

		/// <summary>
		/// Indicates whether this overlay is a source overlay.
		/// </summary>
		public bool IsSourceOverlay
		{
			get
			{
				return this.Implementation.IsSourceOverlay;
			}
			set
			{
				this.Implementation.IsSourceOverlay = value;
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="SeriesLayerPropertyOverlay.IsSourceOverlay"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// True if the <see cref="SeriesLayerPropertyOverlay.IsSourceOverlay"/> property has been set; 
		/// otherwise, false.
		/// </returns>
		protected bool ShouldSerializeIsSourceOverlay()
		{
			// Only a true value is persisted, as false is the default.
			return this.IsSourceOverlay;
		}

		/// <summary>
		/// Resets the <see cref="IsSourceOverlay"/> property to its default value.
		/// </summary>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetIsSourceOverlay()
		{
			this.IsSourceOverlay = false;
		}

		#endregion IsSourceOverlay

		object IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#region PropertyName
		/// <summary>
		/// Gets/sets the name of the property defined on the series that the overlay applies to.
		/// Property name can be fully-qualified.
		/// </summary>
		public string PropertyName
		{
			get
			{
				return this.Implementation.PropertyName;
			}
			set
			{
				this.Implementation.PropertyName = value;
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="SeriesLayerPropertyOverlay.PropertyName"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// True if the <see cref="SeriesLayerPropertyOverlay.PropertyName"/> property has been set; 
		/// otherwise, false.
		/// </returns>
		protected bool ShouldSerializePropertyName()
		{
			return this.PropertyName != null;
		}

		/// <summary>
		/// Resets the <see cref="PropertyName"/> property to its default value.
		/// </summary>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetPropertyName()
		{
			this.PropertyName = null;
		}

		#endregion // PropertyName

		#region Value
		/// <summary>
		/// Gets/sets value of the property that will be applied.
		/// </summary>
		public object Value
		{
			get
			{
				return this.Implementation.Value;
			}
			set
			{
				this.Implementation.Value = value;
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="SeriesLayerPropertyOverlay.Value"/> property should be persisted.
		/// </summary>
		/// <returns>
		/// True if the <see cref="SeriesLayerPropertyOverlay.Value"/> property has been set; 
		/// otherwise, false.
		/// </returns>
		protected bool ShouldSerializeValue()
		{
			// A null value counts as unset and is not persisted.
			return this.Value != null;
		}

		/// <summary>
		/// Resets the <see cref="Value"/> property to its default value.
		/// </summary>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
		public void ResetValue()
		{
			this.Value = null;
		}
		#endregion // Value
		#endregion // Public
        #endregion // Properties

		#region Methods

		#region Public

		#region Reset
		/// <summary>
		/// Resets the properties back to the default state.
		/// </summary>
		public virtual void Reset()
		{
			// All five properties go back to their defaults: the strings and Value to null, the
			// flags to false.
			this.ResetCurrentValuePropertyName();
			this.ResetIsAlwaysApplied();
			this.ResetIsSourceOverlay();
			this.ResetPropertyName();
			this.ResetValue();
        }
        #endregion // Reset

        #endregion // Public

        #region Protected

        #region OnPropertyChanged

        /// <summary>
        /// Raises the PropertyChanged event.
        /// </summary>
        protected virtual void OnPropertyChanged(String propertyName)
        {
            PropertyChangedEventHandler evt = this._propertyChanged;

            if (evt != null)
                evt(this, new PropertyChangedEventArgs(propertyName));
        }

        #endregion // OnPropertyChanged

        #region OnPropertyUpdated

        /// <summary>
        /// Raises the <see cref="PropertyUpdated"/> event.
        /// </summary>
        /// <param name="e">The event arguments.</param>
        protected virtual void OnPropertyUpdated(PropertyUpdatedEventArgs e)
        {
            PropertyUpdatedEventHandler evt = this._propertyUpdated;

            if (evt != null)
                evt(this, e);
        }
        private void OnPropertyUpdated(object sender, Infragistics.Controls.Charts.PropertyUpdatedEventArgs e)
        {
            // The engine args are swapped for their wrapper through the ExternalObject link; the
            // cast fails if that wrapper is not a PropertyUpdatedEventArgs.
            this.OnPropertyUpdated((PropertyUpdatedEventArgs)WidgetUtilities.ToExternalObject(e));
        }
        #endregion // OnPropertyUpdated

        #region OnValueResolving

        /// <summary>
        /// Called when a value is resolving.
        /// </summary>
        /// <param name="e">The event arguments.</param>
        protected virtual void OnValueResolving(SeriesLayerPropertyOverlayValueResolvingEventArgs e)
        {
            SeriesLayerPropertyOverlayValueResolvingEventHandler evt = this._valueResolving;

            if (evt != null)
                evt(this, e);
        }

        private void OnValueResolving(object sender, Infragistics.Controls.Charts.SeriesLayerPropertyOverlayValueResolvingEventArgs e)
        {
            // Handlers receive the wrapper args, so changes they make reach the engine args behind
            // them.
            this.OnValueResolving((SeriesLayerPropertyOverlayValueResolvingEventArgs)WidgetUtilities.ToExternalObject(e));
        }
        #endregion // OnValueResolving

        #endregion // Protected

        #endregion // Methods

        #region Events

        #region PropertyChanged

        /// <summary>
        /// Occurs when a specified property has changed.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                this._propertyChanged += value;
            }
            remove
            {
                this._propertyChanged -= value;
            }
        }

        #endregion // PropertyChanged

        #region PropertyUpdated

        /// <summary>
        /// Occurs when a property of the overlay has been updated.
        /// </summary>
        public event PropertyUpdatedEventHandler PropertyUpdated
        {
            add
            {
                PropertyUpdatedEventHandler oldEvent = this._propertyUpdated;
                this._propertyUpdated += value;

                // Subscribes to the engine only for the first handler.
                if (this._propertyUpdated != null && oldEvent == null)
                    this.Implementation.PropertyUpdated += this.OnPropertyUpdated;
            }
            remove
            {
                PropertyUpdatedEventHandler oldEvent = this._propertyUpdated;
                this._propertyUpdated -= value;

                // Detaches from the engine once the last handler is removed.
                if (this._propertyUpdated == null && oldEvent != null)
                    this.Implementation.PropertyUpdated -= this.OnPropertyUpdated;
            }
        }

        #endregion // PropertyUpdated

        #region ValueResolving

        /// <summary>
        /// Occurs when the value of the overlay is being resolved.
        /// </summary>
        public event SeriesLayerPropertyOverlayValueResolvingEventHandler ValueResolving
        {
            add
            {
                SeriesLayerPropertyOverlayValueResolvingEventHandler oldEvent = this._valueResolving;
                this._valueResolving += value;

                // The engine is subscribed only for the first handler, keeping one engine
                // subscription at most.
                if (this._valueResolving != null && oldEvent == null)
                    this.Implementation.ValueResolving += this.OnValueResolving;
            }
            remove
            {
                SeriesLayerPropertyOverlayValueResolvingEventHandler oldEvent = this._valueResolving;
                this._valueResolving -= value;

                // Unsubscribes from the engine when no handlers remain.
                if (this._valueResolving == null && oldEvent != null)
                    this.Implementation.ValueResolving -= this.OnValueResolving;
            }
        }

        #endregion // ValueResolving

        #endregion // Events
	}
}
