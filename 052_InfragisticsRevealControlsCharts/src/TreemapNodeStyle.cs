namespace Infragistics.Reveal.Controls.Charts {
	using System;
	using System.ComponentModel;
	using System.Linq;
	using System.Windows;
	using System.Windows.Media;
	using System.Windows.Media.Animation;
	using System.Windows.Media.Effects;
	using System.Windows.Threading;
	using System.Runtime.CompilerServices;
	using System.Windows.Automation.Peers;
	using System.Windows.Automation;
	using Infragistics.Reveal;
	using Infragistics.Reveal.UI.Panes;
	using Infragistics.Reveal.Controls;
	using Infragistics.Reveal.Controls.Charts.Implementation;

	/// <summary>
	/// The TreemapNodeStyle type.
	/// </summary>
	/// <threadsafety static="true" instance="true"/>
	public class TreemapNodeStyle : DependencyObject, INotifyPropertyChanged, IWidgetExternalObject
	{
		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="TreemapNodeStyle"/> class.
		/// </summary>
		public TreemapNodeStyle()
			:
			this(new Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyle())
		{ }

		/// <summary>
		/// Initializes a new instance of the <see cref="TreemapNodeStyle"/> class.
		/// </summary>
		internal TreemapNodeStyle(Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyle impl)
		{
			// Links both ways: the inner object gets this wrapper through ExternalObject, and
			// InternalObject hands it back.
			_implementation = impl;
			_implementation.ExternalObject = this;
			// Inner change notifications are forwarded only if the inner object supports them.
			// Without that, the wrapper's values flow inward only.
			INotifyPropertyChanged polyInpc = _implementation as INotifyPropertyChanged;
			if (polyInpc != null)
			{
				polyInpc.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
			}
		}
		#endregion Constructors

		#region Fields
		
		/// <summary>
		///Identifies the <see cref="FadeOpacity"/> dependency property.
		///</summary>
		public static readonly DependencyProperty FadeOpacityProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("FadeOpacity"
								, typeof(double)
								, typeof(TreemapNodeStyle)
								, double.NaN
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.FadeOpacity = (double)v, "FadeOpacity"); }
								);
		/// <summary>
		///Identifies the <see cref="Fill"/> dependency property.
		///</summary>
		public static readonly DependencyProperty FillProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Fill"
								, typeof(System.Windows.Media.Brush)
								, typeof(TreemapNodeStyle)
								, null
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.Fill = (System.Windows.Media.Brush)v, "Fill"); }
								);
		/// <summary>
		///Identifies the <see cref="HeaderBackground"/> dependency property.
		///</summary>
		public static readonly DependencyProperty HeaderBackgroundProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("HeaderBackground"
								, typeof(System.Windows.Media.Brush)
								, typeof(TreemapNodeStyle)
								, null
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.HeaderBackground = (System.Windows.Media.Brush)v, "HeaderBackground"); }
								);
		/// <summary>
		///Identifies the <see cref="HeaderHeight"/> dependency property.
		///</summary>
		public static readonly DependencyProperty HeaderHeightProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("HeaderHeight"
								, typeof(double)
								, typeof(TreemapNodeStyle)
								, double.NaN
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.HeaderHeight = (double)v, "HeaderHeight"); }
								);
		/// <summary>
		///Identifies the <see cref="HeaderHoverBackground"/> dependency property.
		///</summary>
		public static readonly DependencyProperty HeaderHoverBackgroundProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("HeaderHoverBackground"
								, typeof(System.Windows.Media.Brush)
								, typeof(TreemapNodeStyle)
								, null
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.HeaderHoverBackground = (System.Windows.Media.Brush)v, "HeaderHoverBackground"); }
								);
		/// <summary>
		///Identifies the <see cref="HeaderHoverTextColor"/> dependency property.
		///</summary>
		public static readonly DependencyProperty HeaderHoverTextColorProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("HeaderHoverTextColor"
								, typeof(System.Windows.Media.Brush)
								, typeof(TreemapNodeStyle)
								, null
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.HeaderHoverTextColor = (System.Windows.Media.Brush)v, "HeaderHoverTextColor"); }
								);
		/// <summary>
		///Identifies the <see cref="HeaderLabelMargin"/> dependency property.
		///</summary>
		public static readonly DependencyProperty HeaderLabelMarginProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("HeaderLabelMargin"
								, typeof(System.Windows.Thickness)
								, typeof(TreemapNodeStyle)
								, new System.Windows.Thickness(5,3,5,3)
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.HeaderLabelMargin = (System.Windows.Thickness)v, "HeaderLabelMargin"); }
								);
		/// <summary>
		///Identifies the <see cref="HeaderTextColor"/> dependency property.
		///</summary>
		public static readonly DependencyProperty HeaderTextColorProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("HeaderTextColor"
								, typeof(System.Windows.Media.Brush)
								, typeof(TreemapNodeStyle)
								, null
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.HeaderTextColor = (System.Windows.Media.Brush)v, "HeaderTextColor"); }
								);
		/// <summary>
		///Identifies the <see cref="HighlightingHandled"/> dependency property.
		///</summary>
		public static readonly DependencyProperty HighlightingHandledProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("HighlightingHandled"
								, typeof(bool)
								, typeof(TreemapNodeStyle)
								, false
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.HighlightingHandled = (bool)v, "HighlightingHandled"); }
								);
		/// <summary>
		///Identifies the <see cref="Label"/> dependency property.
		///</summary>
		public static readonly DependencyProperty LabelProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Label"
								, typeof(string)
								, typeof(TreemapNodeStyle)
								, null
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.Label = (string)v, "Label"); }
								);
		/// <summary>
		///Identifies the <see cref="LabelHorizontalAlignment"/> dependency property.
		///</summary>
		public static readonly DependencyProperty LabelHorizontalAlignmentProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("LabelHorizontalAlignment"
								, typeof(System.Windows.HorizontalAlignment)
								, typeof(TreemapNodeStyle)
								, System.Windows.HorizontalAlignment.Center
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.LabelHorizontalAlignment = (System.Windows.HorizontalAlignment)v, "LabelHorizontalAlignment"); }
								);
		/// <summary>
		///Identifies the <see cref="LabelMargin"/> dependency property.
		///</summary>
		public static readonly DependencyProperty LabelMarginProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("LabelMargin"
								, typeof(System.Windows.Thickness)
								, typeof(TreemapNodeStyle)
								, new System.Windows.Thickness(5,3,5,3)
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.LabelMargin = (System.Windows.Thickness)v, "LabelMargin"); }
								);
		/// <summary>
		///Identifies the <see cref="LabelVerticalAlignment"/> dependency property.
		///</summary>
		public static readonly DependencyProperty LabelVerticalAlignmentProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("LabelVerticalAlignment"
								, typeof(System.Windows.VerticalAlignment)
								, typeof(TreemapNodeStyle)
								, System.Windows.VerticalAlignment.Center
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.LabelVerticalAlignment = (System.Windows.VerticalAlignment)v, "LabelVerticalAlignment"); }
								);
		/// <summary>
		///Identifies the <see cref="Opacity"/> dependency property.
		///</summary>
		public static readonly DependencyProperty OpacityProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Opacity"
								, typeof(double)
								, typeof(TreemapNodeStyle)
								, double.NaN
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.Opacity = (double)v, "Opacity"); }
								);
		/// <summary>
		///Identifies the <see cref="Outline"/> dependency property.
		///</summary>
		public static readonly DependencyProperty OutlineProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Outline"
								, typeof(System.Windows.Media.Brush)
								, typeof(TreemapNodeStyle)
								, null
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.Outline = (System.Windows.Media.Brush)v, "Outline"); }
								);
		/// <summary>
		///Identifies the <see cref="StrokeThickness"/> dependency property.
		///</summary>
		public static readonly DependencyProperty StrokeThicknessProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("StrokeThickness"
								, typeof(double)
								, typeof(TreemapNodeStyle)
								, double.NaN
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.StrokeThickness = (double)v, "StrokeThickness"); }
								);
		/// <summary>
		///Identifies the <see cref="TextColor"/> dependency property.
		///</summary>
		public static readonly DependencyProperty TextColorProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("TextColor"
								, typeof(System.Windows.Media.Brush)
								, typeof(TreemapNodeStyle)
								, null
								, (d, e) => { SetInnerProperty((TreemapNodeStyle)d, e.NewValue, (c, v) => c.Implementation.TextColor = (System.Windows.Media.Brush)v, "TextColor"); }
								);
		/// <summary>
		/// Set once in the constructor. Each dependency property registered above has a change
		/// callback that writes the new value into this object through SetInnerProperty. Registered
		/// defaults never run that callback, so the inner object keeps its own initial values until
		/// a property is set here or a full resync copies them out.
		/// </summary>
		internal readonly Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyle _implementation;
		/// <summary>
		/// See PropertyChanged event.
		/// </summary>
		protected string _innerPropertyBeingSet;
		#endregion Fields

		#region Methods
		
		/// <summary>
		/// Sets the value of a non-dependency property and restores it without raising change callbacks for being changed from code.
		/// This method is intended to be used in the PropertyChanged event handler method.
		/// </summary>
		/// <typeparam name="T">Has to be the type of the owner.</typeparam>
		/// <param name="d">The target object whose property will be set.</param>
		/// <param name="newValue">The new value to set to the property.</param>
		/// <param name="setter">
		/// The setter provided to set the property.
		/// This is an Action&lt;T, object&gt; delegate which takes the owner and the new property value and assigns them to the real setter.
		/// </param>
		/// <param name="propertyName">
		/// The name of the property which will be set. 
		/// </param>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : TreemapNodeStyle
		{
			// Saves the outer name so nested calls restore it. The finally clears the mark even
			// when the setter throws; otherwise later notifications for that name would keep being
			// dropped.
			string changedProperty = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			try
			{
				setter(d, newValue);
			}
			finally
			{
				d._innerPropertyBeingSet = changedProperty;
			}
		}
		/// <summary>
		///Raises the PropertyChanged event.
		///</summary>
		///<param name="propertyName">The name of the property that changed</param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			// The local copy means a handler removed on another thread between the null check and
			// the call cannot cause a NullReferenceException.
			var handler = this.PropertyChanged;
			if (handler != null)
				handler(this, new PropertyChangedEventArgs(propertyName));
		}
		#endregion Methods

		#region Properties
		
		/// <summary>
		///Gets or sets the opacity to fade to when selecting specified items.
		///</summary>
		public double FadeOpacity
		{
			get { return (double)this.GetValue(FadeOpacityProperty); }
			// SetValue runs the registered change callback only when the effective value really
			// changes, so setting the same value twice reaches Implementation once.
			set { this.SetValue(FadeOpacityProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the brush or color used to fill the nodes.
		///</summary>
		public System.Windows.Media.Brush Fill
		{
			get { return (System.Windows.Media.Brush)this.GetValue(FillProperty); }
			set { this.SetValue(FillProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the brush used for the header's background.
		///</summary>
		public System.Windows.Media.Brush HeaderBackground
		{
			get { return (System.Windows.Media.Brush)this.GetValue(HeaderBackgroundProperty); }
			set { this.SetValue(HeaderBackgroundProperty, value); }
		}
		
		/// <summary>
		///Gets or sets height of the node when HeaderMode is set to Fixed/Auto.
		///</summary>
		public double HeaderHeight
		{
			get { return (double)this.GetValue(HeaderHeightProperty); }
			set { this.SetValue(HeaderHeightProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the brush used for the header's background on hover.
		///</summary>
		public System.Windows.Media.Brush HeaderHoverBackground
		{
			get { return (System.Windows.Media.Brush)this.GetValue(HeaderHoverBackgroundProperty); }
			set { this.SetValue(HeaderHoverBackgroundProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the brush used for the header's font's color on hover.
		///</summary>
		public System.Windows.Media.Brush HeaderHoverTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(HeaderHoverTextColorProperty); }
			set { this.SetValue(HeaderHoverTextColorProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the margin used for the header's text.
		///</summary>
		public System.Windows.Thickness HeaderLabelMargin
		{
			// Thickness is a struct, so changing a field of the returned value only alters a copy.
			// Assign a whole new Thickness to update both the wrapper and the inner object.
			get { return (System.Windows.Thickness)this.GetValue(HeaderLabelMarginProperty); }
			set { this.SetValue(HeaderLabelMarginProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the brush used for the header's font's color.
		///</summary>
		public System.Windows.Media.Brush HeaderTextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(HeaderTextColorProperty); }
			set { this.SetValue(HeaderTextColorProperty, value); }
		}
		
		/// <summary>
		///Gets/sets if the OnNodeHighlighting method should be called for this node.
		///</summary>
		public bool HighlightingHandled
		{
			get { return (bool)this.GetValue(HighlightingHandledProperty); }
			set { this.SetValue(HighlightingHandledProperty, value); }
		}
		
		internal Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyle Implementation
		{
			get { return _implementation; }
		}
		/// <summary>
		/// Hands out the inner engine object that backs this wrapper.
		/// </summary>
		object IWidgetExternalObject.InternalObject
		{
			get { return this.Implementation; }
		}
		
		/// <summary>
		///Gets or sets the format string to be applied in the template for the labels.
		///</summary>
		public string Label
		{
			get { return (string)this.GetValue(LabelProperty); }
			set { this.SetValue(LabelProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the HorizontalAlignment property used for the content's presenter.
		///</summary>
		public System.Windows.HorizontalAlignment LabelHorizontalAlignment
		{
			get { return (System.Windows.HorizontalAlignment)this.GetValue(LabelHorizontalAlignmentProperty); }
			set { this.SetValue(LabelHorizontalAlignmentProperty, value); }
		}
		
		/// <summary>
		///Gets or sets a Thickness structure that specifies outer margin of the label when inside a node.
		///</summary>
		public System.Windows.Thickness LabelMargin
		{
			// Thickness is a struct, so editing the returned value has no effect until it is
			// assigned back.
			get { return (System.Windows.Thickness)this.GetValue(LabelMarginProperty); }
			set { this.SetValue(LabelMarginProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the VerticalAlignment property used for the content's presenter.
		///</summary>
		public System.Windows.VerticalAlignment LabelVerticalAlignment
		{
			get { return (System.Windows.VerticalAlignment)this.GetValue(LabelVerticalAlignmentProperty); }
			set { this.SetValue(LabelVerticalAlignmentProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the opacity Fill, Header and Outline. 
		///</summary>
		public double Opacity
		{
			get { return (double)this.GetValue(OpacityProperty); }
			set { this.SetValue(OpacityProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the brush  or color used for the outline color of the nodes.
		///</summary>
		public System.Windows.Media.Brush Outline
		{
			get { return (System.Windows.Media.Brush)this.GetValue(OutlineProperty); }
			set { this.SetValue(OutlineProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the width/thickness of the node.
		///</summary>
		public double StrokeThickness
		{
			get { return (double)this.GetValue(StrokeThicknessProperty); }
			set { this.SetValue(StrokeThicknessProperty, value); }
		}
		
		/// <summary>
		///Gets or sets the brush used for the node's font's color.
		///</summary>
		public System.Windows.Media.Brush TextColor
		{
			get { return (System.Windows.Media.Brush)this.GetValue(TextColorProperty); }
			set { this.SetValue(TextColorProperty, value); }
		}
		#endregion Properties

		#region Events and overriden method to raise property changed
		/// <summary>
		///Occurs when a dependency property has been set.
		///</summary>
	#pragma warning disable 67
		public event PropertyChangedEventHandler PropertyChanged;
	#pragma warning restore 67

		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// While a change callback pushes a value inward, _innerPropertyBeingSet holds that
			// property's name, so the inner notification for it stops here. As a result, a value
			// set on the wrapper neither re-runs SetCurrentValue nor raises this wrapper's
			// PropertyChanged from this path. Only changes that start in the inner object get past
			// this check.
			if (e.PropertyName == _innerPropertyBeingSet)
			{
				return;
			}

			OnImplementation_PropertyChanged(e.PropertyName);
		}

		/// <summary>
		/// Copies values out of Implementation first and raises PropertyChanged second, so handlers
		/// that read the wrapper see the new values.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			// sync all properties
			if (string.IsNullOrEmpty(propertyName))
			{
				// SetCurrentValue changes the value while keeping a binding or style set on the
				// wrapper in place. It still runs the change callback, which writes the same value
				// back into Implementation under SetInnerProperty; the resulting echo is dropped
				// by the name check above.
				SetCurrentValue(FadeOpacityProperty, this.Implementation.FadeOpacity);
				SetCurrentValue(FillProperty, this.Implementation.Fill);
				SetCurrentValue(HeaderBackgroundProperty, this.Implementation.HeaderBackground);
				SetCurrentValue(HeaderHeightProperty, this.Implementation.HeaderHeight);
				SetCurrentValue(HeaderHoverBackgroundProperty, this.Implementation.HeaderHoverBackground);
				SetCurrentValue(HeaderHoverTextColorProperty, this.Implementation.HeaderHoverTextColor);
				SetCurrentValue(HeaderLabelMarginProperty, this.Implementation.HeaderLabelMargin);
				SetCurrentValue(HeaderTextColorProperty, this.Implementation.HeaderTextColor);
				SetCurrentValue(HighlightingHandledProperty, this.Implementation.HighlightingHandled);
				SetCurrentValue(LabelProperty, this.Implementation.Label);
				SetCurrentValue(LabelHorizontalAlignmentProperty, this.Implementation.LabelHorizontalAlignment);
				SetCurrentValue(LabelMarginProperty, this.Implementation.LabelMargin);
				SetCurrentValue(LabelVerticalAlignmentProperty, this.Implementation.LabelVerticalAlignment);
				SetCurrentValue(OpacityProperty, this.Implementation.Opacity);
				SetCurrentValue(OutlineProperty, this.Implementation.Outline);
				SetCurrentValue(StrokeThicknessProperty, this.Implementation.StrokeThickness);
				SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
			}
			else
			{
				// A name not listed here is ignored. A new dependency property must appear in
				// three places: the bulk list above, this switch, and the raise list below.
				// Otherwise it drifts out of sync or never notifies.
				switch (propertyName)
				{
					case "FadeOpacity":
						SetCurrentValue(FadeOpacityProperty, this.Implementation.FadeOpacity);
						break;
					case "Fill":
						SetCurrentValue(FillProperty, this.Implementation.Fill);
						break;
					case "HeaderBackground":
						SetCurrentValue(HeaderBackgroundProperty, this.Implementation.HeaderBackground);
						break;
					case "HeaderHeight":
						SetCurrentValue(HeaderHeightProperty, this.Implementation.HeaderHeight);
						break;
					case "HeaderHoverBackground":
						SetCurrentValue(HeaderHoverBackgroundProperty, this.Implementation.HeaderHoverBackground);
						break;
					case "HeaderHoverTextColor":
						SetCurrentValue(HeaderHoverTextColorProperty, this.Implementation.HeaderHoverTextColor);
						break;
					case "HeaderLabelMargin":
						SetCurrentValue(HeaderLabelMarginProperty, this.Implementation.HeaderLabelMargin);
						break;
					case "HeaderTextColor":
						SetCurrentValue(HeaderTextColorProperty, this.Implementation.HeaderTextColor);
						break;
					case "HighlightingHandled":
						SetCurrentValue(HighlightingHandledProperty, this.Implementation.HighlightingHandled);
						break;
					case "Label":
						SetCurrentValue(LabelProperty, this.Implementation.Label);
						break;
					case "LabelHorizontalAlignment":
						SetCurrentValue(LabelHorizontalAlignmentProperty, this.Implementation.LabelHorizontalAlignment);
						break;
					case "LabelMargin":
						SetCurrentValue(LabelMarginProperty, this.Implementation.LabelMargin);
						break;
					case "LabelVerticalAlignment":
						SetCurrentValue(LabelVerticalAlignmentProperty, this.Implementation.LabelVerticalAlignment);
						break;
					case "Opacity":
						SetCurrentValue(OpacityProperty, this.Implementation.Opacity);
						break;
					case "Outline":
						SetCurrentValue(OutlineProperty, this.Implementation.Outline);
						break;
					case "StrokeThickness":
						SetCurrentValue(StrokeThicknessProperty, this.Implementation.StrokeThickness);
						break;
					case "TextColor":
						SetCurrentValue(TextColorProperty, this.Implementation.TextColor);
						break;
				}
			}

			// rase the top CLR PropertyChanged for a single property or all properties
			if (string.IsNullOrEmpty(propertyName))
			{
				// string.Empty tells listeners that every property may have changed, matching the
				// full copy done above.
				OnPropertyChanged(string.Empty);
			}
			else
			{
				// Only names this wrapper exposes are raised. Other inner notifications stay
				// internal, so listeners never see a name they cannot read from this type.
				switch (propertyName)
				{
					case "FadeOpacity":
					case "Fill":
					case "HeaderBackground":
					case "HeaderHeight":
					case "HeaderHoverBackground":
					case "HeaderHoverTextColor":
					case "HeaderLabelMargin":
					case "HeaderTextColor":
					case "HighlightingHandled":
					case "Label":
					case "LabelHorizontalAlignment":
					case "LabelMargin":
					case "LabelVerticalAlignment":
					case "Opacity":
					case "Outline":
					case "StrokeThickness":
					case "TextColor":
						OnPropertyChanged(propertyName);
						break;
				}
			}
		}
		#endregion Events and overriden methods to raise property changed
	}
}
