namespace Infragistics.Reveal.Controls.Charts {
	using System;
	using System.ComponentModel;
	using System.Linq;
	using System.Windows;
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
	/// The TreemapNodePointerEventArgs type.
	/// </summary>
	/// <threadsafety static="true" instance="true"/>
	public class TreemapNodePointerEventArgs : EventArgs, IWidgetExternalObject
	{
		#region Fields

		/// <summary>
		/// Set once in the constructor and never replaced. Every public property reads through it
		/// on each access, so a value reflects what the inner event args hold at the moment of the
		/// read.
		/// </summary>
		internal readonly Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodePointerEventArgs _implementation;
		
		/// <summary>
		/// See PropertyChanged event.
		/// </summary>
		protected string _innerPropertyBeingSet;
		#endregion Fields

		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="TreemapNodePointerEventArgs"/> class.
		/// </summary>
		public TreemapNodePointerEventArgs()
			:
			this(new Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodePointerEventArgs())
		{ }

		/// <summary>
		/// Initializes a new instance of the <see cref="TreemapNodePointerEventArgs"/> class.
		/// </summary>
		internal TreemapNodePointerEventArgs(Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodePointerEventArgs impl)
		{
			_implementation = impl;
			// Links both ways: the inner object gets this wrapper through ExternalObject, and
			// InternalObject hands the inner object back.
			_implementation.ExternalObject = this;
			// The cast through object keeps this `as` check compiling even if the inner type is
			// sealed and does not declare INotifyPropertyChanged. When the cast yields null, no
			// inner change is ever forwarded.
			INotifyPropertyChanged polyInpc = (object)_implementation as INotifyPropertyChanged;
			if (polyInpc != null)
			{
				polyInpc.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
			}
		}
		#endregion Constructors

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
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : TreemapNodePointerEventArgs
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
		#endregion Methods

		#region Properties
		
		/// <summary>
		///Gets the custom value set for the node.
		///</summary>
		public object CustomValue
		{
			get { return this.Implementation.CustomValue; }
		}
		
		internal Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodePointerEventArgs Implementation
		{
			get { return _implementation; }
		}
		
		/// <summary>
		///Gets the IsHandled property of the underlying event.
		///</summary>
		public bool IsHandled
		{
			get { return this.Implementation.IsHandled; }
		}
		
		/// <summary>
		///Gets whether the pointer event occurred over the header of the node.
		///</summary>
		public bool IsOverHeader
		{
			get { return this.Implementation.IsOverHeader; }
		}
		
		/// <summary>
		///Gets whether the pointer event triggered using right button.
		///</summary>
		public bool IsRightButton
		{
			get { return this.Implementation.IsRightButton; }
		}
		
		/// <summary>
		///Gets the item to which the leaf node belongs.
		///</summary>
		public object Item
		{
			get { return this.Implementation.Item; }
		}
		object IWidgetExternalObject.InternalObject
		{
			get { return this.Implementation; }
		}
		
		/// <summary>
		///Gets the label of the node.
		///</summary>
		public string Label
		{
			get { return this.Implementation.Label; }
		}
		
		/// <summary>
		///Gets the item bound to the node's parent.  Not  applicable for leaf nodes.
		///</summary>
		public object ParentItem
		{
			get { return this.Implementation.ParentItem; }
		}
		
		/// <summary>
		///Gets the parent node's label. Not  applicable for leaf nodes.
		///</summary>
		public string ParentLabel
		{
			get { return this.Implementation.ParentLabel; }
		}
		
		/// <summary>
		///Gets the cumulative value of the node and its siblings.  Used for calculating the percentage contribution.
		///</summary>
		public double ParentSum
		{
			get { return this.Implementation.ParentSum; }
		}
		
		/// <summary>
		///Gets the value of the parent node of the node being hit.  Not applicable for leaf nodes
		///</summary>
		public double ParentValue
		{
			get { return this.Implementation.ParentValue; }
		}
		
		/// <summary>
		///Gets the position of this pointer event relative to the XamTreemap.
		///</summary>
		public System.Windows.Point Position
		{
			get { return this.Implementation.Position; }
		}
		
		/// <summary>
		///Gets the cumulative value of the node and its siblings.  Used for calculating the percentage contribution.
		///</summary>
		public double Sum
		{
			get { return this.Implementation.Sum; }
		}
		
		/// <summary>
		///Gets the value of the node being hit.
		///</summary>
		public double Value
		{
			get { return this.Implementation.Value; }
		}
		#endregion Properties

		#region Events and overriden method to raise property changed

		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// Drops the echo of a value this wrapper is itself pushing into the inner object, so
			// it is not handled a second time.
			if (e.PropertyName == _innerPropertyBeingSet)
			{
				return;
			}

			OnImplementation_PropertyChanged(e.PropertyName);
		}

		/// <summary>
		/// Empty because every public property here is read-only, so there is nothing on the
		/// wrapper to resync.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
		}
		#endregion Events and overriden methods to raise property changed
	}
}
