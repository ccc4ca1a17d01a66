/*
 * Exposes an inner property-description model from the Implementation namespace as a WPF
 * DependencyObject, and keeps seventeen dependency properties in step with the model's properties
 * in both directions. Writing a dependency property runs its changed callback, which pushes the
 * value into the model through SetInnerProperty. A change in the model arrives through the model's
 * PropertyChanged event, is copied back with SetCurrentValue, and is then raised again as this
 * object's own PropertyChanged. The _innerPropertyBeingSet field is shared by both paths: it names
 * the property currently being written inward, so the model's echo of that write is dropped
 * instead of copied back. Object and collection values cross between the two sides through the
 * WidgetUtilities conversions, and the three remaining events are hooked on the model only while
 * this object has subscribers.
 */
namespace Infragistics.Reveal.Controls.Layouts
{
    
#pragma warning disable CS1591

#pragma warning disable CS0108
    
    /// <summary>
    /// Holds one model for its whole life in a readonly field. Each of the seventeen value
    /// properties reads and writes the dependency-property store, never the model directly, so the
    /// model only receives values that have passed through a changed callback. Those callbacks
    /// dereference _implementation, so both constructors must set it before any property value
    /// changes.
    /// </summary>
    public class PropertyEditorPropertyDescription :  System.Windows.DependencyObject, 
        
        System.ComponentModel.INotifyPropertyChanged,
        System.Runtime.CompilerServices.IWidgetExternalObject
        
