using System;
using System.ComponentModel;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// An object that scales the size of a series' markers according to data values.
    /// </summary>
    public class SizeScale : Portable.Runtime.IWidgetExternalObject
    {
        #region Constructor

        /// <summary>
        /// Creates an instance of the <see cref="SizeScale"/> object.
        /// </summary>
        public SizeScale()
            : this(new Infragistics.Controls.Charts.SizeScale()) { }

        /// <summary>
        /// Binds to an internal size scale; all properties read and write through it.
        /// </summary>
        internal SizeScale(Infragistics.Controls.Charts.SizeScale impl)
        {
            this._implementation = impl;
            // Registers this wrapper so the internal scale maps back to this same instance.
            this._implementation.ExternalObject = this;
        }

        #endregion //Constructor

        #region Implementation

        /// <summary>
        /// Set once in the constructor; every property is stored on this internal object.
        /// </summary>
        internal readonly Infragistics.Controls.Charts.SizeScale _implementation;
        internal Infragistics.Controls.Charts.SizeScale Implementation { get { return this._implementation; } }

        /// <summary>
        /// Lets the widget runtime map this wrapper back to its internal scale.
        /// </summary>
        object Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

        #endregion //Implementation

        #region Properties

        #region GlobalMaximum

        /// <summary>
        /// Gets/sets the globally determined maximum value for the size scale.
        /// </summary>
        [LocalizedDescription("LD_SizeScale_P_GlobalMaximum")]
        public double GlobalMaximum
        {
            // 0.0 is the default; ShouldSerializeGlobalMaximum and ResetGlobalMaximum rely on it.
            get { return this.Implementation.GlobalMaximum; }
            // Stored on the internal scale; the wrapper does not check it against GlobalMinimum.
            set { this.Implementation.GlobalMaximum = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeGlobalMaximum() { return !this.GlobalMaximum.Equals(0.0); }

        /// <summary>
        /// Resets the <see cref="GlobalMaximum"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetGlobalMaximum() { this.GlobalMaximum = 0.0; }

        #endregion //GlobalMaximum

        #region GlobalMinimum

        /// <summary>
        /// Gets/sets the globally determined minimum value for the size scale.
        /// </summary>
        [LocalizedDescription("LD_SizeScale_P_GlobalMinimum")]
        public double GlobalMinimum
        {
            // 0.0 is the default, which the serialization and reset methods assume.
            get { return this.Implementation.GlobalMinimum; }
            // No order check against GlobalMaximum is made here.
            set { this.Implementation.GlobalMinimum = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeGlobalMinimum() { return !this.GlobalMinimum.Equals(0.0); }

        /// <summary>
        /// Resets the <see cref="GlobalMinimum"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetGlobalMinimum() { this.GlobalMinimum = 0.0; }

        #endregion //GlobalMinimum

        #region IsLogarithmic

        /// <summary>
        /// Gets/sets whether the size scale is using a logarithmic scale.
        /// </summary>
        [LocalizedCategory("LC_Misc")]
        [LocalizedDescription("LD_SizeScale_P_IsLogarithmic")]
        public bool IsLogarithmic
        {
            // False by default; it is serialized only when true.
            get { return this.Implementation.IsLogarithmic; }
            // Whether LogarithmBase is used depends on this flag in the internal scale.
            set { this.Implementation.IsLogarithmic = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeIsLogarithmic() { return this.IsLogarithmic; }

        /// <summary>
        /// Resets the <see cref="IsLogarithmic"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsLogarithmic() { this.IsLogarithmic = false; }

        #endregion //IsLogarithmic

        #region LogarithmBase

        /// <summary>
        /// Gets/sets the base used when calculating positions along a logarithmic size scale.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_SizeScale_P_LogarithmBase")]
        public int LogarithmBase
        {
            // The default of 10 is assumed by ShouldSerializeLogarithmBase and ResetLogarithmBase.
            get { return this.Implementation.LogarithmBase; }
            // Passed through unchanged; bases of 0, 1 or below are not rejected here.
            set { this.Implementation.LogarithmBase = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeLogarithmBase() { return this.LogarithmBase != 10; }

        /// <summary>
        /// Resets the <see cref="LogarithmBase"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLogarithmBase() { this.LogarithmBase = 10; }

        #endregion //LogarithmBase

        #region MaximumValue

        /// <summary>
        /// Gets/sets the highest value of the size scale.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_SizeScale_P_MaximumValue")]
        public double MaximumValue
        {
            // NaN is the "not set" default. Equals is used because NaN == NaN is false, while
            // NaN.Equals(NaN) is true, so ShouldSerializeMaximumValue returns false after a reset.
            get { return this.Implementation.MaximumValue; }
            // Stored as given, including NaN.
            set { this.Implementation.MaximumValue = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeMaximumValue() { return !this.MaximumValue.Equals(double.NaN); }

        /// <summary>
        /// Resets the <see cref="MaximumValue"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetMaximumValue() { this.MaximumValue = double.NaN; }

        #endregion //MaximumValue

        #region MinimumValue

        /// <summary>
        /// Gets/sets the lowest value of the size scale.
        /// </summary>
        [LocalizedCategory("LC_Behavior")]
        [LocalizedDescription("LD_SizeScale_P_MinimumValue")]
        public double MinimumValue
        {
            // Like MaximumValue, NaN means "not set"; the serialization check uses Equals so that
            // a reset value is not serialized.
            get { return this.Implementation.MinimumValue; }
            // Stored as given; no check against MaximumValue is made.
            set { this.Implementation.MinimumValue = value; }
        }

        /// <summary>
        /// Used to determine if the property should be serialized. (Infragistics internal use only).
        /// </summary>
        /// <returns>True if the property should be serialized.</returns>
        protected bool ShouldSerializeMinimumValue() { return !this.MinimumValue.Equals(double.NaN); }

        /// <summary>
        /// Resets the <see cref="MinimumValue"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetMinimumValue() { this.MinimumValue = double.NaN; }

        #endregion //MinimumValue

        #endregion //Properties

        #region Methods

        /// <summary>
        /// Gets the current global maximum for the size scale.
        /// </summary>
        public double GetCurrentGlobalMaximum()
        {
            // Asks the internal scale for the maximum currently in effect, which may differ from
            // the GlobalMaximum property.
            return this.Implementation.GetCurrentGlobalMaximum();
        }

        /// <summary>
        /// Gets the current global minimum for the size scale.
        /// </summary>
        public double GetCurrentGlobalMinimum()
        {
            // Asks the internal scale for the minimum currently in effect.
            return this.Implementation.GetCurrentGlobalMinimum();
        }

        /// <summary>
        /// Resets all properties to their default value.
        /// </summary>
        public virtual void Reset()
        {
            // Restores each property to the default that its ShouldSerialize method assumes, so
            // after Reset nothing is serialized.
            this.ResetGlobalMaximum();
            this.ResetGlobalMinimum();
            this.ResetIsLogarithmic();
            this.ResetLogarithmBase();
            this.ResetMaximumValue();
            this.ResetMinimumValue();
        }

        #endregion //Methods

        #region Events

        #region PropertyChanged

        /// <summary>
        /// Never raised by the internal scale; it fires only when OnPropertyChanged is called
        /// directly or by a derived class.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;

        /// <summary>
        /// Raises the <see cref="PropertyChanged"/> event.
        /// </summary>
        /// <param name="propertyName">The name of the property that changed.</param>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // Copied to a local so a concurrent unsubscribe cannot null the delegate between the
            // check and the call.
            PropertyChangedEventHandler handler = this._propertyChanged;
            if (null != handler)
            {
                // Creates new event arguments for each raise from the property name.
                handler(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        /// <summary>
        /// Raised whenever a property of the size scale is changed.
        /// </summary>
        [LocalizedDescription("LD_SizeScale_E_PropertyChanged")]
        public event PropertyChangedEventHandler PropertyChanged
        {
            // Plain storage; unlike PropertyUpdated, it is not bridged to the internal scale.
            add
            {
                this._propertyChanged += value;
            }
            remove
            {
                this._propertyChanged -= value;
            }
        }

        #endregion //PropertyChanged

        #region PropertyUpdated

        /// <summary>
        /// Raised only after a handler is attached, which is when the internal scale's event is
        /// bridged.
        /// </summary>
        private PropertyUpdatedEventHandler _propertyUpdated;

        /// <summary>
        /// Converts the engine's args to their external wrapper; the cast assumes the runtime maps
        /// them to PropertyUpdatedEventArgs.
        /// </summary>
        private void OnPropertyUpdated(object sender, Infragistics.Controls.Charts.PropertyUpdatedEventArgs e)
        {
            // The conversion reuses the wrapper registered on the internal args if one exists.
            PropertyUpdatedEventArgs args = (PropertyUpdatedEventArgs)Infragistics.Portable.Runtime.WidgetUtilities.ToExternalObject(e);
            this.OnPropertyUpdated(args);
        }

        /// <summary>
        /// Raises the <see cref="PropertyUpdated"/> event.
        /// </summary>
        /// <param name="e">Arguments of the event being raised.</param>
        protected virtual void OnPropertyUpdated(PropertyUpdatedEventArgs e)
        {
            // A local copy keeps the null check and the call consistent when handlers change
            // concurrently.
            PropertyUpdatedEventHandler handler = this._propertyUpdated;
            if (null != handler)
            {
                handler(this, e);
            }
        }

        /// <summary>
        /// Raised whenever a property of the size scale is updated.
        /// </summary>
        [LocalizedDescription("LD_SizeScale_E_PropertyUpdated")]
        public event PropertyUpdatedEventHandler PropertyUpdated
        {
            add
            {
                // Subscribes to the internal scale only when moving from zero handlers to one, so
                // the bridge is never attached twice.
                PropertyUpdatedEventHandler oldHandler = this._propertyUpdated;
                _propertyUpdated += value;
                if (_propertyUpdated != null && oldHandler == null)
                {
                    this.Implementation.PropertyUpdated += OnPropertyUpdated;
                }
            }
            remove
            {
                // Detaches from the internal scale once the last handler is gone, removing the
                // internal object's reference back to this wrapper.
                PropertyUpdatedEventHandler oldHandler = this._propertyUpdated;
                _propertyUpdated -= value;
                if (_propertyUpdated == null && oldHandler != null)
                {
                    this.Implementation.PropertyUpdated -= OnPropertyUpdated;
                }
            }
        }

        #endregion //PropertyUpdated

        #endregion //Events
    }
}
