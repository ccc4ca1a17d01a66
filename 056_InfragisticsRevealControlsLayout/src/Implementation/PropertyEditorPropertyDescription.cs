/*
 * Holds the settings for one editable entry of a property editor: the path it edits, its label,
 * numeric bounds, step and widths, drop-down choices, and either a primitive value or complex
 * values plus nested property descriptions. Each public setter stores the new value first and
 * raises PropertyChanged with just the property name, and only when the stored value compares
 * unequal to the previous one. CopyDefaultsFrom merges editor settings from another description,
 * and FindByName resolves names through the attached sub-object data source. The internal On*
 * methods are the only way the class raises its ButtonClicked, Changed and TargetPropertyUpdating
 * events, each with freshly built arguments. A wrapper of the Layouts type can be produced through
 * CreateExternalObject.
 */
using System;
using System.ComponentModel;
using System.Windows.Media.Effects;
using System.Windows;
using Infragistics.Reveal.Controls.Layouts;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Shared.Serialization;
using Infragistics.Reveal.Controls.Implementation;
using Infragistics.Reveal.Shared.Implementation.State;
using System.Windows.Media.Animation;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Shared.Implementation;
using WidgetAttribute = System.Runtime.CompilerServices.WidgetAttribute;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	#region class PropertyEditorPropertyDescription
	/// <summary>
	/// Defines a description of a single editable item 
	/// </summary>
	[Widget]
	[XamWrapper]
	[WidgetDependencyProperty]
	[TSEmitModuleDefinitions]
	internal class PropertyEditorPropertyDescription : IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Members

		/// <summary>
		/// Wrapper paired with this implementation object; while it is null, the interface getter
		/// below builds a new wrapper instead of returning one.
		/// </summary>
		internal Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescription ExternalObject;

		private string _propertyPath;
		private string _label;
		/// <summary>
		/// Min, EditorWidth, LabelWidth, Max and Step start as NaN rather than 0, so a fresh
		/// description holds no numeric bound, width or step.
		/// </summary>
		private double _min = double.NaN;
		private PropertyEditorValueType _valueType;
		private string _propertyDescriptionType;
		private bool _shouldOverrideDefaultEditor;
		private string _elementDescriptionType;
		private string[] _dropDownNames;
		private string[] _dropDownValues;
		private object _primitiveValue;
		private double _editorWidth = double.NaN;
		private double _labelWidth = double.NaN;
		private double _max = double.NaN;
		private double _step = double.NaN;
		private PropertyEditorDescriptionObject _complexValue;
		/// <summary>
		/// Both collections start empty, so their getters return a non-null collection until a
		/// caller assigns null through the setter.
		/// </summary>
		private PropertyEditorDescriptionObjectCollection _complexValues = new PropertyEditorDescriptionObjectCollection();
		private PropertyEditorPropertyDescriptionCollection _properties = new PropertyEditorPropertyDescriptionCollection();
		#endregion //Members

		#region Constructor
		#region Public methods

		/// <summary>
		/// Creates the external object.
		/// </summary>
		/// <returns></returns>
		internal virtual Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescription CreateExternalObject()
		{
			Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescription ret;
			// The wrapper is given this instance, so the wrapper and this object refer to each
			// other.
			ret = new Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescription( this );
			// The wrapper is notified once right after construction, before the caller receives
			// it.
			ret.OnImplementation_PropertyChanged(string.Empty);
			return ret;
		}

		object IWidgetInternalObject.ExternalObject
		{
			// Returns the stored wrapper when there is one; otherwise it builds one through
			// CreateExternalObject, and this getter does not assign the result to the field.
			get { return this.ExternalObject ?? this.CreateExternalObject(); }
		}
		#endregion //Public methods
		#endregion //Constructor

		#region Properties

		#region _propertyPath
		/// <summary>
		/// Gets or sets the PropertyPath value.
		/// </summary>
		public string PropertyPath
		{
			get
			{
				return this._propertyPath;
			}
			set
			{
				string oldValue = this._propertyPath;
				// The field is overwritten before the comparison, so handlers of PropertyChanged
				// already read the new value.
				this._propertyPath = value;
				// String != compares contents, so assigning an equal string held in a different
				// instance raises no notification.
				if (this._propertyPath != oldValue)
				{
					this.OnPropertyChanged( "PropertyPath", oldValue, value );
				}
			}
		}
		#endregion //_propertyPath

		#region _label
		/// <summary>
		/// Gets or sets the Label value.
		/// </summary>
		public string Label
		{
			get
			{
				return this._label;
			}
			set
			{
				string oldValue = this._label;
				this._label = value;
				if (this._label != oldValue)
				{
					this.OnPropertyChanged( "Label", oldValue, value );
				}
			}
		}
		#endregion //_label

		#region Min
		/// <summary>
		/// Gets or sets the Min value.
		/// </summary>
		public double Min
		{
			get
			{
				return this._min;
			}
			set
			{
				double oldValue = this._min;
				this._min = value;
				// With doubles, NaN != NaN is true, so assigning NaN while the field already holds
				// NaN still raises PropertyChanged.
				if (this._min != oldValue)
				{
					this.OnPropertyChanged("Min", oldValue, value );
				}
			}
		}
		#endregion //Min

		#region _valueType
		/// <summary>
		/// Gets or sets the ValueType value.
		/// </summary>
		public PropertyEditorValueType ValueType
		{
			get
			{
				return this._valueType;
			}
			set
			{
				PropertyEditorValueType oldValue = this._valueType;
				this._valueType = value;
				// Enum values compare by value, so reassigning the current ValueType raises
				// nothing.
				if (this._valueType != oldValue)
				{
					this.OnPropertyChanged("ValueType", oldValue, value );
				}
			}
		}
		#endregion //_valueType

		#region _propertyDescriptionType
		/// <summary>
		/// Gets or sets the PropertyDescriptionType value.
		/// </summary>
		public string PropertyDescriptionType
		{
			get
			{
				return this._propertyDescriptionType;
			}
			set
			{
				string oldValue = this._propertyDescriptionType;
				this._propertyDescriptionType = value;
				if (this._propertyDescriptionType != oldValue)
				{
					this.OnPropertyChanged( "PropertyDescriptionType", oldValue, value );
				}
			}
		}
		#endregion //_propertyDescriptionType

		#region _shouldOverrideDefaultEditor
		/// <summary>
		/// Gets or sets the ShouldOverrideDefaultEditor value.
		/// </summary>
		public bool ShouldOverrideDefaultEditor
		{
			get
			{
				return this._shouldOverrideDefaultEditor;
			}
			set
			{
				bool oldValue = this._shouldOverrideDefaultEditor;
				this._shouldOverrideDefaultEditor = value;
				// Changing this flag only matters the next time CopyDefaultsFrom runs; it does not
				// undo values already copied.
				if (this._shouldOverrideDefaultEditor != oldValue)
				{
					this.OnPropertyChanged("ShouldOverrideDefaultEditor", oldValue, value );
				}
			}
		}
		#endregion //_shouldOverrideDefaultEditor

		#region _elementDescriptionType
		/// <summary>
		/// Gets or sets the ElementDescriptionType value.
		/// </summary>
		public string ElementDescriptionType
		{
			get
			{
				return this._elementDescriptionType;
			}
			set
			{
				string oldValue = this._elementDescriptionType;
				this._elementDescriptionType = value;
				if (this._elementDescriptionType != oldValue)
				{
					this.OnPropertyChanged("ElementDescriptionType", oldValue, value );
				}
			}
		}
		#endregion //_elementDescriptionType

		#region _dropDownNames
		/// <summary>
		/// Gets or sets the DropDownNames value.
		/// </summary>
		[JsonAPITreatAsJsonArray, JsonAPIPrimitiveValue]
		[TypeConverter( typeof( StringArrayConverter ) )]
		public string[] DropDownNames
		{
			get
			{
				return this._dropDownNames;
			}
			set
			{
				string[] oldValue = this._dropDownNames;
				this._dropDownNames = value;
				// Arrays compare by reference: assigning a new array with the same names as the
				// current one still raises a notification, while editing the current array in
				// place raises none.
				if (this._dropDownNames != oldValue)
				{
					this.OnPropertyChanged( "DropDownNames", oldValue, value );
				}
			}
		}
		#endregion //_dropDownNames

		#region _dropDownValues
		/// <summary>
		/// Gets or sets the DropDownValues value.
		/// </summary>
		[JsonAPITreatAsJsonArray, JsonAPIPrimitiveValue]
		[TypeConverter( typeof( StringArrayConverter ) )]
		public string[] DropDownValues
		{
			get
			{
				return this._dropDownValues;
			}
			set
			{
				string[] oldValue = this._dropDownValues;
				this._dropDownValues = value;
				// Same reference comparison as DropDownNames; the names and values arrays are
				// stored and notified independently, and nothing here checks that their lengths
				// match.
				if (this._dropDownValues != oldValue)
				{
					this.OnPropertyChanged( "DropDownValues", oldValue, value );
				}
			}
		}
		#endregion //_dropDownValues

		#region _primitiveValue
		/// <summary>
		/// Gets or sets the PrimitiveValue value.
		/// </summary>
		[JsonAPIPrimitiveValue, TSTwoWayProperty(true, "Changed", "NewValue", true)]
		public object PrimitiveValue
		{
			get
			{
				return this._primitiveValue;
			}
			set
			{
				object oldValue = this._primitiveValue;
				this._primitiveValue = value;
				// The comparison is by object reference, so boxed values count as different:
				// assigning the int 5 twice creates two boxes, and each assignment raises
				// PropertyChanged.
				if (this._primitiveValue != oldValue)
				{
					this.OnPropertyChanged( "PrimitiveValue", oldValue, value );
				}
			}
		}
		#endregion //_primitiveValue

		#region EditorWidth
		/// <summary>
		/// Gets or sets the EditorWidth value.
		/// </summary>
		public double EditorWidth
		{
			get
			{
				return this._editorWidth;
			}
			set
			{
				double oldValue = this._editorWidth;
				this._editorWidth = value;
				if (this._editorWidth != oldValue)
				{
					this.OnPropertyChanged("EditorWidth", oldValue, value );
				}
			}
		}
		#endregion //EditorWidth

		#region LabelWidth
		/// <summary>
		/// Gets or sets the LabelWidth value.
		/// </summary>
		public double LabelWidth
		{
			get
			{
				return this._labelWidth;
			}
			set
			{
				double oldValue = this._labelWidth;
				this._labelWidth = value;
				if (this._labelWidth != oldValue)
				{
					this.OnPropertyChanged("LabelWidth", oldValue, value );
				}
			}
		}
		#endregion //LabelWidth

		#region Max
		/// <summary>
		/// Gets or sets the Max value.
		/// </summary>
		public double Max
		{
			get
			{
				return this._max;
			}
			set
			{
				double oldValue = this._max;
				this._max = value;
				if (this._max != oldValue)
				{
					this.OnPropertyChanged("Max", oldValue, value );
				}
			}
		}
		#endregion //Max

		#region Step
		/// <summary>
		/// Gets or sets the Step value.
		/// </summary>
		public double Step
		{
			get
			{
				return this._step;
			}
			set
			{
				double oldValue = this._step;
				this._step = value;
				if (this._step != oldValue)
				{
					this.OnPropertyChanged("Step", oldValue, value );
				}
			}
		}
		#endregion //Step

		#region _complexValue
		/// <summary>
		/// Gets or sets the ComplexValue value.
		/// </summary>
		public PropertyEditorDescriptionObject ComplexValue
		{
			get
			{
				return this._complexValue;
			}
			set
			{
				PropertyEditorDescriptionObject oldValue = this._complexValue;
				this._complexValue = value;
				if (this._complexValue != oldValue)
				{
					this.OnPropertyChanged( "ComplexValue", oldValue, value );
				}
			}
		}
		#endregion //_complexValue

		#region _complexValues
		/// <summary>
		/// Gets or sets the ComplexValues value.
		/// </summary>
		[JsonAPITreatAsCollection]
		public PropertyEditorDescriptionObjectCollection ComplexValues
		{
			get
			{
				return this._complexValues;
			}
			set
			{
				PropertyEditorDescriptionObjectCollection oldValue = this._complexValues;
				this._complexValues = value;
				// Replacing the collection notifies only when a different collection instance is
				// assigned; adding to or removing from the current collection does not pass
				// through this setter.
				if (this._complexValues != oldValue)
				{
					this.OnPropertyChanged( "ComplexValues", oldValue, value );
				}
			}
		}
		#endregion //_complexValues

		#region _properties
		/// <summary>
		/// Gets or sets the Properties value.
		/// </summary>
		[JsonAPITreatAsCollection]
		public PropertyEditorPropertyDescriptionCollection Properties
		{
			get
			{
				return this._properties;
			}
			set
			{
				PropertyEditorPropertyDescriptionCollection oldValue = this._properties;
				this._properties = value;
				if (this._properties != oldValue)
				{
					this.OnPropertyChanged( "Properties", oldValue, value );
				}
			}
		}
		#endregion //_properties

		/// <summary>
		/// Source consulted by FindByName; while it is null, name lookups return null.
		/// </summary>
		internal PropertyEditorDataSource SubObjectDataSource { get; set; }

		#endregion //Properties

		#region INotifyPropertyChanged Members

		/// <summary>
		/// Only the property name reaches listeners; the old and new values passed in are not
		/// included in the event arguments.
		/// </summary>
		private void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			if (this.PropertyChanged != null)
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
		}

		/// <summary>
		/// The PropertyChanged event
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;

		#endregion

		#region Methods

		#region Internal

		#region CopyDefaults

		/// <summary>
		/// Returns false only for a null default; otherwise it returns true whether or not anything
		/// was copied. For each setting the default supplies, the value is taken when this
		/// description has none, or always when ShouldOverrideDefaultEditor is false. Example: the
		/// default has DropDownNames {"A","B"} and this has {"X"}; with the flag false the names
		/// become the default's array, and with it true {"X"} is kept.
		/// </summary>
		internal bool CopyDefaultsFrom(PropertyEditorPropertyDescription defItem)
		{
			if (defItem == null)
			{
				return false;
			}

			if (defItem.DropDownNames != null)
			{
				if (this.DropDownNames == null || this.ShouldOverrideDefaultEditor == false)
				{
					// The default's array is assigned as is, so both descriptions then hold the
					// same array instance.
					this.DropDownNames = defItem.DropDownNames;
				}
			}

			if (defItem.DropDownValues != null)
			{
				if (this.DropDownValues == null || this.ShouldOverrideDefaultEditor == false)
				{
					this.DropDownValues = defItem.DropDownValues;
				}
			}

			if (defItem.ElementDescriptionType != null)
			{
				if (this.ElementDescriptionType == null || this.ShouldOverrideDefaultEditor == false)
				{
					this.ElementDescriptionType = defItem.ElementDescriptionType;
				}
			}

			if (defItem.PropertyDescriptionType != null)
			{
				if (this.PropertyDescriptionType == null || this.ShouldOverrideDefaultEditor == false)
				{
					this.PropertyDescriptionType = defItem.PropertyDescriptionType;
				}
			}

			// Primitive plays the role of an unset value here: a Primitive default is never
			// copied, and a Primitive ValueType on this description is always replaced by a
			// non-Primitive default.
			if (defItem.ValueType != PropertyEditorValueType.Primitive)
			{
				if (this.ValueType == PropertyEditorValueType.Primitive || this.ShouldOverrideDefaultEditor == false)
				{
					this.ValueType = defItem.ValueType;
				}
			}

			return true;

		}

		#endregion //CopyDefaults

		#region FindByName

		/// <summary>
		/// With isIndexer true, propName is ignored and the whole data source is returned, which
		/// may be null. Otherwise the name is passed to the data source's FindByPath with false, or
		/// null is returned when no source is attached.
		/// </summary>
		internal object FindByName( string propName, bool isIndexer )
		{
			if (isIndexer)
			{
				return this.SubObjectDataSource;
			}
			if (this.SubObjectDataSource != null)
			{
				return this.SubObjectDataSource.FindByPath( propName, false );
			}
			return null;
		}

		#endregion //FindByName

		#endregion //Internal

		#region Private

		#region OnClicked

		internal void OnClicked()
		{
			// Raises ButtonClicked with new, empty arguments; nothing happens when no handler is
			// attached.
			if (this.ButtonClicked != null)
				this.ButtonClicked(this, new PropertyEditorPropertyDescriptionButtonClickEventArgs());

		}
		#endregion //OnClicked

		#region OnChanged

		internal void OnChanged()
		{
			// NewValue is read from PrimitiveValue at the moment the event is raised, not from the
			// time that value was assigned.
			if (this.Changed != null)
				this.Changed(this, new PropertyEditorPropertyDescriptionChangedEventArgs() { NewValue = this.PrimitiveValue });

		}
		#endregion //OnChanged

		#region ButtonClicked

		/// <summary>
		/// The ButtonClicked event
		/// </summary>
		[WidgetHighFrequencyEvent]
		public event PropertyEditorPropertyDescriptionButtonClickEventHandler ButtonClicked;

		#endregion // ButtonClicked

		#region Changed

		/// <summary>
		/// The Changed event
		/// </summary>
		[WidgetHighFrequencyEvent]
		public event PropertyEditorPropertyDescriptionChangedEventHandler Changed;

		#endregion // Changed

		#region TargetPropertyUpdating

		/// <summary>
		/// The TargetPropertyUpdating event
		/// </summary>
		[WidgetHighFrequencyEvent]
		public event PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventHandler TargetPropertyUpdating;

		#endregion // TargetPropertyUpdating

		#region OnTargetPropertyChanging

		internal void OnTargetPropertyChanging( string propertyPath, object target, object newValue )
		{
			// This method raises the event named TargetPropertyUpdating, handing the given path,
			// target and proposed value to the handlers; nothing happens when no handler is
			// attached.
			if (this.TargetPropertyUpdating != null)
				this.TargetPropertyUpdating(this, new PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs() { PropertyPath = propertyPath, Target = target, Value = newValue });

		}
		#endregion //OnTargetPropertyChanging

		#endregion //Private

		#endregion //Methods
	}
	#endregion //class PropertyEditorPropertyDescription
}