    {
        #region Members
        
        /// <summary>
        /// Registered with a null default. WPF does not run the changed callback for a default, so
        /// the model keeps its own starting ComplexValue until a value is assigned here or the
        /// model reports a change.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ComplexValueProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("ComplexValue", 
            typeof(PropertyEditorDescriptionObject), 
            typeof(PropertyEditorPropertyDescription), null, (d, e) =>
        {
            // Every callback below follows this pattern. The property name is passed as the guard,
            // so a PropertyChanged the model raises for "ComplexValue" while its setter runs is
            // ignored instead of being copied straight back.
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                // FromExternalObject maps the public object to the matching model object. The
                // result is cast to the Implementation type, so the conversion has to yield that
                // type or the cast throws inside the guarded setter. The finally block in
                // SetInnerProperty still restores the guard in that case.
                c._implementation.ComplexValue = (Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObject)System.Runtime.CompilerServices.WidgetUtilities.FromExternalObject((PropertyEditorDescriptionObject)v);
            }, "ComplexValue"); 
        });

        /// <summary>
        /// The default collection is created once, when the property is registered, and WPF does
        /// not run the changed callback for a metadata default. The public constructor therefore
        /// gives each instance its own collection, which also hands it to the inner model.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ComplexValuesProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("ComplexValues", 
            typeof(PropertyEditorDescriptionObjectCollection), 
            typeof(PropertyEditorPropertyDescription), new PropertyEditorDescriptionObjectCollection() as object, (d, e) =>
        {
            // Replacing the whole collection runs this callback. Adding or removing items in the
            // collection already held does not, because the property value itself stays the same
            // reference.
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.ComplexValues = (Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorDescriptionObjectCollection)System.Runtime.CompilerServices.WidgetUtilities.FromExternalObject((PropertyEditorDescriptionObjectCollection)v);
            }, "ComplexValues"); 
        });

        /// <summary>
        /// The array reaches the model setter by reference with only a cast. Replacing one element
        /// in place does not run this callback, because the dependency property still holds the
        /// same array.
        /// </summary>
        public static readonly System.Windows.DependencyProperty DropDownNamesProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("DropDownNames", 
            typeof(string[]), 
            typeof(PropertyEditorPropertyDescription), null, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.DropDownNames = (System.String[])v;
            }, "DropDownNames"); 
        });

        /// <summary>
        /// Kept separately from DropDownNames. This class never compares the two arrays, so their
        /// lengths can differ, for example between two separate assignments.
        /// </summary>
        public static readonly System.Windows.DependencyProperty DropDownValuesProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("DropDownValues", 
            typeof(string[]), 
            typeof(PropertyEditorPropertyDescription), null, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.DropDownValues = (System.String[])v;
            }, "DropDownValues"); 
        });

        /// <summary>
        /// Registered with a NaN default. Like every default here, it is not sent to the model, so
        /// the model's own starting EditorWidth holds until a value is assigned or the model raises
        /// a change.
        /// </summary>
        public static readonly System.Windows.DependencyProperty EditorWidthProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("EditorWidth", 
            typeof(System.Double), 
            typeof(PropertyEditorPropertyDescription), double.NaN as object, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.EditorWidth = (System.Double)v;
            }, "EditorWidth"); 
        });

        /// <summary>
        /// Strings pass to the model with a plain cast, so assigning null hands null to the model
        /// setter.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ElementDescriptionTypeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("ElementDescriptionType", 
            typeof(System.String), 
            typeof(PropertyEditorPropertyDescription), null, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.ElementDescriptionType = (System.String)v;
            }, "ElementDescriptionType"); 
        });

        /// <summary>
        /// Example: setting Label to "Name" runs this callback. SetInnerProperty sets the guard to
        /// "Label", and the model takes "Name". Any PropertyChanged("Label") the model raises
        /// meanwhile is dropped, and the guard then returns to its earlier value, normally null.
        /// </summary>
        public static readonly System.Windows.DependencyProperty LabelProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Label", 
            typeof(System.String), 
            typeof(PropertyEditorPropertyDescription), null, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.Label = (System.String)v;
            }, "Label"); 
        });

        public static readonly System.Windows.DependencyProperty LabelWidthProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("LabelWidth", 
            typeof(System.Double), 
            typeof(PropertyEditorPropertyDescription), double.NaN as object, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.LabelWidth = (System.Double)v;
            }, "LabelWidth"); 
        });

        /// <summary>
        /// Max, Min and Step each reach the model on their own. This class does not check them
        /// against each other, so Min = 10 with Max = 5 is passed through unchanged.
        /// </summary>
        public static readonly System.Windows.DependencyProperty MaxProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Max", 
            typeof(System.Double), 
            typeof(PropertyEditorPropertyDescription), double.NaN as object, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.Max = (System.Double)v;
            }, "Max"); 
        });

        public static readonly System.Windows.DependencyProperty MinProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Min", 
            typeof(System.Double), 
            typeof(PropertyEditorPropertyDescription), double.NaN as object, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.Min = (System.Double)v;
            }, "Min"); 
        });

        /// <summary>
        /// Typed as object, so any value goes to the model unchanged, with none of the
        /// FromExternalObject conversion that ComplexValue uses. A public wrapper object stored
        /// here therefore reaches the model as the wrapper itself.
        /// </summary>
        public static readonly System.Windows.DependencyProperty PrimitiveValueProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("PrimitiveValue", 
            typeof(object), 
            typeof(PropertyEditorPropertyDescription), null, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.PrimitiveValue = (System.Object)v;
            }, "PrimitiveValue"); 
        });

        /// <summary>
        /// Like ComplexValues, the public constructor gives each instance its own collection
        /// instead of the shared registration default.
        /// </summary>
        public static readonly System.Windows.DependencyProperty PropertiesProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Properties", 
            typeof(PropertyEditorPropertyDescriptionCollection), 
            typeof(PropertyEditorPropertyDescription), new PropertyEditorPropertyDescriptionCollection() as object, (d, e) =>
        {
            // As with ComplexValues, only a replacement of the whole collection runs this
            // callback. The model receives the converted collection, not the public one.
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.Properties = (Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionCollection)System.Runtime.CompilerServices.WidgetUtilities.FromExternalObject((PropertyEditorPropertyDescriptionCollection)v);
            }, "Properties"); 
        });

        public static readonly System.Windows.DependencyProperty PropertyDescriptionTypeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("PropertyDescriptionType", 
            typeof(System.String), 
            typeof(PropertyEditorPropertyDescription), null, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.PropertyDescriptionType = (System.String)v;
            }, "PropertyDescriptionType"); 
        });

        public static readonly System.Windows.DependencyProperty PropertyPathProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("PropertyPath", 
            typeof(System.String), 
            typeof(PropertyEditorPropertyDescription), null, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.PropertyPath = (System.String)v;
            }, "PropertyPath"); 
        });

        /// <summary>
        /// The false default is not pushed into the model, so the two sides can disagree until the
        /// value is first assigned here or reported by the model.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ShouldOverrideDefaultEditorProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("ShouldOverrideDefaultEditor", 
            typeof(System.Boolean), 
            typeof(PropertyEditorPropertyDescription), false as object, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.ShouldOverrideDefaultEditor = (System.Boolean)v;
            }, "ShouldOverrideDefaultEditor"); 
        });

        public static readonly System.Windows.DependencyProperty StepProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Step", 
            typeof(System.Double), 
            typeof(PropertyEditorPropertyDescription), double.NaN as object, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                c._implementation.Step = (System.Double)v;
            }, "Step"); 
        });

        /// <summary>
        /// This default of Unhandled is not sent to the model either, so the model's own starting
        /// value applies until one side changes.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ValueTypeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("ValueType", 
            typeof(PropertyEditorValueType), 
            typeof(PropertyEditorPropertyDescription), PropertyEditorValueType.Unhandled as object, (d, e) =>
        {
            PropertyEditorPropertyDescription.SetInnerProperty((PropertyEditorPropertyDescription)d, e.NewValue, (c, v) =>
            {
                // The double cast converts between the two enums by numeric value. Each public
                // member must therefore share its number with the matching model member, or the
                // model receives a different member or an undefined value.
                c._implementation.ValueType = (Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorValueType)(PropertyEditorValueType)v;
            }, "ValueType"); 
        });

        #region Public Properties

        public  PropertyEditorDescriptionObject ComplexValue
        {
            get
            {
                return (PropertyEditorDescriptionObject)this.GetValue(ComplexValueProperty);
            }
            set
            {
                this.SetValue(ComplexValueProperty, value);
            }
        }

        /// <summary>
        /// Returns the collection the public constructor created for this instance, unless a later
        /// set replaced it. An object built through the internal constructor instead returns the
        /// single collection created at registration, which every such instance shares until a
        /// value is set.
        /// </summary>
        [System.Runtime.CompilerServices.JsonAPITreatAsCollectionAttribute()]
        public  PropertyEditorDescriptionObjectCollection ComplexValues
        {
            get
            {
                return (PropertyEditorDescriptionObjectCollection)this.GetValue(ComplexValuesProperty);
            }
            set
            {
                this.SetValue(ComplexValuesProperty, value);
            }
        }

        /// <summary>
        /// The TypeConverter attribute lets XAML and other TypeDescriptor-based callers turn text
        /// into this array through StringArrayConverter.
        /// </summary>
        [System.Runtime.CompilerServices.JsonAPITreatAsJsonArrayAttribute()]
        [System.Runtime.CompilerServices.JsonAPIPrimitiveValueAttribute()]
        [System.ComponentModel.TypeConverter(typeof(StringArrayConverter))]
        public  string[] DropDownNames
        {
            get
            {
                return (string[])this.GetValue(DropDownNamesProperty);
            }
            set
            {
                this.SetValue(DropDownNamesProperty, value);
            }
        }

        /// <summary>
        /// Uses the same converter as DropDownNames, so both arrays can be written as text in
        /// markup and go through identical parsing.
        /// </summary>
        [System.Runtime.CompilerServices.JsonAPITreatAsJsonArrayAttribute()]
        [System.Runtime.CompilerServices.JsonAPIPrimitiveValueAttribute()]
        [System.ComponentModel.TypeConverter(typeof(StringArrayConverter))]
        public  string[] DropDownValues
        {
            get
            {
                return (string[])this.GetValue(DropDownValuesProperty);
            }
            set
            {
                this.SetValue(DropDownValuesProperty, value);
            }
        }

        /// <summary>
        /// Getters cast the stored box straight back to double; the NaN default comes back as NaN,
        /// not zero.
        /// </summary>
        public  double EditorWidth
        {
            get
            {
                return (double)this.GetValue(EditorWidthProperty);
            }
            set
            {
                this.SetValue(EditorWidthProperty, value);
            }
        }

        public  string ElementDescriptionType
        {
            get
            {
                return (string)this.GetValue(ElementDescriptionTypeProperty);
            }
            set
            {
                this.SetValue(ElementDescriptionTypeProperty, value);
            }
        }

        public  string Label
        {
            get
            {
                return (string)this.GetValue(LabelProperty);
            }
            set
            {
                this.SetValue(LabelProperty, value);
            }
        }

        public  double LabelWidth
        {
            get
            {
                return (double)this.GetValue(LabelWidthProperty);
            }
            set
            {
                this.SetValue(LabelWidthProperty, value);
            }
        }

        public  double Max
        {
            get
            {
                return (double)this.GetValue(MaxProperty);
            }
            set
            {
                this.SetValue(MaxProperty, value);
            }
        }

        public  double Min
        {
            get
            {
                return (double)this.GetValue(MinProperty);
            }
            set
            {
                this.SetValue(MinProperty, value);
            }
        }

        [System.Runtime.CompilerServices.JsonAPIPrimitiveValueAttribute()]
        public  object PrimitiveValue
        {
            get
            {
                return (object)this.GetValue(PrimitiveValueProperty);
            }
            set
            {
                this.SetValue(PrimitiveValueProperty, value);
            }
        }

        /// <summary>
        /// Same per-instance rule as ComplexValues: the public constructor gives each object its
        /// own collection, while the internal constructor leaves the shared registration default in
        /// place.
        /// </summary>
        [System.Runtime.CompilerServices.JsonAPITreatAsCollectionAttribute()]
        public  PropertyEditorPropertyDescriptionCollection Properties
        {
            get
            {
                return (PropertyEditorPropertyDescriptionCollection)this.GetValue(PropertiesProperty);
            }
            set
            {
                this.SetValue(PropertiesProperty, value);
            }
        }

        public  string PropertyDescriptionType
        {
            get
            {
                return (string)this.GetValue(PropertyDescriptionTypeProperty);
            }
            set
            {
                this.SetValue(PropertyDescriptionTypeProperty, value);
            }
        }

        public  string PropertyPath
        {
            get
            {
                return (string)this.GetValue(PropertyPathProperty);
            }
            set
            {
                this.SetValue(PropertyPathProperty, value);
            }
        }

        public  bool ShouldOverrideDefaultEditor
        {
            get
            {
                return (bool)this.GetValue(ShouldOverrideDefaultEditorProperty);
            }
            set
            {
                this.SetValue(ShouldOverrideDefaultEditorProperty, value);
            }
        }

        public  double Step
        {
            get
            {
                return (double)this.GetValue(StepProperty);
            }
            set
            {
                this.SetValue(StepProperty, value);
            }
        }

        public  PropertyEditorValueType ValueType
        {
            get
            {
                return (PropertyEditorValueType)this.GetValue(ValueTypeProperty);
            }
            set
            {
                this.SetValue(ValueTypeProperty, value);
            }
        }

        #endregion
        #region Private/Internal Members

        /// <summary>
        /// Set once in the internal constructor and never replaced. Every callback, event hook and
        /// InternalObject read goes to this same model instance.
        /// </summary>
        internal readonly Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescription _implementation;
        /// <summary>
        /// Holds the name of the property being written into the model right now, or null when no
        /// write is in progress. A nested write temporarily replaces the name, and SetInnerProperty
        /// restores it afterwards. Being protected, derived classes read and share the same guard.
        /// </summary>
        protected string _innerPropertyBeingSet;

        internal Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescription Implementation
        {
            get { return _implementation; }
        }
        #endregion

        #region Constructors

        /// <summary>
        /// Creates a fresh model and chains to the internal constructor first. _implementation is
        /// therefore set before the SetCurrentValue calls below run changed callbacks that write
        /// into it.
        /// </summary>
        public PropertyEditorPropertyDescription() : this(new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescription()) 
        {
            // SetCurrentValue changes the effective value without storing a local value, so a
            // binding or local value applied later still replaces it. The new collection differs
            // from the shared default, so the callback runs and the model receives the converted
            // collection.
            this.SetCurrentValue(ComplexValuesProperty, new PropertyEditorDescriptionObjectCollection());
            // Done for the same reason as ComplexValues. Without it, every instance made here
            // would read and fill the single collection created when PropertiesProperty was
            // registered.
            this.SetCurrentValue(PropertiesProperty, new PropertyEditorPropertyDescriptionCollection());
        }

        /// <summary>
        /// Wraps an existing model. Unlike the public constructor, it pushes no values and creates
        /// no collections, so the dependency properties show their registration defaults until a
        /// value is set or the model raises PropertyChanged.
        /// </summary>
        internal PropertyEditorPropertyDescription(Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescription impl)
        {
            _implementation = impl;
            // Gives the model a reference back to this object. It is the counterpart of
            // InternalObject, which returns the model from this side.
            _implementation.ExternalObject = this;

            System.ComponentModel.INotifyPropertyChanged a0 = (System.ComponentModel.INotifyPropertyChanged)_implementation;
            if (null != a0)
            {
                // This subscription drives the whole model-to-property direction. Nothing in this
                // class removes it, so it lasts as long as the model holds the handler.
                a0.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
        }
        #endregion //Constructors

        #region Base class overrides

        /// <summary>
        /// Drops a notification only when its name equals the current guard, which is the echo of a
        /// write this object is making. Example: while the Label callback runs, the guard is
        /// "Label", so a "Label" notice is skipped, but a "Max" notice raised by the same setter is
        /// still copied back.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            if (e.PropertyName == _innerPropertyBeingSet)
                return;

            this.OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// Copies model values into the dependency properties, then raises this object's
        /// PropertyChanged. A null or empty name refreshes all seventeen and raises PropertyChanged
        /// with an empty name. A known name refreshes only that property. An unknown name matches
        /// neither switch, so nothing is copied or raised. Being virtual, it lets a derived class
        /// handle extra names.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            if (string.IsNullOrEmpty(propertyName))
            {
                // Object-valued members are mapped back with ToExternalObject and cast to the
                // public type. When the value differs, the property's changed callback runs and
                // writes the same value back into the model under the guard, so that echo is
                // dropped rather than looping.
                this.SetCurrentValue(PropertyEditorPropertyDescription.ComplexValueProperty, (PropertyEditorDescriptionObject)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this._implementation.ComplexValue));
                this.SetCurrentValue(PropertyEditorPropertyDescription.ComplexValuesProperty, (PropertyEditorDescriptionObjectCollection)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this._implementation.ComplexValues));
                this.SetCurrentValue(PropertyEditorPropertyDescription.DropDownNamesProperty, this._implementation.DropDownNames);
                this.SetCurrentValue(PropertyEditorPropertyDescription.DropDownValuesProperty, this._implementation.DropDownValues);
                this.SetCurrentValue(PropertyEditorPropertyDescription.EditorWidthProperty, this._implementation.EditorWidth);
                this.SetCurrentValue(PropertyEditorPropertyDescription.ElementDescriptionTypeProperty, this._implementation.ElementDescriptionType);
                this.SetCurrentValue(PropertyEditorPropertyDescription.LabelProperty, this._implementation.Label);
                this.SetCurrentValue(PropertyEditorPropertyDescription.LabelWidthProperty, this._implementation.LabelWidth);
                this.SetCurrentValue(PropertyEditorPropertyDescription.MaxProperty, this._implementation.Max);
                this.SetCurrentValue(PropertyEditorPropertyDescription.MinProperty, this._implementation.Min);
                this.SetCurrentValue(PropertyEditorPropertyDescription.PrimitiveValueProperty, this._implementation.PrimitiveValue);
                // For the collections, the value placed in the property is whatever
                // ToExternalObject returns for the model's collection. The per-instance collection
                // made in the public constructor is therefore replaced whenever the converted
                // result is a different object.
                this.SetCurrentValue(PropertyEditorPropertyDescription.PropertiesProperty, (PropertyEditorPropertyDescriptionCollection)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this._implementation.Properties));
                this.SetCurrentValue(PropertyEditorPropertyDescription.PropertyDescriptionTypeProperty, this._implementation.PropertyDescriptionType);
                this.SetCurrentValue(PropertyEditorPropertyDescription.PropertyPathProperty, this._implementation.PropertyPath);
                this.SetCurrentValue(PropertyEditorPropertyDescription.ShouldOverrideDefaultEditorProperty, this._implementation.ShouldOverrideDefaultEditor);
                this.SetCurrentValue(PropertyEditorPropertyDescription.StepProperty, this._implementation.Step);
                // The model's enum is turned back into the public enum by number, the reverse of
                // the cast in the ValueType callback.
                this.SetCurrentValue(PropertyEditorPropertyDescription.ValueTypeProperty, (PropertyEditorValueType)this._implementation.ValueType);
            }
            else
            {
                // Example: the model sets Max to 10 and raises "Max". The guard is null, so this
                // switch runs SetCurrentValue(MaxProperty, 10). The Max callback then writes 10
                // back into the model with the guard set to "Max", and the second switch raises
                // PropertyChanged("Max").
                switch(propertyName)
                {
                    case "ComplexValue":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.ComplexValueProperty, (PropertyEditorDescriptionObject)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this._implementation.ComplexValue));
                        break;
                    case "ComplexValues":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.ComplexValuesProperty, (PropertyEditorDescriptionObjectCollection)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this._implementation.ComplexValues));
                        break;
                    case "DropDownNames":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.DropDownNamesProperty, this._implementation.DropDownNames);
                        break;
                    case "DropDownValues":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.DropDownValuesProperty, this._implementation.DropDownValues);
                        break;
                    case "EditorWidth":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.EditorWidthProperty, this._implementation.EditorWidth);
                        break;
                    case "ElementDescriptionType":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.ElementDescriptionTypeProperty, this._implementation.ElementDescriptionType);
                        break;
                    case "Label":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.LabelProperty, this._implementation.Label);
                        break;
                    case "LabelWidth":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.LabelWidthProperty, this._implementation.LabelWidth);
                        break;
                    case "Max":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.MaxProperty, this._implementation.Max);
                        break;
                    case "Min":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.MinProperty, this._implementation.Min);
                        break;
                    case "PrimitiveValue":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.PrimitiveValueProperty, this._implementation.PrimitiveValue);
                        break;
                    case "Properties":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.PropertiesProperty, (PropertyEditorPropertyDescriptionCollection)System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(this._implementation.Properties));
                        break;
                    case "PropertyDescriptionType":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.PropertyDescriptionTypeProperty, this._implementation.PropertyDescriptionType);
                        break;
                    case "PropertyPath":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.PropertyPathProperty, this._implementation.PropertyPath);
                        break;
                    case "ShouldOverrideDefaultEditor":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.ShouldOverrideDefaultEditorProperty, this._implementation.ShouldOverrideDefaultEditor);
                        break;
                    case "Step":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.StepProperty, this._implementation.Step);
                        break;
                    case "ValueType":
                        this.SetCurrentValue(PropertyEditorPropertyDescription.ValueTypeProperty, (PropertyEditorValueType)this._implementation.ValueType);
                        break;
                }
            }
            // Notification comes only after the property has been updated, so a listener that
            // reads the property inside its handler sees the new value.
            if (string.IsNullOrEmpty(propertyName))
            {
                this.OnPropertyChanged("");
            }
            else
            {
                // Repeats the names of the first switch, so only known names are forwarded. A
                // property added to one switch must also be added to the other, or it will be
                // synced without notifying, or notify without syncing.
                switch(propertyName)
                {
                    case "ComplexValue":
                    case "ComplexValues":
                    case "DropDownNames":
                    case "DropDownValues":
                    case "EditorWidth":
                    case "ElementDescriptionType":
                    case "Label":
                    case "LabelWidth":
                    case "Max":
                    case "Min":
                    case "PrimitiveValue":
                    case "Properties":
                    case "PropertyDescriptionType":
                    case "PropertyPath":
                    case "ShouldOverrideDefaultEditor":
                    case "Step":
                    case "ValueType":
                    {
                        this.OnPropertyChanged(propertyName);
                        break;
                    }
                }
            }
        }
        /// <summary>
        /// The constraint lets derived types pass themselves and get typed access inside the setter
        /// lambda. The old guard is saved and the new name is set; the finally block restores the
        /// saved name. A nested write, such as a model setter that triggers another callback,
        /// therefore leaves the outer name in place afterwards, and an exception from the setter
        /// does not leave the guard stuck.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName)
                where T : PropertyEditorPropertyDescription
        {
            string a = d._innerPropertyBeingSet;

            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter.Invoke(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = a;
            }
        }
        #endregion  //Base class overrides

        #region Events

        #region ButtonClicked Event

        /// <summary>
        /// Forwards the model's ButtonClicked. The model's args are mapped with ToExternalObject,
        /// and the as cast yields null if the result is of another type; that null is then what
        /// handlers receive.
        /// </summary>
        private  void OnButtonClicked(object sender, Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionButtonClickEventArgs args)
        {
            this.OnButtonClicked(System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args) as PropertyEditorPropertyDescriptionButtonClickEventArgs);
        }
        /// <summary>
        /// Holds the handlers added by callers. The model's event stays hooked only while this
        /// field is non-null.
        /// </summary>
        private  PropertyEditorPropertyDescriptionButtonClickEventHandler _buttonClicked;

        /// <summary>
        /// Raises the <see cref="E:ButtonClicked"/> event.
        /// </summary>
        /// <param name="e">The instance containing the event data.</param>
        protected virtual void OnButtonClicked(PropertyEditorPropertyDescriptionButtonClickEventArgs e)
        {
            // The delegate is copied to a local first, so a handler removed on another thread
            // between the check and the call cannot leave a null delegate to invoke.
            var d = _buttonClicked;
            if (null != d)
                d.Invoke(this, e);
        }

        public  event PropertyEditorPropertyDescriptionButtonClickEventHandler ButtonClicked
        {
            add
            {
                var oldEventDelegate = _buttonClicked;
                _buttonClicked += value;

                // Hooks the model only on the change from no handlers to at least one, so adding
                // three handlers still subscribes to the model once.
                if (null != _buttonClicked && null == oldEventDelegate)
                    this.Implementation.ButtonClicked += new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionButtonClickEventHandler(this.OnButtonClicked);
            }
            remove
            {
                var oldEventDelegate = _buttonClicked;
                _buttonClicked -= value;

                // Unhooks only when the last handler leaves. A new delegate for the same method
                // and target compares equal, so this removes the one added earlier.
                if (null==_buttonClicked && null!=oldEventDelegate)
                    this.Implementation.ButtonClicked -= new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionButtonClickEventHandler(this.OnButtonClicked);
            }
        }

        #endregion // ButtonClicked Event
        #region Changed Event

        private  void OnChanged(object sender, Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionChangedEventArgs args)
        {
            // The Changed args go through the same conversion and as cast as ButtonClicked, so
            // handlers get null if the converted args are not the public type.
            this.OnChanged(System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args) as PropertyEditorPropertyDescriptionChangedEventArgs);
        }
        private  PropertyEditorPropertyDescriptionChangedEventHandler _changed;

        /// <summary>
        /// Raises the <see cref="E:Changed"/> event.
        /// </summary>
        /// <param name="e">The instance containing the event data.</param>
        protected virtual void OnChanged(PropertyEditorPropertyDescriptionChangedEventArgs e)
        {
            var d = _changed;
            if (null != d)
                d.Invoke(this, e);
        }

        public  event PropertyEditorPropertyDescriptionChangedEventHandler Changed
        {
            add
            {
                var oldEventDelegate = _changed;
                _changed += value;

                // Works like ButtonClicked: the model's Changed is subscribed with the first
                // handler and released after the last, so the model raises nothing into this
                // object while no one listens.
                if (null != _changed && null == oldEventDelegate)
                    this.Implementation.Changed += new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionChangedEventHandler(this.OnChanged);
            }
            remove
            {
                var oldEventDelegate = _changed;
                _changed -= value;

                if (null==_changed && null!=oldEventDelegate)
                    this.Implementation.Changed -= new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionChangedEventHandler(this.OnChanged);
            }
        }

        #endregion // Changed Event
        #region PropertyChanged Event

        protected virtual void OnPropertyChanged(string propertyName)
        {
            var d = _propertyChanged;
            if (null != d)
                d.Invoke(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
        }
        private  System.ComponentModel.PropertyChangedEventHandler _propertyChanged;

        /// <summary>
        /// Unlike the other three events, this one never touches the model, because the model's
        /// PropertyChanged is already hooked in the constructor. In this class it is raised only
        /// from OnImplementation_PropertyChanged, so a value assigned to a dependency property
        /// raises no PropertyChanged here by itself.
        /// </summary>
        public  event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                _propertyChanged += value;
            }
            remove
            {
                _propertyChanged -= value;
            }
        }

        #endregion // PropertyChanged Event
        #region TargetPropertyUpdating Event

        private  void OnTargetPropertyUpdating(object sender, Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs args)
        {
            // Converts the model's TargetPropertyUpdating args the same way, then raises the
            // public event through the protected virtual overload, which derived classes can
            // override.
            this.OnTargetPropertyUpdating(System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args) as PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs);
        }
        private  PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventHandler _targetPropertyUpdating;

        /// <summary>
        /// Raises the <see cref="E:TargetPropertyUpdating"/> event.
        /// </summary>
        /// <param name="e">The instance containing the event data.</param>
        protected virtual void OnTargetPropertyUpdating(PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventArgs e)
        {
            var d = _targetPropertyUpdating;
            if (null != d)
                d.Invoke(this, e);
        }

        public  event PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventHandler TargetPropertyUpdating
        {
            add
            {
                var oldEventDelegate = _targetPropertyUpdating;
                _targetPropertyUpdating += value;

                // The model's TargetPropertyUpdating is hooked and released by the same
                // first-handler and last-handler rule as the other forwarded events.
                if (null != _targetPropertyUpdating && null == oldEventDelegate)
                    this.Implementation.TargetPropertyUpdating += new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventHandler(this.OnTargetPropertyUpdating);
            }
            remove
            {
                var oldEventDelegate = _targetPropertyUpdating;
                _targetPropertyUpdating -= value;

                if (null==_targetPropertyUpdating && null!=oldEventDelegate)
                    this.Implementation.TargetPropertyUpdating -= new Infragistics.Reveal.Controls.Layouts.Implementation.PropertyEditorPropertyDescriptionTargetPropertyUpdatingEventHandler(this.OnTargetPropertyUpdating);
            }
        }

        #endregion // TargetPropertyUpdating Event

        #endregion // Events

        #region IWidgetExternalObject

        /// <summary>
        /// An explicit interface member, so it is reachable only through IWidgetExternalObject. It
        /// returns the same model that the Implementation property gives internal callers.
        /// </summary>
        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject 
        { 
            get { return this.Implementation; } 
        }

        #endregion

        #endregion
    }
#pragma warning restore CS1591
}
