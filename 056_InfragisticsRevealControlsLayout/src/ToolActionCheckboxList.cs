/*
 * Exposes the settings of a checkbox-list toolbar action as WPF dependency properties that mirror
 * an inner implementation object. These are the items source, the display and selection member
 * paths, the primary key field names and the selected keys. Each property's changed callback
 * pushes the value inward through SetInnerProperty. SelectedKeys is the one property that changes
 * type on the way: WidgetUtilities maps it to the implementation's collection type going in and
 * back to the public type coming out. OnImplementation_PropertyChanged copies values reported by
 * the implementation back onto this element and then raises a notification.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Controls.Layouts.Implementation;

namespace Infragistics.Reveal.Controls.Layouts
{
	public class ToolActionCheckboxList : ToolAction
	{
		#region Dependency Properties

		#region DataMemberPath
		/// <summary>
		/// Identifies the <see cref="DataMemberPath" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty DataMemberPathProperty = DependencyPropertyUtilities.Register("DataMemberPath"
			, typeof(System.String)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckboxList)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// Strings pass through unchanged. Null is the default and is forwarded as is.
				ToolActionCheckboxList.SetInnerProperty((ToolActionCheckboxList)d, e.NewValue,
								   (ToolActionCheckboxList c, object v) =>
								   {
									   c.Implementation.DataMemberPath = (string)v;
								   }, "DataMemberPath");
			}
		);
		#endregion //DataMemberPath

		#region ItemsSource
		/// <summary>
		/// Identifies the <see cref="ItemsSource" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemsSourceProperty = DependencyPropertyUtilities.Register("ItemsSource"
			, typeof(object)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckboxList)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// ItemsSource is typed as object, so any value, including null, reaches the
				// implementation with no conversion or check.
				ToolActionCheckboxList.SetInnerProperty((ToolActionCheckboxList)d, e.NewValue,
								   (ToolActionCheckboxList c, object v) =>
								   {
									   c.Implementation.ItemsSource = v;
								   }, "ItemsSource");
			}
		);
		#endregion //ItemsSource

		#region PrimaryKey
		/// <summary>
		/// Identifies the <see cref="PrimaryKey" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty PrimaryKeyProperty = DependencyPropertyUtilities.Register("PrimaryKey"
			, typeof(System.String[])
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckboxList)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// The array reference is forwarded as a whole. Changing an element inside the same
				// array does not change the property value, so it runs no callback.
				ToolActionCheckboxList.SetInnerProperty((ToolActionCheckboxList)d, e.NewValue,
								   (ToolActionCheckboxList c, object v) =>
								   {
									   c.Implementation.PrimaryKey = (string[])v;
								   }, "PrimaryKey");
			}
		);
		#endregion //PrimaryKey

		#region SelectedKeys
		/// <summary>
		/// Identifies the <see cref="SelectedKeys" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedKeysProperty = DependencyPropertyUtilities.Register("SelectedKeys"
			, typeof(LayoutSelectedKeysCollection)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckboxList)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// The public collection passes through WidgetUtilities.FromExternalObject before
				// it is cast to the implementation's LayoutSelectedKeysCollection. That cast is
				// what the implementation's SelectedKeys setter requires.
				ToolActionCheckboxList.SetInnerProperty((ToolActionCheckboxList)d, e.NewValue,
								   (ToolActionCheckboxList c, object v) =>
								   {
									   c.Implementation.SelectedKeys = (Infragistics.Reveal.Controls.Layouts.Implementation.LayoutSelectedKeysCollection)WidgetUtilities.FromExternalObject((LayoutSelectedKeysCollection)v);
								   }, "SelectedKeys");
			}
		);
		#endregion //SelectedKeys

		#region SelectedMemberPath
		/// <summary>
		/// Identifies the <see cref="SelectedMemberPath" /> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedMemberPathProperty = DependencyPropertyUtilities.Register("SelectedMemberPath"
			, typeof(System.String)
			, typeof(Infragistics.Reveal.Controls.Layouts.ToolActionCheckboxList)
			, null
			, delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
			{
				// Forwards the selection member path string to the implementation, including null.
				ToolActionCheckboxList.SetInnerProperty((ToolActionCheckboxList)d, e.NewValue,
								   (ToolActionCheckboxList c, object v) =>
								   {
									   c.Implementation.SelectedMemberPath = (string)v;
								   }, "SelectedMemberPath");
			}
		);
		#endregion //SelectedMemberPath
		#endregion //Dependency Properties

		#region Constructor
		/// <summary>
		/// Creates a new implementation checkbox list, so each wrapper built this way gets its own
		/// inner object.
		/// </summary>
		public ToolActionCheckboxList()
			: this(new Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCheckboxList())
		{
		}

		/// <summary>
		/// Takes an existing implementation checkbox list and hands it to the base constructor.
		/// </summary>
		internal ToolActionCheckboxList(Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCheckboxList impl)
			: base(impl)
		{
		}
		#endregion //Constructor

		#region Implementation Access

		/// <summary>
		/// Hides the base Implementation with the checkbox-list type. The cast depends on
		/// _implementation holding the implementation object that both constructors pass to base.
		/// </summary>
		internal new Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCheckboxList Implementation
		{
			get
			{
				return (Infragistics.Reveal.Controls.Layouts.Implementation.ToolActionCheckboxList)_implementation;
			}
		}
		#endregion //Implementation Access

		#region Properties

		#region Public Properties

		#region DataMemberPath

		/// <summary>
		/// Specifies the path to the display value from the <see cref="ItemsSource"/> collection.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// This value is the property/navigationPath on the internal data item that will be bound as the displayed Text.
		/// </para>
		/// </remarks>
		public string DataMemberPath
		{
			get
			{
				return (string)this.GetValue(ToolActionCheckboxList.DataMemberPathProperty);
			}
			set
			{
				this.SetValue(ToolActionCheckboxList.DataMemberPathProperty, value);
			}
		}
		#endregion //DataMemberPath

		#region ItemsSource

		/// <summary>
		/// Specifies the collection to display in the toolbar.
		/// </summary>
		[JsonAPITreatAsRef]
		[TSWidgetMemberName("dataSource")]
		public object ItemsSource
		{
			get
			{
				return (object)this.GetValue(ToolActionCheckboxList.ItemsSourceProperty);
			}
			set
			{
				// Setting a new source goes through the changed callback to the implementation.
				// Changes inside the same source object do not run that callback.
				this.SetValue(ToolActionCheckboxList.ItemsSourceProperty, value);
			}
		}
		#endregion //ItemsSource

		#region PrimaryKey

		/// <summary>
		/// Specifies the names of the properties that are the primary keys used to identify the data records from the <see cref="ItemsSource"/> collection.
		/// </summary>
		public string[] PrimaryKey
		{
			get
			{
				return (string[])this.GetValue(ToolActionCheckboxList.PrimaryKeyProperty);
			}
			set
			{
				// Only assigning a different array reaches the implementation. Changing an element
				// of the current array runs no callback.
				this.SetValue(ToolActionCheckboxList.PrimaryKeyProperty, value);
			}
		}
		#endregion //PrimaryKey

		#region SelectedKeys

		/// <summary>
		/// Gets the collection of primary keys for the selected items.
		/// </summary>
		public LayoutSelectedKeysCollection SelectedKeys
		{
			get
			{
				return (LayoutSelectedKeysCollection)this.GetValue(ToolActionCheckboxList.SelectedKeysProperty);
			}
			set
			{
				// Assigning a collection forwards it after mapping with FromExternalObject. Adding
				// to or removing from the same collection instance does not run the changed
				// callback.
				this.SetValue(ToolActionCheckboxList.SelectedKeysProperty, value);
			}
		}
		#endregion //SelectedKeys

		#region SelectedMemberPath

		/// <summary>
		/// Specifies the path used for the boolean selection state for each item from the <see cref="ItemsSource"/> collection.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// This value is the property/navigationPath on the internal data item that will be bound to the checkbox's ischecked state.
		/// </para>
		/// </remarks>
		public string SelectedMemberPath
		{
			get
			{
				return (string)this.GetValue(ToolActionCheckboxList.SelectedMemberPathProperty);
			}
			set
			{
				this.SetValue(ToolActionCheckboxList.SelectedMemberPathProperty, value);
			}
		}
		#endregion //SelectedMemberPath
		#endregion //Public Properties
		#endregion //Properties

		#region IInternalControl Members

		/// <summary>
		/// Syncs this element from the implementation when it reports a change: it updates the
		/// values, calls the base, and then notifies.
		/// </summary>
		internal override void OnImplementation_PropertyChanged(string propertyName)
		{
			switch (propertyName)
			{
				// A null or empty name means every property may have changed, so all five values
				// are copied back.
				case null:
				case "":
					this.SetCurrentValue(ToolActionCheckboxList.DataMemberPathProperty, this.Implementation.DataMemberPath);
					this.SetCurrentValue(ToolActionCheckboxList.ItemsSourceProperty, this.Implementation.ItemsSource);
					this.SetCurrentValue(ToolActionCheckboxList.PrimaryKeyProperty, this.Implementation.PrimaryKey);
					// ToExternalObject turns the implementation's collection back into the public
					// type, the reverse of the FromExternalObject call in the SelectedKeys
					// callback.
					this.SetCurrentValue(ToolActionCheckboxList.SelectedKeysProperty, (LayoutSelectedKeysCollection)WidgetUtilities.ToExternalObject(this.Implementation.SelectedKeys));
					this.SetCurrentValue(ToolActionCheckboxList.SelectedMemberPathProperty, this.Implementation.SelectedMemberPath);
					break;
				case "DataMemberPath":
					this.SetCurrentValue(ToolActionCheckboxList.DataMemberPathProperty, this.Implementation.DataMemberPath);
					break;
				// Copies the source object back with SetCurrentValue, so a binding on ItemsSource
				// stays attached.
				case "ItemsSource":
					this.SetCurrentValue(ToolActionCheckboxList.ItemsSourceProperty, this.Implementation.ItemsSource);
					break;
				case "PrimaryKey":
					this.SetCurrentValue(ToolActionCheckboxList.PrimaryKeyProperty, this.Implementation.PrimaryKey);
					break;
				case "SelectedKeys":
					// A single SelectedKeys change takes the same external mapping as the full
					// resync above.
					this.SetCurrentValue(ToolActionCheckboxList.SelectedKeysProperty, (LayoutSelectedKeysCollection)WidgetUtilities.ToExternalObject(this.Implementation.SelectedKeys));
					break;
				case "SelectedMemberPath":
					this.SetCurrentValue(ToolActionCheckboxList.SelectedMemberPathProperty, this.Implementation.SelectedMemberPath);
					break;
			}
			// The base class handles the properties it defines before this type raises
			// notifications for its own names.
			base.OnImplementation_PropertyChanged(propertyName);
			// Notifications are raised only for the five names this class owns, and only after
			// their values are updated. A null or empty name raises nothing in this switch.
			switch (propertyName)
			{
				case "DataMemberPath":
				case "ItemsSource":
				case "PrimaryKey":
				case "SelectedKeys":
				case "SelectedMemberPath":
				
					this.OnPropertyChanged(propertyName);
					break;
			}
		}
		#endregion //IInternalControl Members
	}
}
