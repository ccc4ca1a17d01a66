using System;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Interactions.Primitives
{
    /// <summary>
    /// Base for all Visual Model animated visuals for the XamBusyIndicator.  Implements VSM state transitions.
    /// </summary>
    [TemplateVisualState(Name = "IsAnimating", GroupName = "AnimationStates")]        
    public abstract class BusyAnimationPresenter : Control
    {
        #region Private fields

        /// <summary>
        /// This property is never set in this class; the getter only reads it, so it stays 0.0
        /// unless a derived type or template animates it.
        /// </summary>
        const string AnimatedProgressValuePropertyName = "AnimatedProgressValue";
        /// <summary>
		/// The AnimatedProgressValue dependency property.
		/// </summary>
		public static readonly DependencyProperty AnimatedProgressValueProperty =
			 DependencyProperty.Register(
				  AnimatedProgressValuePropertyName,
				  typeof(double),
				  typeof(BusyAnimationPresenter),
				  new PropertyMetadata(0.0));

        /// <summary>
        /// Only the key can write this property, and it stays private; outside code can read the
        /// presenter but only SetAnimationPresenter, which is internal, assigns it.
        /// </summary>
        const string AnimationPresenterPropertyName = "AnimationPresenter";
        /// <summary>
        /// Registered with Inherits, so every element below a presenter in the logical or visual
        /// tree reads the nearest presenter through GetAnimationPresenter without walking the tree
        /// itself.
        /// </summary>
        private static readonly DependencyPropertyKey AnimationPresenterPropertyKey =
             DependencyProperty.RegisterAttachedReadOnly(
                  AnimationPresenterPropertyName,
                  typeof(BusyAnimationPresenter),
                  typeof(BusyAnimationPresenter),
                  new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.Inherits));

        /// <summary>
        /// The AnimationPresenter dependency property.
        /// </summary>
        public static readonly DependencyProperty AnimationPresenterProperty =
            AnimationPresenterPropertyKey.DependencyProperty;

        /// <summary>
        /// Defaults to three seconds. A Duration can also be Automatic or Forever, and this
        /// property accepts either one.
        /// </summary>
        const string AnimationTotalDurationPropertyName = "AnimationTotalDuration";
        /// <summary>
        /// The AnimationTotalDuration dependency property.
        /// </summary>
        public static readonly DependencyProperty AnimationTotalDurationProperty =
            DependencyProperty.Register(
                 AnimationTotalDurationPropertyName,
                 typeof(Duration),
                 typeof(BusyAnimationPresenter),
                 new PropertyMetadata(new Duration(TimeSpan.FromSeconds(3.0))));
        #endregion //Private fields

        #region Constructor

        /// <summary>
        /// Initializes the <see cref="BusyAnimationPresenter"/> class.
        /// </summary>
        static BusyAnimationPresenter()
        {
            // Points the default style lookup at this type. A derived type that wants its own
            // theme style must override the key again.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(BusyAnimationPresenter), new FrameworkPropertyMetadata(typeof(BusyAnimationPresenter)));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="BusyAnimationPresenter"/> class.
        /// </summary>
        public BusyAnimationPresenter()
        {
            // in order for FindAncestor (used for inheritance) to work this control needs to know about itself :/
            SetAnimationPresenter(this, this);
        }

		#endregion //Constructor	
    
		#region Properties

		#region AnimatedProgressValue

		/// <summary>
		/// Gets the AnimatedProgressValue. That is, the <see cref="XamBusyIndicator.ProgressValue"/> in 
		/// a <see cref="Double"/> between 0.0 and 1.0.
		/// </summary>
		/// <seealso cref="AnimatedProgressValueProperty"/>
		public double AnimatedProgressValue
		{
			// Read-only accessor: there is no CLR setter, so binding or animation must target
			// AnimatedProgressValueProperty directly.
			get
			{
				return (double)this.GetValue(BusyAnimationPresenter.AnimatedProgressValueProperty);
			}

		}
		#endregion //AnimatedProgressValue	
    
        #region AnimationPresenter
        /// <summary>
        /// Returns the AnimationPresenter for the specified element.
        /// </summary>        
        public static BusyAnimationPresenter GetAnimationPresenter(DependencyObject obj)
        {
            return (BusyAnimationPresenter)obj.GetValue(BusyAnimationPresenter.AnimationPresenterProperty);
        }

        /// <summary>
        /// Writes through the read-only key. Setting a value on an element stops it from inheriting
        /// a presenter from its ancestors.
        /// </summary>
        internal static void SetAnimationPresenter(DependencyObject obj, BusyAnimationPresenter value)
        {
            obj.SetValue(BusyAnimationPresenter.AnimationPresenterPropertyKey, value);
        }
        #endregion //AnimationPresenter

        #region AnimationTotalDuration

        /// <summary>
        /// Gets or sets the AnimationTotalDuration.
        /// </summary>
        /// <seealso cref="AnimationTotalDurationProperty"/>
        public Duration AnimationTotalDuration
        {
            get
            {
                return (Duration)this.GetValue(BusyAnimationPresenter.AnimationTotalDurationProperty);
            }
            set
            {
                this.SetValue(BusyAnimationPresenter.AnimationTotalDurationProperty, value);
            }
        }
        #endregion //AnimationTotalDuration	
    
		#endregion //Properties

		#region Methods

        #region EnsureCurrentState
        /// <summary>
        /// The state depends only on the busy indicator found for this control. With no indicator,
        /// or one that is not visible, the control goes to IsNotAnimating. Transitions are off, so
        /// the switch is immediate.
        /// </summary>
        internal void EnsureCurrentState()
        {
            XamBusyIndicator parentBusyIndicator = XamBusyIndicator.GetBusyIndicator(this);
            if (parentBusyIndicator != null && parentBusyIndicator.IsIndicatorVisible)
                VisualStateManager.GoToState(this, "IsAnimating", false);
            else
                VisualStateManager.GoToState(this, "IsNotAnimating", false);
        }
        #endregion //EnsureCurrentState

        #region MeasureOverride

        /// <summary>
        /// Determines the desired size of a <see cref="T:System.Windows.Controls.Control" />.
        /// </summary>
        /// <param name="availableSize">The available size that was given by the layout system.</param>
        /// <returns>The desired size of the present.</returns>
        protected override Size MeasureOverride(Size availableSize)
        {
            // regardless of visibily, control may not ever have been loaded so no state may have been applied.  ensure one is.
            EnsureCurrentState();

            // The state is applied before base measuring, so a visual state that changes template
            // parts is in place when the template is measured.
            return base.MeasureOverride(availableSize);
        }
        #endregion //MeasureOverride

        #endregion //Methods
    }
}
